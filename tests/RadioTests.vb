' Read and Write through the radio stand-in, from Form1's commands as a user runs them.
Public Class RadioTests

    ' Three channels (CTCSS, DCS and OFF tones, flags; the third with no transmit frequency), two
    ' settings, and the code 123456.
    Private Function SampleMemory() As Byte()
        Dim M = EmptyMemory()
        ' Grid row i sits at address (i + 1) * &H10, so these bytes are channel 1, the next are
        ' channel 2, and &H40 is channel 4.
        Array.Copy(New Byte() {0, &H25, &H61, &H46, 0, &H25, &H61, &H46, &H9E, 2, &H13, &H20, &HFF, &H21}, 0, M, &H10, 14)
        Array.Copy(New Byte() {0, 0, 0, &H40, 0, 0, 0, &H40, &HFF, &HFF, &H13, &HA0, &HFF, &H42}, 0, M, &H20, 14)
        Array.Copy(New Byte() {0, 0, &H60, &H44}, 0, M, &H40, 4)
        ' &H17E is row 28 byte 18, the bit byte for channels 1-8, and 1 sets channel 1. &H134 and
        ' &H130 are the bytes of ComboBox2 and ComboBox3.
        M(&H17E) = 1
        M(&H134) = 2
        M(&H130) = 3
        ' The code, one digit per byte, as MCodeREAD reads them.
        Array.Copy(New Byte() {1, 2, 3, 4, 5, 6}, 0, M, &H360, 6)
        Return M
    End Function

    ' Runs Read or Write as a user does: the code, the command, Form2's button, then closing Form2.
    Private Sub Run(ByVal Command As Button, ByVal Code As String, ByVal Message As Integer)
        CType(Command.FindForm(), Form1).TextBox1.Text = Code
        ' Cleared so that a message left from an earlier run cannot pass the check.
        MsgboxLast = ""
        ' Queued rather than run now: PerformClick below blocks in Form2.ShowDialog, whose modal
        ' loop then runs this action, presses Button1 and closes the dialog so that the click
        ' returns.
        Command.FindForm().BeginInvoke(New Action(Sub()
                                                      Forms.Form2.Button1.PerformClick()
                                                      If Forms.Form2.Visible Then Forms.Form2.Close()
                                                  End Sub))
        Command.PerformClick()
        Assert.Equal(LangStr(Message), MsgboxLast)
    End Sub

    <Fact>
    Sub ReadFillsTheGridAndTheBoxesTwice()
        WithRadio(SampleMemory(),
            Sub(F, MemoryFile)
                Run(F.ButtonRead, "123456", 1418)
                Run(F.ButtonRead, "123456", 1418)
                Assert.Equal({466.125, "67.0", 466.125, "D023N", "ON", "ON", "OFF", "ON", "OFF", "OFF"}, Enumerable.Range(1, 10).Select(Function(c) F.DGV(c, 0).Value))
                Assert.Equal({400.0, "OFF", 400.0, "D023I", "OFF", "OFF", "OFF", "OFF", "ON", "ON"}, Enumerable.Range(1, 10).Select(Function(c) F.DGV(c, 1).Value))
                Assert.Equal("", F.DGV(1, 2).Value)
                Assert.True(F.DGV(2, 2).ReadOnly)
                Assert.Equal({446.0, "OFF", 400.0}, Enumerable.Range(1, 3).Select(Function(c) F.DGV(c, 3).Value))
                Assert.Equal(2, F.ComboBox2.SelectedIndex)
                Assert.Equal(3, F.ComboBox3.SelectedIndex)

                ' A radio that stops answering is not connected, though the last Read went well.
                Process.Start("kill", "-STOP " & Radio.Id).WaitForExit()
                Run(F.ButtonRead, "123456", 1417)
            End Sub)
    End Sub

    <Fact>
    Sub WritePutsWhatWasReadBackByteForByte()
        WithRadio(SampleMemory(),
            Sub(F, MemoryFile)
                Run(F.ButtonRead, "123456", 1418)
                ' Emptied first, so the compare afterwards proves that Write sent every byte.
                File.WriteAllBytes(MemoryFile, EmptyMemory())
                Run(F.ButtonWrite, "123456", 1420)
                Assert.Equal(SampleMemory(), File.ReadAllBytes(MemoryFile))
            End Sub)
    End Sub

    <Fact>
    Sub WrongOrEmptyCodeIsRefused()
        WithRadio(SampleMemory(),
            Sub(F, MemoryFile)
                Run(F.ButtonRead, "111111", 1422)
                ' A refused read leaves the grid and boxes as NewLoad set them; 5 is ComboBox2's
                ' reset index.
                Assert.Equal("", F.DGV(1, 0).Value)
                Assert.Equal(5, F.ComboBox2.SelectedIndex)
                ' With a code in the radio, an empty code is refused too, and nothing reaches the
                ' memory file.
                Run(F.ButtonWrite, "", 1422)
                Assert.Equal(SampleMemory(), File.ReadAllBytes(MemoryFile))
            End Sub)
    End Sub

    <Fact>
    Sub WriteSetsAndClearsTheCode()
        WithRadio(EmptyMemory(),
            Sub(F, MemoryFile)
                Run(F.ButtonRead, "", 1418)
                F.TextBox2.Text = "654321"
                Run(F.ButtonWrite, "", 1420)
                Assert.Equal(New Byte() {6, 5, 4, 3, 2, 1}, File.ReadAllBytes(MemoryFile).Skip(&H360).Take(6))
                Run(F.ButtonRead, "", 1422)
                Run(F.ButtonRead, "654321", 1418)
                F.TextBox2.Text = "654321"
                ' Typing the current code as the new one clears it: the memory is all &HFF again
                ' and both boxes end empty.
                Run(F.ButtonWrite, "654321", 1420)
                Assert.Equal(EmptyMemory(), File.ReadAllBytes(MemoryFile))
                Assert.Equal("", F.TextBox1.Text & F.TextBox2.Text)
            End Sub)
    End Sub

    <Fact>
    Sub EditsReachTheRadioAndReadBack()
        WithRadio(SampleMemory(),
            Sub(F, MemoryFile)
                Run(F.ButtonRead, "123456", 1418)
                ' 88.5 becomes 885 = &H375, bytes 75 03 at &H1A. D031I is octal 31 = 25 = &H19
                ' plus &HA000, bytes 19 A0 at &H18.
                F.DGV(4, 0).Value = "88.5"
                F.DGV(2, 0).Value = "D031I"
                F.DGV(5, 0).Value = "OFF"
                ' Column 10 adds flag &H40 to byte &H1D, so &H21 becomes &H61. Column 5 set to OFF
                ' clears bit 0 of &H17E.
                F.DGV(10, 0).Value = "ON"
                ' 480 is above the 470 limit, so channel 2 is emptied and locked. 401.5 makes
                ' channel 3 with its defaults and the frequency bytes 00 00 15 40.
                F.DGV(1, 1).Value = "480"
                F.DGV(1, 2).Value = "401.5"
                F.ComboBox8.SelectedIndex = 1
                F.CheckBox2.Checked = False
                ' The 16-by-10 grid as text, to compare after a fresh window reads the radio back.
                Dim Grid = String.Join("|", Enumerable.Range(0, 160).Select(Function(k) CStr(F.DGV(k Mod 10 + 1, k \ 10).Value)))
                Run(F.ButtonWrite, "123456", 1420)

                Dim M = SampleMemory()
                Array.Copy(New Byte() {&H19, &HA0, &H75, 3, &HFF, &H61}, 0, M, &H18, 6)
                Array.Copy(Enumerable.Repeat(CByte(&HFF), 11).ToArray(), 0, M, &H20, 11)
                Array.Copy(New Byte() {0, 0, &H15, &H40, 0, 0, &H15, &H40, &HFF, &HFF, &HFF, &HFF, &HFF, &H8C}, 0, M, &H30, 14)
                M(&H17E) = 0
                M(&H12F) = 1
                M(&H137) = 0
                Assert.Equal(M, File.ReadAllBytes(MemoryFile))
                Assert.True(F.DGV(2, 1).ReadOnly)

                F = OpenForm1()
                Run(F.ButtonRead, "123456", 1418)
                Assert.Equal(Grid, String.Join("|", Enumerable.Range(0, 160).Select(Function(k) CStr(F.DGV(k Mod 10 + 1, k \ 10).Value))))

                ' New, then Write, leaves every channel empty.
                F.ButtonNew.PerformClick()
                Run(F.ButtonWrite, "123456", 1420)
                ' Each of the 16 channels, at &H10 to &H100, must be &HFF in its first 11 bytes.
                Assert.All(Enumerable.Range(1, 16), Sub(c) Assert.Equal(Enumerable.Repeat(CByte(&HFF), 11), File.ReadAllBytes(MemoryFile).Skip(c * 16).Take(11)))
            End Sub)
    End Sub
End Class
