/*
 * Declares bindings to functions exported by the native PCI2312.DLL, plus a set of integer
 * file-mode values. The functions work on native handles carried as nint. Handles from the Create
 * calls are the same type that the port, digital I/O, interrupt and file functions take, and the
 * Release calls take them back.
 */
namespace Sys
{
    using System;
    using System.Runtime.InteropServices;

    public class PCI2312
    {
        /// <summary>
        /// These are instance fields rather than constants, so a caller needs an instance to read
        /// them even though every function here is static. PCI2312_modeRead is left at its default
        /// of 0.
        /// </summary>
        public int PCI2312_modeCreate = 0x1000;
        public int PCI2312_modeRead;
        public int PCI2312_modeReadWrite = 2;
        public int PCI2312_modeWrite = 1;

        /// <summary>
        /// No CharSet or CallingConvention is given, so the defaults apply: strings are marshalled
        /// as ANSI and the platform's default calling convention is used.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern nint PCI2312_CreateDevice(int DeviceID);
        [DllImport("PCI2312.DLL")]
        public static extern nint PCI2312_CreateFileObject(nint hDevice, string szNewFileName, int Mode);
        [DllImport("PCI2312.DLL")]
        public static extern nint PCI2312_CreateSystemEvent();
        /// <summary>
        /// The new thread handle is written back through the ref parameter.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_CreateVBThread(ref nint hThread, nint StartThread);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_DelayTime(nint hDevice, int nTime);
        /// <summary>
        /// Both addresses come back through the ref parameters.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_GetDeviceAddr(nint hDevice, ref uint LinearAddr, ref uint PhysAddr, int RegisterID);
        [DllImport("PCI2312.DLL")]
        public static extern int PCI2312_GetDeviceCount(nint hDevice);
        [DllImport("PCI2312.DLL")]
        public static extern int PCI2312_GetDeviceCurrentID(nint hDevice);
        /// <summary>
        /// A byte[] is passed as a pointer to its first element, so the caller chooses the array
        /// length.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_GetDeviceDI(nint hDevice, byte[] bDISts);
        [DllImport("PCI2312.DLL")]
        public static extern int PCI2312_GetDeviceIntCount(nint hDevice);
        [DllImport("PCI2312.DLL")]
        public static extern ulong PCI2312_GetDiskFreeBytes(string szDiskName);
        [DllImport("PCI2312.DLL")]
        public static extern uint PCI2312_GetFileLength(nint hFileObject);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_InitDeviceInt(nint hDevice, nint hEventInt);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_ListDeviceDlg(nint hDevice);
        /// <summary>
        /// The ref short parameter passes the address of one element. To fill a buffer, pass ref to
        /// element 0 of a short array that holds at least nReadSizeBytes bytes.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_ReadFile(nint hFileObject, ref short pDataBuffer, uint OffsetBytes, uint nReadSizeBytes);
        [DllImport("PCI2312.DLL")]
        public static extern byte PCI2312_ReadPortByte(nint hDevice, uint nPort);
        [DllImport("PCI2312.DLL")]
        public static extern uint PCI2312_ReadPortULong(nint hDevice, uint nPort);
        /// <summary>
        /// Returns uint even though the name reads as a word-sized access.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern uint PCI2312_ReadPortWord(nint hDevice, uint nPort);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_ReleaseDevice(nint hDevice);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_ReleaseDeviceInt(nint hDevice);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_ReleaseFile(nint hFileObject);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_ReleaseSystemEvent(nint hEvent);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_SetDeviceDO(nint hDevice, byte[] bDOSts);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_SetFileOffset(nint hFileObject, uint nOffsetBytes);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_TerminateVBThread(nint hThreadHandle);
        /// <summary>
        /// The buffer rule matches ReadFile: pass ref to element 0 of an array holding
        /// nWriteSizeBytes bytes.
        /// </summary>
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_WriteFile(nint hFileObject, ref short pDataBuffer, uint nWriteSizeBytes);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_WritePortByte(nint hDevice, uint nPort, byte Value);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_WritePortULong(nint hDevice, uint nPort, uint Value);
        [DllImport("PCI2312.DLL")]
        public static extern bool PCI2312_WritePortWord(nint hDevice, uint nPort, uint Value);
    }
}
