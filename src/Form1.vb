Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Language_set1()
        LOADPATHL()
        UART_Init()
        For i = 0 To Com1Max - 1
            ComboBox1.Items.Add(FREQSELECT(i))
        Next
        DGV.Rows.Add(CHmax)
        For i = 0 To CHmax - 1
            DGV(0, i).Value = i + 1
        Next
        COMStatus.Text = SaveCompotr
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
        NewLoad1()
    End Sub

    Private Sub ButtonRead_Click(sender As Object, e As EventArgs) Handles ButtonRead.Click, ButtonWrite.Click
        ReadOrWrite = If(sender Is ButtonRead, "Read", "Write")
        Form2.ShowDialog()
    End Sub

    Private Sub ButtonNew_Click(sender As Object, e As EventArgs) Handles ButtonNew.Click
        NewLoad()
    End Sub

    Private Sub ButtonPort_Click(sender As Object, e As EventArgs) Handles ButtonPort.Click
        Form3.ShowDialog()
    End Sub
End Class
