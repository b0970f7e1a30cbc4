' Runs an interactive console loop against logical USB2833 device 0. It opens the device, then on
' each pass waits for a key, writes a fixed on/off pattern to the digital outputs and prints it.
' It then waits for another key, reads the digital inputs and prints them. The handle from
' USB2833_CreateDevice is the only state shared with the calls declared in USB2833.vb, and it is
' released once ESC ends the loop.
Namespace Sys
Module Module1

    ''' <summary>
    ''' _getch blocks until a key is pressed and returns its code without echoing it; Main uses it
    ''' both as a pause and to read the quit key.
    ''' </summary>
    Declare Function _getch Lib "msvcrt" () As Integer

    Declare Function _kbhit Lib "msvcrt" () As Integer

    Sub Main()

        ' Only indexes 0 to 7 of each buffer are used below, one byte per channel, with any
        ' nonzero byte shown as On.
        Dim mDIBuf As Byte() = New Byte(8) {}
        Dim mDOBuf As Byte() = New Byte(8) {}

        Dim DeviceLgcID As Integer
        Dim hDevice As Integer

        DeviceLgcID = 0
        ' A return of -1 is the only failure this code checks; any other value is kept as the
        ' handle for every later call.
        hDevice = USB2833_CreateDevice(DeviceLgcID)
        If hDevice = -1 Then
            Console.WriteLine("Create Device Error")
            _getch()
            Return
        End If

        ' Odd channels get 1 and even channels get 0, so each pass prints DO0 Off, DO1 On and so
        ' on up to DO7 On; the pattern never changes inside the loop.
        mDOBuf(0) = 0
        mDOBuf(1) = 1
        mDOBuf(2) = 0
        mDOBuf(3) = 1
        mDOBuf(4) = 0
        mDOBuf(5) = 1
        mDOBuf(6) = 0
        mDOBuf(7) = 1

        Dim ch As Integer
        Do
            Console.WriteLine("Press any key to set DO")
            _getch()
            ' The buffer's first element is passed by reference, and the eight checks below read
            ' the same buffer; a return of 0 is treated as failure.
            If USB2833_SetDeviceDO(hDevice, mDOBuf(0)) = 0 Then
                Console.WriteLine("SetDeviceDO Error...")
                _getch()
                Return
            End If

            If mDOBuf(0) <> 0 Then
                Console.WriteLine("DO0 = On")
            Else
                Console.WriteLine("DO0 = Off")
            End If
            If mDOBuf(1) <> 0 Then
                Console.WriteLine("DO1 = On")
            Else
                Console.WriteLine("DO1 = Off")
            End If
            If mDOBuf(2) <> 0 Then
                Console.WriteLine("DO2 = On")
            Else
                Console.WriteLine("DO2 = Off")
            End If
            If mDOBuf(3) <> 0 Then
                Console.WriteLine("DO3 = On")
            Else
                Console.WriteLine("DO3 = Off")
            End If
            If mDOBuf(4) <> 0 Then
                Console.WriteLine("DO4 = On")
            Else
                Console.WriteLine("DO4 = Off")
            End If
            If mDOBuf(5) <> 0 Then
                Console.WriteLine("DO5 = On")
            Else
                Console.WriteLine("DO5 = Off")
            End If
            If mDOBuf(6) <> 0 Then
                Console.WriteLine("DO6 = On")
            Else
                Console.WriteLine("DO6 = Off")
            End If
            If mDOBuf(7) <> 0 Then
                Console.WriteLine("DO7 = On")
            Else
                Console.WriteLine("DO7 = Off")
            End If
            Console.WriteLine()

            Console.WriteLine("Press any key to get DI")
            _getch()
            ' Same return-code rule as the DO call; after success, mDIBuf(0) to mDIBuf(7) are
            ' printed as the eight input states.
            If USB2833_GetDeviceDI(hDevice, mDIBuf(0)) = 0 Then
                Console.WriteLine("USB2833_GetDeviceDI error...")
                _getch()
                Return
            End If

            If mDIBuf(0) <> 0 Then
                Console.WriteLine("DI0 = On")
            Else
                Console.WriteLine("DI0 = Off")
            End If
            If mDIBuf(1) <> 0 Then
                Console.WriteLine("DI1 = On")
            Else
                Console.WriteLine("DI1 = Off")
            End If
            If mDIBuf(2) <> 0 Then
                Console.WriteLine("DI2 = On")
            Else
                Console.WriteLine("DI2 = Off")
            End If
            If mDIBuf(3) <> 0 Then
                Console.WriteLine("DI3 = On")
            Else
                Console.WriteLine("DI3 = Off")
            End If
            If mDIBuf(4) <> 0 Then
                Console.WriteLine("DI4 = On")
            Else
                Console.WriteLine("DI4 = Off")
            End If
            If mDIBuf(5) <> 0 Then
                Console.WriteLine("DI5 = On")
            Else
                Console.WriteLine("DI5 = Off")
            End If
            If mDIBuf(6) <> 0 Then
                Console.WriteLine("DI6 = On")
            Else
                Console.WriteLine("DI6 = Off")
            End If
            If mDIBuf(7) <> 0 Then
                Console.WriteLine("DI7 = On")
            Else
                Console.WriteLine("DI7 = Off")
            End If
            Console.WriteLine()
            Console.WriteLine("Press any to continue, ESC to quit")
            ' 27 is the ASCII code for ESC; because the test sits after the body, the loop always
            ' runs at least once.
            ch = _getch()
        Loop While ch <> 27

        ' Reached only when ESC ends the loop.
        USB2833_ReleaseDevice(hDevice)
    End Sub

End Module
End Namespace
