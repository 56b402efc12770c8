Public Class Form3

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Get_PortName()
    End Sub

    ' The chosen port becomes the one Form1 opens and Setting.ini keeps.
    Private Sub Port_Click(sender As Object, e As EventArgs)
        ActivePortButton = sender
        Form1.COMStatus.Text = ActivePortButton.Text
        SaveComport = ActivePortButton.Text
        Close()
    End Sub
End Class
