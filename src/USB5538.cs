/*
 * Declares the managed entry points into the native USB5538.DLL through P/Invoke, plus integer
 * constants for open modes, A/D input ranges, D/A output ranges and FIFO depths. Every method is
 * static extern, so each call goes straight to the DLL with no managed logic in between. The
 * Create functions return IntPtr values, and most other functions take an IntPtr handle as their
 * first argument. Buffers are arrays or StringBuilders that the caller allocates and the native
 * side reads or fills.
 */
using System;
using System.Runtime.InteropServices;

namespace Sys
{
	public class USB5538
	{
		public const int USB5538_modeRead = 0x0;
		public const int USB5538_modeWrite = 0x1;
		public const int USB5538_modeReadWrite = 0x2;
		/// <summary>
		/// Its bit does not overlap the access values 0x0 to 0x2, so OR-ing gives a distinct code,
		/// e.g. 0x1 | 0x1000 = 0x1001.
		/// </summary>
		public const int USB5538_modeCreate = 0x1000;

		//AD
		public const int USB5538_MAX_AD_CHANNELS = 16;
		/// <summary>
		/// Codes run 0x0 to 0x04 and carry no scale themselves; the millivolt span exists only in
		/// each name.
		/// </summary>
		public const int USB5538_INPUT_N10000_P10000mV = 0x0;
		public const int USB5538_INPUT_N5000_P5000mV = 0x01;
		public const int USB5538_INPUT_N2500_P2500mV = 0x02;
		public const int USB5538_INPUT_0_P10000mV = 0x03;
		public const int USB5538_INPUT_0_P5000mV = 0x04;

		//D/A
		public const int USB5538_OUTPUT_0_P5000mV = 0x0;
		/// <summary>
		/// The same number names a different span than in the A/D set (0x0 here against 0x0 there),
		/// so the two sets can't be used in place of each other.
		/// </summary>
		public const int USB5538_OUTPUT_0_P10000mV = 0x01;
		public const int USB5538_OUTPUT_N5000_P5000mV = 0x02;
		public const int USB5538_OUTPUT_N10000_P10000mV = 0x03;

		//IDT7202 ~ 7207
		public const int FIFO_IDT7202_LENGTH = 1024;
		/// <summary>
		/// Each depth doubles the one before, from 1024 for 7202 up to 32768 for 7207.
		/// </summary>
		public const int FIFO_IDT7203_LENGTH = 2048;
		public const int FIFO_IDT7204_LENGTH = 4096;
		public const int FIFO_IDT7205_LENGTH = 8192;
		public const int FIFO_IDT7206_LENGTH = 16384;
		public const int FIFO_IDT7207_LENGTH = 32768;

		[DllImport("USB5538.DLL")]
		public static extern System.IntPtr USB5538_CreateDevice(int DeviceLgcID);
		[DllImport("USB5538.DLL")]
		public static extern System.IntPtr USB5538_CreateDeviceEx(int DevicePhysID);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_GetDeviceCount(System.IntPtr hDevice);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_GetDeviceCurrentID(System.IntPtr hDevice, ref int DeviceLgcID, ref int DevicePhysID);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_ListDeviceDlg();
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_ResetDevice(System.IntPtr hDevice);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_ReleaseDevice(System.IntPtr hDevice);

		//CSADIO
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_GetDeviceDI(System.IntPtr hDevice, byte[] bDISts);
		/// <summary>
		/// The byte array is passed as a pointer to its elements, so the caller must size it and
		/// native writes land in it directly.
		/// </summary>
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_SetDeviceDO(System.IntPtr hDevice, byte[] bDOSts);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_RetDeviceDO(System.IntPtr hDevice, byte[] bDOSts);

		//FILE
		[DllImport("USB5538.DLL")]
		public static extern System.IntPtr USB5538_CreateFileObject(System.IntPtr hDevice, string strFileName, int Mode);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_WriteFile(System.IntPtr hFileObject, short[] pDataBuffer, int nWriteSizeBytes);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_ReadFile(System.IntPtr hFileObject, short[] pDataBuffer, int OffsetBytes, int nReadSizeBytes);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_SetFileOffset(System.IntPtr hFileObject, int nOffsetBytes);
		[DllImport("USB5538.DLL")]
		public static extern uint USB5538_GetFileLength(System.IntPtr hFileObject);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_ReleaseFile(System.IntPtr hFileObject);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_GetDiskFreeBytes(string strDiskName);

		//SYSTEM
		[DllImport("USB5538.DLL")]
		public static extern System.IntPtr USB5538_CreateSystemEvent();
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_ReleaseSystemEvent(System.IntPtr hEvent);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_TerminateVBThread(System.IntPtr hThread);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_GetAppPath(System.Text.StringBuilder strAppPath, int PathSizeBytes);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_kbhit();
		[DllImport("USB5538.DLL")]
		public static extern sbyte USB5538_getch();
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_SaveParaInt(System.IntPtr hDevice, string strParaName, int nValue);
		[DllImport("USB5538.DLL")]
		public static extern uint USB5538_LoadParaInt(System.IntPtr hDevice, string strParaName, int nDefaultVal);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_SaveParaString(System.IntPtr hDevice, string strParaName, string strParaVal);
		[DllImport("USB5538.DLL")]
		public static extern int USB5538_LoadParaString(System.IntPtr hDevice, string strParaName, System.Text.StringBuilder strParaVal, string strDefaultVal);


		//ERROR
		[DllImport("USB5538.DLL")]
		public static extern uint USB5538_GetLastErrorEx(string strFuncName, System.Text.StringBuilder strErrorMsg);

	}
}
