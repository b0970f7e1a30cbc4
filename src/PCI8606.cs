/*
 * Declares the managed entry points and data layouts for the native PCI8606 library, so C# code
 * can drive its analog input, DMA, counter, digital I/O, register and port access, file and
 * parameter helpers through platform invoke. Most calls take the IntPtr handle returned by
 * PCI8606_CreateDevice or PCI8606_CreateDeviceEx as their first argument. The class itself holds
 * no state, only constants and extern declarations. The three parameter and status structs are
 * copied field by field to and from native memory, so their field order and sizes are part of the
 * contract with the DLL. The integer constants name the codes that those struct fields and some
 * parameters accept.
 */
using System;
using System.Runtime.InteropServices;

namespace Sys
{
    /// <summary>
    /// Every member is a constant or a static extern, so the class is used without an instance.
    /// Each DllImport resolves PCI8606.DLL by name on first use, and a missing DLL or entry point
    /// shows up then as DllNotFoundException or EntryPointNotFoundException.
    /// </summary>
    public class PCI8606
    {
        // AD硬件参数结构
        public struct PCI8606_PARA_AD
        {
            /// <summary>
            /// With no StructLayout attribute a C# struct marshals sequentially, so these thirteen
            /// 4-byte ints form a 52-byte block in declaration order. Reordering, removing or
            /// retyping a field shifts every later offset. The same struct is passed by ref to the
            /// init, DMA init, save, load and reset calls.
            /// </summary>
            public int ADMode;                      // AD模式：0->序列扫描模式，1->分组模式, 用于区分AD数据采集方式
            public int FirstChannel;                // AD模拟通道起始值
            public int LastChannel;                 // AD模拟通道结束值
            public int Frequency;                   // 通道转换频率，单位:Hz
            public int GroupInterval;               // 在分组扫描方式下，两组间的时间间隔值, 单位: 1uSec
            public int LoopsOfGroup;                // 在分组扫描方式下，每一组中重复转换的次数

            /* Channel MV-Value Define
            0->-10000 -> +10000mV            1->-5000  -> +5000mv            2->-2500  -> +2500mv            3->-1250  -> +1250mv
            4-> 0     -> +10000mV            5-> 0     -> +5000mV            6-> 0     -> +2500mV            7-> 0     -> +1250mV
            */
            public int InputRange;                  // AD转换输入信号量程类型，见Channel MV-Value Define
            /// <summary>
            /// Takes PCI8606_TRIGMODE_SOFT or PCI8606_TRIGMODE_POST. TriggerType and TriggerDir
            /// take the PCI8606_TRIGTYPE_* and PCI8606_TRIGDIR_* constants, where direction 2 fires
            /// on both edges.
            /// </summary>
            public int TriggerMode;                 // AD转换触发模式设定,0->软件触发转换,1->后置触发
            public int TriggerType;                 // 触发类型：0->边沿触发，1->脉冲触发
            public int TriggerDir;                  // 触发方向：0->下降沿或者低电平，1->上升沿或者高电平，2->上升沿下降沿均触发

            /// <summary>
            /// Takes PCI8606_CLOCKSRC_IN (0) or PCI8606_CLOCKSRC_OUT (1). The counter constants
            /// PCI8606_CLOCKSRC_LOCAL_CLK and PCI8606_CLOCKSRC_CLOCK_IN share the numbers 0 and 1,
            /// but they belong to PCI8606_PARA_CNT.ClockSource.
            /// </summary>
            public int ClockSource;                 // 时钟来源：0->内部时钟，1->外部时钟
            public int bClockOutput;                // 是否输出内部时钟：0->禁止，1->允许
            public int TimeoutForNpt;               // NPT采集模式下的超时时间
        }

        /// <summary>
        /// These match the ADMode codes. GroupInterval and LoopsOfGroup only come into play with
        /// PCI8606_ADMODE_GROUP.
        /// </summary>
        public const int PCI8606_ADMODE_SEQUENCE = 0;
        public const int PCI8606_ADMODE_GROUP = 1;

        /// <summary>
        /// Codes 0 to 3 are bipolar spans that halve from ±10000 mV down to ±1250 mV, and codes 4
        /// to 7 are the same widths starting at 0. For example, code 5 gives 0 to +5000 mV.
        /// </summary>
        public const int PCI8606_INPUT_N10000_P10000mV = 0;
        public const int PCI8606_INPUT_N5000_P5000mV = 1;
        public const int PCI8606_INPUT_N2500_P2500mV = 2;
        public const int PCI8606_INPUT_N1250_P1250mV = 3;
        public const int PCI8606_INPUT_0_P10000mV = 4;
        public const int PCI8606_INPUT_0_P5000mV = 5;
        public const int PCI8606_INPUT_0_P2500mV = 6;
        public const int PCI8606_INPUT_0_P1250mV = 7;

        public const int PCI8606_TRIGMODE_SOFT = 0;
        public const int PCI8606_TRIGMODE_POST = 1;

        public const int PCI8606_TRIGTYPE_EDGE = 0;
        public const int PCI8606_TRIGTYPE_PULSE = 1;

        public const int PCI8606_TRIGDIR_NEGATIVE = 0;
        public const int PCI8606_TRIGDIR_POSITIVE = 1;
        public const int PCI8606_TRIGDIR_NEGAT_POSIT = 2;

        public const int PCI8606_CLOCKSRC_IN = 0;
        public const int PCI8606_CLOCKSRC_OUT = 1;

        public const int PCI8606_CLOCKOUT_DISABLE = 0;
        public const int PCI8606_CLOCKOUT_ENABLE = 1;

        /// <summary>
        /// PCI8606_STATUS_DMA has exactly this many segment status fields, bSegmentSts0 through
        /// bSegmentSts63. A DMA setup with more segments would have no field in which to report the
        /// extra ones.
        /// </summary>
        public const int PCI8606_MAX_SEGMENT_COUNT = 64;        // 每个DMA最大的分段数

        // AD状态结构
        public struct PCI8606_STATUS_AD
        {
            /// <summary>
            /// Eight ints (32 bytes) in this order, filled by PCI8606_GetDevStatusProAD. The
            /// b-prefixed fields are ints rather than bools, so test them against 0.
            /// </summary>
            public int bNotEmpty;                   // 采集缓冲区有数据
            public int bHalf;                       // 采集缓冲区达到半满
            public int bDynamic_Overflow;           // 采集缓冲区溢出
            public int bStatic_Overflow;            // NPT方式下FIFO 缓冲区溢出
            public int bConverting;                 // AD是否正在转换
            public int bTriggerFlag;                // 是否已被触发
            /// <summary>
            /// PCI8606_GetDevTriggerPos also returns this value, but through a uint instead of this
            /// int.
            /// </summary>
            public int nTriggerPos;                 // 触发点位置
            /// <summary>
            /// Counted in 16-bit words, the same unit as the nReadSizeWords argument of the read
            /// calls.
            /// </summary>
            public int nRemainWords;                // 采集缓冲区剩余尚未读取的字数
        }

        // DMA状态结构
        public struct PCI8606_STATUS_DMA
        {
            /// <summary>
            /// Sixty-six ints (264 bytes): the current segment ID, one status per segment, then
            /// bBufferOverflow at byte offset 260. The segments are separate fields rather than an
            /// array, so code that needs the status of a given segment number must pick the field
            /// explicitly. For example, segment 5 is read from bSegmentSts5, typically through a
            /// switch.
            /// </summary>
            public int iCurSegmentID;               // 当前段缓冲ID
            public int bSegmentSts0;                // 各段缓冲的状态
            public int bSegmentSts1;
            public int bSegmentSts2;
            public int bSegmentSts3;
            public int bSegmentSts4;
            public int bSegmentSts5;
            public int bSegmentSts6;
            public int bSegmentSts7;
            public int bSegmentSts8;
            public int bSegmentSts9;
            public int bSegmentSts10;
            public int bSegmentSts11;
            public int bSegmentSts12;
            public int bSegmentSts13;
            public int bSegmentSts14;
            public int bSegmentSts15;
            public int bSegmentSts16;
            public int bSegmentSts17;
            public int bSegmentSts18;
            public int bSegmentSts19;
            public int bSegmentSts20;
            public int bSegmentSts21;
            public int bSegmentSts22;
            public int bSegmentSts23;
            public int bSegmentSts24;
            public int bSegmentSts25;
            public int bSegmentSts26;
            public int bSegmentSts27;
            public int bSegmentSts28;
            public int bSegmentSts29;
            public int bSegmentSts30;
            public int bSegmentSts31;
            public int bSegmentSts32;
            public int bSegmentSts33;
            public int bSegmentSts34;
            public int bSegmentSts35;
            public int bSegmentSts36;
            public int bSegmentSts37;
            public int bSegmentSts38;
            public int bSegmentSts39;
            public int bSegmentSts40;
            public int bSegmentSts41;
            public int bSegmentSts42;
            public int bSegmentSts43;
            public int bSegmentSts44;
            public int bSegmentSts45;
            public int bSegmentSts46;
            public int bSegmentSts47;
            public int bSegmentSts48;
            public int bSegmentSts49;
            public int bSegmentSts50;
            public int bSegmentSts51;
            public int bSegmentSts52;
            public int bSegmentSts53;
            public int bSegmentSts54;
            public int bSegmentSts55;
            public int bSegmentSts56;
            public int bSegmentSts57;
            public int bSegmentSts58;
            public int bSegmentSts59;
            public int bSegmentSts60;
            public int bSegmentSts61;
            public int bSegmentSts62;
            public int bSegmentSts63;
            /// <summary>
            /// Must stay directly after bSegmentSts63. Inserting or dropping any segment field
            /// moves this flag away from byte offset 260.
            /// </summary>
            public int bBufferOverflow;             // 缓冲区是否溢出
        }

        // 计数器参数结构
        public struct PCI8606_PARA_CNT
        {
            /// <summary>
            /// Seven ints (28 bytes) in declaration order, passed by ref to PCI8606_InitDeviceCNT.
            /// FunctionMode takes PCI8606_FUNCMODE_COUNTER or PCI8606_FUNCMODE_TIMER.
            /// </summary>
            public int FunctionMode;                // 编/计数器工作模式, 0 -> 计数器, 1 -> 定时器
            /// <summary>
            /// Takes PCI8606_CLOCKSRC_LOCAL_CLK (0) or PCI8606_CLOCKSRC_CLOCK_IN (1), not the AD
            /// clock-source constants, even though the numbers coincide.
            /// </summary>
            public int ClockSource;                 // 编/计数器计数脉冲来源 0-> 板载固定计数脉冲, 1-> CLOCKIN脚输入的外部脉冲
            /// <summary>
            /// The nine gate modes map one to one onto PCI8606_GATEMODE_UNUSE_0 through
            /// PCI8606_GATEMODE_NSTART_NSTOP_8, and each constant's numeric suffix equals its
            /// value. For example, mode 5 counts from a rising edge on GATE until the next falling
            /// edge.
            /// </summary>
            public int GateMode;                    // 编/计数器门控信号模式选择，可选值为：0-8
            /*
             nGateMode=0:   计数器不使用门控信号
             nGateMode=1:   当GATE脚出现上升沿时编/计数器清零，并重新开始计数
             nGateMode=2:   当GATE脚出现下降沿时编/计数器清零，并重新开始计数
             nGateMode=3:   当GATE脚出现高电平时编/计数器清零，并重新开始计数
             nGateMode=4:   当GATE脚出现低电平时编/计数器清零，并重新开始计数
             nGateMode=5:   当GATE脚出现上升沿时启动计数，当GATE脚出现下降沿时停止计数
             nGateMode=6:   当GATE脚出现下降沿时启动计数，当GATE脚出现上升沿时停止计数
             nGateMode=7:   当GATE脚出现正脉冲时启动计数，再出现正脉冲时停止计数
             nGateMode=8:   当GATE脚出现负脉冲时启动计数，再出现负脉冲时停止计数
             */
            public int bEnableBuffer;               // 编/计数器有溢出时是否把前一有效数据缓存：0-> 不缓存，1-> 缓存
            public int OutputDir;                   // 输出脉冲 / 电平 0-> 低电平或负脉冲， 1-> 高电平或正脉冲
            public int bCoutinue;                   // 工作模式： 0->输出固定计数值脉冲后停止工作， 1->连续计数

            /// <summary>
            /// Takes PCI8606_OUTPUTTYPE_TOGGLE or PCI8606_OUTPUTTYPE_PULSE. With a pulse, OutputDir
            /// (PCI8606_OUTPUTDIR_NEGATIVE or PCI8606_OUTPUTDIR_POSITIVE) selects negative or
            /// positive pulses.
            /// </summary>
            public int OutputType;                  // 计数器溢出输出类型 0-> 翻转， 1-> 脉冲
        }

        public const int PCI8606_FUNCMODE_COUNTER = 0;
        public const int PCI8606_FUNCMODE_TIMER = 1;

        public const int PCI8606_CLOCKSRC_LOCAL_CLK = 0;
        public const int PCI8606_CLOCKSRC_CLOCK_IN = 1;

        public const int PCI8606_CLOCKDIR_POSTIVE = 0;
        public const int PCI8606_CLOCKDIR_NEGATIVE = 1;

        public const int PCI8606_GATEMODE_UNUSE_0 = 0;
        public const int PCI8606_GATEMODE_RISING_1 = 1;
        public const int PCI8606_GATEMODE_FALLING_2 = 2;
        public const int PCI8606_GATEMODE_POSITIVE_3 = 3;
        public const int PCI8606_GATEMODE_NEGATIVE_4 = 4;
        public const int PCI8606_GATEMODE_RSTART_FSTOP_5 = 5;
        public const int PCI8606_GATEMODE_FSTART_RSTOP_6 = 6;
        public const int PCI8606_GATEMODE_PSTART_PSTOP_7 = 7;
        public const int PCI8606_GATEMODE_NSTART_NSTOP_8 = 8;

        public const int PCI8606_OUTPUTDIR_NEGATIVE = 0;
        public const int PCI8606_OUTPUTDIR_POSITIVE = 1;

        public const int PCI8606_OUTPUTTYPE_TOGGLE = 0;
        public const int PCI8606_OUTPUTTYPE_PULSE = 1;

        /// <summary>
        /// Returns the opaque handle that the AD, counter, digital I/O, register, port, file and
        /// parameter calls take as hDevice. It selects the board by DeviceID, whereas
        /// PCI8606_CreateDeviceEx selects it by physical ID.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern System.IntPtr PCI8606_CreateDevice(int DeviceID);

        [DllImport("PCI8606.DLL")]
        public static extern System.IntPtr PCI8606_CreateDeviceEx(int DevicePhysID);     // PCI设备物理ID 0->1st attached device, 1->2nd attached device

        /// <summary>
        /// Takes a handle rather than an ID, so a device must already have been created before this
        /// is called.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_GetDeviceCount(IntPtr hDevice);

        /// <summary>
        /// Both IDs come back through ref ints. C# requires ref arguments to be definitely
        /// assigned, so pass initialized variables.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        /*
         Description:    取得设备当前逻辑ID和物理ID
         Parameters:      hDevice  --- PCI8606_CreateDevice返回的设备句柄
                         DeviceLgcID  ---  设备逻辑ID
                        DevicePhysID  --- 设备物理ID
        */
        public static extern int PCI8606_GetDeviceCurrentID(IntPtr hDevice, ref int DeviceLgcID, ref int DevicePhysID);

        [DllImport("PCI8606.DLL")]
        /*
         Description:    列出当前计算机可用设备的逻辑ID和物理ID
        */
        public static extern int PCI8606_ListDeviceDlg(IntPtr hDevice);

        /// <summary>
        /// Takes the handle from either create call. The AD, DMA, counter, file and event objects
        /// each have their own release call.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        /*
         Description:    释放设备对象
        */
        public static extern int PCI8606_ReleaseDevice(IntPtr hDevice);

        [DllImport("PCI8606.DLL")]
        // 设置AD转换频率
        public static extern int PCI8606_SetDevFrequencyAD(IntPtr hDevice, int nFrequency);

        /// <summary>
        /// The position is written through a ref uint.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 获取触发点位置
        public static extern int PCI8606_GetDevTriggerPos(IntPtr hDevice, ref uint nTriggerPos);

        // 初始化AD 
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_InitDeviceProAD(IntPtr hDevice, ref PCI8606_PARA_AD pADPara);

        /// <summary>
        /// Starts conversion using the parameters given to PCI8606_InitDeviceProAD.
        /// PCI8606_StopDeviceProAD stops it.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // AD设备开始转换
        public static extern int PCI8606_StartDeviceProAD(IntPtr hDevice);

        /// <summary>
        /// Pass the first element of a short array, e.g. ref buf[0]; the marshaller gives the DLL
        /// the address of that element. nReadSizeWords must therefore not exceed buf.Length.
        /// nRetSizeWords reports how many 16-bit samples were actually stored.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_ReadDeviceProAD_Npt(IntPtr hDevice, ref Int16 ADBuffer, int nReadSizeWords, ref int nRetSizeWords);

        [DllImport("PCI8606.DLL")]
        // 获取AD通道当前状态
        // Parameters:
        // hDevice -- 对象句柄
        // ADStatus -- AD状态
        public static extern int PCI8606_GetDevStatusProAD(IntPtr hDevice, ref PCI8606_STATUS_AD pADStatus);

        /// <summary>
        /// Uses the same buffer contract as the NPT read. PCI8606_STATUS_AD.bHalf reports the
        /// half-full state this read is named for.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 半满模式下读取指定数量AD值
        // Parameters:
        // hDevice -- 对象句柄
        // ADBuffer -- AD数据缓冲区
        // nReadSizeWords -- 读取数据数量
        // nRetSizeWords -- 实际读取数据数量
        public static extern int PCI8606_ReadDeviceProAD_Half(IntPtr hDevice, ref Int16 ADBuffer, int nReadSizeWords, ref int nRetSizeWords);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_StopDeviceProAD(IntPtr hDevice);

        /// <summary>
        /// Releases the AD setup made by PCI8606_InitDeviceProAD. The DMA path has its own release,
        /// PCI8606_ReleaseDeviceDmaAD.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        /// <summary>
        /// 释放AD设备
        /// </summary>
        /// <param name="hDevice"></param>
        /// <returns></returns>
        public static extern int PCI8606_ReleaseDeviceProAD(IntPtr hDevice);

        /// <summary>
        /// hDmaEvent can be a handle from PCI8606_CreateSystemEvent. nSegmentCount is bounded by
        /// PCI8606_MAX_SEGMENT_COUNT (64), since PCI8606_STATUS_DMA reports at most 64 segments.
        /// ADBuffer is passed as ref buf[0], so the array must hold at least nReadSizeWords shorts.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        /// <summary>
        /// AD DMA方式初始化
        /// </summary>
        /// <param name="hDevice">句柄</param>
        /// <param name="hDmaEvent">DMA事件句柄</param>
        /// <param name="ADBuffer">AD数据缓冲区</param>
        /// <param name="nReadSizeWords">读取数据数量</param>
        /// <param name="nSegmentCount">DMA分段数</param>
        /// <param name="nSegmentSizeWords">DMA分段长度(单位是1WORD=16位)</param>
        /// <param name="pADPara">AD参数</param>
        /// <returns></returns>
        public static extern int PCI8606_InitDeviceDmaAD(IntPtr hDevice,
                                               IntPtr hDmaEvent,
                                               ref Int16 ADBuffer,
                                               int nReadSizeWords,
                                              int nSegmentCount,
                                              int nSegmentSizeWords,
                                              ref PCI8606_PARA_AD pADPara);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_StartDeviceDmaAD(IntPtr hDevice);

        /// <summary>
        /// Fills PCI8606_STATUS_DMA with the current segment ID, one status per segment and the
        /// overflow flag.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_GetDevStatusDmaAD(IntPtr hDevice, ref PCI8606_STATUS_DMA pDMAStatus);

        /// <summary>
        /// iClrBufferID is a single segment number, in the same numbering as iCurSegmentID and the
        /// bSegmentSts fields.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_SetDevStatusDmaAD(IntPtr hDevice, int iClrBufferID);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_StopDeviceDmaAD(IntPtr hDevice);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_ReleaseDeviceDmaAD(IntPtr hDevice);

        /// <summary>
        /// Save, load and reset all take the struct by ref, which lets the DLL write values back
        /// into the caller's instance.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 保存AD参数
        public static extern int PCI8606_SaveParaAD(IntPtr hDevice, ref PCI8606_PARA_AD ADPara);

        [DllImport("PCI8606.DLL")]
        // 读取AD参数
        public static extern int PCI8606_LoadParaAD(IntPtr hDevice, ref PCI8606_PARA_AD ADPara);

        [DllImport("PCI8606.DLL")]
        // 复位AD参数
        public static extern int PCI8606_ResetParaAD(IntPtr hDevice, ref PCI8606_PARA_AD ADPara);


        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_InitDeviceCNT(IntPtr hDevice, ref PCI8606_PARA_CNT CNTPara);

        /// <summary>
        /// Takes the frequency as a double and returns a uint, unlike the int status most other
        /// calls return.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description:     设置计数器时钟频率
        // Parameters :      hDevice --- Device object
        //                               Frequency --- 时钟Frequency
        public static extern uint PCI8606_SetLCLKFreqCNT(IntPtr hDevice, double Frequency);

        /// <summary>
        /// CNTVal and WidthVal are unsigned 32-bit values. PCI8606_GetDeviceCNT reads them back
        /// through ref uints.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_SetDeviceCNT(IntPtr hDevice, uint CNTVal, uint WidthVal);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_GetDeviceCNT(IntPtr hDevice, ref uint pCNTVal, ref uint pWidthVal);

        /// <summary>
        /// By default each ref bool is marshalled as a 4-byte Win32 BOOL, so any nonzero value
        /// reads as true.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_GetDevStatusCNT(IntPtr hDevice, ref bool bOverflow, ref bool bBufferRefresh, ref bool bBufferLost);

        /// <summary>
        /// Each true argument clears one flag and each false leaves it alone. For example, (true,
        /// false, false) clears only the overflow flag.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description:        清CNT溢出、缓冲区更新和缓冲区丢失标志
        // Parameters:
        //  hDevice -- 对象句柄
        //  bClrOverflow -- true -> CNT溢出标志
        //  bClrBufferRefresh -- true -> 缓冲区更新标志
        //  bClrBufferLost -- true -> 缓冲区丢失标志
        public static extern int PCI8606_ClrDevStatusCNT(IntPtr hDevice, bool bClrOverflow, bool bClrBufferRefresh, bool bClrBufferLost);

        [DllImport("PCI8606.DLL")]
        // 释放计数器
        public static extern int PCI8606_ReleaseDeviceCNT(IntPtr hDevice);

        /// <summary>
        /// All eight inputs arrive together in one byte through the ref argument.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 获取数字量输入通道（8位）
        public static extern int PCI8606_GetDeviceDI(IntPtr hDevice, ref Byte bDISts);

        /// <summary>
        /// The output byte is passed by ref even though it is only being set. PCI8606_RetDeviceDO
        /// returns the value last set, through a byte of the same kind.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 设置数字量输出通道（8位）
        public static extern int PCI8606_SetDeviceDO(IntPtr hDevice, ref Byte bDOSts);


        [DllImport("PCI8606.DLL")]
        // 返回数字量输出通道设置值　（8位）
        public static extern int PCI8606_RetDeviceDO(IntPtr hDevice, ref Byte bDOSts);

        /// <summary>
        /// Both addresses come back as 32-bit values. LinearAddr is what the ReadRegister and
        /// WriteRegister calls take as their LinearAddr argument, with OffsetBytes applied on top.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description:       返回某寄存器的实际物理地址和虚拟地址
        // Parameters:
        // hDevice -- 对象句柄
        // LinearAddr -- 返回虚拟地址
        // PhysAddr -- 返回物理地址
        // RegisterID -- PCI寄存器号
        public static extern int PCI8606_GetDeviceAddr(IntPtr hDevice, ref UInt32 LinearAddr, ref UInt32 PhysAddr, int RegisterID);

        /// <summary>
        /// OffsetBytes counts bytes whatever the access width, so stepping to the next ULong means
        /// adding 4, not 1.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_WriteRegisterByte(IntPtr hDevice, UInt32 LinearAddr, UInt32 OffsetBytes, Byte Value);

        [DllImport("PCI8606.DLL")]
        // Description:     将数据写入线性寄存器地址偏移值
        public static extern int PCI8606_WriteRegisterWord(IntPtr hDevice, UInt32 LinearAddr, UInt32 OffsetBytes, UInt16 Value);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_WriteRegisterULong(IntPtr hDevice, UInt32 LinearAddr, UInt32 OffsetBytes, UInt32 Value);

        /// <summary>
        /// The register and port reads return the data itself rather than a status code.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern Byte PCI8606_ReadRegisterByte(IntPtr hDevice, UInt32 LinearAddr, UInt32 OffsetBytes);

        [DllImport("PCI8606.DLL")]
        // Description:     从线性寄存器地址偏移读取数据
        public static extern UInt16 PCI8606_ReadRegisterWord(IntPtr hDevice, UInt32 LinearAddr, UInt32 OffsetBytes);

        [DllImport("PCI8606.DLL")]
        public static extern UInt32 PCI8606_ReadRegisterULong(IntPtr hDevice, UInt32 LinearAddr, UInt32 OffsetBytes);

        /// <summary>
        /// nPort is an I/O port number, separate from the linear addresses used by the register
        /// calls.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description: 往设备I/O口写一字节数据
        // Parameters: hDevice                 --- Device Object
        // nPort               --- I/O端口
        // Value               --- 数据
        public static extern int PCI8606_WritePortByte(IntPtr hDevice, UInt32 nPort, Byte Value);

        [DllImport("PCI8606.DLL")]
        // Description:               往设备I/O口写字数据
        // Parameters:               hDevice                 --- Device Object
        //                               nPort               --- I/O端口
        //                              Value               --- 数据
        public static extern int PCI8606_WritePortWord(IntPtr hDevice, UInt32 nPort, UInt16 Value);

        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_WritePortULong(IntPtr hDevice, UInt32 nPort, UInt32 Value);

        [DllImport("PCI8606.DLL")]
        // Description:   从设备I/O口读一字节数据
        // Parameters:     hDevice                 --- Device Object
        //                       nPort               --- I/O端口
        // Return :             --- 返回读到的数据
        public static extern Byte PCI8606_ReadPortByte(IntPtr hDevice, UInt32 nPort);

        [DllImport("PCI8606.DLL")]
        // Description:   从设备I/O口读字数据
        // Parameters:     hDevice                 --- Device Object
        //                       nPort               --- I/O端口
        // Return :             --- 返回读到的数据
        public static extern UInt16 PCI8606_ReadPortWord(IntPtr hDevice, UInt32 nPort);

        [DllImport("PCI8606.DLL")]
        public static extern UInt32 PCI8606_ReadPortULong(IntPtr hDevice, UInt32 nPort);

        // 文件打开方式
        public const int PCI8606_modeRead = 0;
        /// <summary>
        /// 0, 1 and 2 select read, write or both. 4096 and 16384 are single bits (0x1000 and
        /// 0x4000) that do not overlap those, so PCI8606_modeWrite | PCI8606_modeCreate gives 4097.
        /// </summary>
        public const int PCI8606_modeWrite = 1;
        public const int PCI8606_modeReadWrite = 2;
        public const int PCI8606_modeCreate = 4096;
        public const int PCI8606_typeText = 16384;

        /// <summary>
        /// strFileName marshals as an ANSI string by default. The returned IntPtr is the
        /// hFileObject passed to the other file calls and finally to PCI8606_ReleaseFile.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description:    创建文件对象
        // Parameters:     hDevice         --- 对象句柄
        //                      strFileName --- 文件名字
        //                       Mode        --- 文件打开方式
        // Return :         --- 文件对象句柄
        public static extern System.IntPtr PCI8606_CreateFileObject(IntPtr hDevice, string strFileName, int Mode);

        /// <summary>
        /// nWriteSizeBytes counts bytes while the buffer holds shorts. Writing 1024 samples from
        /// ref buf[0] therefore needs nWriteSizeBytes 2048, and buf must hold at least 1024
        /// elements.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description:       将数据写入文件
        // Parameters:        hFileObject --- 文件对象
        //                       pDataBuffer --- 数据区
        //                       nWriteSizeBytes --  要写的字节数
        public static extern int PCI8606_WriteFile(IntPtr hFileObject, ref Int16 pDataBuffer, int nWriteSizeBytes);

        /// <summary>
        /// OffsetBytes and nReadSizeBytes are both in bytes. In a file holding only samples from
        /// offset 0, reading samples 100 to 199 needs OffsetBytes 200 and nReadSizeBytes 200.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // Description:    读文件数据
        // Parameters:      hFileObject --- 文件对象
        //                          pDataBuffer --- 数据区
        //                          OffsetBytes --- 文件偏移量
        //                          nReadSizeBytes --- 要读的字节数
        public static extern int PCI8606_ReadFile(IntPtr hFileObject, ref Int16 pDataBuffer, int OffsetBytes, int nReadSizeBytes);

        [DllImport("PCI8606.DLL")]
        // Description:    设文件偏移
        // Parameters:       hFileObject --- 文件对象
        //                         nOffsetBytes --- 文件偏移量
        public static extern int PCI8606_SetFileOffset(IntPtr hFileObject, int nOffsetBytes);

        [DllImport("PCI8606.DLL")]
        public static extern uint PCI8606_GetFileLength(IntPtr hFileObject);

        [DllImport("PCI8606.DLL")]
        // Description:    释放文件对象
        // Parameters:        hFileObject --- 文件对象
        public static extern int PCI8606_ReleaseFile(IntPtr hFileObject);

        [DllImport("PCI8606.DLL")]
        // Description:     取磁盘剩余空间
        // Parameters:         strDiskName ---  磁盘名
        public static extern int PCI8606_GetDiskFreeBytes(string strDiskName);

        // Description： 创建系统事件对象
        // Return: Event handle
        [DllImport("PCI8606.DLL")]
        public static extern System.IntPtr PCI8606_CreateSystemEvent();

        /// <summary>
        /// Frees a handle from PCI8606_CreateSystemEvent, such as one passed as hDmaEvent.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_ReleaseSystemEvent(IntPtr hEvent);

        // 保存与读取整型参数
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_SaveParaInt(IntPtr hDevice, string strParaName, int nValue);

        /// <summary>
        /// Returns uint although PCI8606_SaveParaInt takes an int. A stored -1 read through this
        /// uint appears as 4294967295 unless cast back with unchecked((int)value).
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern uint PCI8606_LoadParaInt(IntPtr hDevice, string strParaName, int nDefaultVal);

        // 保存与读取字符串参数
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_SaveParaString(IntPtr hDevice, string strParaName, string strParaVal);

        /// <summary>
        /// strParaVal is filled in place. The marshaller passes a buffer sized to the
        /// StringBuilder's current capacity, so give it room for the longest value expected.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        public static extern int PCI8606_LoadParaString(IntPtr hDevice, string strParaName, System.Text.StringBuilder strParaVal, string strDefaultVal);

        /// <summary>
        /// strErrorMsg receives the message into a StringBuilder that the caller sizes. strFuncName
        /// names the function whose failure is being queried.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 最后操作失败的原因
        // Parameters:
        //  strFuncName -- 失败的功能函数名
        //  strErrorMsg -- 返回具体失败原因
        public static extern uint PCI8606_GetLastErrorEx(string strFuncName, System.Text.StringBuilder strErrorMsg);

        /// <summary>
        /// Takes the same function name that was passed to PCI8606_GetLastErrorEx.
        /// </summary>
        [DllImport("PCI8606.DLL")]
        // 移除最后的错误记录
        public static extern int PCI8606_RemoveLastErrorEx(string strFuncName);
    }
}
