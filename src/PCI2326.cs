using System;
using System.Runtime.InteropServices;

namespace Sys
{
	/// <summary>
	/// PCI2326 的摘要描述。
	/// </summary>
	public class PCI2326
	{ 
		public PCI2326()
		{
		}

		#region : 宣告 Constant 常數
		public const int PCI2326_INTSRC_CNT11 = 0;
		public const int PCI2326_INTSRC_EXT = 1;
		public const int PCI2326_INTSRC_ALL = 2;

		// 控制器模式選擇常數值 (Function Mode)
		public const int PCI2326_CountMode_0 = 0;
		public const int PCI2326_CountMode_1 = 1;
		public const int PCI2326_CountMode_2 = 2;
		public const int PCI2326_CountMode_3 = 3;
		public const int PCI2326_CountMode_4 = 4;
		public const int PCI2326_CountMode_5 = 5;

		//計數器時脈來源常數

		//Counter0 之時脈源由  ECK0 提供
		public const int PCI2326CNT0_CLKSrc_ECK0 = 0;
		//Counter0 之時脈源由  CK1 提供
		public const int PCI2326CNT0_CLKSrc_CK1 = 2;
		//Counter0 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT0_CLKSrc_COUT9 = 3;


		//Counter1 之時脈源由  ECK1 提供
		public const int PCI2326CNT1_CLKSrc_ECK1 = 0;
		//Counter1 之時脈源由  C/T 0 Output 提供
		public const int PCI2326CNT1_CLKSrc_COUT0 = 1;	
		//Counter1 之時脈源由  CK1 提供
		public const int PCI2326CNT1_CLKSrc_CK1 = 2;	
		//Counter1 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT1_CLKSrc_COUT9 = 3;


		//Counter2 之時脈源由  ECK2 提供
		public const int PCI2326CNT2_CLKSrc_ECK2 = 0;
		//Counter2 之時脈源由  C/T 1 Output 提供
		public const int PCI2326CNT2_CLKSrc_COUT1 = 1;		
		//Counter2 之時脈源由  CK1 提供
		public const int PCI2326CNT2_CLKSrc_CK1 = 2;
		//Counter2 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT2_CLKSrc_COUT9 = 3;


		//Counter3 之時脈源由  ECK3 提供
		public const int PCI2326CNT3_CLKSrc_ECK3 = 0;	
		//Counter3 之時脈源由  C/T 2 Output 提供
		public const int PCI2326CNT3_CLKSrc_COUT2 = 1;		
		//Counter3 之時脈源由  CK1 提供
		public const int PCI2326CNT3_CLKSrc_CK1 = 2;
		//Counter3 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT3_CLKSrc_COUT9 = 3;


		//Counter4 之時脈源由  ECK4 提供
		public const int PCI2326CNT4_CLKSrc_ECK4 = 0;
		//Counter4 之時脈源由  C/T 3 Output 提供
		public const int PCI2326CNT4_CLKSrc_COUT3 = 1;
		//Counter4 之時脈源由  CK1 提供
		public const int PCI2326CNT4_CLKSrc_CK1 = 2;	
		//Counter4 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT4_CLKSrc_COUT9 = 3;


		//Counter5 之時脈源由  ECK5 提供	
		public const int PCI2326CNT5_CLKSrc_ECK5 = 0;
		//Counter5 之時脈源由  C/T 4 Output 提供
		public const int PCI2326CNT5_CLKSrc_COUT4 = 1;
		//Counter5 之時脈源由  CK1 提供
		public const int PCI2326CNT5_CLKSrc_CK1 = 2;	
		//Counter5 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT5_CLKSrc_COUT9 = 3;


		//Counter6 之時脈源由  ECK6 提供
		public const int PCI2326CNT6_CLKSrc_ECK6 = 0;
		//Counter6 之時脈源由  C/T 5 Output 提供
		public const int PCI2326CNT6_CLKSrc_COUT5 = 1;
		//Counter6 之時脈源由  CK1 提供
		public const int PCI2326CNT6_CLKSrc_CK1 = 2;
		//Counter6 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT6_CLKSrc_COUT9 = 3;


		//Counter7 之時脈源由  ECK7 提供
		public const int PCI2326CNT7_CLKSrc_ECK7 = 0;
		//Counter7 之時脈源由  C/T 6 Output 提供
		public const int PCI2326CNT7_CLKSrc_COUT6 = 1;	
		//Counter7 之時脈源由  CK1 提供
		public const int PCI2326CNT7_CLKSrc_CK1 = 2;
		//Counter7 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT7_CLKSrc_COUT9 = 3;


		//Counter8 之時脈源由  ECK8 提供
		public const int PCI2326CNT8_CLKSrc_ECK8 = 0;
		//Counter8 之時脈源由  C/T 7 Output 提供
		public const int PCI2326CNT8_CLKSrc_COUT7 = 1;
		//Counter8 之時脈源由  CK1 提供
		public const int PCI2326CNT8_CLKSrc_CK1 = 2;

		
		//Counter9 之時脈源由  C/T 9 Output 提供
		public const int PCI2326CNT9_CLKSrc_COUT9 = 3;
		//Counter9 之時脈源由  ECK9 提供
		public const int PCI2326CNT9_CLKSrc_ECK9 = 0;
		//Counter9 之時脈源由  C/T 8 Output 提供
		public const int PCI2326CNT9_CLKSrc_COUT8 = 1;
		//Counter9 之時脈源由  CK1 提供
		public const int PCI2326CNT9_CLKSrc_CK1 = 2;
		//Counter9 之時脈源由  CNT9CLK8M 提供
		public const int PCI2326CNT9_CLKSrc_CNT9CLK8M = 3;


		//Counter10 之時脈源由  ECK10 提供
		public const int PCI2326CNT10_CLKSrc_ECK10 = 0;
		//Counter10 之時脈源由  CLK8M 提供
		public const int PCI2326CNT10_CLKSrc_CLK8M = 1;	



		//Counter11 之時脈源由  ECK11 提供
		public const int PCI2326CNT11_CLKSrc_ECK11 = 0;
		//Counter11 之時脈源由  C/T 10 Output 提供
		public const int PCI2326CNT11_CLKSrc_COUT10 = 1;




		//CK1時脈源  ( CK1 )

		//CK1 由內部 CLK8MHZ 提供	
		public const int PCI2326_CK1_CLKSrc_CLK8M = 0;
		//CK1 由  C/T 10 Output 提供
		public const int PCI2326_CK1_CLKSrc_COUT10 =1;




		//DBCLK   時脈源 (Debounce Control)

		//DBCLK 由 2MHZ經除頻成8HZ 提供		
		public const int PCI2326_DBCLK_CLKSrc_CLK2M = 0;
		//DBCLK 由  C/T 10 Output 提供
		public const int PCI2326_DBCLK_CLKSrc_COUT10 =1;
		
		#endregion

		#region // Constant Declare
		// Constant for PCI2326_CreateFile
		public const int PCI2326_modeRead = 0;
		public const int PCI2326_modeWrite = 1;
		public const int PCI2326_modeReadWrite = 2;
		public const int PCI2326_modeCreate = 0x1000;

		public const int PCI2326_typeText = 0x4000;  // file type text
		#endregion

		#region : 宣告 Struct 結構
		public struct PCI2326_STATUS_INT 
		{
			public int bCNT11INT;
			public int bEXTINT;
		}
		#endregion

		#region : 宣告 DLL 函數
		
		[DllImport("PCI2326_32.dll")]
		public static extern IntPtr PCI2326_CreateDevice(int DeviceID);
 
		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceCount(IntPtr hDevice);


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceCurrentID(IntPtr hDevice,ref int DeviceLgcID, ref int DevicePhysID); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_ListDeviceDlg(IntPtr hDevice); 


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_ReleaseDevice(IntPtr hDevice); 


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_SetDeviceCNT(IntPtr hDevice,uint ContrlMode,uint ClkSrc,uint CNTVal,uint ulChannel);


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_SetDeviceCNTClkSrc(IntPtr hDevice,uint CK1Src,uint DBCLKSrc);

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_EnableCNT(IntPtr hDevice,bool bEnable ); 


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceCNT(IntPtr hDevice, ref uint pCNTVal,uint ulChannel);  



		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_SetDeviceDO(IntPtr hDevice, ref byte bDOSts); 

     
		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceDI(IntPtr hDevice, ref byte bDISts); 
 
	 
		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_InitDeviceInt(IntPtr hDevice, IntPtr hEventInt,int INTSrc);
  
       
		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceIntCount(IntPtr hDevice); 


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceIntSrc(IntPtr hDevice, ref PCI2326.PCI2326_STATUS_INT pINTSts); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_ReleaseDeviceInt(IntPtr hDevice); 


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceAddr(IntPtr hDevice, ref UInt32 LinearAddr,ref UInt32 PhysAddr,int RegisterID); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDeviceBar(IntPtr hDevice, UInt32[] pulPCIBar);
 

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_GetDevVersion(IntPtr hDevice, ref UInt32  pulFmwVersion,ref UInt32  pulDriverVersion); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_WriteRegisterByte(IntPtr hDevice,UInt32 LinearAddr,UInt32 OffsetBytes,byte  Value); 
  

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_WriteRegisterWord(IntPtr hDevice,UInt32 LinearAddr,UInt32 OffsetBytes,UInt16  Value); 
  
	 
		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_WriteRegisterULong(IntPtr hDevice,UInt32 LinearAddr,UInt32 OffsetBytes,UInt32 Value); 
  
 
		[DllImport("PCI2326_32.dll")]
		public static extern byte PCI2326_ReadRegisterByte(IntPtr hDevice,UInt32 LinearAddr,UInt32 OffsetBytes); 
	  
 
		[DllImport("PCI2326_32.dll")]
		public static extern UInt16 PCI2326_ReadRegisterWord(IntPtr hDevice,UInt32 LinearAddr,UInt32 OffsetBytes); 
	  

		[DllImport("PCI2326_32.dll")]
		public static extern UInt32 PCI2326_ReadRegisterULong(IntPtr hDevice,UInt32 LinearAddr,UInt32 OffsetBytes); 
	  
 

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_WritePortByte(IntPtr hDevice,UInt32 nPort,byte Value); 


		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_WritePortWord(IntPtr hDevice,UInt32 nPort,UInt16 Value); 
  

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_WritePortULong(IntPtr hDevice,UInt32 nPort,UInt32 Value); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern byte PCI2326_ReadPortByte(IntPtr hDevice,UInt32 nPort); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern UInt16 PCI2326_ReadPortWord(IntPtr hDevice,UInt32 nPort); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern UInt32 PCI2326_ReadPortULong(IntPtr hDevice,UInt32 nPort); 
 

		[DllImport("PCI2326_32.dll")]
		public static extern IntPtr PCI2326_CreateSystemEvent(); 
  

		[DllImport("PCI2326_32.dll")]
		public static extern int PCI2326_ReleaseSystemEvent(IntPtr hEvent); 
		#endregion
	}


	
}
