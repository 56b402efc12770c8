<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form3
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SuspendLayout()
        ' GroupBox1 holds only RadioButtons named after ports, as Get_PortName requires.
        For i = 1 To 8
            Dim Port As New System.Windows.Forms.RadioButton()
            Port.Name = "COM" & i
            Port.Text = "COM" & i
            Port.Location = New System.Drawing.Point(15 + ((i - 1) Mod 2) * 90, 20 + ((i - 1) \ 2) * 25)
            Port.AutoSize = True
            AddHandler Port.Click, AddressOf Port_Click
            Me.GroupBox1.Controls.Add(Port)
        Next
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 130)
        Me.GroupBox1.Text = "Port"
        Me.ClientSize = New System.Drawing.Size(224, 154)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Port"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
