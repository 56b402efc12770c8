''' <summary>
''' Main window that keeps the radio image ReadData in step with what the user edits. Each edit in
''' the channel grid or the settings boxes goes straight into ReadData, which Read fills and Write
''' sends. Load sets up the band list, the grid rows and the write headers of rows 5-68, then resets
''' everything through NewLoad. Forminit is the shared guard: while it is True, the handlers ignore
''' changes, so code filling the grid or boxes does not write back into ReadData. Read and Write
''' both open Form2 after setting ReadOrWrite.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Language_set1()
        LOADPATHL()
        UART_Init()
        For i = 0 To Com1Max - 1
            ComboBox1.Items.Add(FREQSELECT(i))
        Next
        ' Adds CHmax blank rows in one call; the loop below then numbers column 0 from 1.
        DGV.Rows.Add(CHmax)
        ' Each row starts as an empty channel, as ReadtoLoad shows one, so that clearing it reaches
        ' the edit handler.
        For i = 0 To CHmax - 1
            DGV(0, i).Value = i + 1
            DGV(1, i).Value = ""
        Next
        COMStatus.Text = SaveComport
        ' The write header of each row WriteData sends: "W", the address high and low, 16 bytes.
        For r = 5 To 68
            ReadData(r, 0) = &H57
            ReadData(r, 1) = ((r - 5) * &H10) \ &H100
            ReadData(r, 2) = ((r - 5) * &H10) Mod &H100
            ReadData(r, 3) = &H10
        Next
        NewLoad()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Language_set2()
        COMclose()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        RxFreqMin = SetRXFQMin(ComboBox1.SelectedIndex)
        RxFreqMax = SetRXFQMax(ComboBox1.SelectedIndex)
        ' These limits are what every later frequency edit in the grid is checked against.
        NewLoad1()
    End Sub

    Private Sub ButtonRead_Click(sender As Object, e As EventArgs) Handles ButtonRead.Click, ButtonWrite.Click
        ' Form2 reads ReadOrWrite when its button is pressed, so it must be set before the dialog
        ' opens.
        ReadOrWrite = If(sender Is ButtonRead, "Read", "Write")
        Form2.ShowDialog()
    End Sub

    Private Sub ButtonNew_Click(sender As Object, e As EventArgs) Handles ButtonNew.Click
        NewLoad()
    End Sub

    Private Sub ButtonPort_Click(sender As Object, e As EventArgs) Handles ButtonPort.Click
        Form3.ShowDialog()
    End Sub

    ' Each edit made while Forminit is False goes into ReadData, as the reverse of ReadtoLoad.
    Private Sub DGV_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellValueChanged
        ' Row -1 is the header. Forminit is True whenever code, not the user, is changing cells.
        If Forminit Or e.RowIndex < 0 Then Exit Sub
        ' Grid row i is ReadData row i + 6, that is address (i + 1) * 16, so grid row 0 lands at
        ' &H10.
        Dim i = e.RowIndex, Rrow = e.RowIndex + 6
        Dim V As String = UCase(CStr(DGV(e.ColumnIndex, i).Value))
        Select Case e.ColumnIndex
            Case 1
                ' The receive frequency in bytes 4-7, and the same as transmit frequency in bytes 8-11.
                Dim Ffre = Val(V)
                ' Set so that the cell changes below, including DGV_Clear's, do not re-enter this
                ' handler.
                Forminit = True
                ' Val of an empty or non-numeric text is 0, so clearing the cell or typing letters
                ' empties the channel, just as a value outside the band does.
                If Ffre = 0 Or Ffre < RxFreqMin Or Ffre > RxFreqMax Then
                    For j = 4 To 11
                        ReadData(Rrow, j) = &HFF
                    Next
                    DGV(1, i).Value = ""
                    DGV_Clear(i)
                    Forminit = False
                    Exit Sub
                End If
                ' Example: 466.125 gives "46612500". The pairs 46, 61, 25 and 00 go to bytes 7, 6,
                ' 5 and 4, so the lowest pair comes first.
                Dim Digits = Format(Ffre * 100000, "00000000")
                For j = 0 To 3
                    ReadData(Rrow, 7 - j) = Val("&H" & Mid(Digits, 2 * j + 1, 2))
                    ReadData(Rrow, 11 - j) = ReadData(Rrow, 7 - j)
                Next
                DGV(3, i).Value = Ffre
                For x = 2 To DGV.Columns.Count - 1
                    ' Columns 3 and 7 stay read-only; the others unlock now that the channel has a
                    ' frequency.
                    DGV(x, i).ReadOnly = (x = 3 Or x = 7)
                    DGV.Rows(i).Cells(x).Style.BackColor = Color.White
                Next
                ' Cleared before the defaults below, so each default passes through this handler
                ' into ReadData. OFF writes tone FFFF, item 1 clears the row-28 bit, and item 0
                ' clears each flag.
                Forminit = False
                ' A new channel starts with its tones off and its flags clear.
                If DGV(2, i).Value Is Nothing Then
                    DGV(2, i).Value = "OFF"
                    DGV(4, i).Value = "OFF"
                    DGV(5, i).Value = Column6.Items(1)
                    For x = 6 To 10
                        DGV(x, i).Value = Column7.Items(0)
                    Next
                End If
            Case 2, 4
                ' OFF is FFFF; DCS is 2 (normal) or A (inverted) and the octal code; CTCSS in tenths.
                Dim Tone As Integer = &HFFFF
                If V Like "D###[NI]" Then
                    ' Example: D023N gives octal 23 = 19 = &H13, plus &H2000, so the tone is
                    ' &H2013.
                    Tone = CInt(EightToTen(Mid(V, 2, 3))) + If(Mid(V, 5) = "N", &H2000, &HA000)
                ElseIf IsNumeric(V) Then
                    ' Example: 67.0 gives 670 = &H29E.
                    Tone = CInt(Val(V) * 10)
                End If
                ' Column 2 fills bytes 12-13 and column 4 fills bytes 14-15, low byte first.
                ReadData(Rrow, 10 + e.ColumnIndex) = Tone And &HFF
                ReadData(Rrow, 11 + e.ColumnIndex) = (Tone >> 8) And &HFF
            Case 5
                ' One bit a channel in row 28: set for item 0.
                If i <= 13 Then
                    Dim Bit As Byte = 2 ^ (i Mod 8)
                    ReadData(28, 18 + i \ 8) = ReadData(28, 18 + i \ 8) And Not Bit
                    If V = Column6.Items(0) Then ReadData(28, 18 + i \ 8) = ReadData(28, 18 + i \ 8) Or Bit
                End If
            Case 6 To 10
                ' The flags of byte 17: set for item 1.
                Dim Flag As Byte = Choose(e.ColumnIndex - 5, &H20, &H10, &H1, &H2, &H40)
                ReadData(Rrow, 17) = ReadData(Rrow, 17) And Not Flag
                If V = Column7.Items(1) Then ReadData(Rrow, 17) = ReadData(Rrow, 17) Or Flag
        End Select
    End Sub

    Private Sub Settings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged, ComboBox3.SelectedIndexChanged, ComboBox4.SelectedIndexChanged, ComboBox5.SelectedIndexChanged, ComboBox8.SelectedIndexChanged, ComboBox10.SelectedIndexChanged
        Dim Box As ComboBox = sender
        ' An index of -1 means no item is selected, so it is not stored.
        If Forminit Or Box.SelectedIndex < 0 Then Exit Sub
        Select Case Box.Name
            ' Each index is stored as it is, in one byte. Row 24 byte 8 is address &H134 and byte
            ' 4 is &H130.
            Case "ComboBox2" : ReadData(24, 8) = Box.SelectedIndex
            Case "ComboBox3" : ReadData(24, 4) = Box.SelectedIndex
            Case "ComboBox4" : ReadData(24, 14) = Box.SelectedIndex
            Case "ComboBox5" : ReadData(24, 15) = Box.SelectedIndex
            Case "ComboBox8" : ReadData(23, 19) = Box.SelectedIndex
            Case "ComboBox10" : ReadData(RDP, KD6) = Box.SelectedIndex
        End Select
    End Sub

    Private Sub Settings_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox4.CheckedChanged
        If Forminit Then Exit Sub
        ' Only bit 0 changes here and for CheckBox4; CheckBox2 replaces its whole byte.
        If sender Is CheckBox1 Then ReadData(24, 9) = (ReadData(24, 9) And &HFE) Or If(CheckBox1.Checked, 1, 0)
        If sender Is CheckBox2 Then ReadData(24, 11) = If(CheckBox2.Checked, 1, 0)
        If sender Is CheckBox4 Then ReadData(24, 13) = (ReadData(24, 13) And &HFE) Or If(CheckBox4.Checked, 1, 0)
    End Sub
End Class
