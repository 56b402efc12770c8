' A stand-in for the radio, which is a device: it plays the radio's side of the serial protocol on
' a pseudo-terminal linked as COM1 in the folder it is started in. The radio's 1024-byte memory is
' kept in the file named on the command line (a missing file is all 0xFF) and written back after
' each write frame. It checks no code: the program does.
Module Radio
    Declare Function grantpt Lib "libc" (ByVal Fd As Integer) As Integer
    Declare Function unlockpt Lib "libc" (ByVal Fd As Integer) As Integer
    Declare Function ptsname Lib "libc" (ByVal Fd As Integer) As IntPtr
    Declare Function symlink Lib "libc" (ByVal Target As String, ByVal Link As String) As Integer
    Declare Function unlink Lib "libc" (ByVal Path As String) As Integer

    Private Memory(1023) As Byte
    Private Master As FileStream

    Sub Main(ByVal Args As String())
        If File.Exists(Args(0)) Then
            Array.Copy(File.ReadAllBytes(Args(0)), Memory, 1024)
        Else
            For i = 0 To 1023 : Memory(i) = &HFF : Next
        End If
        Master = New FileStream("/dev/ptmx", FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim Fd As Integer = Master.SafeFileHandle.DangerousGetHandle()
        grantpt(Fd)
        unlockpt(Fd)
        Dim Name As String = Marshal.PtrToStringAnsi(ptsname(Fd))
        unlink("COM1")
        symlink(Name, "COM1")
        ' Held open so that the program can open and close the port again and again.
        Dim Slave As New FileStream(Name, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Console.WriteLine("COM1 is " & Name)

        Dim Frame As New List(Of Byte)
        Dim Buf(255) As Byte
        Do
            Dim N = Master.Read(Buf, 0, Buf.Length)
            If N <= 0 Then Exit Do
            Frame.AddRange(Buf.Take(N))
            Do While Frame.Count > 0
                Dim FLen = 1
                Select Case Frame(0)
                    Case &H50 : FLen = 7
                    Case &H52 : FLen = 4
                    Case &H57 : FLen = If(Frame.Count >= 4, 4 + Frame(3), 4)
                End Select
                If Frame.Count < FLen Then Exit Do
                Answer(Frame.Take(FLen).ToArray(), Args(0))
                Frame.RemoveRange(0, FLen)
            Loop
        Loop
    End Sub

    Private Sub Answer(ByVal F As Byte(), ByVal MemoryFile As String)
        Dim Address = If(F.Length >= 4, F(1) * &H100 + F(2), 0)
        Select Case F(0)
            Case &H50 ' the handshake
                If Text.Encoding.ASCII.GetString(F) = "PROGRGS" Then Send(6)
            Case 2 ' the radio's ident
                Send(&H50, &H33, &H32, &H30, &H37, &H33, &HF8, 0)
            Case 6
                Send(6)
            Case &H52 ' R hi lo n: W hi lo n and the n bytes at that address
                If Address + F(3) <= 1024 Then Send({CByte(&H57), F(1), F(2), F(3)}.Concat(Memory.Skip(Address).Take(F(3))).ToArray())
            Case &H57 ' W hi lo n and n bytes: stored
                If Address + F(3) <= 1024 Then
                    Array.Copy(F, 4, Memory, Address, F(3))
                    File.WriteAllBytes(MemoryFile, Memory)
                    Send(6)
                End If
        End Select
    End Sub

    Private Sub Send(ParamArray B As Byte())
        Master.Write(B, 0, B.Length)
        Master.Flush()
    End Sub
End Module
