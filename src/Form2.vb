''' <summary>
''' Dialog that runs the Read or Write chosen in Form1, where closing it stops the transfer through
''' Form2Cancel.
''' </summary>
Public Class Form2

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form2Cancel = False
        Button1.Enabled = False
        ProgressBar1.Value = 0
        Read_Comport(ReadOrWrite = "Read")
    End Sub

    ' Closing the dialog ends Sleep's waits early.
    Private Sub Form2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form2Cancel = True
    End Sub
End Class
