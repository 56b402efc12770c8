''' <summary>
''' Sends the program header, expects a 06 reply and returns the shared Runcode.
''' </summary>
Module H_Connect
    Function Connect()
        Dim TimeOut As Long
        TimeOut = 15

        If SCsend1(ProgramHeader, ProgramHeaderLength, TimeOut, 300, 1, "06") = False Then
            Runss = "握手命令失败 <" & LastReceivedText
        End If

        Return Runcode
    End Function
End Module
