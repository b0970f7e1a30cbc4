/*
 * P/Invoke declarations that expose the exported functions of PCH2531.DLL as static methods, with
 * no managed logic of their own. The IntPtr returned by PCH2531_CreateDevice is the hDevice every
 * device-level call takes, and it is handed back to PCH2531_ReleaseDevice at the end. An event
 * handle from PCH2531_CreateSystemEvent can be passed to PCH2531_InitDeviceInt and later freed
 * with PCH2531_ReleaseSystemEvent. Results come back as return values, through ref variables, or
 * written into caller-allocated arrays.
 */
using System;
using System.Runtime.InteropServices;

namespace Sys
{
	public class PCH2531
	{
		#region "Device manage functions"

		/// <summary>
		/// The three access values 0, 1 and 2 sit below the single bits 4096 and 16384, so an OR
		/// such as PCH2531_modeWrite | PCH2531_modeCreate gives 4097 and keeps both parts
		/// recoverable; these values are meant for the Mode argument of PCH2531_CreateFileObject.
		/// </summary>
		public const int PCH2531_modeRead = 0;
		public const int PCH2531_modeWrite = 1;
		public const int PCH2531_modeReadWrite = 2;
		public const int PCH2531_modeCreate = 4096;
		public const int PCH2531_typeText = 16384;
		/// <summary>
		/// No CallingConvention or CharSet is set, so every import uses the platform default
		/// convention, and string parameters are marshalled as ANSI.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_CreateDevice")]
		public static extern IntPtr PCH2531_CreateDevice(int DeviceLgcID);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDeviceCount")]
		public static extern int PCH2531_GetDeviceCount(IntPtr hDevice);

		/// <summary>
		/// Both IDs are returned through ref, so the caller's variables must be assigned before the
		/// call and are overwritten by the native code.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDeviceCurrentID")]
		public static extern int PCH2531_GetDeviceCurrentID(IntPtr hDevice, ref int DeviceLgcID, ref int DevicePhysID);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ListDeviceDlg")]
		public static extern int PCH2531_ListDeviceDlg();

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReleaseDevice")]
		public static extern int PCH2531_ReleaseDevice(IntPtr hDevice);

		#endregion

		#region "Interrupt functions"

		/// <summary>
		/// hEventInt is an event handle of the kind PCH2531_CreateSystemEvent returns.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_InitDeviceInt")]
		public static extern int PCH2531_InitDeviceInt(IntPtr hDevice, IntPtr hEventInt);

		/// <summary>
		/// The interrupt count is written into the caller's uint through ref rather than returned.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDeviceIntCount")]
		public static extern int PCH2531_GetDeviceIntCount(IntPtr hDevice, ref uint pulIntCount);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReleaseDeviceInt")]
		public static extern int PCH2531_ReleaseDeviceInt(IntPtr hDevice);

		#endregion

		#region "Register & I/O port functions"

		/// <summary>
		/// It fills both addresses for the RegisterID chosen; LinearAddr has the same uint type as
		/// the LinearAddr taken by the register read and write calls below.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDeviceAddr")]
		public static extern int PCH2531_GetDeviceAddr(IntPtr hDevice, ref uint LinearAddr, ref uint PhysAddr, int RegisterID);

		/// <summary>
		/// The uint[] is blittable, so it is pinned and passed as a pointer, and values the native
		/// side writes appear in the caller's array; the caller must allocate it large enough
		/// beforehand.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDeviceBar")]
		public static extern int PCH2531_GetDeviceBar(IntPtr hDevice, uint[] pulPCIBar);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDevVersion")]
		public static extern int PCH2531_GetDevVersion(IntPtr hDevice, ref uint pulFmwVersion, ref uint pulDriverVersion);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WriteRegisterByte")]
		public static extern int PCH2531_WriteRegisterByte(IntPtr hDevice, uint LinearAddr, uint OffsetBytes, byte Value);

		/// <summary>
		/// Value is a signed short, so a word above 32767 such as 0xFFFF must be passed as
		/// unchecked((short)0xFFFF), which is -1.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WriteRegisterWord")]
		public static extern int PCH2531_WriteRegisterWord(IntPtr hDevice, uint LinearAddr, uint OffsetBytes, short Value);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WriteRegisterUInt32")]
		public static extern int PCH2531_WriteRegisterUInt32(IntPtr hDevice, uint LinearAddr, uint OffsetBytes, uint Value);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadRegisterByte")]
		public static extern byte PCH2531_ReadRegisterByte(IntPtr hDevice, uint LinearAddr, uint OffsetBytes);

		/// <summary>
		/// The word comes back signed: a register holding 0xFFFF reads as -1, and casting to ushort
		/// recovers 65535.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadRegisterWord")]
		public static extern short PCH2531_ReadRegisterWord(IntPtr hDevice, uint LinearAddr, uint OffsetBytes);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadRegisterUInt32")]
		public static extern uint PCH2531_ReadRegisterUInt32(IntPtr hDevice, uint LinearAddr, uint OffsetBytes);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WritePortByte")]
		public static extern int PCH2531_WritePortByte(IntPtr hDevice, uint nPort, byte Value);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WritePortWord")]
		public static extern int PCH2531_WritePortWord(IntPtr hDevice, uint nPort, short Value);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WritePortUInt32Ex")]
		public static extern int PCH2531_WritePortUInt32Ex(IntPtr hDevice, uint nPort, uint Value);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadPortByte")]
		public static extern byte PCH2531_ReadPortByte(IntPtr hDevice, uint nPort);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadPortWord")]
		public static extern short PCH2531_ReadPortWord(IntPtr hDevice, uint nPort);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadPortUInt32Ex")]
		public static extern uint PCH2531_ReadPortUInt32Ex(IntPtr hDevice, uint nPort);

		#endregion

		#region "DI/DO functions"

		/// <summary>
		/// bDISts is filled in place because a blittable byte[] is pinned for the call; the caller
		/// allocates it with the required length.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDeviceDI")]
		public static extern int PCH2531_GetDeviceDI(IntPtr hDevice, byte[] bDISts);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_SetDeviceDO")]
		public static extern int PCH2531_SetDeviceDO(IntPtr hDevice, byte[] bDOSts);

		#endregion
		#region "File manage functions"

		/// <summary>
		/// The file name is marshalled as an ANSI string, and Mode takes the constants declared at
		/// the top of the class.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_CreateFileObject")]
		public static extern int PCH2531_CreateFileObject(IntPtr hDevice, string NewFileName, int Mode);

		/// <summary>
		/// ref int passes the address of the caller's int variable as the data buffer.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_WriteFile")]
		public static extern int PCH2531_WriteFile(IntPtr hFileObject, ref int pDataBuffer, uint nWriteSizeBytes);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReadFile")]
		public static extern int PCH2531_ReadFile(IntPtr hFileObject, ref int pDataBuffer, uint OffsetBytes, uint nReadSizeBytes);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_SetFileOffset")]
		public static extern int PCH2531_SetFileOffset(IntPtr hFileObject, uint nOffsetBytes);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetFileLength")]
		public static extern uint PCH2531_GetFileLength(IntPtr hFileObject);

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReleaseFile")]
		public static extern int PCH2531_ReleaseFile(IntPtr hFileObject);

		/// <summary>
		/// DiskName is marshalled as an ANSI string, and the free-space count is returned as a
		/// 32-bit unsigned value.
		/// </summary>
		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_GetDiskFreeBytes")]
		public static extern uint PCH2531_GetDiskFreeBytes(string DiskName);
		#endregion

		#region "Event functions"

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_CreateSystemEvent")]
		public static extern IntPtr PCH2531_CreateSystemEvent();

		[DllImport("PCH2531.DLL", EntryPoint = "PCH2531_ReleaseSystemEvent")]
		public static extern int PCH2531_ReleaseSystemEvent(IntPtr hEvent);

		#endregion
	}
}
