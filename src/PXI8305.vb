' Declares the bindings to the native "PXI8305" library for a PXI data acquisition board, together
' with the integer codes its calls expect. PXI8305_CreateDevice returns an IntPtr handle, and most
' of the other functions take that handle as their first argument. AD sampling is set up by
' filling a PXI8305_PARA_AD with the codes below and passing it ByRef to an Init function. Samples
' are then read into caller-owned UInt16 buffers, and status comes back in a PXI8305_STATUS_AD.
' Option Strict Off lets callers pass these Integer codes where a declaration expects UInteger or
' IntPtr without an explicit conversion.
Option Strict Off
Option Explicit On
Namespace Sys
Module PXI8305
	' ***********constant definitions *************
	' ===========AD digitization mode==========
	Public Const PXI8305_ADMODE_SEQUENCE As Integer = 0
	''' <summary>
	''' ADMode codes for the PXI8305_PARA_AD.ADMode field.
	''' </summary>
	Public Const PXI8305_ADMODE_GROUP As Integer = 1

    ' ===========Input range=============
    Public Const PXI8305_INPUT_N10000_P10000mV As Integer = 0 '>> -10V to +10V
    ''' <summary>
    ''' InputRange codes are indexes, not millivolt values; the range named in each constant is
    ''' chosen by its code, for example 1 selects -5V to +5V.
    ''' </summary>
    Public Const PXI8305_INPUT_N5000_P5000mV As Integer = 1 '>> -5V to +5V
    Public Const PXI8305_INPUT_N2500_P2500mV As Integer = 2 '>> -2.5V to +2.5V
    Public Const PXI8305_INPUT_0_P10000mV As Integer = 3 '>> 0V to +10V

    ' ===========Gain==========
    Public Const PXI8305_GAINS_1MULT As Integer = 0
	''' <summary>
	''' Gain code n names a gain of 2 to the power n, so code 3 selects the 8x gain.
	''' </summary>
	Public Const PXI8305_GAINS_2MULT As Integer = 1
	Public Const PXI8305_GAINS_4MULT As Integer = 2
	Public Const PXI8305_GAINS_8MULT As Integer = 3

    ' ===========trigger mode==========
    Public Const PXI8305_TRIGMODE_SOFT As Integer = 0
	''' <summary>
	''' TriggerMode codes for PXI8305_PARA_AD.TriggerMode.
	''' </summary>
	Public Const PXI8305_TRIGMODE_POST As Integer = 1
	
	' ===========trigger type==========
	Public Const PXI8305_TRIGTYPE_EDGE As Integer = 0
	''' <summary>
	''' TriggerType codes, edge or pulse, for PXI8305_PARA_AD.TriggerType.
	''' </summary>
	Public Const PXI8305_TRIGTYPE_PULSE As Integer = 1
	
	' ===========trigger direction==========
	Public Const PXI8305_TRIGDIR_NEGATIVE As Integer = 0
	Public Const PXI8305_TRIGDIR_POSITIVE As Integer = 1
	''' <summary>
	''' Code 2 names both directions at once, as a value of its own rather than a combination of
	''' codes 0 and 1.
	''' </summary>
	Public Const PXI8305_TRIGDIR_POSIT_NEGAT As Integer = 2
	
	' ===========AD clock source==========
	Public Const PXI8305_CLOCKSRC_IN As Integer = 0
	''' <summary>
	''' ClockSource codes for PXI8305_PARA_AD.ClockSource.
	''' </summary>
	Public Const PXI8305_CLOCKSRC_OUT As Integer = 1
	
	' ===========AD clock output==========
	Public Const PXI8305_CLOCKOUT_DISABLE As Integer = 0
	''' <summary>
	''' Codes for the bClockOutput field, which holds a 0 or 1 flag.
	''' </summary>
	Public Const PXI8305_CLOCKOUT_ENABLE As Integer = 1
	
	' ===========ouput clock source==========
	Public Const PXI8305_OUTCLOCKSRC_CLKIN As Integer = 0
	''' <summary>
	''' Code k+1 names TRIGGERk, so TRIGGER0 through TRIGGER7 take codes 1 to 8, and code 0 names
	''' CLKIN.
	''' </summary>
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER0 As Integer = 1
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER1 As Integer = 2
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER2 As Integer = 3
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER3 As Integer = 4
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER4 As Integer = 5
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER5 As Integer = 6
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER6 As Integer = 7
	Public Const PXI8305_OUTCLOCKSRC_TRIGGER7 As Integer = 8
	
	' ===========grounding mode==========
	Public Const PXI8305_GNDMODE_SE As Integer = 0
	''' <summary>
	''' GroundingMode codes, single-ended or differential, for PXI8305_PARA_AD.GroundingMode.
	''' </summary>
	Public Const PXI8305_GNDMODE_DI As Integer = 1

    ' ===========DA output range==========
    Public Const PXI8305_OUTPUT_0_P5000mV As Integer = 0 '>> 0V to +5V
    ''' <summary>
    ''' DA range codes, passed as OutputRange to PXI8305_WriteDeviceDA. Ranges 0 to 2 are unipolar
    ''' and ranges 3 to 5 are bipolar.
    ''' </summary>
    Public Const PXI8305_OUTPUT_0_P10000mV As Integer = 1 '>> 0V to +10V
    Public Const PXI8305_OUTPUT_0_P10800mV As Integer = 2 '>> 0V to +10.8V
    Public Const PXI8305_OUTPUT_N5000_P5000mV As Integer = 3 '>> -5V to +5V
    Public Const PXI8305_OUTPUT_N10000_P10000mV As Integer = 4 '>> -10V to +10V
    Public Const PXI8305_OUTPUT_N10800_P10800mV As Integer = 5 '>> -10.8V to +10.8V

    ' ===========counter gate mode==========
    Public Const PXI8305_GATEMODE_POSITIVE_0 As Integer = 0
	''' <summary>
	''' Gate mode codes run from 0 to 5, and each name carries its own number.
	''' </summary>
	Public Const PXI8305_GATEMODE_RISING_1 As Integer = 1
	Public Const PXI8305_GATEMODE_POSITIVE_2 As Integer = 2
	Public Const PXI8305_GATEMODE_POSITIVE_3 As Integer = 3
	Public Const PXI8305_GATEMODE_POSITIVE_4 As Integer = 4
	Public Const PXI8305_GATEMODE_RISING_5 As Integer = 5
	' =============generic mode & type=============
	Public Const PXI8305_modeRead As Integer = &H0
	''' <summary>
	''' The read and write modes are small values, while Create (&amp;H1000) and typeText
	''' (&amp;H4000) are separate bits. A mode can therefore be built with Or, for example modeWrite
	''' Or modeCreate = &amp;H1001.
	''' </summary>
	Public Const PXI8305_modeWrite As Integer = &H1
	Public Const PXI8305_modeReadWrite As Integer = &H2
	Public Const PXI8305_modeCreate As Integer = &H1000
	Public Const PXI8305_typeText As Integer = &H4000
	' =============FIFO length=============
	Public Const FIFO_IDT7202_LENGTH As Integer = 1024
	''' <summary>
	''' Each FIFO length doubles the one before it, from 1024 up to 32768.
	''' </summary>
	Public Const FIFO_IDT7203_LENGTH As Integer = 2048
	Public Const FIFO_IDT7204_LENGTH As Integer = 4096
	Public Const FIFO_IDT7205_LENGTH As Integer = 8192
	Public Const FIFO_IDT7206_LENGTH As Integer = 16384
	Public Const FIFO_IDT7207_LENGTH As Integer = 32768
	Public Const AD_FIFO_FULL_LENGTH As Integer = 8192
	''' <summary>
	''' The half length is half of AD_FIFO_FULL_LENGTH, 8192 / 2 = 4096. It is declared Double, so
	''' arithmetic that uses it gives a Double.
	''' </summary>
	Public Const AD_FIFO_HALF_LENGTH As Double = 4096
	
	'=========== PXI8305 register ID==========
	Public Const PXI8305_REG_MEM_PLXCHIP As Integer = 0
	''' <summary>
	''' Register IDs for the RegisterID argument of PXI8305_GetDeviceAddr.
	''' </summary>
	Public Const PXI8305_REG_IO_PLXCHIP As Integer = 1
	
	' **********function definitions *************

    Public Declare Function PXI8305_CreateDevice Lib "PXI8305" (ByVal DeviceLgcID As Integer) As IntPtr

    Public Declare Function PXI8305_GetDeviceCount Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ''' <summary>
    ''' Both IDs are output parameters, written through ByRef.
    ''' </summary>
    Public Declare Function PXI8305_GetDeviceCurrentID Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef DeviceLgcID As Integer, ByRef DevicePhysID As Integer) As Integer

    Public Declare Function PXI8305_ListDeviceDlg Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    Public Declare Function PXI8305_ReleaseDevice Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ' Asynchronous AD
    Public Declare Function PXI8305_InitDeviceProAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pADPara As PXI8305_PARA_AD) As Integer

    Public Declare Function PXI8305_StartDeviceProAD Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ''' <summary>
    ''' Pass the first element of a UInt16 array ByRef, for example buf(0), so the native code
    ''' writes consecutive words into it. nReadSizeWords counts 16-bit samples and must not exceed
    ''' the array length. nRetSizeWords returns how many samples were actually stored.
    ''' </summary>
    Public Declare Function PXI8305_ReadDeviceProAD_Npt Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef ADBuffer As System.UInt16, ByVal nReadSizeWords As Integer, ByRef nRetSizeWords As Integer) As Integer

    ''' <summary>
    ''' Fills the caller's status structure through ByRef.
    ''' </summary>
    Public Declare Function PXI8305_GetDevStatusProAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pADStatus As PXI8305_STATUS_AD) As Integer

    ''' <summary>
    ''' Takes the same buffer and word-count arguments as the Npt read.
    ''' </summary>
    Public Declare Function PXI8305_ReadDeviceProAD_Half Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef ADBuffer As System.UInt16, ByVal nReadSizeWords As Integer, ByRef nRetSizeWords As Integer) As Integer

    Public Declare Function PXI8305_StopDeviceProAD Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ''' <summary>
    ''' Counterpart to PXI8305_InitDeviceProAD.
    ''' </summary>
    Public Declare Function PXI8305_ReleaseDeviceProAD Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ' Interrupt AD
    Public Declare Function PXI8305_InitDeviceIntAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal hEvent As IntPtr, ByVal nFifoHalfLength As UInteger, ByRef pADPara As PXI8305_PARA_AD) As Integer

    ''' <summary>
    ''' Starts the acquisition set up by PXI8305_InitDeviceIntAD, which needs an event handle such
    ''' as the one PXI8305_CreateSystemEvent returns.
    ''' </summary>
    Public Declare Function PXI8305_StartDeviceIntAD Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ''' <summary>
    ''' Uses the same buffer convention as PXI8305_ReadDeviceProAD_Npt: the first array element is
    ''' passed ByRef, with a size in words.
    ''' </summary>
    Public Declare Function PXI8305_ReadDeviceIntAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pADBuffer As System.UInt16, ByVal nReadSizeWords As Integer, ByRef nRetSizeWords As Integer) As Integer

    Public Declare Function PXI8305_StopDeviceIntAD Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    Public Declare Function PXI8305_ReleaseDeviceIntAD Lib "PXI8305" (ByVal hDevice As IntPtr) As Integer

    ' AD parameters

    Public Declare Function PXI8305_SaveParaAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pADPara As PXI8305_PARA_AD) As Integer

    ''' <summary>
    ''' Writes the loaded parameters into the caller's structure through ByRef.
    ''' </summary>
    Public Declare Function PXI8305_LoadParaAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pADPara As PXI8305_PARA_AD) As Integer

    Public Declare Function PXI8305_ResetParaAD Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pADPara As PXI8305_PARA_AD) As Integer

    ' DA

    Public Declare Function PXI8305_WriteDeviceDA Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal OutputRange As Integer, ByVal nDAData As Integer, ByVal nDAChannel As Integer) As Integer

    ' Counter

    Public Declare Function PXI8305_SetDeviceCNT Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal ContrlMode As UInteger, ByVal CNTVal As UInteger, ByVal ulChannel As UInteger) As Integer

    ''' <summary>
    ''' The counter value comes back through the ByRef pCNTVal.
    ''' </summary>
    Public Declare Function PXI8305_GetDeviceCNT Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pCNTVal As UInteger, ByVal ulChannel As UInteger) As Integer

    ' Advanced

    Public Declare Function PXI8305_GetDeviceAddr Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef LinearAddr As Integer, ByRef PhysAddr As Integer, ByVal RegisterID As Integer) As Integer

    ''' <summary>
    ''' The BAR value comes back through ByRef.
    ''' </summary>
    Public Declare Function PXI8305_GetDeviceBar Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pulPCIBar As Integer) As Integer

    ''' <summary>
    ''' Both version numbers are output parameters.
    ''' </summary>
    Public Declare Function PXI8305_GetDevVersion Lib "PXI8305" (ByVal hDevice As IntPtr, ByRef pulFmwVersion As UInteger, ByRef pulDriverVersion As UInteger) As Integer

    ''' <summary>
    ''' LinearAddr comes from PXI8305_GetDeviceAddr, and OffsetBytes is added to it as a byte
    ''' offset.
    ''' </summary>
    Public Declare Function PXI8305_WriteRegisterByte Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal LinearAddr As Integer, ByVal OffsetBytes As Integer, ByVal Value As Byte) As Integer

    ''' <summary>
    ''' The Word and UInt32 variants both carry their value in a VB Integer, which is 32 bits wide.
    ''' </summary>
    Public Declare Function PXI8305_WriteRegisterWord Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal LinearAddr As Integer, ByVal OffsetBytes As Integer, ByVal Value As Integer) As Integer

    Public Declare Function PXI8305_WriteRegisterUInt32 Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal LinearAddr As Integer, ByVal OffsetBytes As Integer, ByVal Value As Integer) As Integer

    Public Declare Function PXI8305_ReadRegisterByte Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal LinearAddr As Integer, ByVal OffsetBytes As Integer) As Byte

    Public Declare Function PXI8305_ReadRegisterWord Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal LinearAddr As Integer, ByVal OffsetBytes As Integer) As Integer

    Public Declare Function PXI8305_ReadRegisterUInt32 Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal LinearAddr As Integer, ByVal OffsetBytes As Integer) As Integer

    ''' <summary>
    ''' Port I/O addresses a port number directly instead of a linear address plus an offset.
    ''' </summary>
    Public Declare Function PXI8305_WritePortByte Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal nPort As Integer, ByVal Value As Byte) As Integer

    Public Declare Function PXI8305_WritePortWord Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal nPort As Integer, ByVal Value As Integer) As Integer

    Public Declare Function PXI8305_WritePortUInt32 Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal nPort As Integer, ByVal Value As Integer) As Integer

    Public Declare Function PXI8305_ReadPortByte Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal nPort As Integer) As Byte

    Public Declare Function PXI8305_ReadPortWord Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal nPort As Integer) As Integer

    Public Declare Function PXI8305_ReadPortUInt32 Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal nPort As Integer) As Integer

    ''' <summary>
    ''' Returns a file handle for the WriteFile, ReadFile, SetFileOffset, GetFileLength and
    ''' ReleaseFile calls. Mode is built from the PXI8305_mode and typeText constants.
    ''' </summary>
    Public Declare Function PXI8305_CreateFileObject Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal NewFileName As String, ByVal Mode As IntPtr) As IntPtr

    ''' <summary>
    ''' Sizes here count bytes, not samples, so writing 1000 Int16 samples means nWriteSizeBytes =
    ''' 2000. The buffer is passed as its first element ByRef.
    ''' </summary>
    Public Declare Function PXI8305_WriteFile Lib "PXI8305" (ByVal hFileObject As IntPtr, ByRef pDataBuffer As Int16, ByVal nWriteSizeBytes As Integer) As Integer

    ''' <summary>
    ''' OffsetBytes and nReadSizeBytes are both byte counts, so a read of 500 Int16 samples needs
    ''' nReadSizeBytes = 1000.
    ''' </summary>
    Public Declare Function PXI8305_ReadFile Lib "PXI8305" (ByVal hFileObject As IntPtr, ByRef pDataBuffer As Int16, ByVal OffsetBytes As Integer, ByVal nReadSizeBytes As Integer) As Integer

    Public Declare Function PXI8305_SetFileOffset Lib "PXI8305" (ByVal hFileObject As IntPtr, ByVal nOffsetBytes As Integer) As Integer

    ''' <summary>
    ''' Returns UInteger, so files up to 4 GB report their length without going negative.
    ''' </summary>
    Public Declare Function PXI8305_GetFileLength Lib "PXI8305" (ByVal hFileObject As IntPtr) As UInteger

    Public Declare Function PXI8305_ReleaseFile Lib "PXI8305" (ByVal hFileObject As IntPtr) As Integer

    ''' <summary>
    ''' Returns ULong, which is 64 bits, so free space above 4 GB fits.
    ''' </summary>
    Public Declare Function PXI8305_GetDiskFreeBytes Lib "PXI8305" (ByVal DiskName As String) As ULong

    ''' <summary>
    ''' The event handle this returns is the kind passed as hEvent to PXI8305_InitDeviceIntAD and
    ''' freed with PXI8305_ReleaseSystemEvent.
    ''' </summary>
    Public Declare Function PXI8305_CreateSystemEvent Lib "PXI8305" () As IntPtr

    Public Declare Function PXI8305_ReleaseSystemEvent Lib "PXI8305" (ByVal hEvent As IntPtr) As Integer

    Public Declare Function PXI8305_SaveParaInt Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal strParaName As String, ByVal nValue As Integer) As Integer

    ''' <summary>
    ''' The saved value comes back as the return value, with nDefaultVal as its fallback.
    ''' </summary>
    Public Declare Function PXI8305_LoadParaInt Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal strParaName As String, ByVal nDefaultVal As Integer) As Integer

    Public Declare Function PXI8305_SaveParaString Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal strParaName As String, ByVal strParaVal As String) As Integer

    Public Declare Function PXI8305_LoadParaString Lib "PXI8305" (ByVal hDevice As IntPtr, ByVal strParaName As String, ByVal strParaVal As String, ByVal strDefaultVal As String) As Integer

    ''' <summary>
    ''' Takes a function name and an error message string, and returns a UInteger.
    ''' </summary>
    Public Declare Function PXI8305_GetLastErrorEx Lib "PXI8305" (ByVal strFuncName As String, ByVal strErrorMsg As String) As UInteger

    Public Declare Function PXI8305_RemoveLastErrorEx Lib "PXI8305" (ByVal strFuncName As String) As Integer

    ''' <summary>
    ''' The field order and types must match the native structure exactly. The sixteen Integer
    ''' fields are 4 bytes each, 64 bytes in all, and a structure is laid out sequentially by
    ''' default.
    ''' </summary>
    Public Structure PXI8305_PARA_AD
        ''' <summary>
        ''' Takes a PXI8305_ADMODE code.
        ''' </summary>
        Dim ADMode As Integer
        Dim FirstChannel As Integer
        Dim LastChannel As Integer
        ''' <summary>
        ''' Stored as a 32-bit Integer.
        ''' </summary>
        Dim Frequency As Integer
        Dim GroupInterval As Integer
        Dim LoopsOfGroup As Integer
        ''' <summary>
        ''' Takes a PXI8305_GAINS code, not the multiplier itself, so 8x gain is 3.
        ''' </summary>
        Dim Gains As Integer
        ''' <summary>
        ''' Takes a PXI8305_INPUT code, such as 3 for 0V to +10V.
        ''' </summary>
        Dim InputRange As Integer
        ''' <summary>
        ''' Takes a PXI8305_TRIGMODE code.
        ''' </summary>
        Dim TriggerMode As Integer
        Dim TriggerType As Integer
        ''' <summary>
        ''' Takes a PXI8305_TRIGDIR code, from 0 to 2.
        ''' </summary>
        Dim TriggerDir As Integer
        ''' <summary>
        ''' Takes a PXI8305_CLOCKSRC code.
        ''' </summary>
        Dim ClockSource As Integer
        ''' <summary>
        ''' A 0 or 1 flag held in an Integer, matching the PXI8305_CLOCKOUT codes.
        ''' </summary>
        Dim bClockOutput As Integer
        Dim bPXIClockSourceDir As Integer
        Dim PXIClockSource As Integer
        ''' <summary>
        ''' Takes a PXI8305_GNDMODE code.
        ''' </summary>
        Dim GroundingMode As Integer
    End Structure
	
	''' <summary>
	''' Three Integer flags, 12 bytes in all, filled by PXI8305_GetDevStatusProAD. Any nonzero value
	''' means the condition holds.
	''' </summary>
	Public Structure PXI8305_STATUS_AD
		Dim bNotEmpty As Integer
		Dim bHalf As Integer
		Dim bOverflow As Integer
	End Structure
	
End Module
End Namespace
