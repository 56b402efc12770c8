Module Module1
    ' The radio image: row r (5 to 68) holds radio address (r - 5) * &H10 in bytes 4-19, after a
    ' 4-byte write header. Row 4 holds the code reply. A read lands in CopyReadData first.
    Public ReadData(68, 19) As Byte
    Public CopyReadData(68, 19) As Byte
    Public PLen As Integer = 20
    Public RDM As Integer = 27
    Public RDP As Integer = 24
    Public KD6 As Integer = 6

    Public WriteBuf(3, 7) As Byte
    Public ComD(3) As Integer
    Public Runcode As Boolean
    Public Form2Cancel As Boolean
    Public PassWordFlag As Boolean
    Public PassWord As String
    ' The maker's master code is not known: nothing typed in TextBox1 equals this.
    Public Const SuperKey As String = vbNullChar
    Public Forminit As Boolean
    Public LangFlag As Boolean
    Public CHmax As Integer
    Public PathLoad As String
    ' True while the tests run: MsgboxCH then only keeps its text in MsgboxLast.
    Public MsgboxQuiet As Boolean
    Public MsgboxLast As String

    Public Function LangStr(ByVal N As Integer) As String
        Select Case N
            Case 1417 : Return If(LangFlag, "无法连接电台", "Could not connect to the radio")
            Case 1418 : Return If(LangFlag, "读取完成", "Read done")
            Case 1419 : Return If(LangFlag, "读取失败", "Read failed")
            Case 1420 : Return If(LangFlag, "写入完成", "Write done")
            Case 1421 : Return If(LangFlag, "写入失败", "Write failed")
            Case 1422 : Return If(LangFlag, "密码错误", "Wrong code")
        End Select
        Return ""
    End Function

    Public Sub MsgboxCH(ByVal Text As String, ByVal Kind As Integer)
        MsgboxLast = Text
        If Not MsgboxQuiet Then MessageBox.Show(Text, "Analog1")
    End Sub

    ' One code digit a byte: 0-9 are the digits, anything else (0xFF unused) a space.
    Public Function MCodeREAD(ByVal B As Byte) As String
        If B <= 9 Then Return CStr(B)
        Return " "
    End Function

    Public Function MCodeWRITE(ByVal C As String) As Byte
        If C Like "#" Then Return CByte(C)
        Return &HFF
    End Function

    ' Empties grid row I from column 2 on and locks it: the reverse of ReadtoLoad's unlocking.
    Public Sub DGV_Clear(ByVal I As Integer)
        With Form1.DGV
            For x = 2 To .Columns.Count - 1
                .Item(x, I).Value = Nothing
                .Item(x, I).ReadOnly = True
                .Rows(I).Cells(x).Style.BackColor = Color.LightGray
            Next
        End With
    End Sub
End Module
