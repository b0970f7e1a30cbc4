/*
 * Declares the native entry points of ART1010.DLL, together with the integer constants and
 * fixed-layout structs those entry points take. ART1010_CreateDevice turns a UInt16 base address
 * into an opaque IntPtr, and every other import takes that pointer as its first argument, hDevice,
 * ending with ART1010_ReleaseDevice. Setup calls pass caller-owned parameter structs by reference,
 * and the Get*Status calls fill RR structs in place. The class keeps no state and does no
 * checking: each Int32 result goes back to the caller unchanged.
 */
using System;
using System.Runtime.InteropServices;

namespace Sys
{
    /// <summary>
    /// Every member is a static extern method, a constant or a nested struct, so the class is never
    /// instantiated. Imports bind on first use, so a missing ART1010.DLL or a wrong EntryPoint
    /// shows up as DllNotFoundException or EntryPointNotFoundException only when that method is
    /// first called.
    /// </summary>
    public class ART1010
    {
        /// <summary>
        /// No CallingConvention is given, so every import here uses the DllImport default, Winapi.
        /// The returned IntPtr is opaque to managed code and must be passed unchanged as hDevice to
        /// the later calls.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_CreateDevice")]
        public static extern IntPtr ART1010_CreateDevice(UInt16 wBaseAddr);

        /// <summary>
        /// Each EntryPoint repeats its method name. The C# name could be changed, but the
        /// EntryPoint string must still match the exported symbol exactly.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReleaseDevice")]
        public static extern Int32 ART1010_ReleaseDevice(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ResetDevice")]
        public static extern Int32 ART1010_ResetDevice(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_PulseOutMode")]
        public static extern Int32 ART1010_PulseOutMode(IntPtr hDevice, Int32 AxisNum, Int32 Mode);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_PulseInputMode")]
        public static extern Int32 ART1010_PulseInputMode(IntPtr hDevice, Int32 AxisNum, Int32 Mode);

        /// <summary>
        /// The Set* imports from here through SetAccofst share one shape: the handle, an Int32
        /// AxisNum (see ART1010_XAXIS, ART1010_YAXIS and ART1010_XYAXIS below), and one Int32
        /// value. No range check is made on the managed side.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetR")]
        public static extern Int32 ART1010_SetR(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetA")]
        public static extern Int32 ART1010_SetA(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetDec")]
        public static extern Int32 ART1010_SetDec(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetAK")]
        public static extern Int32 ART1010_SetAK(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetSV")]
        public static extern Int32 ART1010_SetSV(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetV")]
        public static extern Int32 ART1010_SetV(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetP")]
        public static extern Int32 ART1010_SetP(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetIP")]
        public static extern Int32 ART1010_SetIP(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetC")]
        public static extern Int32 ART1010_SetC(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetLP")]
        public static extern Int32 ART1010_SetLP(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetEP")]
        public static extern Int32 ART1010_SetEP(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetAccofst")]
        public static extern Int32 ART1010_SetAccofst(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        /// <summary>
        /// Both structs are passed by ref, so the native code receives their addresses and anything
        /// it writes is visible in the caller's variables afterwards. C# requires ref arguments to
        /// be definitely assigned, and a default-constructed struct sends all fields as zero.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_InitLVDV")]
        public static extern Int32 ART1010_InitLVDV(IntPtr hDevice, ref ART1010_PARA_DataList pDL, ref ART1010_PARA_LCData pLC);

        /// <summary>
        /// StartLVDV and Start2D carry no parameter struct. Any speed or pulse settings can
        /// therefore reach the DLL only through earlier calls on the same handle, such as InitLVDV
        /// or the Set* functions.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_StartLVDV")]
        public static extern Int32 ART1010_StartLVDV(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_Start2D")]
        public static extern Int32 ART1010_Start2D(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_InitLineInterpolation")]
        public static extern Int32 ART1010_InitLineInterpolation(IntPtr hDevice, ref ART1010_PARA_DataList pDL, ref ART1010_PARA_LineData pLD);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_StartLineInterpolation")]
        public static extern Int32 ART1010_StartLineInterpolation(IntPtr hDevice);

        /// <summary>
        /// Only a clockwise Init exists, but StartCWInterpolation and StartCCWInterpolation both
        /// take just the handle. As far as these signatures show, one InitCWInterpolation call
        /// precedes either start.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_InitCWInterpolation")]
        public static extern Int32 ART1010_InitCWInterpolation(IntPtr hDevice, ref ART1010_PARA_DataList pDL, ref ART1010_PARA_CircleData pCD);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_StartCWInterpolation")]
        public static extern Int32 ART1010_StartCWInterpolation(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_StartCCWInterpolation")]
        public static extern Int32 ART1010_StartCCWInterpolation(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_InitBitInterpolation")]
        public static extern Int32 ART1010_InitBitInterpolation(IntPtr hDevice, ref ART1010_PARA_DataList pDL);

        /// <summary>
        /// ref UInt16 passes the address of a single element. To hand over a buffer, pass ref
        /// array[0], which pins the blittable array for the duration of the call. nCount must not
        /// exceed the number of elements from that index to the end, because the native side sees
        /// only the pointer.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_AutoBitInterpolation")]
        public static extern Int32 ART1010_AutoBitInterpolation(IntPtr hDevice, ref UInt16 pBuffer, UInt32 nCount);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReleaseBitInterpolation")]
        public static extern Int32 ART1010_ReleaseBitInterpolation(IntPtr hDevice);

        /// <summary>
        /// All four values are Int32 in the order BP1P, BP1M, BP2P, BP2M, and none is per axis.
        /// Swapping two arguments compiles silently, so keep this order at call sites.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetBP")]
        public static extern Int32 ART1010_SetBP(IntPtr hDevice, Int32 BP1PData, Int32 BP1MData, Int32 BP2PData, Int32 BP2MData);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_StartBitInterpolation")]
        public static extern Int32 ART1010_StartBitInterpolation(IntPtr hDevice);

        /// <summary>
        /// BPWait, ClearBPData and NextWait take only the handle; any outcome comes back solely as
        /// the Int32 result.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_BPWait")]
        public static extern Int32 ART1010_BPWait(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ClearBPData")]
        public static extern Int32 ART1010_ClearBPData(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_NextWait")]
        public static extern Int32 ART1010_NextWait(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetOutEnableDV")]
        public static extern Int32 ART1010_SetOutEnableDV(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetOutEnableLV")]
        public static extern Int32 ART1010_SetOutEnableLV(IntPtr hDevice, Int32 AxisNum);

        /// <summary>
        /// LogicFact shares its name parts with ART1010_LOGIC (0) and ART1010_FACT (1) below. The P
        /// and M variants have identical signatures and differ only in the exported symbol they
        /// bind.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetPDirSoftwareLimit")]
        public static extern Int32 ART1010_SetPDirSoftwareLimit(IntPtr hDevice, Int32 AxisNum, Int32 LogicFact, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetMDirSoftwareLimit")]
        public static extern Int32 ART1010_SetMDirSoftwareLimit(IntPtr hDevice, Int32 AxisNum, Int32 LogicFact, Int32 Data);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ClearSoftwareLimit")]
        public static extern Int32 ART1010_ClearSoftwareLimit(IntPtr hDevice, Int32 AxisNum);

        /// <summary>
        /// StopMode shares names with ART1010_SUDDENSTOP (0) and ART1010_DECSTOP (1), and
        /// SetStopEnable's StopNum with ART1010_STOP0 (0) and ART1010_STOP1 (1).
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetLMTEnable")]
        public static extern Int32 ART1010_SetLMTEnable(IntPtr hDevice, Int32 AxisNum, Int32 StopMode);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetStopEnable")]
        public static extern Int32 ART1010_SetStopEnable(IntPtr hDevice, Int32 AxisNum, Int32 StopNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetStopDisable")]
        public static extern Int32 ART1010_SetStopDisable(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetALARMEnable")]
        public static extern Int32 ART1010_SetALARMEnable(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetALARMDisable")]
        public static extern Int32 ART1010_SetALARMDisable(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetINPOSEnable")]
        public static extern Int32 ART1010_SetINPOSEnable(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetINPOSDisable")]
        public static extern Int32 ART1010_SetINPOSDisable(IntPtr hDevice, Int32 AxisNum);

        /// <summary>
        /// DecValid and DecInvalid take no AxisNum, whereas DecStop, InstStop, AutoDec and HanDec
        /// each address one axis.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_DecValid")]
        public static extern Int32 ART1010_DecValid(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_DecInvalid")]
        public static extern Int32 ART1010_DecInvalid(IntPtr hDevice);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_DecStop")]
        public static extern Int32 ART1010_DecStop(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_InstStop")]
        public static extern Int32 ART1010_InstStop(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_AutoDec")]
        public static extern Int32 ART1010_AutoDec(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_HanDec")]
        public static extern Int32 ART1010_HanDec(IntPtr hDevice, Int32 AxisNum, Int32 Data);

        /// <summary>
        /// The Read* imports have no output parameter, so any value read can come back only as the
        /// Int32 return.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReadLP")]
        public static extern Int32 ART1010_ReadLP(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReadEP")]
        public static extern Int32 ART1010_ReadEP(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReadCV")]
        public static extern Int32 ART1010_ReadCV(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReadCA")]
        public static extern Int32 ART1010_ReadCA(IntPtr hDevice, Int32 AxisNum);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReadRR")]
        public static extern Int32 ART1010_ReadRR(IntPtr hDevice, Int32 AxisNum, Int32 Num);

        /// <summary>
        /// GetRR0Status, GetRR3Status and GetRR4Status take no AxisNum, while RR1 and RR2 are read
        /// per axis. RR0 already carries separate X and Y fields, and RR3 and RR4 carry X- and
        /// Y-prefixed fields respectively.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_GetRR0Status")]
        public static extern Int32 ART1010_GetRR0Status(IntPtr hDevice, ref ART1010_PARA_RR0 pPara);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_GetRR1Status")]
        public static extern Int32 ART1010_GetRR1Status(IntPtr hDevice, Int32 AxisNum, ref ART1010_PARA_RR1 pPara);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_GetRR2Status")]
        public static extern Int32 ART1010_GetRR2Status(IntPtr hDevice, Int32 AxisNum, ref ART1010_PARA_RR2 pPara);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_GetRR3Status")]
        public static extern Int32 ART1010_GetRR3Status(IntPtr hDevice, ref ART1010_PARA_RR3 pPara);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_GetRR4Status")]
        public static extern Int32 ART1010_GetRR4Status(IntPtr hDevice, ref ART1010_PARA_RR4 pPara);

        /// <summary>
        /// The arguments are ordered XOut1, XOut0, YOut1, YOut0, with the 1 output before the 0
        /// output for each axis. All four are Int32, so a misordered call still compiles.
        /// </summary>
        [DllImport("ART1010.DLL", EntryPoint = "ART1010_SetOutput")]
        public static extern Int32 ART1010_SetOutput(IntPtr hDevice, Int32 XOut1, Int32 XOut0, Int32 YOut1, Int32 YOut0);

        [DllImport("ART1010.DLL", EntryPoint = "ART1010_ReadTYPE")]
        public static extern Int32 ART1010_ReadTYPE(IntPtr hDevice, Int32 AxisNum);

        /// <summary>
        /// The axis numbers act as bits: ART1010_XYAXIS = 3 is ART1010_XAXIS | ART1010_YAXIS, that
        /// is 1 | 2.
        /// </summary>
        public const int ART1010_XAXIS = 1;
        public const int ART1010_YAXIS = 2;
        public const int ART1010_XYAXIS = 3;

        /// <summary>
        /// Each pair from here down is a 0/1 choice. Their names echo parameters and fields such as
        /// LV_DV, Mode, Line_Curve, Direction, ConstantSpeed, LogicFact and StopMode.
        /// </summary>
        public const int ART1010_LV = 0;
        public const int ART1010_DV = 1;

        public const int ART1010_CWCCW = 0;
        public const int ART1010_CPDIR = 1;

        public const int ART1010_A_B = 0;
        public const int ART1010_U_D = 1;

        public const int ART1010_LINE = 0;
        public const int ART1010_CURVE = 1;

        public const int ART1010_MDIRECTION = 0;
        public const int ART1010_PDIRECTION = 1;

        public const int ART1010_NOCONSTAND = 0;
        public const int ART1010_CONSTAND = 1;

        public const int ART1010_LOGIC = 0;
        public const int ART1010_FACT = 1;

        public const int ART1010_SUDDENSTOP = 0;
        public const int ART1010_DECSTOP = 1;

        public const int ART1010_STOP0 = 0;
        public const int ART1010_STOP1 = 1;

        public const int ART1010_ERROR = 255;

        /// <summary>
        /// C# structs default to sequential layout, so these six Int32 fields occupy 24 bytes in
        /// declaration order. They must match the native definition field for field; inserting,
        /// removing or reordering a field shifts every field after it.
        /// </summary>
        public struct ART1010_PARA_DataList
        {
            public Int32 Multiple;
            public Int32 StartSpeed;
            public Int32 DriveSpeed;
            public Int32 Acceleration;
            public Int32 Deceleration;
            public Int32 AccelerationK;
        }

        /// <summary>
        /// Six Int32 fields, 24 bytes, passed alongside ART1010_PARA_DataList to InitLVDV. AxisNum,
        /// LV_DV, Line_Curve and Direction carry values from the constant groups above, and
        /// nPulseNum is a plain count.
        /// </summary>
        public struct ART1010_PARA_LCData
        {
            public Int32 AxisNum;
            public Int32 LV_DV;
            public Int32 Mode;
            public Int32 Line_Curve;
            public Int32 Direction;
            public Int32 nPulseNum;
        }

        /// <summary>
        /// Four Int32 fields, 16 bytes, with X and Y pulse counts side by side.
        /// InitLineInterpolation receives this struct alongside ART1010_PARA_DataList.
        /// </summary>
        public struct ART1010_PARA_LineData
        {
            public Int32 Line_Curve;
            public Int32 ConstantSpeed;
            public Int32 nXAxisPulseNum;
            public Int32 nYAxisPulseNum;
        }

        /// <summary>
        /// Five Int32 fields, 20 bytes, holding a centre point and an X/Y pulse pair.
        /// InitCWInterpolation takes it by ref, and the layout rules of ART1010_PARA_DataList apply
        /// here as well.
        /// </summary>
        public struct ART1010_PARA_CircleData
        {
            public Int32 ConstantSpeed;
            public Int32 XCenter;
            public Int32 YCenter;
            public Int32 XPulse;
            public Int32 YPulse;
        }

        /// <summary>
        /// Every flag takes a whole UInt32 rather than one bit: 11 fields, 44 bytes. The native
        /// call fills the struct through the ref pointer, so its fields are meaningful only after
        /// GetRR0Status returns.
        /// </summary>
        public struct ART1010_PARA_RR0
        {
            public UInt32 XDRV;
            public UInt32 YDRV;
            public UInt32 XERROR;
            public UInt32 YERROR;
            public UInt32 IDRV;
            public UInt32 CNEXT;
            public UInt32 ZONE0;
            public UInt32 ZONE1;
            public UInt32 ZONE2;
            public UInt32 BPSC0;
            public UInt32 BPSC1;
        }

        /// <summary>
        /// Fourteen UInt32 fields, 56 bytes, filled per axis by GetRR1Status. Adding or reordering
        /// fields would misalign every field after the change.
        /// </summary>
        public struct ART1010_PARA_RR1
        {
            public UInt32 CMPP;
            public UInt32 CMPM;
            public UInt32 ASND;
            public UInt32 CNST;
            public UInt32 DSND;
            public UInt32 AASND;
            public UInt32 ACNST;
            public UInt32 ADSND;
            public UInt32 STOP0;
            public UInt32 STOP1;
            public UInt32 LMTP;
            public UInt32 LMTM;
            public UInt32 ALARM;
            public UInt32 EMG;
        }

        /// <summary>
        /// Six UInt32 fields, 24 bytes, filled per axis by GetRR2Status. ALARM and EMG appear here
        /// and in ART1010_PARA_RR1, and each struct is filled by its own call.
        /// </summary>
        public struct ART1010_PARA_RR2
        {
            public UInt32 SLMTP;
            public UInt32 SLMTM;
            public UInt32 HLMTP;
            public UInt32 HLMTM;
            public UInt32 ALARM;
            public UInt32 EMG;
        }

        /// <summary>
        /// Eleven UInt32 fields, 44 bytes, filled by GetRR3Status with no axis argument. All fields
        /// except EMG carry an X prefix.
        /// </summary>
        public struct ART1010_PARA_RR3
        {
            public UInt32 XSTOP0;
            public UInt32 XSTOP1;
            public UInt32 EMG;
            public UInt32 XEXPP;
            public UInt32 XEXPM;
            public UInt32 XINPOS;
            public UInt32 XALARM;
            public UInt32 XIN0;
            public UInt32 XIN1;
            public UInt32 XLMTP;
            public UInt32 XLMTM;
        }

        /// <summary>
        /// Ten UInt32 fields, 40 bytes. It mirrors ART1010_PARA_RR3 with Y prefixes but has no EMG
        /// field, so the two structs differ in size and cannot be swapped between GetRR3Status and
        /// GetRR4Status.
        /// </summary>
        public struct ART1010_PARA_RR4
        {
            public UInt32 YSTOP0;
            public UInt32 YSTOP1;
            public UInt32 YEXPP;
            public UInt32 YEXPM;
            public UInt32 YINPOS;
            public UInt32 YALARM;
            public UInt32 YIN0;
            public UInt32 YIN1;
            public UInt32 YLMTP;
            public UInt32 YLMTM;
        }
    }
}
