''' <summary>
''' Writes a six-byte code into ReadData row &amp;H3B, columns 4 to 9, before WriteData sends the
''' table, taking its content from TextBox1 and TextBox2.
''' </summary>
Module H_WRITEMIMA
    Public MIMACLEAR As Boolean = False
    Sub WRITEMIMA()
        Dim FPT, FLen, CAddr As Integer
        Dim str1, str2 As String
        FPT = &H4
        FLen = &H6
        CAddr = &H3B

        str1 = Form1.TextBox1.Text
        str2 = Form1.TextBox2.Text

        ' An empty TextBox2 stores TextBox1 over an all-FF field. A TextBox2 equal to TextBox1
        ' stores all FF and sets MIMACLEAR, so Read_Comport clears both boxes after a good write.
        ' Any other TextBox2 is stored and padded.
        Select Case str2
            Case ""
                For i = 1 To FLen
                    ReadData(CAddr, FPT + i - 1) = &HFF
                Next

                If str1.Length > 0 Then
                    For i = 1 To Len(str1)
                        ReadData(CAddr, FPT + i - 1) = MCodeWRITE(Mid(str1, i, 1))
                    Next
                End If


            Case str1
                For i = 1 To FLen
                    ReadData(CAddr, FPT + i - 1) = &HFF
                Next
                MIMACLEAR = True
            Case Else
                MIMACLEAR = False
                For i = 1 To str2.Length
                    ReadData(CAddr, FPT + i - 1) = MCodeWRITE(Mid(str2, i, 1))
                Next
                CodeAddFF(CAddr, FPT - 1, str2.Length, FLen)
        End Select

    End Sub

    ''' <summary>
    ''' Fills the bytes after a text of length SL with FF up to CL; with P 3, SL 4 and CL 6, columns
    ''' 8 and 9 are set.
    ''' </summary>
    Public Sub CodeAddFF(ByVal Crow As Integer, ByVal P As Integer, ByVal SL As Integer, ByVal CL As Integer)
        If SL < CL Then
            For j = SL + 1 To CL
                ReadData(Crow, P + j) = &HFF
            Next
        End If
    End Sub

End Module
