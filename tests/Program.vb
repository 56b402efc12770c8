' What the tests share: a fresh main window, as the program opens it, and the radio stand-in.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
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

    ' Starts the stand-in on a memory file holding Memory, and waits until COM1 is linked.
    Function StartRadio(ByVal Memory As Byte(), ByRef MemoryFile As String) As Process
        MemoryFile = Path.GetTempFileName()
        File.WriteAllBytes(MemoryFile, Memory)
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Radio.exe") & """ """ & MemoryFile & """")
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Dim Radio = Process.Start(Info)
        Radio.StandardOutput.ReadLine()
        Return Radio
    End Function

    ' Runs Read or Write as a user does: the command, then Form2's button.
    Sub RunCommand(ByVal Command As Button)
        Command.FindForm().BeginInvoke(New Action(Sub() Forms.Form2.Button1.PerformClick()))
        Command.PerformClick()
    End Sub

    ' A radio memory with no channels and no code.
    Function EmptyMemory() As Byte()
        Return Enumerable.Repeat(CByte(&HFF), 1024).ToArray()
    End Function
End Module
