' Declares the entry points of the native USB2833 library together with the codes and the
' parameter structure they take. A device is opened with USB2833_CreateDevice or
' USB2833_CreateDeviceEx, and the Integer it returns is passed as hDevice to the device, AD, DA,
' counter and digital I/O calls until USB2833_ReleaseDevice. The file, event and thread functions
' instead pass Int64 handles. Constants are declared without an As clause, so each one is typed
' from its literal, Integer for every value here.
Imports System.Math

Namespace Sys
''' <summary>
''' Module members are visible throughout namespace Sys, which is why Module1 calls these functions
''' without qualification.
''' </summary>
Module USB2833

    ''' <summary>
    ''' Passed ByRef to InitDeviceAD, SaveParaAD, LoadParaAD and ResetParaAD, so the library works
    ''' on the caller's copy; the field order and the Integer widths define the layout it receives,
    ''' so changing either changes what the native side reads.
    ''' </summary>
    Public Structure USB2833_PARA_AD ' AD转换设置
        Public FirstChannel As Integer    '转换开始通道号，该通道码为实际通道号
        Public LastChannel As Integer     '转换结束通道号，该通道码为实际通道号
        ''' <summary>
        ''' Takes one of the USB2833_INPUT_* codes below, which are exactly the values 0 to 3.
        ''' </summary>
        Public InputRange As Integer      '转换输入范围,该码有效值为0~3
        ''' <summary>
        ''' Takes one of the USB2833_GAINS_* codes, 0 to 3.
        ''' </summary>
        Public Gains As Integer           '转换增益码，该码有效值为0~3
        ''' <summary>
        ''' Matches USB2833_GNDMODE_SE and USB2833_GNDMODE_DI.
        ''' </summary>
        Public GroundingMode As Integer   '地接方式 0  单端  1 差分
    End Structure

    ''' <summary>
    ''' Codes for the InputRange field; the four values run from 0 to 3 with no gaps.
    ''' </summary>
    Public Const USB2833_INPUT_N10000_P10000mV = 0
    Public Const USB2833_INPUT_N5000_P5000mV = 1
    Public Const USB2833_INPUT_N2500_P2500mV = 2
    Public Const USB2833_INPUT_0_P10000mV = 3

    ''' <summary>
    ''' Codes for the Gains field, 0 to 3 in the order their names list.
    ''' </summary>
    Public Const USB2833_GAINS_1MULT = 0
    Public Const USB2833_GAINS_2MULT = 1
    Public Const USB2833_GAINS_4MULT = 2
    Public Const USB2833_GAINS_8MULT = 3

    Public Const USB2833_GNDMODE_SE = 0      '单端输入
    Public Const USB2833_GNDMODE_DI = 1      '差分输入

    ''' <summary>
    ''' Six output range codes, 0 to 5, of the kind taken by the OutputRange argument of
    ''' USB2833_WriteDeviceDA.
    ''' </summary>
    Public Const USB2833_OUTPUT_0_P5000mV = 0
    Public Const USB2833_OUTPUT_0_P10000mV = 1
    Public Const USB2833_OUTPUT_0_P10800mV = 2
    Public Const USB2833_OUTPUT_N5000_P5000mV = 3
    Public Const USB2833_OUTPUT_N10000_P10000mV = 4
    Public Const USB2833_OUTPUT_N10800_P10800mV = 5

    ''' <summary>
    ''' Gate mode codes 0 to 5; 1 and 5 carry the RISING suffix and share the same trailing comment.
    ''' </summary>
    Public Const USB2833_GATEMODE_POSITIVE_0 = 0      '正常输入    
    Public Const USB2833_GATEMODE_RISING_1 = 1        '正常输入，达到闸值可触发
    Public Const USB2833_GATEMODE_POSITIVE_2 = 2      '光电转换输入
    Public Const USB2833_GATEMODE_POSITIVE_3 = 3      '时钟输入
    Public Const USB2833_GATEMODE_POSITIVE_4 = 4      '正常输入
    Public Const USB2833_GATEMODE_RISING_5 = 5        '正常输入，达到闸值可触发

    ''' <summary>
    ''' Mode codes for USB2833_CreateFileObject; &amp;H1000 is 4096 decimal and shares no bits with
    ''' the low values 0, 1 and 2.
    ''' </summary>
    Public Const USB2833_modeRead = &H0         '  0	//仅仅读文件。当文件不存在的时候，创建一个（零长度的）文件，返回操作成功。返回文件句柄
    Public Const USB2833_modeWrite = &H1        '  1	//仅仅写文件，写操作的次序为从头开始顺序写。返回文件句柄
    Public Const USB2833_modeReadWrite = &H2    '  2	//既可以读文件，也可以写文件，写操作的次序为从头开始顺序写。返回文件句柄
    Public Const USB2833_modeCreate = &H1000     '//4096	//创建文件。当文件不存在的时候，创建一个文件；存在的时候，把文件删除，创建一个（零长度的）文件，返回操作成功。返回文件句柄

    Public Const USB2833_MAX_AD_CHANNELS = 16

    ''' <summary>
    ''' Each length doubles the one before, from 1024 up to 32768.
    ''' </summary>
    Public Const FIFO_IDT7202_LENGTH = 1024
    Public Const FIFO_IDT7203_LENGTH = 2048
    Public Const FIFO_IDT7204_LENGTH = 4096
    Public Const FIFO_IDT7205_LENGTH = 8192
    Public Const FIFO_IDT7206_LENGTH = 16384
    Public Const FIFO_IDT7207_LENGTH = 32768

    ''' <summary>
    ''' The argument is optional and defaults to 0, so USB2833_CreateDevice() opens the same logical
    ''' device that Module1 requests explicitly; Module1 treats -1 as failure.
    ''' </summary>
    Declare Function USB2833_CreateDevice Lib "USB2833" (Optional ByVal DeviceLgcID As Integer = 0) As Integer
    ''' <summary>
    ''' Same as USB2833_CreateDevice but selects the device by its physical ID, again defaulting to
    ''' 0.
    ''' </summary>
    Declare Function USB2833_CreateDeviceEx Lib "USB2833" (Optional ByVal DevicePhysID As Integer = 0) As Integer
    Declare Function USB2833_GetDeviceCount Lib "USB2833" (ByVal hDevice As Integer) As Integer
    ''' <summary>
    ''' Both ID parameters are ByRef, so the caller supplies variables that receive the logical and
    ''' physical IDs.
    ''' </summary>
    Declare Function USB2833_GetDeviceCurrentID Lib "USB2833" (ByVal hDevice As Integer, _
                                                               ByRef DeviceLgcID As Integer, _
                                                               ByRef DevicePhysID As Integer) As Integer
    Declare Function USB2833_ListDeviceDlg Lib "USB2833" () As Integer
    Declare Function USB2833_ResetDevice Lib "USB2833" (ByVal hDevice As Integer) As Integer
    ''' <summary>
    ''' Module1 calls this last, after its loop ends, with the handle from USB2833_CreateDevice.
    ''' </summary>
    Declare Function USB2833_ReleaseDevice Lib "USB2833" (ByVal hDevice As Integer) As Integer

    ''' <summary>
    ''' The parameter structure goes by reference, so the caller fills FirstChannel through
    ''' GroundingMode before the call.
    ''' </summary>
    Declare Function USB2833_InitDeviceAD Lib "USB2833" (ByVal hDevice As Integer, _
                                                            ByRef pADPara As USB2833_PARA_AD) As Integer
    ''' <summary>
    ''' ADBuffer is a ByRef UInt16, so the caller passes the first element of a UInt16 array; both
    ''' size arguments count 16-bit words, so a request of 512 words covers 1024 bytes of buffer.
    ''' </summary>
    Declare Function USB2833_ReadDeviceAD Lib "USB2833" (ByVal hDevice As Integer, _
                                                         ByRef ADBuffer As UInt16, _
                                                         ByVal nReadSizeWords As Integer, _
                                                         ByRef nRetSizeWords As Integer) As Integer
    Declare Function USB2833_ReleaseDeviceAD Lib "USB2833" (ByVal hDevice As Integer) As Integer
    ''' <summary>
    ''' Save, Load and Reset all take the same structure by reference, so the caller's variable is
    ''' what the library reads or fills.
    ''' </summary>
    Declare Function USB2833_SaveParaAD Lib "USB2833" (ByVal hDevice As Integer, _
                                                            ByRef pADPara As USB2833_PARA_AD) As Integer
    Declare Function USB2833_LoadParaAD Lib "USB2833" (ByVal hDevice As Integer, _
                                                            ByRef pADPara As USB2833_PARA_AD) As Integer
    Declare Function USB2833_ResetParaAD Lib "USB2833" (ByVal hDevice As Integer, _
                                                            ByRef pADPara As USB2833_PARA_AD) As Integer

    ''' <summary>
    ''' nDAData is a signed 16-bit value, limited to -32768 to 32767, and OutputRange takes one of
    ''' the six USB2833_OUTPUT_* codes.
    ''' </summary>
    Declare Function USB2833_WriteDeviceDA Lib "USB2833" (ByVal hDevice As Integer, _
                                                          ByVal OutputRange As Integer, _
                                                          ByVal nDAData As Int16, _
                                                          ByVal nDAChannel As Integer) As Integer

    ''' <summary>
    ''' All three value arguments are unsigned 32-bit, so CNTVal can range from 0 to 4294967295.
    ''' </summary>
    Declare Function USB2833_SetDeviceCNT Lib "USB2833" (ByVal hDevice As Integer, _
                                                            ByVal ContrlMode As UInt32, _
                                                            ByVal CNTVal As UInt32, _
                                                            ByVal ulChannel As UInt32) As Integer
    ''' <summary>
    ''' pCNTVal is ByRef, so the caller passes a UInt32 variable that receives the value for
    ''' ulChannel.
    ''' </summary>
    Declare Function USB2833_GetDeviceCNT Lib "USB2833" (ByVal hDevice As Integer, _
                                                           ByRef pCNTVal As UInt32, _
                                                           ByVal ulChannel As UInt32) As Integer
    ''' <summary>
    ''' Module1 passes mDIBuf(0) here and then prints mDIBuf(0) to mDIBuf(7) as eight input states.
    ''' </summary>
    Declare Function USB2833_GetDeviceDI Lib "USB2833" (ByVal hDevice As Integer, _
                                                        ByRef bDISts As Byte) As Integer
    ''' <summary>
    ''' bDOSts is ByRef even though it carries output states; Module1 passes mDOBuf(0) from a buffer
    ''' holding eight 0 or 1 bytes.
    ''' </summary>
    Declare Function USB2833_SetDeviceDO Lib "USB2833" (ByVal hDevice As Integer, _
                                                        ByRef bDOSts As Byte) As Integer

    ''' <summary>
    ''' Both version parameters are ByRef UInt32, so the caller passes two variables to be filled.
    ''' </summary>
    Declare Function USB2833_GetDevVersion Lib "USB2833" (ByVal hDevice As Integer, _
                                                          ByRef pulFmwVersion As UInt32, _
                                                          ByRef pulDriverVersion As UInt32) As Integer
    '文件I/O，用于存储一些仪器的量测数据或设置之用（诸如斜坡波数据或多步设置之值）
    Declare Function USB2833_CreateFileObject Lib "USB2833" (ByVal hDevice As Integer, _
                                                             ByVal strFileName As String, _
                                                             ByVal Mode As Integer) As Int64

    '函数功能：将数据写入已撷取的档案中，并且移动档案指针到写入的档案资料的末端。
    '函数参数：hFileObject You must put the handle of file object you want to write, and it should be return value of the function "CreateFileObject";
    '          pDataBuffer hold your data buffer you want to write to the file object;
    '          nWriteSizeBytes contain information about length of data(unit: byte) you want to write to it.
    Declare Function USB2833_WriteFile Lib "USB2833" (ByVal hFileObject As Int64, ByRef pDataBuffer As Int32, ByVal nWriteSizeBytes As Int64) As Boolean

    '函数功能：将数据从已撷取的档案中读出，并且移动档案指针到读出的档案资料的末端。
    '函数参数：hFileObject, pDataBuffer
    '          offsetBytes the offset bytes to be read from file object, every time it should be add since last read bytes
    '          nReadSizeBytes the size about bytes you want to read. 
    Declare Function USB2833_ReadFile Lib "USB2833" (ByVal hFileObject As Int64, ByRef pDataBuffer As Int32, ByVal OffsetBytes As Int64, ByVal nReadSizeBytes As Int64) As Boolean

    '函数功能：从所给File Object头部到档案资料之初试位置指定大小。
    '函数参数：hFileObject, nOffsetBytes
    Declare Function USB2833_SetFileOffset Lib "USB2833" (ByVal hFileObject As Int64, ByVal nOffsetBytes As Int64) As Boolean

    '函数功能：获取文件大小
    '函数参数：hFileObject
    Declare Function USB2833_GetFileLength Lib "USB2833" (ByVal hFileObject As Int64) As Int64

    '函数功能：清空已开过的档案之档案指针（内容），并关闭档案。
    '函数参数：hFileObject
    Declare Function USB2833_ReleaseFile Lib "USB2833" (ByVal hFileObject As Int64) As Boolean

    '函数功能：获取磁盘空间
    '函数参数：strDiskName
    Declare Function USB2833_GetDiskFreeBytes Lib "USB2833" (ByVal strDiskName As String) As Int64

    '多线程事件控制函数，用于创建显示一个非自动复位的事件。
    Declare Function USB2833_CreateSystemEvent Lib "USB2833" () As Int64

    '函数功能：释放事件内核对象。
    '函数参数：hEvent 事件句柄。
    Declare Function USB2833_ReleaseSystemEvent Lib "USB2833" (ByVal hEvent As Int64) As Boolean

    '创建VB线程
    Declare Function USB2833_CreateVBThread Lib "USB2833" (ByRef hThread As Int64, ByVal RoutineAddr As Int64) As Boolean

    '终止VB线程
    Declare Function USB2833_TerminateVBThread Lib "USB2833" (ByVal hThread As Int64) As Boolean

    '放函数用来判断是否有输入
    Declare Function USB2833_kbhit Lib "USB2833" () As Boolean

    '又接受输入但不显示
    Declare Function USB2833_getch Lib "USB2833" () As Integer

    '保存一个整型的参数值
    Declare Function USB2833_SaveParaInt Lib "USB2833" (ByVal hDevice As Integer, ByVal strParaName As String, ByVal nValue As Integer) As Boolean

    '读取一个整型的参数值  
    Declare Function USB2833_LoadParaInt Lib "USB2833" (ByVal hDevice As Integer, ByVal strParaName As String, ByVal nDefaultVal As Integer) As Integer

    '保存一个字符串型的参数值 
    Declare Function USB2833_SaveParaString Lib "USB2833" (ByVal hDevice As Integer, ByVal strParaName As String, ByVal strParaVal As String) As Boolean

    '读取一个字符串型的参数值
    Declare Function USB2833_LoadParaString Lib "USB2833" (ByVal hDevice As Integer, ByVal strParaName As String, ByVal strParaVal As String, ByVal strDefaultVal As String) As Boolean

    '获取错误代码及信息
    Declare Function USB2833_GetLastErrorEx Lib "USB2833" (ByVal strFuncName As String, ByVal strErrorMsg As String) As Integer

End Module
End Namespace
