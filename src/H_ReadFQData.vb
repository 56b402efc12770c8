''' <summary>
''' Reads blocks L1 to L2 from the device into CopyReadData, acknowledging before the first block
''' and after each one; any failed exchange ends the read with False.
''' </summary>
Module H_ReadFQData
    Function ReadFQData(ByVal L1 As Integer, ByVal L2 As Integer) As Boolean
        Dim T_ASK1(3) As Byte
        Dim RO As Integer


        Form2.ProgressBar1.Maximum = L2 - L1 + 1
        If SCsend1(AckFrame, 1, 15, 50, 1, "06") = False Then
            Runss = "命令失败 " & LastReceivedText
            Return False
        End If

        T_ASK1(0) = &H52 'R
        T_ASK1(3) = &H40 '发送长度
        For i = L1 To L2
            ' Block i starts at address i*&H40, sent high byte then low, so block 2 asks for 00
            ' 80; a 68-byte reply is expected.
            RO = i * &H40
            T_ASK1(1) = RO \ (&H100)
            T_ASK1(2) = RO Mod (&H100)

            Runcode = SCsend1(T_ASK1, 4, 100, 50, 68, "")
            If Runcode = False Then
                Return False
            End If

            ' Each reply fills rows i*4+5 to i*4+8 from 16-byte slices starting at buffer offsets
            ' 4, &H14, &H24 and &H34, so blocks 0 to 15 fill rows 5 to 68.
            RO = i * &H4 + 5

            For j = 4 To PLen - 1
                CopyReadData(RO, j) = ReceiveBuffer(j)
            Next
            For j = 4 To PLen - 1
                CopyReadData(RO + 1, j) = ReceiveBuffer(&H10 + j)
            Next

            For j = 4 To PLen - 1
                CopyReadData(RO + 2, j) = ReceiveBuffer(&H20 + j)
            Next

            For j = 4 To PLen - 1
                CopyReadData(RO + 3, j) = ReceiveBuffer(&H30 + j)
            Next

            If SCsend1(AckFrame, 1, 15, 50, 1, "06") = False Then
                Runss = "命令失败 " & LastReceivedText
                Return False
            End If


            Form2.ProgressBar1.Value += 1

        Next
        Return True
    End Function
End Module
