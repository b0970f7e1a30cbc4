/*
 * Declares P/Invoke entry points into the native ART2933.DLL, plus the constant codes and the
 * parameter struct they exchange. CreateDevice returns an IntPtr handle that each device-level
 * call takes as its first argument. CreateFileObject likewise returns a handle that the file calls
 * take. These handles are opaque to C# and are only passed back to the library. Integer results
 * come straight from the native side and are neither checked nor translated here. Each signature
 * must match its native export, since a wrong parameter type or count compiles fine but corrupts
 * the call at run time.
 */
using System;
using System.Runtime.InteropServices;

namespace Sys
{
    /// <summary>
    /// ART2933 API 类型转换
    /// </summary>
    public class ART2933
    {
        /// <summary>
        /// The handle returned here is the value passed to every other device call, and
        /// ReleaseDevice takes the same value.
        /// </summary>
        [DllImport("ART2933.DLL")]
        public static extern System.IntPtr ART2933_CreateDevice(ushort wBaseAddress);
        [DllImport("ART2933.DLL")]
        public static extern ushort ART2933_GetDeviceCurrentBaseAddr(System.IntPtr hDevice);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ReleaseDevice(System.IntPtr hDevice);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_InitDeviceAD(System.IntPtr hDevice, ref ART2933_PARA_AD pADPara);
        /// <summary>
        /// nReadSizeWords counts ushort elements, not bytes. The array is marshaled as a pointer to
        /// its first element, so it should hold at least that many elements. nRetSizeWords receives
        /// a count written back by the library.
        /// </summary>
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ReadDeviceAD(System.IntPtr hDevice, ushort[] ADBuffer, int nReadSizeWords, ref int nRetSizeWords);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ReleaseDeviceAD(System.IntPtr hDevice);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_SaveParaAD(System.IntPtr hDevice, ref ART2933_PARA_AD pADPara);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_LoadParaAD(System.IntPtr hDevice, ref ART2933_PARA_AD pADPara);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ResetParaAD(System.IntPtr hDevice, ref ART2933_PARA_AD pADPara);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_LoadBaseAddr(System.IntPtr hTDevice, ref ushort pBaseAddr);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_SaveBaseAddr(System.IntPtr hTDevice, ushort wBaseAddr);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_WriteDeviceDA(System.IntPtr hDevice, Int32 OutputRange, Int16 nDAData, Int32 nDAChannel);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_SetDeviceDO(System.IntPtr hDevice, byte[] bDOSts);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_GetDeviceDI(System.IntPtr hDevice, byte[] bDISts);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_RetDeviceDO(System.IntPtr hDevice, byte[] bDOSts);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_SetDeviceCNT(System.IntPtr hDevice, UInt16 ContrlMode, UInt16 CNTVal, UInt16 ulChannel);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_GetDeviceCNT(System.IntPtr hDevice, ref UInt16 pCNTVal, UInt16 ulChannel);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_WritePortByte(System.IntPtr hDevice, uint nPort, byte Value);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_WritePortWord(System.IntPtr hDevice, uint nPort, ushort Value);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_WritePortULong(System.IntPtr hDevice, uint nPort, uint Value);
        /// <summary>
        /// The Write port functions return an int, but the port reads return the value itself, so
        /// no status code comes back from them.
        /// </summary>
        [DllImport("ART2933.DLL")]
        public static extern byte ART2933_ReadPortByte(System.IntPtr hDevice, uint nPort);
        [DllImport("ART2933.DLL")]
        public static extern ushort ART2933_ReadPortWord(System.IntPtr hDevice, uint nPort);
        [DllImport("ART2933.DLL")]
        public static extern uint ART2933_ReadPortULong(System.IntPtr hDevice, uint nPort);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_GetDevVersion(System.IntPtr hDevice, ref uint pulFmwVersion, ref uint pulDriverVersion);
        /// <summary>
        /// DllImport marshals strings as ANSI by default, so a file name with characters outside
        /// the current code page is converted before the native side sees it.
        /// </summary>
        [DllImport("ART2933.DLL")]
        public static extern System.IntPtr ART2933_CreateFileObject(System.IntPtr hDevice, String NewFileName, int Mode);
        /// <summary>
        /// Passing ref buffer[0] of an Int16 array hands over the address of the array start,
        /// pinned for the duration of the call. Sizes here are in bytes, unlike ReadDeviceAD: 1024
        /// samples need nWriteSizeBytes = 2048.
        /// </summary>
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_WriteFile(System.IntPtr hFileObject, ref Int16 pDataBuffer, uint nWriteSizeBytes);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ReadFile(System.IntPtr hFileObject, ref Int16 pDataBuffer, uint OffsetBytes, uint nReadSizeBytes);
        [DllImport("ART2933.DLL")]
        public static extern uint ART2933_GetFileLength(System.IntPtr hFileObject);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_SetFileOffset(System.IntPtr hFileObject, uint nOffsetBytes);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ReleaseFile(System.IntPtr hFileObject);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_GetDiskFreeBytes(String DiskName);
        [DllImport("ART2933.DLL")]
        public static extern System.IntPtr ART2933_CreateSystemEvent();
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_ReleaseSystemEvent(System.IntPtr hEvent);
        /// <summary>
        /// If RoutineAddr comes from Marshal.GetFunctionPointerForDelegate, the delegate must stay
        /// referenced for as long as the thread may call it, or the garbage collector can reclaim
        /// it.
        /// </summary>
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_CreateVBThread(ref System.IntPtr hThread, System.IntPtr RoutineAddr);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_TerminateVBThread(System.IntPtr hThread);
        [DllImport("ART2933.DLL")]
        public static extern int ART2933_DelayTimeUs(System.IntPtr hDevice, int nTimeUs);

        // 增益选择常量
        public const int ART2933_GAINS_1MULT = 0;
        public const int ART2933_GAINS_2MULT = 1;
        public const int ART2933_GAINS_4MULT = 2;
        public const int ART2933_GAINS_8MULT = 3;

        // 模拟量输出量程
        public const int ART2933_OUTPUT_0_P5000mV = 0;
        public const int ART2933_OUTPUT_0_P10000mV = 1;
        public const int ART2933_OUTPUT_0_P10800mV = 2;
        public const int ART2933_OUTPUT_N5000_P5000mV = 3;
        public const int ART2933_OUTPUT_N10000_P10000mV = 4;
        public const int ART2933_OUTPUT_N10800_P10800mV = 5;

        // 打开文件方式
        public const int ART2933_modeRead = 0;
        public const int ART2933_modeWrite = 1;
        public const int ART2933_modeReadWrite = 2;
        /// <summary>
        /// 4096 (0x1000) and 0x4000 are single bits that overlap neither each other nor the values
        /// 0 to 2. OR-ing one onto an access mode therefore keeps both parts separable, e.g. 1 |
        /// 4096 = 4097.
        /// </summary>
        public const int ART2933_modeCreate = 4096;
        public const int ART2933_typeText = 0x4000;

        // 模拟量输入量程
        public const int ART2933_INPUT_N10000_P10000mV = 0;
        public const int ART2933_INPUT_N5000_P5000mV = 1;
        public const int ART2933_INPUT_N2500_P2500mV = 2;
        public const int ART2933_INPUT_0_P10000mV = 3;
        public const int ART2933_INPUT_0_P5000mV = 4;

        /// <summary>
        /// Passed by ref to the AD calls. A C# struct has sequential layout by default, so its
        /// three ints marshal in declared order. Reordering or adding fields would no longer match
        /// what the native side reads.
        /// </summary>
        public struct ART2933_PARA_AD
        {
            public int FirstChannel;       // 首通道号
            public int LastChannel;        // 末通道号
            public int Gains;              // 增益选择
        }
    }
}
