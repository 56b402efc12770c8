''' <summary>
''' Serial-port programming support: fixed frame bytes and shared transfer state, parsing of hex
''' text into the WriteBuf command table, a send-and-wait routine, port setup and probing, and
''' number formatting helpers. CommandLoad turns text frames into WriteBuf rows through StrData,
''' which records each row's last index in ComD. SCsend1 writes a byte array to Form1.SerialPort1
''' and polls for a reply. It keeps that reply as spaced hex text and compares its start with an
''' expected prefix, reporting through its return value, Runcode and Runss. The port must be
''' configured by UART_Init and opened by COMopen before SCsend1 can write.
''' </summary>
Module ProtocolConstants

    Public Handsk As String = "PROGRGS" '握手 

    Public ProgramHeader() As Byte = {80, 82, 79, 71, 82, 71, 83} 'PROGRGS

    ''' <summary>
    ''' Equals the number of bytes in ProgramHeader.
    ''' </summary>
    Public ProgramHeaderLength As Integer = 7
    Public StxFrame() As Byte = {2} ':STACK
    Public ParamFrame() As Byte = {82, 3, 96, 16}
    Public FrameC() As Byte = {82, 0, 0, 8}
    Public AckFrame() As Byte = {6}
    Public EndFrame() As Byte = {&H45}
    Public FrameB() As Byte = {&H62}

    ''' <summary>
    ''' These are filled by SCsend1: the poll count, start tick, hex text of the last frame sent and
    ''' reply received, a status message, and the raw reply bytes with their count.
    ''' </summary>
    Public TimeoutCounter As Integer
    Public StartTicks As Long
    Public LastSentText As String
    Public LastReceivedText As String
    Public Runss As String
    Public ReceiveBuffer() As Byte
    Public ReceivedCount As Integer
End Module

Module SC_Command
    '********************************************************************
    Public Sub CommandLoad()
        Uart.TIMEREAD = 400000

        Dim str1, str2, str3, str4, str5, str6, str7 As String

        Dim Tx, Chars() As String

        Dim T1 As Integer


        Dim SC108 As String = "F22GRAM"

        ' Each character of the string becomes its ASCII code in hex, e.g. "F" gives "46". Row 1
        ' is therefore the byte 02 followed by the seven codes.
        ReDim Chars(6)
        For T1 = 0 To 6
            Chars(T1) = Mid(SC108, T1 + 1, 1)
        Next

        str1 = Hex(Asc(Chars(0)))
        str2 = Hex(Asc(Chars(1)))
        str3 = Hex(Asc(Chars(2)))
        str4 = Hex(Asc(Chars(3)))
        str5 = Hex(Asc(Chars(4)))
        str6 = Hex(Asc(Chars(5)))
        str7 = Hex(Asc(Chars(6)))

        Tx = Trim("02" + Space(1) + str1 + Space(1) + str2 + Space(1) + str3 + Space(1) + _
                           str4 + Space(1) + str5 + Space(1) + str6 + Space(1) + str7)


        ' Rows 1 to 3 of WriteBuf receive the parsed frames.
        Call StrData(1, Tx)
        Call StrData(2, "02") 'SP
        Call StrData(3, "06")

        '*********************************************************************************** 
    End Sub
    '************************************************************
    Public Sub StrData(ByVal P As Integer, ByVal S As String)
        ' Parses two-digit hex tokens separated by single spaces into WriteBuf(P, 0..J) and stores
        ' the last index J in ComD(P). For example, "02 06" gives WriteBuf(P,0)=2, WriteBuf(P,1)=6
        ' and ComD(P)=1. A final token that is not two characters ends the sub before ComD(P) is
        ' set.
        Dim str As String
        Dim J As Integer
        Dim val1 As Integer
        Dim pos As Integer
        str = Trim(S)
        J = -1
        Do
            pos = InStr(str, " ")
            Select Case pos
                Case 0
                    If Len(str) = 2 Then
                        val1 = Val("&H" + str)
                        J = J + 1
                        WriteBuf(P, J) = val1
                    Else
                        Exit Sub
                    End If
                ' A space at position 3 means the current token is two characters, so it is stored
                ' and removed from the front.
                Case 3
                    val1 = Val("&H" + Mid(str, 1, 2))
                    J = J + 1
                    WriteBuf(P, J) = val1
                    str = Trim(Mid(str, pos + 1, Len(str) - pos))
            End Select
        Loop Until pos = 0
        ComD(P) = J

    End Sub

End Module

Module SC_Send
    '***********************************************************
    Public Function SCsend1(ByVal b() As Byte, ByVal N As Integer, ByVal DT As Long, ByVal TTN As Integer, ByVal RN As Integer, ByVal Checkss As String) As Boolean
        ' Runss and Runcode are cleared so that only this call's outcome is reported.
        Runss = ""
        Runcode = False
        With Form1.SerialPort1

            StartTicks = My.Computer.Clock.TickCount
            Try
                ' The frame's hex text is kept before writing so the error and timeout messages
                ' can show it.
                LastSentText = Array_string(b, 0, N - 1)
                ' Both buffers are emptied so bytes left from an earlier exchange are not read as
                ' this reply.
                .DiscardOutBuffer()
                .DiscardInBuffer()
                Sleep(2)
                .Write(b, 0, N)
                ' DT is the pause in milliseconds after writing. The port is then polled about
                ' once per millisecond, up to TTN polls, until RN bytes are waiting.
                Sleep(DT)
                TimeoutCounter = 0
                Do
                    TimeoutCounter = TimeoutCounter + 1
                    Sleep(1)
                    ReceivedCount = .BytesToRead
                Loop Until TimeoutCounter > TTN Or ReceivedCount >= RN
            Catch ex As Exception
                Runss = LastSentText + " 异常 " + "[" + CStr(TimeoutCounter) + "]"
                Return False
            End Try

            ' A timeout returns False even if some bytes arrived, and those bytes stay unread in
            ' the port.
            If TimeoutCounter > TTN Then
                Runss = LastSentText + " 超时 " + "[" + CStr(TimeoutCounter) + "]"
                Return False
            End If
            LastReceivedText = ""
            If ReceivedCount > 0 Then
                Try
                    ' Reads exactly the bytes counted at the last poll. A read failure leaves
                    ' LastReceivedText empty.
                    ReDim ReceiveBuffer(ReceivedCount - 1)
                    .Read(ReceiveBuffer, 0, ReceivedCount)
                    LastReceivedText = Array_string(ReceiveBuffer, 0, ReceivedCount - 1)
                Catch ex As Exception

                End Try

            End If
            ' With no expected prefix the exchange counts as successful, without checking the byte
            ' count.
            If Checkss = "" Then
                Runcode = True
                Return True
            End If
            Checkss = Trim(Checkss)
            If ReceivedCount < RN Then
                Return False
            End If
            ' Checkss must use the same uppercase, space-separated hex format, so "06" matches a
            ' reply whose first byte is 6.
            If Mid(LastReceivedText, 1, Checkss.Length) = Checkss Then
                Runcode = True
                Return True
            End If
        End With
        Runcode = False
        Return False
    End Function
    '***********************************************************
    Public Function Array_string(ByVal A() As Byte, ByVal p1 As Integer, ByVal p2 As Integer) As String
        Dim s As String = ""
        ' Covers bytes p1 to p2 inclusive, e.g. {2, 70} over 0..1 gives "02 46".
        For i As Integer = p1 To p2
            s = s + " " + ByteToHex(A(i))
        Next
        Return Trim(s)
    End Function

End Module


Module Uart

    Public MSCOMMFlag As Boolean
    Public ActivePortButton As RadioButton
    Public TIMEREAD As Long
    Public ReceivedType As Int32 '[0或者不用招收、1为不校验数据、2为校正数据]

    Public Sub UART_Init()
        With Form1.SerialPort1
            ' Fixed at 9600 baud, 8 data bits, no parity and one stop bit, with RTS and DTR raised
            ' while the port is open.
            .BaudRate = 9600
            .Parity = IO.Ports.Parity.None
            .DataBits = 8
            .StopBits = IO.Ports.StopBits.One
            .RtsEnable = True
            .DtrEnable = True
        End With
    End Sub
    '*************************************************
    Public Sub Get_PortName()

        Dim comportss() As String
        Dim PortButton As RadioButton

        ' All port buttons start disabled. A button is enabled only when the system lists a port
        ' of the same name and that port can be opened and closed.
        For Each PortButton In Form3.GroupBox1.Controls
            PortButton.Enabled = False
        Next
        comportss = IO.Ports.SerialPort.GetPortNames()
        For Each ss As String In comportss
            For Each PortButton In Form3.GroupBox1.Controls
                If PortButton.Text = ss Then ' 遍历

                    Try
                        ' Probing closes the shared port first and leaves it closed, with PortName
                        ' set to the last port tried.
                        If Form1.SerialPort1.IsOpen Then Form1.SerialPort1.Close()
                        Form1.SerialPort1.PortName = ss
                        PortButton.Enabled = True
                        Form1.SerialPort1.Open()
                        Form1.SerialPort1.Close()
                    Catch ex As Exception
                        PortButton.Enabled = False
                    End Try

                End If
            Next
        Next

    End Sub
    '********************************************************************
    Public Function COMopen(ByVal disp As Boolean) As Boolean
        With Form1.SerialPort1
            Try
                If .IsOpen Then .Close()
                ' The port name comes from the text of COMStatus. On failure that text is cleared
                ' so no port appears selected.
                .PortName = Form1.COMStatus.Text
                .Open()
                Return True
            Catch ex As Exception
                Form1.COMStatus.Text = ""
            End Try
            Return False
        End With
    End Function

    Public Function COMclose() As Boolean
        With Form1.SerialPort1
            Try
                If .IsOpen Then .Close()
            Catch ex As Exception
                Return False
            End Try
            Return True
        End With
    End Function

End Module

Module ConversionHelpers
    Public Function ByteToHex(ByVal n As Byte) As String
        ByteToHex = Hex(n)
        ' Pads single-digit values to two characters, e.g. 10 gives "0A".
        If (n < &H10) Then
            ByteToHex = "0" + ByteToHex
        End If
    End Function

    Public Function NUMtoHEX(ByVal n As Integer) As String

        NUMtoHEX = Hex(n)
        If (n < &H10) Then
            NUMtoHEX = "0" + NUMtoHEX
        End If
    End Function

    Public Sub Sleep(ByVal [Interval] As Object)
        Dim dt As Date
        Dim CurrentInterval As Long
        dt = Date.Now
        ' Interval is in milliseconds, and one millisecond is 10,000 ticks of 100 ns.
        CurrentInterval = CLng([Interval] * 10000)

        Do While Date.Now.Ticks - dt.Ticks < CurrentInterval
            ' DoEvents keeps the UI running during the wait, and Form2Cancel ends the wait early.
            Application.DoEvents()
            If Form2Cancel Then Exit Sub
        Loop
    End Sub

    Public Function EightToTen(ByVal A As String) As Object
        Dim Resu As Int16

        Resu = 0
        For i = 1 To Len(A)
            ' Reads A as octal digits, most significant first, so "17" gives 1*8 + 7 = 15.
            Resu = Resu + Val(Mid(A, i, 1)) * (8 ^ (Len(A) - i))
        Next
        Return Resu
    End Function

    Public Function TenToEight(ByVal A As Integer) As Object
        Dim Resu As Int16
        Dim Value, c1, c2, c3 As Int16
        Value = A
        ' Splits the value into 64s, 8s and 1s. Str adds a leading space that Replace removes, so
        ' 83 gives "123" and 5 gives "005".
        c1 = Value \ 64
        Resu = Value Mod 64
        c2 = Resu \ 8
        c3 = Resu Mod 8
        Return Replace(Str(c1) + Str(c2) + Str(c3), " ", "")
    End Function

    Public Function DEC_to_HEX(ByVal Dec As Long) As String
        Dim AA As String = ""
        ' Builds digits from the least significant upward, so 255 gives "FF". Zero or a negative
        ' value gives an empty string.
        While Dec > 0
            Dim tempAA As String = CStr(Dec Mod 16)
            Select Case tempAA
                Case "10"
                    tempAA = "A"
                Case "11"
                    tempAA = "B"
                Case "12"
                    tempAA = "C"
                Case "13"
                    tempAA = "D"
                Case "14"
                    tempAA = "E"
                Case "15"
                    tempAA = "F"
            End Select
            AA = tempAA + AA
            Dec = Dec \ 16
        End While
        Return AA
    End Function

End Module
