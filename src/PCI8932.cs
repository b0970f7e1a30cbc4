/*
 * Declares the managed entry points into the native PCI8932.DLL library for a data-acquisition
 * board, along with the integer codes its calls take. Device functions take the IntPtr from
 * CreateDevice or CreateDeviceEx as their first argument. File functions instead take the IntPtr
 * from CreateFileObject. Analog input settings reach the library by reference in PCI8932_PARA_AD.
 * Samples, digital states, counts and text come back through caller-allocated arrays, ref
 * arguments or StringBuilder buffers. Handle-producing calls have matching ReleaseDevice,
 * ReleaseFile and ReleaseSystemEvent calls.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Sys
{
    /// <summary>
    /// Holds only constants, one struct and static extern methods, so it carries no instance state
    /// and every call goes straight into the DLL.
    /// </summary>
    public class PCI8932
    {
        /// <summary>
        /// A C# struct defaults to sequential layout, so these five ints marshal as 20 consecutive
        /// bytes in declaration order; the native side reads them at those offsets.
        /// </summary>
        public struct PCI8932_PARA_AD
        {
            /// <summary>
            /// Reordering, removing or retyping any field shifts the offsets the library reads for
            /// every field after it.
            /// </summary>
            public int FirstChannel;
            public int LastChannel;
            /// <summary>
            /// InputRange, GroundingMode and Gains carry the small integer codes declared below
            /// rather than volts or factors.
            /// </summary>
            public int InputRange;
            public int GroundingMode;
            public int Gains;
        };

        //Range Definition For Input Signal
        public const int PCI8932_INPUT_N10000_P10000mV = 0x00;
        public const int PCI8932_INPUT_N5000_P5000mV   = 0x01;
        public const int PCI8932_INPUT_N2500_P2500mV   = 0x02;
        public const int PCI8932_INPUT_0_P10000mV	   = 0x03;

        /// <summary>
        /// These are ordinals, not multipliers: to request the 8MULT setting, Gains must hold 3,
        /// not 8.
        /// </summary>
        public const int PCI8932_GAINS_1MULT = 0x00;
        public const int PCI8932_GAINS_2MULT = 0x01;
        public const int PCI8932_GAINS_4MULT = 0x02;
        public const int PCI8932_GAINS_8MULT = 0x03;

        /// <summary>
        /// Grounding codes are 0 and 1.
        /// </summary>
        public const int PCI8932_GNDMODE_SE  = 0x00;
        public const int PCI8932_GNDMODE_DI	 = 0x01;

        public const int PCI8932_GATEMODE_POSITIVE_0 = 0x00;
        public const int PCI8932_GATEMODE_RISING_1   = 0x01;
        public const int PCI8932_GATEMODE_POSITIVE_2 = 0x02;
        public const int PCI8932_GATEMODE_POSITIVE_3 = 0x03;
        public const int PCI8932_GATEMODE_POSITIVE_4 = 0x04;
        public const int PCI8932_GATEMODE_RISING_5   = 0x05;

        /// <summary>
        /// The access values 0 to 2 and the flags 0x1000 and 0x4000 share no bits, so a flag ORed
        /// with an access value keeps both readable; for example, 0x0001 | 0x1000 gives 0x1001.
        /// </summary>
        public const int PCI8932_modeRead		    = 0x0000;
        public const int PCI8932_modeWrite		    = 0x0001;
        public const int PCI8932_modeReadWrite	    = 0x0002;
        public const int PCI8932_modeCreate		    = 0x00001000;
        public const int PCI8932_typeText		    = 0x00004000;

        /// <summary>
        /// Two register-space selectors, 0 and 1, of the same int type as GetDeviceAddr's
        /// RegisterID argument.
        /// </summary>
        public const int PCI8932_REG_MEM_PLXCHIP	= 0x0000;
        public const int PCI8932_REG_IO_CPLD		= 0x0001;

        // API Functions
        [DllImport("PCI8932.DLL")]
            unsafe public static extern IntPtr PCI8932_CreateDevice(int DeviceLgcID);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern IntPtr PCI8932_CreateDeviceEx(int DevicePhysID);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_GetDeviceCount(IntPtr hDevice);
        /// <summary>
        /// Both IDs come back through ref ints. C# requires ref arguments to be definitely
        /// assigned, so the caller must initialise them before the call.
        /// </summary>
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_GetDeviceCurrentID(IntPtr hDevice,ref int DeviceLgcID,ref int DevicePhysID);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_ListDeviceDlg(IntPtr hDevice);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_ReleaseDevice(IntPtr hDevice);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_InitDeviceAD(IntPtr hDevice,ref PCI8932_PARA_AD pADPara);
        /// <summary>
        /// ADBuffer is a blittable ushort array, so the library writes straight into it.
        /// nReadSizeWords counts ushort elements, not bytes. With a 1024-element buffer the caller
        /// passes 1024, and nRetSizeWords receives how many elements were actually filled.
        /// </summary>
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_ReadDeviceAD(IntPtr hDevice, ushort[] ADBuffer,int nReadSizeWords, ref int nRetSizeWords);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_ReleaseDeviceAD(IntPtr hDevice);

        /// <summary>
        /// The struct is passed by reference, so Load and Reset can overwrite every field of the
        /// caller's copy in place.
        /// </summary>
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_SaveParaAD(IntPtr hDevice,ref PCI8932_PARA_AD pADPara);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_LoadParaAD(IntPtr hDevice,ref PCI8932_PARA_AD pADPara);
        [DllImport("PCI8932.DLL")]
            unsafe public static extern int PCI8932_ResetParaAD(IntPtr hDevice,ref PCI8932_PARA_AD pADPara);

            /// <summary>
            /// The sample value comes before the channel number, which is the reverse of most
            /// argument orders in this class.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WriteDeviceDA(IntPtr hDevice,short nDAData,int nDAChannel);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_SetDeviceCNT(IntPtr hDevice,uint ContrlMode,uint CNTVal,uint ulChannel);
            /// <summary>
            /// The counter value is written into the ref uint for the channel given in ulChannel.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_GetDeviceCNT(IntPtr hDevice,ref uint pCNTVal,uint ulChannel);
            /// <summary>
            /// The DO and DI state arrays are blittable byte arrays, so the caller sizes them
            /// beforehand and the library reads or writes their elements directly.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_SetDeviceDO(IntPtr hDevice,byte[] bDOSts);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_GetDeviceDI(IntPtr hDevice,byte[] bDISts);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_RetDeviceDO(IntPtr hDevice,byte[] bDOSts);

            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_GetDeviceAddr(IntPtr hDevice, ref uint LinearAddr,ref uint PhysAddr, int RegisterID);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_GetDeviceBar(IntPtr hDevice, uint[] pulPCIBar);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_GetDevVersion(IntPtr hDevice, ref uint pulFmwVersion, ref uint pulDriverVersion);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WriteRegisterByte(IntPtr hDevice, uint LinearAddr,uint OffsetBytes,byte Value);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WriteRegisterWord(IntPtr hDevice, uint LinearAddr,uint OffsetBytes,ushort Value);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WriteRegisterULong(IntPtr hDevice, uint LinearAddr,uint OffsetBytes,uint Value);
            /// <summary>
            /// The register and port read functions return the value read itself rather than a
            /// status code, unlike the write functions, which return int.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern byte PCI8932_ReadRegisterByte(IntPtr hDevice, uint LinearAddr, uint OffsetBytes);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern ushort PCI8932_ReadRegisterWord(IntPtr hDevice, uint LinearAddr, uint OffsetBytes);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern uint PCI8932_ReadRegisterULong(IntPtr hDevice, uint LinearAddr, uint OffsetBytes);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WritePortByte(IntPtr hDevice, uint nPort, byte Value);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WritePortWord(IntPtr hDevice, uint nPort, ushort Value);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int PCI8932_WritePortULong(IntPtr hDevice, uint nPort, uint Value);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern byte PCI8932_ReadPortByte(IntPtr hDevice, uint nPort);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern ushort PCI8932_ReadPortWord(IntPtr hDevice, uint nPort);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern uint PCI8932_ReadPortULong(IntPtr hDevice, uint nPort);

            [DllImport("PCI8932.DLL")]
                unsafe public static extern IntPtr PCI8932_CreateFileObject(IntPtr hDevice, string strFileName,int Mode);
            /// <summary>
            /// The buffer argument is a ref to a single short. To pass a block, the caller passes
            /// ref to the first array element. Sizes are in bytes, so 100 shorts need
            /// nWriteSizeBytes of 200.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_WriteFile(IntPtr hFileObject,ref short pDataBuffer, int nWriteSizeBytes);
            /// <summary>
            /// nOffsetBytes and nReadSizeBytes are likewise byte counts, so reading 50 shorts means
            /// passing 100.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_ReadFile(IntPtr hFileObject,ref short  pDataBuffer, int nOffsetBytes, int nReadSizeBytes);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_SetFileOffset(IntPtr hFileObject,int nOffsetBytes);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern uint PCI8932_GetFileLength(IntPtr hFileObject);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_ReleaseFile(IntPtr hFileObject);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern uint PCI8932_GetDiskFreeBytes(string strDiskName);


            [DllImport("PCI8932.DLL")]
                unsafe public static extern IntPtr PCI8932_CreateSystemEvent();
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_ReleaseSystemEvent(IntPtr hEvent);

            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_DelayTimeUs(IntPtr hDevice,int nTimeUs);

            /// <summary>
            /// The saved value goes in as int, but LoadParaInt returns uint, so callers cast the
            /// result back to int.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_SaveParaInt(IntPtr hDevice,string strParaName,int nValue);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern uint PCI8932_LoadParaInt(IntPtr hDevice,string strParaName,int nDefaultVal);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_SaveParaString(IntPtr hDevice,string strParaName,string strParaVal);
            /// <summary>
            /// The library writes the value into the StringBuilder's buffer, so the caller must
            /// give it enough capacity before the call to hold the longest expected value.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_LoadParaString(IntPtr hDevice,string strParaName,System.Text.StringBuilder strParaVal,string strDefaultVal);

            /// <summary>
            /// The error text is written into the supplied StringBuilder, so its capacity must be
            /// set large enough beforehand. The uint result is returned separately from that text.
            /// </summary>
            [DllImport("PCI8932.DLL")]
                unsafe public static extern uint PCI8932_GetLastErrorEx(string strFuncName,System.Text.StringBuilder strErrorMsg);
            [DllImport("PCI8932.DLL")]
                unsafe public static extern int  PCI8932_RemoveLastErrorEx(string strFuncName);
    }

}
