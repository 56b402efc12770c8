' Loads and saves the program's settings files and resets the main form to default selections.
' LOADPATHL reads LRT.log from the startup folder and keeps the first path entry in PathLoad.
' Language_set1 reads Setting.ini into the SetLang line buffer and sets the language flag, radio
' name, port, the per-index frequency values and limits, the channel maximum and the handshake
' text. Language_set2 writes that same buffer back, so it relies on Language_set1 having filled
' SetLang and FileLong first. NewLoad and NewLoad1 clear the data grid and put the option controls
' back to fixed indexes.
Imports System.IO

Module Module1_Setting

    Public HANDSRT As String
    Public ChannelCount As Integer

    Public PathLong As Int16 ' 路径长
    Public DatFirstName As String ' 初始名字
    Public SaveComport As String ' COMport

    Public RxFreqMax As Integer
    Public RxFreqMin As Integer
    Public Com1Max As Integer

    Public FileLong As Integer
    ''' <summary>
    ''' Holds the lines of LRT.log read by LOADPATHL.
    ''' </summary>
    Dim PathLines(100) As String
    Public ReadOrWrite As String

    Public FREQSELECT(100) As String ' 设置的频率
    Public SetRXFQMax(100) As Integer
    Public SetRXFQMin(100) As Integer

    ''' <summary>
    ''' Line buffer for Setting.ini. Language_set1 fills it and Language_set2 writes it back.
    ''' </summary>
    Dim SetLang(1000) As String

    Public CB1Flag As Boolean = False '有效

    Public Sub LOADPATHL()
        Dim FilePath As String
        Dim i As Integer
        FilePath = Application.StartupPath + "\LRT.log"
        Dim sr As StreamReader
        Try
            sr = New StreamReader(FilePath)
            i = 0
            Do
                PathLines(i) = sr.ReadLine()
                i = i + 1
            Loop Until PathLines(i - 1) Is Nothing
            sr.Close()
            PathLong = i
        Catch
            PathLong = i
            If sr IsNot Nothing Then sr.Close()
        End Try

        For i = 0 To PathLong - 1
            ' Spaces are removed before matching, so "Path = C:\data" is compared as
            ' "Path=C:\data". Mid from 6 skips the five characters of "path=" and yields
            ' "C:\data".
            If Mid(Replace(PathLines(i), " ", ""), 1, 4).ToLower = "path" Then
                PathLoad = Mid(Replace(PathLines(i), " ", ""), 6, Len(Replace(PathLines(i), " ", "")) - 5)
                Exit For
            End If
        Next
    End Sub
    '********************************************************
    Public Sub Language_set1()
        Dim FilePath As String, SetExit As String
        Dim T0 As Integer, T1 As Integer
        Dim str As String, IT As Integer
        Dim ItemN As Integer

        Dim tempV, tempN As Integer


        FilePath = Application.StartupPath + "\Setting.ini"

        Dim sr As StreamReader
        Try
            sr = New StreamReader(FilePath)
            T0 = 0
            Do
                SetLang(T0) = sr.ReadLine()
                T0 = T0 + 1
            Loop Until SetLang(T0 - 1) Is Nothing
            sr.Close()
            ' FileLong also counts the Nothing read at end of file, and Language_set2 depends on
            ' that.
            FileLong = T0
        Catch
            FileLong = T0
        End Try

        ' Only the first line decides the language, and any other text there selects English.
        SetExit = Replace(SetLang(0), " ", "").ToLower

        If SetExit = "language=chinese" Then
            LangFlag = True
        Else
            LangFlag = False
        End If

        ' tempV becomes the line after the [Frequency] header and tempN the line before [Channel].
        ' Both headers must match exactly, including case and spaces.
        For T1 = 0 To FileLong
            If SetLang(T1) = "[Frequency]" Then
                tempV = T1 + 1
            End If
            If SetLang(T1) = "[Channel]" Then
                tempN = T1 - 1
            End If
        Next

        ' Radio name and port are taken from the lines up to the start of the frequency section.
        ' Mid skips the key and its equals sign, so "comport=COM3" gives "COM3".
        For T0 = 0 To tempV
            str = Replace(SetLang(T0), " ", "")
            If Mid(str, 1, 9).ToLower = "masterkey" Then

            End If
            If Mid(str, 1, 9).ToLower = "radioname" Then DatFirstName = Mid(str, 11, Len(str) - 10)
            If Mid(str, 1, 7).ToLower = "comport" Then SaveComport = Mid(str, 9, Len(str) - 8)
        Next

        ItemN = 0
        For T0 = tempV To tempN
            str = Replace(SetLang(T0), " ", "")
            IT = InStr(1, str, "=")

            If IT <> 0 Then
                ' The index is the single digit just before the equals sign, and the key is the
                ' text before that digit. For example, "FQValue3=400" gives IT 9, index 3, key
                ' "fqvalue" and FREQSELECT(3) = "400".
                T1 = Val(Mid(str, IT - 1, 1))
                Select Case Mid(str, 1, IT - 2).ToLower
                    Case "fqvalue"
                        FREQSELECT(T1) = Mid(str, IT + 1, str.Length - IT)
                        ItemN = ItemN + 1
                    Case "datamin"
                        SetRXFQMin(T1) = Val(Mid(str, IT + 1, str.Length - IT))
                        ItemN = ItemN + 1
                    Case "datamax"
                        SetRXFQMax(T1) = Val(Mid(str, IT + 1, str.Length - IT))
                        ItemN = ItemN + 1
                End Select
            End If
        Next
        ' Each index supplies three keys, so six matched entries give Com1Max 2.
        Com1Max = ItemN / 3

        For T1 = tempN To FileLong
            str = Replace(SetLang(T1), " ", "")

            ' Channel and communication lines are searched from the end of the frequency section
            ' onward. The handshake keeps at most 21 characters after "communication=".
            If Mid(str, 1, 7).ToUpper = "CHANNEL" Then CHmax = Val(Mid(str, 9, Len(str) - 8))


            If Mid(str, 1, 13).ToLower = "communication" Then
                HANDSRT = Mid(str, 15, 21) '获取握手

            End If
        Next
    End Sub
    '************************************************************
    Public Sub Language_set2()
        Dim T0 As Integer
        Dim FilePath As String

        FilePath = Application.StartupPath + "\Setting.ini"
        Dim sr As New StreamWriter(FilePath)

        ' The first two buffered lines are replaced with the current language and port before
        ' writing, whatever they held.
        If LangFlag = True Then SetLang(0) = "Language = Chinese" Else SetLang(0) = "Language = English"

        SetLang(1) = "Comport = " + SaveComport

        ' Stops at FileLong - 2 because FileLong also counts the end-of-file Nothing, so every
        ' line read is written and the terminator is not.
        For T0 = 0 To FileLong - 2
            sr.WriteLine(SetLang(T0))
            sr.Flush()
        Next

        sr.Close()


    End Sub
    '****************************************************************
    Public Sub NewLoad()
        With Form1
            Try
                ' Guarded because setting index 0 throws when the combo box has no items.
                .ComboBox1.SelectedIndex = 0
            Catch
            End Try

            ' Column 0 is kept, and every other cell in every row is cleared.
            For x = 0 To .DGV.Rows.Count - 1
                For j As Int32 = 1 To .DGV.Columns.Count - 1
                    .DGV.Item(j, x).Value = Nothing
                Next
            Next
            .ComboBox2.SelectedIndex = 5
            .ComboBox3.SelectedIndex = 6
            .ComboBox4.SelectedIndex = 0
            .ComboBox5.SelectedIndex = 0
            .CheckBox1.Checked = False
            .CheckBox2.Checked = False
            .ComboBox7.SelectedIndex = 0
            .ComboBox8.SelectedIndex = 1
        End With
    End Sub
    '*****************************************************************
    Public Sub NewLoad1()
        ' Same reset as NewLoad, except that ComboBox1 keeps its selection.
        With Form1

            For x = 0 To .DGV.Rows.Count - 1
                For j As Int32 = 1 To .DGV.Columns.Count - 1
                    .DGV.Item(j, x).Value = Nothing
                Next
            Next
            .ComboBox2.SelectedIndex = 5
            .ComboBox3.SelectedIndex = 6
            .ComboBox4.SelectedIndex = 0
            .ComboBox5.SelectedIndex = 0
            .CheckBox1.Checked = False
            .CheckBox2.Checked = False
            .ComboBox7.SelectedIndex = 0
            .ComboBox8.SelectedIndex = 1
        End With
    End Sub

End Module
