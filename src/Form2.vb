Public Class Form2

    Private Sub Form2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Foem2Cancel = False
        Text = ReadOrWrite
        ProgressBar1.Value = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Button1.Enabled = False
        ProgressBar1.Value = 0
        Read_Comport(ReadOrWrite = "Read")
    End Sub

    Private Sub Form2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Foem2Cancel = True
    End Sub
End Class
