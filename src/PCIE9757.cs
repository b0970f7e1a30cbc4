/*
 * Declares managed bindings to the native PCIE9757.DLL for an analog-input acquisition board:
 * integer option codes, three structs the DLL reads or fills, and static extern entry points that
 * .NET marshals directly into the DLL. PCIE9757_CreateDevice returns an IntPtr handle, and every
 * other device call takes such a handle as its first argument; only the two system-event calls
 * work without one. The acquisition calls come in three sets, Pro, Int and Dma, and each set has
 * its own Init, Start, Stop and Release entry. The class keeps no state of its own, so all device
 * state sits behind the handles inside the native library.
 */
using System;
using System.Runtime.InteropServices;
namespace Sys
{
    /// <summary>
    /// A holder for constants, structs and static externs only, with no instance members.
    /// PCIE9757.DLL is not loaded when the class is first referenced but on the first extern call,
    /// so a missing DLL or a renamed entry point shows up at that call as DllNotFoundException or
    /// EntryPointNotFoundException.
    /// </summary>
    public class PCIE9757
    {

        //---------------------------------  PCIE9757 Constant definition ------------------------------------//

        //-----------------------------------AD Input Range-------------------------------------------------------
        public const Int32 PCIE9757_INPUT_N10000_P10000mV = (0);
        /// <summary>
        /// Range codes 0 to 2 name bipolar spans and 3 to 4 unipolar spans starting at 0 mV. The
        /// InputRange fields take one of these small codes, never a millivolt value.
        /// </summary>
        public const Int32 PCIE9757_INPUT_N5000_P5000mV = (1);
        public const Int32 PCIE9757_INPUT_N2500_P2500mV = (2);
        public const Int32 PCIE9757_INPUT_0_P10000mV = (3);
        public const Int32 PCIE9757_INPUT_0_P5000mV = (4);

        //--------------------------------------AD gains----------------------------------------------------------
        public const Int32 PCIE9757_GAINS_1MULT = (0);
        /// <summary>
        /// The gain codes are exponents of the multipliers in their names: code n means a factor of
        /// 2^n. For example, PCIE9757_GAINS_4MULT is 2, and 2^2 = 4.
        /// </summary>
        public const Int32 PCIE9757_GAINS_2MULT = (1);
        public const Int32 PCIE9757_GAINS_4MULT = (2);
        public const Int32 PCIE9757_GAINS_8MULT = (3);

        //---------------------------------AD TriggerMode -------------------------------------------------------
        public const Int32 PCIE9757_TRIGMODE_SOFT = (0);
        /// <summary>
        /// Only two trigger-mode codes exist, and both are Int32 so they can be assigned straight
        /// to PCIE9757_PARA_AD.TriggerMode.
        /// </summary>
        public const Int32 PCIE9757_TRIGMODE_POST = (1);

        //---------------------------------AD TriggerSrc --------------------------------------------------------
        public const Int32 PCIE9757_TRIGSRC_ATR = (0);
        public const Int32 PCIE9757_TRIGSRC_DTR = (1);
        public const Int32 PCIE9757_TRIGSRC_PCI_TRIG0 = (2);

        //----------------------------------AD TriggerType -------------------------------------------------------
        public const Int32 PCIE9757_TRIGTYPE_EDGE = (0);
        public const Int32 PCIE9757_TRIGTYPE_PULSE = (1);

        //------------------------------------------AD TriggerDir------------------------------------------------------
        public const Int32 PCIE9757_TRIGDIR_NEGATIVE = (0);
        public const Int32 PCIE9757_TRIGDIR_POSITIVE = (1);
        /// <summary>
        /// Direction codes are sequential indices, not bit flags. POSIT_NEGAT is 2, and NEGATIVE |
        /// POSITIVE gives 1, so combining the two one-way codes with OR produces POSITIVE, not both
        /// directions.
        /// </summary>
        public const Int32 PCIE9757_TRIGDIR_POSIT_NEGAT = (2);

        //-------------------------------------- AD Clock Selection --------------------------------------------------
        public const Int32 PCIE9757_CLOCKSRC_IN = (0);
        /// <summary>
        /// These are the only two values defined for the ClockSource field.
        /// </summary>
        public const Int32 PCIE9757_CLOCKSRC_OUT = (1);

        //------------------------------------------------------AD DMA----------------------------------------------
        public const Int32 MAX_SEGMENT_COUNT = (64);

        //-------------------------------- FIFO Length  -----------------------------------------------------
        public const Int32 FIFO_IDT7202_LENGTH = (1024);
        /// <summary>
        /// The FIFO depths double from 1024 to 32768, that is 2^10 to 2^15. nFifoHalfLength in
        /// PCIE9757_InitDeviceIntAD is UInt32, and a constant expression such as
        /// FIFO_IDT7205_LENGTH / 2 = 4096 converts to it implicitly because it is in range. A
        /// non-constant Int32 needs an explicit cast.
        /// </summary>
        public const Int32 FIFO_IDT7203_LENGTH = (2048);
        public const Int32 FIFO_IDT7204_LENGTH = (4096);
        public const Int32 FIFO_IDT7205_LENGTH = (8192);
        public const Int32 FIFO_IDT7206_LENGTH = (16384);
        public const Int32 FIFO_IDT7207_LENGTH = (32768);

        //------------------------------------------ Device Resource Information Index --------------------------
        public const Int32 PCIE9757_REG_MEM_PLXCHIP = (0);

        //-----------------------------------------------AD Type-----------------------------------------------------
        public struct PCIE9757_PARA_AD
        {
            /// <summary>
            /// The struct has no StructLayout attribute, so it gets C#'s default sequential layout,
            /// and declaration order is the native field order. It holds twenty Int32 fields, 80
            /// bytes in total, and is passed by ref to the Init calls and to SaveParaAD, LoadParaAD
            /// and ResetParaAD. Reordering, inserting or widening any field shifts every later
            /// offset the DLL uses.
            /// </summary>
            public Int32 bChannelArray0;    // AD通道扫描标志
            public Int32 bChannelArray1;
            public Int32 bChannelArray2;
            public Int32 bChannelArray3;
            /// <summary>
            /// Each numbered group of four fields sits contiguously, at offsets 16, 32 and 48 for
            /// the range, gain and following groups.
            /// </summary>
            public Int32 InputRange0;       // 模拟输入范围
            public Int32 InputRange1;
            public Int32 InputRange2;
            public Int32 InputRange3;
            public Int32 Gains0;            // 增益设置
            public Int32 Gains1;
            public Int32 Gains2;
            public Int32 Gains3;
            public Int32 Frequency;         // 采样频率（100Hz~200,000Hz）
            public Int32 TriggerMode;       // 触发模式：分为软件触发和触发后采集
            public Int32 TriggerSource;     // 触发源选择：模拟触发、数字触发、PCI触发
            public Int32 TriggerType;       // 触发类型：边沿触发和脉冲触发（正脉冲或负脉冲）
            public Int32 TriggerDir;        // 触发方向：上升沿、下降沿、上升下降都可
            /// <summary>
            /// The trigger level is an Int32, so no fractional value can be stored here.
            /// </summary>
            public Int32 TrigLevelVolt;     // AD模拟触发电平
            public Int32 TrigWindow;        // 脉宽触发窗口
            public Int32 ClockSource;       // AD采样时钟源选择
        };
        //------------------------------------------------------AD Status Type------------------------------
        public struct PCIE9757_STATUS_AD
        {
            /// <summary>
            /// Five Int32 fields, 20 bytes in declaration order, filled through the ref argument of
            /// PCIE9757_GetDevStatusProAD. They are declared Int32, not bool, so the native 4-byte
            /// values arrive unchanged and must be compared as integers.
            /// </summary>
            public Int32 bNotEmpty;
            public Int32 bHalf;
            public Int32 bDynamic_Overflow;
            public Int32 bStatic_Overflow;
            public Int32 bTriggerFlag;
        };

        //-----------------------------------------------AD DMA Type-------------------------------
        public struct PCIE9757_STATUS_DMA
        {
            /// <summary>
            /// The struct is 66 Int32 fields, 264 bytes: this field at offset 0, then the
            /// per-segment fields, then the overflow field.
            /// </summary>
            public Int32 iCurSegmentID;
            /// <summary>
            /// There are sixty-four separate fields, bSegmentSts0 to bSegmentSts63, one for each of
            /// the MAX_SEGMENT_COUNT = 64 segments. Because they are fields rather than an array,
            /// the struct needs no MarshalAs attribute. Code that picks segment n by number must
            /// map n to a field itself, for example with a switch.
            /// </summary>
            public Int32 bSegmentSts0;
            public Int32 bSegmentSts1;
            public Int32 bSegmentSts2;
            public Int32 bSegmentSts3;
            public Int32 bSegmentSts4;
            public Int32 bSegmentSts5;
            public Int32 bSegmentSts6;
            public Int32 bSegmentSts7;
            public Int32 bSegmentSts8;
            public Int32 bSegmentSts9;
            public Int32 bSegmentSts10;
            public Int32 bSegmentSts11;
            public Int32 bSegmentSts12;
            public Int32 bSegmentSts13;
            public Int32 bSegmentSts14;
            public Int32 bSegmentSts15;
            public Int32 bSegmentSts16;
            public Int32 bSegmentSts17;
            public Int32 bSegmentSts18;
            public Int32 bSegmentSts19;
            public Int32 bSegmentSts20;
            public Int32 bSegmentSts21;
            public Int32 bSegmentSts22;
            public Int32 bSegmentSts23;
            public Int32 bSegmentSts24;
            public Int32 bSegmentSts25;
            public Int32 bSegmentSts26;
            public Int32 bSegmentSts27;
            public Int32 bSegmentSts28;
            public Int32 bSegmentSts29;
            public Int32 bSegmentSts30;
            public Int32 bSegmentSts31;
            public Int32 bSegmentSts32;
            public Int32 bSegmentSts33;
            public Int32 bSegmentSts34;
            public Int32 bSegmentSts35;
            public Int32 bSegmentSts36;
            public Int32 bSegmentSts37;
            public Int32 bSegmentSts38;
            public Int32 bSegmentSts39;
            public Int32 bSegmentSts40;
            public Int32 bSegmentSts41;
            public Int32 bSegmentSts42;
            public Int32 bSegmentSts43;
            public Int32 bSegmentSts44;
            public Int32 bSegmentSts45;
            public Int32 bSegmentSts46;
            public Int32 bSegmentSts47;
            public Int32 bSegmentSts48;
            public Int32 bSegmentSts49;
            public Int32 bSegmentSts50;
            public Int32 bSegmentSts51;
            public Int32 bSegmentSts52;
            public Int32 bSegmentSts53;
            public Int32 bSegmentSts54;
            public Int32 bSegmentSts55;
            public Int32 bSegmentSts56;
            public Int32 bSegmentSts57;
            public Int32 bSegmentSts58;
            public Int32 bSegmentSts59;
            public Int32 bSegmentSts60;
            public Int32 bSegmentSts61;
            public Int32 bSegmentSts62;
            public Int32 bSegmentSts63;
            /// <summary>
            /// This field follows the 64 segment fields at byte offset 260, which is 65 × 4. Adding
            /// or removing a segment field moves it.
            /// </summary>
            public Int32 bBufferOverflow;
        };

        //---------------------------------  PCIE9757 API provided by DLLs ------------------------------------//

        //------------------------------------DLL Entry Function definition ------------------------------------//
        // -----------------------------------------------Create Device Object------------------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern IntPtr PCIE9757_CreateDevice(Int32 DeviceLgcID);

        // -----------------------------BOOL WINAPI PCIE9757_GetDeviceCount(IntPtr hDevice)--------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_GetDeviceCount(IntPtr hDevice);

        //-------------------------------------------------Show Device Dialog--------------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ListDeviceDlg(IntPtr hDevice);

        //---------------------------------------------Release Device-----------------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReleaseDevice(IntPtr hDevice);

        //-------------------------------------------AD Calibration---------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ADCalibration(
                IntPtr hDevice);

        //----------------------------------------- AD Single Port Polling Start/ Stop Sampling -------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_InitDeviceProAD(
            IntPtr hDevice,
            ref PCIE9757_PARA_AD pADPara);

        /// <summary>
        /// The Npt and Half reads around this call take an Int32[] that the marshaller pins only
        /// while each call runs. No array length is passed alongside it, so nReadSizeWords must
        /// stay at or below ADBuffer.Length. Because the count argument is ref, C# requires the
        /// caller's Int32 to be assigned before the call.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_StartDeviceProAD(IntPtr hDevice);

        // --------------------------------------  AD Data NPT Transmission Mode -------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReadDeviceProAD_Npt(
            IntPtr hDevice,
            Int32[] ADBuffer,
            Int32 nReadSizeWords,
            ref Int32 nRetSizeWords);

        //----------------------------------------------- AD Device Status Query -----------------------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_GetDevStatusProAD(
                IntPtr hDevice,
            ref PCIE9757_STATUS_AD pADStatus);

        //---------------------------------------- AD Data Half Transfer Mode ----------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReadDeviceProAD_Half(IntPtr hDevice,
        Int32[] ADBuffer,
        Int32 nReadSizeWords, ref Int32 nRetSizeWords);

        //-------------------------------------AD Single Port Polling Mode, Stop Sampling--------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_StopDeviceProAD(IntPtr hDevice);

        //-----------------------------------------------Release the Device Object---------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReleaseDeviceProAD(IntPtr hDevice);

        //------------------------------------AD Start/Stop Sampling-----------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_InitDeviceIntAD(
            IntPtr hDevice,
            IntPtr hEvent,
            UInt32 nFifoHalfLength,
            ref PCIE9757_PARA_AD pPara);

        /// <summary>
        /// The Int set's reader, PCIE9757_ReadDeviceIntAD, takes ref Int32 instead of an array. To
        /// hand over a buffer, a caller passes the first element, for example ref buf[0], and that
        /// address stays fixed only for the duration of the call. Unlike the other reads, this
        /// reader returns UInt32.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_StartDeviceIntAD(IntPtr hDevice);

        //------------------------------------------------AD Data Read------------------------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern UInt32 PCIE9757_ReadDeviceIntAD(
            IntPtr hDevice,
            ref Int32 pADBuffer,
            Int32 nReadSizeWords,
            ref Int32 nRetSizeWords);

        //---------------------------------------------AD Sampling End------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_StopDeviceIntAD(IntPtr hDevice);

        //----------------------------------------------- Release Device Object-------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReleaseDeviceIntAD(IntPtr hDevice);

        //-----------------------------------------------AD Star/Stop Sampling(DMA Mode)-----------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_InitDeviceDmaAD(IntPtr hDevice, IntPtr hDmaEvent,
           ref Int32 ADBuffer, Int32 nReadSizeWords,
            Int32 nSegmentCount, Int32 nSegmentSizeWords, ref PCIE9757_PARA_AD pADPara);

        /// <summary>
        /// The segment count given to PCIE9757_InitDeviceDmaAD has to fit the status struct, which
        /// has room for at most MAX_SEGMENT_COUNT = 64 segment fields. PCIE9757_SetDevStatusDmaAD
        /// takes one Int32 buffer ID per call, so each segment flag is cleared by its own call.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_StartDeviceDmaAD(IntPtr hDevice);

        //------------------------------------------AD Device Status Query (DMA Mode)---------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_GetDevStatusDmaAD(
            IntPtr hDevice,
            ref PCIE9757_STATUS_DMA pDMAStatus);

        //---------------------------------------Clear DMA Buffer Status Flag---------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_SetDevStatusDmaAD(IntPtr hDevice, Int32 iClrBufferID);

        //------------------------------------------AD Sampling End---------------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_StopDeviceDmaAD(IntPtr hDevice);

        //----------------------------------------------- Release Device Object-----------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReleaseDeviceDmaAD(IntPtr hDevice);

        //---------------------------------------Parameter Handling ---------------------------------------------
        //-------------------------------------Save AD Configuration File-----------------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_SaveParaAD(IntPtr hDevice, ref PCIE9757_PARA_AD pADPara);

        //-------------------------------------AD Loading Configuration File-----------------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_LoadParaAD(IntPtr hDevice, ref PCIE9757_PARA_AD pADPara);

        //---------------------------------------AD Recover Default Configuration-----------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ResetParaAD(IntPtr hDevice, ref PCIE9757_PARA_AD pADPara);

        //----------------------AD Get the Firmware Version Number and the Driver Version Number-------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_GetDevVersion(
            IntPtr hDevice,
            ref UInt32 pulFmwVersion,
            ref UInt32 pulDriverVersion);

        //---------------------------------Read device resource information, internal calling function--------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_GetDeviceBar(
           IntPtr hDevice,
           UInt32[] pulPCIBar);

        //--------------------read/write register functions, internal calling functions--------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_WriteRegisterByte(
           IntPtr hDevice,
           UInt32 LinearAddr,
           UInt32 OffsetBytes,
           Byte Value);

        /// <summary>
        /// The register writers differ only in the width of Value: 1 byte for Byte, 2 bytes for
        /// UInt16 and 4 bytes for UInt32. All three take the same UInt32 LinearAddr and OffsetBytes
        /// pair and return an Int32.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_WriteRegisterWord(
            IntPtr hDevice,
            UInt32 LinearAddr,
            UInt32 OffsetBytes,
            UInt16 Value);

        /// <summary>
        /// This is the 32-bit writer. Writing a negative Int32 through it needs an unchecked cast
        /// to UInt32, for example -1 becomes 4294967295.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_WriteRegisterULong(
            IntPtr hDevice,
            UInt32 LinearAddr,
            UInt32 OffsetBytes,
            UInt32 Value);

        /// <summary>
        /// The register readers return the register value itself rather than a status code, so
        /// these signatures give the caller no separate success or failure result.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Byte PCIE9757_ReadRegisterByte(
             IntPtr hDevice,
            UInt32 LinearAddr,
            UInt32 OffsetBytes);

        /// <summary>
        /// The result is UInt16, and a value of 32768 or above turns negative if it is
        /// reinterpreted as Int16 with an unchecked cast.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern UInt16 PCIE9757_ReadRegisterWord(
            IntPtr hDevice,
            UInt32 LinearAddr,
            UInt32 OffsetBytes);

        /// <summary>
        /// The result is the full 32-bit UInt32. For example, 2147483648 becomes -2147483648 under
        /// an unchecked cast to Int32, and a checked cast throws OverflowException.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern UInt32 PCIE9757_ReadRegisterULong(
            IntPtr hDevice,
            UInt32 LinearAddr,
            UInt32 OffsetBytes);

        // -------------------------------Read and write IO port functions, internal calling functions-------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_WritePortByte(
            IntPtr hDevice,
            UInt32 nPort,
            Byte Value);

        /// <summary>
        /// The port writers take a single UInt32 port number instead of a LinearAddr and offset
        /// pair, but match the register writers in value widths and Int32 return.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_WritePortWord(
            IntPtr hDevice,
            UInt32 nPort,
            UInt16 Value);

        /// <summary>
        /// This is the 4-byte port writer. As with the register writer, negative Int32 data needs
        /// an unchecked cast to UInt32.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_WritePortULong(
            IntPtr hDevice,
            UInt32 nPort,
            UInt32 Value);

        /// <summary>
        /// Port readers likewise return the value read, with no status result, sized to the width
        /// in the function name.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern Byte PCIE9757_ReadPortByte(
            IntPtr hDevice,
            UInt32 nPort);

        /// <summary>
        /// This returns a 2-byte port value. Widening it to Int32 keeps it non-negative, with a
        /// range of 0 to 65535.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern UInt16 PCIE9757_ReadPortWord(
            IntPtr hDevice,
            UInt32 nPort);

        /// <summary>
        /// This returns a 4-byte port value. Values of 2147483648 and above do not fit Int32
        /// without an unchecked reinterpretation.
        /// </summary>
        [DllImport("PCIE9757.DLL")]
        public static extern UInt32 PCIE9757_ReadPortULong(
             IntPtr hDevice,
            UInt32 nPort);

        //---------------------Create an event Event, application called for DMA mode-------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern IntPtr PCIE9757_CreateSystemEvent();

        //------------------------Release an event Event ,application called for DMA mode-------------------------
        [DllImport("PCIE9757.DLL")]
        public static extern Int32 PCIE9757_ReleaseSystemEvent(IntPtr hEvent);
    }
}
