''' <summary>
''' Performs the opening exchange: a start frame with a fixed expected reply, an ack, then a
''' parameter request whose 20-byte reply becomes row 4 of CopyReadData. It then sets PassWordFlag
''' by comparing Form1.TextBox1 with SuperKey and with text decoded from reply bytes 4 to 9.
''' </summary>
Module H_SendStart
    Public Function SendStart() As Boolean
        Dim TimeOut As Long
        TimeOut = 20

        Try

            If SCsend1(StxFrame, 1, 25, 50, 8, "50 33 32 30 37 33 F8") = False Then
                Runss = "02 返回失败" & LastReceivedText & " ,[" & TimeoutCounter & "]"
                GoTo L33
            End If


            If SCsend1(AckFrame, 1, TimeOut, 50, 1, "06") = False Then
                Runss = "命令失败 " & LastReceivedText
                GoTo L33
            End If

            If SCsend1(ParamFrame, 4, TimeOut, 30, 20, "") = False Then
                Runss = "05 返回失败 " & LastReceivedText
                GoTo L33
            End If
            Dim StrF As String = ""
            For i = 4 To 9
                StrF = Replace(StrF & MCodeREAD(ReceiveBuffer(i)), " ", "")
            Next

            For j = 4 To PLen - 1
                CopyReadData(4, j) = ReceiveBuffer(j)
            Next
            ' The reply supplies only bytes 4 onward, so the first four bytes of row 4 get fixed
            ' values.
            CopyReadData(4, 0) = &H57
            CopyReadData(4, 1) = &H3
            CopyReadData(4, 2) = &H60
            CopyReadData(4, 3) = &H10

            PassWord = StrF
            Dim MIMA As String = Form1.TextBox1.Text
            Select Case MIMA
                Case SuperKey
                    PassWordFlag = True
                Case StrF
                    PassWordFlag = True
                Case Else
                    PassWordFlag = False
            End Select
            Runcode = True
        Catch ex As Exception
            Runcode = False
        End Try

L33:
        Return Runcode

    End Function
End Module
