''' <summary>
''' Sends ReadData rows L1 to L2 to the device, one frame per row, each needing a 06 reply.
''' WRITEMIMA first puts the code bytes in place, and an initial ack must succeed; FrameB ends the
''' run, and its reply is not checked.
''' </summary>
Module H_WriteData
    Public Function WriteData(ByVal L1 As Integer, ByVal L2 As Integer) As Boolean
        Dim T_ASK1(20) As Byte

        WRITEMIMA()
        Form2.ProgressBar1.Maximum = L2 - L1 + 1

        If SCsend1(AckFrame, 1, 15, 50, 1, "06") = False Then
            Runss = "命令失败 " & LastReceivedText
            Return False
        End If

        For i = L1 To L2
            For j = 0 To PLen - 1
                T_ASK1(j) = ReadData(i, j)
            Next
            If i = 6 Then
                LastSentText = Array_string(T_ASK1, 0, PLen - 1)
            End If
            ' When bytes 4 to 6 are all FF, bytes 7 to 14 of the frame are sent as FF too;
            ' ReadData itself is not changed.
            If T_ASK1(4) = &HFF And T_ASK1(5) = &HFF And T_ASK1(6) = &HFF Then
                For j = 7 To 14
                    T_ASK1(j) = &HFF
                Next
            End If

            Runcode = SCsend1(T_ASK1, PLen, 15, 50, 1, "06")
            If Runcode = False Then
                Return False
            End If
            Form2.ProgressBar1.Value += 1
        Next
        SCsend1(FrameB, 1, 15, 50, 1, "")
        Return True

    End Function
End Module
