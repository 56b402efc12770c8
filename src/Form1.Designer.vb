<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonRead = New System.Windows.Forms.Button()
        Me.ButtonWrite = New System.Windows.Forms.Button()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ButtonPort = New System.Windows.Forms.Button()
        Me.COMStatus = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11})
        Me.DGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersVisible = False
        Me.Column1.HeaderText = "CH"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 40
        Me.Column2.HeaderText = "Rx MHz"
        Me.Column3.HeaderText = "Rx tone"
        Me.Column4.HeaderText = "Tx MHz"
        Me.Column4.ReadOnly = True
        Me.Column5.HeaderText = "Tx tone"
        Me.Column6.HeaderText = "Bit 28"
        Me.Column6.Items.AddRange(New Object() {"ON", "OFF"})
        Me.Column7.HeaderText = "CRAZED"
        Me.Column7.Items.AddRange(New Object() {"OFF", "ON"})
        Me.Column8.HeaderText = "SCANADD"
        Me.Column8.Items.AddRange(New Object() {"OFF", "ON"})
        Me.Column9.HeaderText = "AWDEN"
        Me.Column9.Items.AddRange(New Object() {"OFF", "ON"})
        Me.Column10.HeaderText = "BISI"
        Me.Column10.Items.AddRange(New Object() {"OFF", "ON"})
        Me.Column11.HeaderText = "REVTONE"
        Me.Column11.Items.AddRange(New Object() {"OFF", "ON"})
        '
        'FlowLayoutPanel1: the commands, the port, the band and the codes
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButtonRead, Me.ButtonWrite, Me.ButtonNew, Me.ButtonPort, Me.COMStatus, Me.ComboBox1, Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2})
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Text = "Read"
        Me.ButtonWrite.Name = "ButtonWrite"
        Me.ButtonWrite.Text = "Write"
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Text = "New"
        Me.ButtonPort.Name = "ButtonPort"
        Me.ButtonPort.Text = "Port"
        Me.COMStatus.AutoSize = True
        Me.COMStatus.Name = "COMStatus"
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Name = "ComboBox1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Code"
        Me.TextBox1.MaxLength = 6
        Me.TextBox1.Name = "TextBox1"
        Me.Label2.AutoSize = True
        Me.Label2.Text = "New code"
        Me.TextBox2.MaxLength = 6
        Me.TextBox2.Name = "TextBox2"
        '
        'FlowLayoutPanel2: the radio's settings
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.ComboBox2, Me.Label4, Me.ComboBox3, Me.Label5, Me.ComboBox4, Me.Label6, Me.ComboBox5, Me.Label7, Me.ComboBox7, Me.Label8, Me.ComboBox8, Me.Label10, Me.ComboBox10, Me.CheckBox1, Me.CheckBox2, Me.CheckBox4})
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.Label3.AutoSize = True
        Me.Label3.Text = "SQL level"
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Width = 50
        Me.Label4.AutoSize = True
        Me.Label4.Text = "Time delay"
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Width = 50
        Me.Label5.AutoSize = True
        Me.Label5.Text = "Work mode"
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Items.AddRange(New Object() {"0", "1"})
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Width = 50
        Me.Label6.AutoSize = True
        Me.Label6.Text = "Busy lock"
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Items.AddRange(New Object() {"OFF", "ON"})
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Width = 50
        Me.Label7.AutoSize = True
        Me.Label7.Text = "Box 7"
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.Items.AddRange(New Object() {"0", "1"})
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Width = 50
        Me.Label8.AutoSize = True
        Me.Label8.Text = "Scan mode"
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.Items.AddRange(New Object() {"0", "1"})
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Width = 50
        Me.Label10.AutoSize = True
        Me.Label10.Text = "Box 10"
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.Items.AddRange(New Object() {"0", "1"})
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Width = 50
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Text = "Check 1"
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Text = "Check 2"
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Text = "Check 4"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(880, 560)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Name = "Form1"
        Me.Text = "Analog1"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents ButtonWrite As System.Windows.Forms.Button
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonPort As System.Windows.Forms.Button
    Friend WithEvents COMStatus As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
End Class
