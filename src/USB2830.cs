/*
 * Declares P/Invoke bindings into USB2830.DLL, grouped into device, analog input, digital I/O,
 * file, thread and miscellaneous calls, together with the USB2830_PARA_AD struct and the integer
 * codes that go into its fields. The create calls return an IntPtr handle that is then passed as
 * the first argument of most other device calls, and USB2830_CreateFileObject returns a second
 * handle used by the file calls. The parameter struct is passed by reference to the init, save,
 * load and reset calls, so one instance carries settings between them.
 */
using System;
using System.Runtime.InteropServices;

namespace Sys
{
	public class USB2830
	{

	//////////////////////////////////////////////////////////////////////////
	//						STRUCTURE DECLARATION							//
	//////////////////////////////////////////////////////////////////////////

        //	USB2830 PARAMETER ARGUMENTS
        public struct USB2830_PARA_AD
        {
            /// <summary>
            /// Without a StructLayout attribute, C# lays this struct out sequentially, so native
            /// code sees sixteen consecutive 32-bit ints in exactly this order; adding, removing or
            /// reordering a field shifts what every later field means to the DLL.
            /// </summary>
            public int CheckStsMode;
            public int ADMode;                // AD mode
            public int FirstChannel;
            public int LastChannel;
            public int Frequency;
            public int InputRange;
            public int GroupInterval;
            public int LoopsOfGroup;
            public int Gains;
            public int TriggerMode;
            public int TriggerType;
            public int TriggerDir;
            public int TrigWindow;
            public int GroundingMode;
            public int ClockSource;
            /// <summary>
            /// Keeping this as int rather than bool leaves every field an int, so the struct stays
            /// blittable and is passed without conversion.
            /// </summary>
            public int bClockOutput;            // FALSE or TRUE
        }


		//////////////////////////////////////////////////////////////////////////
		//							MACRO DEFINITION							//
		//////////////////////////////////////////////////////////////////////////

		//////////////	USB2830 CONSTANT		//////////////

        public const int USB2830_CHKSTSMODE_HALF = 0;
        public const int USB2830_CHKSTSMODE_NPT = 1;
        public const int USB2830_ADMODE_SEQUENCE = 0;
        public const int USB2830_ADMODE_GROUP = 1;

        /// <summary>
        /// These are codes stored in InputRange, not voltages; the millivolt span appears only in
        /// each name.
        /// </summary>
        public const int USB2830_INPUT_N10000_P10000mV = 0;
        public const int USB2830_INPUT_N5000_P5000mV = 1;
        public const int USB2830_INPUT_N2500_P2500mV = 2;
        public const int USB2830_INPUT_0_P10000mV = 3;

        /// <summary>
        /// Codes for the Gains field, numbered 0 to 3 in the same order as the multipliers in their
        /// names.
        /// </summary>
        public const int USB2830_GAINS_1MULT = 0;
        public const int USB2830_GAINS_2MULT = 1;
        public const int USB2830_GAINS_4MULT = 2;
        public const int USB2830_GAINS_8MULT = 3;

        public const int USB2830_TRIGMODE_SOFT = 0;
        public const int USB2830_TRIGMODE_POST = 1;
        public const int USB2830_TRIGTYPE_EDGE = 0;
        public const int USB2830_TRIGTYPE_PULSE = 1;
        public const int USB2830_TRIGDIR_NEGATIVE = 0;
        public const int USB2830_TRIGDIR_POSITIVE = 1;
        public const int USB2830_TRIGDIR_POSIT_NEGAT = 2;

        public const int USB2830_GNDMODE_SE = 0;
        public const int USB2830_GNDMODE_DI = 1;

        public const int USB2830_CLOCKSRC_IN = 0;
        public const int USB2830_CLOCKSRC_OUT = 1;


        /// <summary>
        /// The first three values are consecutive, while modeCreate sits apart at 0x1000.
        /// </summary>
        public const int USB2830_modeRead = 0x00000000;
        public const int USB2830_modeWrite = 0x00000001;
        public const int USB2830_modeReadWrite = 0x00000002;
        public const int USB2830_modeCreate = 0x00001000;
        
        public const int USB2830_MAX_AD_CHANNELS = 32;

        /// <summary>
        /// The lengths double at each step, from 1024 for the first constant to 32768 for the last.
        /// </summary>
        public const int FIFO_IDT7202_LENGTH = 1024;
        public const int FIFO_IDT7203_LENGTH = 2048;
        public const int FIFO_IDT7204_LENGTH = 4096;
        public const int FIFO_IDT7205_LENGTH = 8192;
        public const int FIFO_IDT7206_LENGTH = 16384;
        public const int FIFO_IDT7207_LENGTH = 32768;


        ///////////////		DEVICE RELATIVE		//////////////

		[DllImport("USB2830.DLL")]
        public static extern System.IntPtr USB2830_CreateDevice(int DeviceLgcID);

        /// <summary>
        /// None of these imports sets CharSet or CallingConvention, so string arguments are
        /// marshaled as ANSI and calls use the platform default convention; handles are IntPtr so
        /// they keep pointer width in both 32- and 64-bit processes.
        /// </summary>
        [DllImport("USB2830.DLL")]
        public static extern System.IntPtr USB2830_CreateDeviceEx(int DevicePhysID);

        [DllImport("USB2830.DLL")]
        public static extern int USB2830_GetDeviceCount(System.IntPtr hDevice);

        /// <summary>
        /// Both ref parameters pass the address of the caller's variables, so whatever the DLL
        /// writes there lands directly in them.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern int USB2830_GetDeviceCurrentID(System.IntPtr hDevice, ref int DeviceLgcID, ref int DevicePhysID);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ListDeviceDlg();

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ResetDevice(System.IntPtr hDevice);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ReleaseDevice(System.IntPtr hDevice);


        /// <summary>
        /// The struct goes by reference, so the DLL receives its address and can both read and
        /// overwrite the caller's copy.
        /// </summary>
        [DllImport("USB2830.DLL")]
        public static extern int USB2830_InitDeviceAD(System.IntPtr hDevice, ref USB2830_PARA_AD pADPara);

        /// <summary>
        /// UInt16[] is blittable and is passed as a pointer to its first element, so the DLL never
        /// sees the array length; nReadSizeWords counts UInt16 elements and should be at most
        /// ADBuffer.Length, and nRetSizeWords receives the count the call reports.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ReadDeviceAD(System.IntPtr hDevice, UInt16[] ADBuffer, int nReadSizeWords, ref int nRetSizeWords);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ReleaseDeviceAD(System.IntPtr hDevice);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_SaveParaAD(System.IntPtr hDevice, ref USB2830_PARA_AD pADPara);

        [DllImport("USB2830.DLL")]
        public static extern int USB2830_LoadParaAD(System.IntPtr hDevice, ref USB2830_PARA_AD pADPara);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ResetParaAD(System.IntPtr hDevice, ref USB2830_PARA_AD pADPara);


        /// <summary>
        /// As with ADBuffer, only a pointer to element zero reaches the DLL, so the array's size
        /// has to fit what the call reads or writes.
        /// </summary>
        [DllImport("USB2830.DLL")]
        public static extern int USB2830_GetDeviceDI(System.IntPtr hDevice, byte[] bDISts);
        [DllImport("USB2830.DLL")]
        public static extern int USB2830_SetDeviceDO(System.IntPtr hDevice, byte[] bDOSts);

        /// <summary>
        /// Both versions come back through UInt32 refs written by the callee.
        /// </summary>
        [DllImport("USB2830.DLL")]
        public static extern int USB2830_GetDevVersion(System.IntPtr hDevice, ref UInt32 pulFmwVersion, ref UInt32 pulDriverVersion);


        ///////////////		FILE RELATIVE		//////////////

        [DllImport("USB2830.DLL")]
		public static extern System.IntPtr USB2830_CreateFileObject(System.IntPtr hDevice, string strFileName, int Mode);

        /// <summary>
        /// ref Int16 passes a single element's address; passing ref buffer[0] hands over the whole
        /// array. Sizes are in bytes, so 512 Int16 samples means nWriteSizeBytes = 1024.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern int USB2830_WriteFile(System.IntPtr hFileObject, ref Int16 pDataBuffer, int nWriteSizeBytes);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ReadFile(System.IntPtr hFileObject, ref Int16 pDataBuffer, int OffsetBytes, int nReadSizeBytes);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_SetFileOffset(System.IntPtr hFileObject, int nOffsetBytes);

        /// <summary>
        /// The length is returned as UInt32, so casting to int turns values above int.MaxValue
        /// negative.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern UInt32 USB2830_GetFileLength(System.IntPtr hFileObject);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_ReleaseFile(System.IntPtr hFileObject);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_GetDiskFreeBytes(string strDiskName);


        ///////////////		THREAD RELATIVE		//////////////

        [DllImport("USB2830.DLL")]
        public static extern System.IntPtr USB2830_CreateSystemEvent();

        [DllImport("USB2830.DLL")]
        public static extern int USB2830_ReleaseSystemEvent(System.IntPtr hEvent);

        /// <summary>
        /// RoutineAddr is a raw function pointer; if it comes from
        /// Marshal.GetFunctionPointerForDelegate, the delegate must stay referenced for as long as
        /// the thread can call it.
        /// </summary>
        [DllImport("USB2830.DLL")]
        public static extern int USB2830_CreateVBThread(ref System.IntPtr hThread, System.IntPtr RoutineAddr);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_TerminateVBThread(System.IntPtr hThread);


        ///////////////		MISCELLANEOUS		//////////////

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_kbhit();

        /// <summary>
        /// The char return is marshaled under the default ANSI setting.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern char USB2830_getch();

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_SaveParaInt(System.IntPtr hDevice, string strParaName, int nValue);

        /// <summary>
        /// The result is UInt32 while the default is an int, so a negative default comes back as a
        /// large unsigned value unless it is cast back.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern UInt32 USB2830_LoadParaInt(System.IntPtr hDevice, string strParaName, int nDefaultVal);

        [DllImport("USB2830.DLL")]
		public static extern int USB2830_SaveParaString(System.IntPtr hDevice, string strParaName, string strParaVal);

        /// <summary>
        /// The DLL writes into the StringBuilder's buffer, so its capacity must be set large enough
        /// before the call.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern int USB2830_LoadParaString(System.IntPtr hDevice, string strParaName, System.Text.StringBuilder strParaVal, string strDefaultVal);

        /// <summary>
        /// The error text is written into strErrorMsg the same way, so it also needs enough
        /// capacity beforehand.
        /// </summary>
        [DllImport("USB2830.DLL")]
		public static extern UInt32 USB2830_GetLastErrorEx(string strFuncName, System.Text.StringBuilder strErrorMsg);

	} 

} 
