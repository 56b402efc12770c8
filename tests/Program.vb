' What the tests share: a fresh main window, as the program opens it, and the radio stand-in.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
    Public Radio As Process

    Public ReadOnly Property Forms As Analog1.My.MyProject.MyForms
        Get
            Return Analog1.My.MyProject.Forms
        End Get
    End Property

    ' Opens a new main window; message boxes only keep their text.
    Function OpenForm1() As Form1
        MsgboxQuiet = True
        Forms.Form1 = Nothing
        Forms.Form1.Show()
        Return Forms.Form1
    End Function

    ' Runs Job on a new main window, with the stand-in on a memory file holding Memory.
    Sub WithRadio(ByVal Memory As Byte(), ByVal Job As Action(Of Form1, String))
        Dim MemoryFile = Path.GetTempFileName()
        File.WriteAllBytes(MemoryFile, Memory)
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Radio.exe") & """ """ & MemoryFile & """")
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Radio = Process.Start(Info)
        Try
            Radio.StandardOutput.ReadLine() ' COM1 is linked
            Job(OpenForm1(), MemoryFile)
        Finally
            Radio.Kill()
            File.Delete(MemoryFile)
        End Try
    End Sub

    ' A radio memory with no channels and no code.
    Function EmptyMemory() As Byte()
        Return Enumerable.Repeat(CByte(&HFF), 1024).ToArray()
    End Function
End Module
