''' <summary>
''' Checks the main window's start from Setting.ini, that closing writes the chosen port back, that
''' the band box sets the frequency limits, and that New resets the grid and boxes. The ini file is
''' read first and rewritten in Finally, so the closing test leaves it as it was.
''' </summary>
Public Class SettingsTests

    <Fact>
    Sub StartReadsTheShippedSettingsAndClosingWritesThePortBack()
        Dim IniFile = Path.Combine(Application.StartupPath, "Setting.ini")
        Dim Shipped = File.ReadAllText(IniFile)
        Try
            Dim F = OpenForm1()
            Assert.False(LangFlag)
            Assert.Equal("400-470", F.ComboBox1.Items(0))
            Assert.Equal(400, RxFreqMin)
            Assert.Equal(470, RxFreqMax)
            Assert.Equal(16, F.DGV.Rows.Count)
            Assert.Equal(16, F.DGV(0, 15).Value)
            Assert.Equal("COM1", F.COMStatus.Text)
            Assert.Equal("PROGRGS", HANDSRT)
            SaveComport = "COM7"
            F.Close()
            ' Closing saves SaveComport, so the file differs from the shipped one only in the port
            ' line.
            Assert.Equal(Shipped.Replace("Comport = COM1", "Comport = COM7"), File.ReadAllText(IniFile))
        Finally
            File.WriteAllText(IniFile, Shipped)
        End Try
    End Sub

    <Fact>
    Sub BandBoxSetsTheLimits()
        Dim F = OpenForm1()
        ' Band 1 is filled in by hand and then added, so selecting it sets 136 and 174 as the
        ' limits.
        FREQSELECT(1) = "136-174"
        SetRXFQMin(1) = 136
        SetRXFQMax(1) = 174
        F.ComboBox1.Items.Add(FREQSELECT(1))
        F.ComboBox1.SelectedIndex = 1
        Assert.Equal(136, RxFreqMin)
        Assert.Equal(174, RxFreqMax)
    End Sub

    <Fact>
    Sub NewClearsTheGridAndResetsTheBoxes()
        Dim F = OpenForm1()
        F.DGV(1, 3).Value = "430"
        F.DGV(2, 3).Value = "OFF"
        F.ComboBox2.SelectedIndex = 1
        F.ComboBox8.SelectedIndex = 0
        F.CheckBox1.Checked = True
        F.ButtonNew.PerformClick()
        Assert.Equal("", F.DGV(1, 3).Value)
        Assert.Null(F.DGV(2, 3).Value)
        Assert.Equal(4, F.DGV(0, 3).Value)
        Assert.Equal(5, F.ComboBox2.SelectedIndex)
        Assert.Equal(1, F.ComboBox8.SelectedIndex)
        Assert.False(F.CheckBox1.Checked)
    End Sub
End Class
