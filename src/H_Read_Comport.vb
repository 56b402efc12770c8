''' <summary>
''' Runs one read or write session on the serial port: open, handshake through Connect, start-up
''' exchange through SendStart, then ReadFQData or WriteData. RorW True reads blocks 0 to 15, and
''' False writes rows 5 to 68.
''' </summary>
Module H_Read_Comport
    Public Sub Read_Comport(ByVal RorW As Boolean)
        Dim Connected As Boolean = False
        If COMopen(True) = False Then
            Form3.ShowDialog()
            Exit Sub
        End If

        If Not Connect() Then
            Form1.SerialPort1.Close()
            GoTo L11
        End If
        Connected = True

        SendStart()
        ' The session goes on only if SendStart left PassWordFlag True; otherwise the port is
        ' closed and nothing is read or written.
        Select Case PassWordFlag
            Case False
                MsgboxCH(LangStr(1422), 6)
                Form2.Close()
                Form1.SerialPort1.Close()
                Form2.Button1.Enabled = True
                Form2.Button1.Focus()
                Exit Sub
            Case True

        End Select


        Try
            Select Case RorW

                Case False
                    If WriteData(5, 68) = True Then
                        MsgboxCH(LangStr(1420), 6)
                        If MIMACLEAR = True Then Form1.TextBox1.Text = "" : Form1.TextBox2.Text = ""
                    Else
                        MsgboxCH(LangStr(1421), 6)
                    End If
                    Form2.Close()

                Case True
                    ' ReadData is overwritten only after every block has been read, so a failed
                    ' read leaves the table behind the grid as it was; row 4 comes from SendStart.
                    If ReadFQData(0, 15) = True Then
                        For y = 4 To 68
                            For z = 4 To PLen - 1
                                ReadData(y, z) = CopyReadData(y, z)
                            Next
                        Next
                        MsgboxCH(LangStr(1418), 6)
                        ReadtoLoad()
                        Form2.Close()
                    Else
                        MsgboxCH(LangStr(1419), 6)
                        Form2.Close()

                    End If

            End Select

            Form2.Button1.Enabled = True
            Form2.Button1.Focus()
            Form1.SerialPort1.Close()

        Catch ex As Exception
            MsgboxCH(LangStr(1421), 6)
            Form2.Close()
            Form2.Button1.Enabled = True
            Form1.SerialPort1.Close()
        End Try

' Normal runs also pass through here, but the connect-failure message appears only when
' Connected is still False.
L11:
        If Connected = False Then
            MsgboxCH(LangStr(1417), 6)
            Form2.Button1.Enabled = True
        End If
    End Sub
End Module
