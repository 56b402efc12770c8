''' <summary>
''' Copies the raw ReadData byte table into Form1's grid and controls, decoding grid row i from
''' ReadData row i+6 and the general settings from fixed cells of rows 23, 24, 28, RDM and RDP. For
''' each row the first frequency decides the rest: an unreadable or out-of-range value blanks the
''' row through DGV_Clear. A valid one unlocks the row and fills in the second frequency, two tone
''' codes, one bit from row 28 and five flag bits from byte 17. Forminit stays True while the
''' controls are filled and is reset at the end.
''' </summary>
Module G_ReadtoLoad
    Sub ReadtoLoad()
        Dim Rrow As Integer
        Dim StrA, StrB, StrF As String
        Dim Ffre As Double
        Dim fREFS, fTSQL As String
        Dim PttN As Integer
        Dim CRAZED, SCANADD, AWDEN, bisi, REVTONE As Integer

        Forminit = True
        For i = 0 To Form1.DGV.Rows.Count - 1
            Rrow = i + 6

            ' Bytes 7 down to 4 are joined, so the highest column leads the text; StrB does the
            ' same with bytes 11 to 8.
            StrA = NUMtoHEX(ReadData(Rrow, 7)) & NUMtoHEX(ReadData(Rrow, 6)) & NUMtoHEX(ReadData(Rrow, 5)) & NUMtoHEX(ReadData(Rrow, 4))
            StrB = NUMtoHEX(ReadData(Rrow, 11)) & NUMtoHEX(ReadData(Rrow, 10)) & NUMtoHEX(ReadData(Rrow, 9)) & NUMtoHEX(ReadData(Rrow, 8))

            'read F value 
            Try
                ' The hex text is divided as a decimal number, so bytes giving "14652500" yield
                ' 146.525; text holding the letters A to F cannot convert, and the Catch gives 0.
                Ffre = Val(StrA / 100000)
            Catch ex As Exception
                Ffre = 0
            End Try

            ' A value outside RxFreqMin..RxFreqMax is handled like an unreadable one and blanks
            ' the row.
            If (Ffre < RxFreqMin) Or (Ffre > RxFreqMax) Then
                Ffre = 0
            End If

            If Ffre = 0 Then
                Form1.DGV(1, i).Value = ""
                DGV_Clear(i)
            Else
                Form1.DGV(1, i).Value = Ffre
                With Form1
                    ' Columns from 2 on become editable and white, except 3 and 7, which end up
                    ' read-only.
                    For x = 2 To .DGV.Columns.Count - 1
                        .DGV(x, i).ReadOnly = False
                        .DGV.Rows(i).Cells(x).Style.BackColor = Color.White
                        .DGV(3, i).ReadOnly = True
                        .DGV(7, i).ReadOnly = True
                    Next
                End With

                'read B value
                Try
                    Ffre = Val(StrB / 100000)
                Catch ex As Exception
                    Ffre = 0
                End Try

                ' Unlike the first frequency, this one is clamped into the receive range instead
                ' of being cleared, so text that is not a number shows as RxFreqMin.
                Select Case Ffre
                    Case Is < RxFreqMin
                        Ffre = RxFreqMin
                    Case Is > RxFreqMax
                        Ffre = RxFreqMax
                    Case Else
                End Select

                Form1.DGV(3, i).Value = Ffre

                With Form1
                    'CTCS
                    fREFS = NUMtoHEX(ReadData(Rrow, 13)) & NUMtoHEX(ReadData(Rrow, 12))

                    'TSQL
                    fTSQL = NUMtoHEX(ReadData(Rrow, 15)) & NUMtoHEX(ReadData(Rrow, 14))

                    If fREFS = "FFFF" Then
                        Form1.DGV(2, i).Value = "OFF"
                    Else
                        If Left(fREFS, 1) = "0" Then 'CTCS
                            fREFS = Format(Val("&H" & fREFS) / 10, "0.0")
                        ElseIf Left(fREFS, 1) = "2" Then 'DCS
                            fREFS = Replace("D" & TenToEight(Val("&H" & Mid(fREFS, 3, 2))) & "N", " ", "")
                        ElseIf Left(fREFS, 1) = "A" Then 'DCS-I 
                            fREFS = Replace("D" & TenToEight(Val("&H" & Mid(fREFS, 3, 2))) & "I", " ", "")
                        Else
                            fREFS = Format(Val("&H" & fREFS) / 10, "0.0")
                        End If
                        Form1.DGV(2, i).Value = fREFS
                    End If

                    If fTSQL = "FFFF" Then
                        Form1.DGV(4, i).Value = "OFF"
                    Else
                        If Left(fTSQL, 1) = "0" Then 'CTCS
                            fTSQL = Format(Val("&H" & fTSQL) / 10, "0.0")
                        ElseIf Left(fTSQL, 1) = "2" Then 'DCS
                            fTSQL = Replace("D" & TenToEight(Val("&H" & Mid(fTSQL, 3, 2))) & "N", " ", "")
                        ElseIf Left(fTSQL, 1) = "A" Then 'DCS-I 
                            fTSQL = Replace("D" & TenToEight(Val("&H" & Mid(fTSQL, 3, 2))) & "I", " ", "")
                        Else
                            fTSQL = Format(Val("&H" & fTSQL) / 10, "0.0")
                        End If
                        Form1.DGV(4, i).Value = fTSQL
                    End If
                    ' Rows 0 to 7 read bit i of byte 18 of ReadData row 28, and rows 8 to 13 read
                    ' bit i-8 of byte 19; rows from 14 on have no case and keep their column 5
                    ' value.
                    Select Case i
                        Case 0
                            DGV5_set(i, 18, 1)
                        Case 1
                            DGV5_set(i, 18, 2)
                        Case 2
                            DGV5_set(i, 18, 4)
                        Case 3
                            DGV5_set(i, 18, 8)
                        Case 4
                            DGV5_set(i, 18, 16)
                        Case 5
                            DGV5_set(i, 18, 32)
                        Case 6
                            DGV5_set(i, 18, 64)
                        Case 7
                            DGV5_set(i, 18, 128)
                        Case 8
                            DGV5_set(i, 19, 1)
                        Case 9
                            DGV5_set(i, 19, 2)
                        Case 10
                            DGV5_set(i, 19, 4)
                        Case 11
                            DGV5_set(i, 19, 8)
                        Case 12
                            DGV5_set(i, 19, 16)
                        Case 13
                            DGV5_set(i, 19, 32)
                    End Select


                    ' Byte 17 packs five flags. Each (PttN And mask) \ mask gives 0 or 1 as an
                    ' index into that column's item list, so &H31 gives 1 for columns 6, 7 and 8
                    ' and 0 for columns 9 and 10.
                    PttN = ReadData(Rrow, 17)
                    'CRAZED
                    CRAZED = (PttN And &H20) \ (&H20)
                    .DGV(6, i).Value = .Column7.Items(CRAZED)

                    'SCANADD
                    SCANADD = (PttN And &H10) \ (&H10)
                    .DGV(7, i).Value = .Column8.Items(SCANADD)

                    'AWDEN
                    AWDEN = (PttN And &H1) \ (&H1)
                    .DGV(8, i).Value = .Column9.Items(AWDEN)

                    'bisi
                    bisi = (PttN And &H2) \ (&H2)
                    .DGV(9, i).Value = .Column10.Items(bisi)

                    'REVTONE
                    REVTONE = (PttN And &H40) \ (&H40)
                    .DGV(10, i).Value = .Column11.Items(REVTONE)
                End With
            End If
        Next

        'read mimar 
        With Form1
            ' Three FF bytes mean nothing is stored and the box is cleared; otherwise each of the
            ' three bytes is turned into text by MCodeREAD and the results are joined.
            If ReadData(RDM, 12) = &HFF And ReadData(RDM, 13) = &HFF And ReadData(RDM, 14) = &HFF Then
                .TextBox1.Text = ""
            Else
                StrF = ""
                For i = 12 To 14
                    StrF = StrF & MCodeREAD(ReadData(RDM, i))
                Next
                .TextBox1.Text = StrF
            End If

            'read sqlLEVEL
            Try
                ' Raw bytes serve directly as indexes. A byte past the end of the item list makes
                ' SelectedIndex throw, and the Catch falls back to the first item; the combo boxes
                ' below follow the same pattern.
                .ComboBox2.SelectedIndex = ReadData(24, 8)
            Catch ex As Exception
                .ComboBox2.SelectedIndex = 0
            End Try
            'read time-delay
            Try
                .ComboBox3.SelectedIndex = ReadData(24, 4)
            Catch ex As Exception
                .ComboBox3.SelectedIndex = 0
            End Try
            'read work-mode
            Try
                .ComboBox4.SelectedIndex = ReadData(24, 14)
            Catch ex As Exception
                .ComboBox4.SelectedIndex = 0
            End Try
            'read busy-lock
            Try
                .ComboBox5.SelectedIndex = ReadData(24, 15)
            Catch ex As Exception
                .ComboBox5.SelectedIndex = 0
            End Try

            'read scanmode
            Try
                .ComboBox8.SelectedIndex = ReadData(23, 19)
            Catch ex As Exception
                Form1.ComboBox8.SelectedIndex = 0
            End Try

            Try
                .ComboBox10.SelectedIndex = ReadData(RDP, KD6)
            Catch ex As Exception
                .ComboBox10.SelectedIndex = 0
            End Try

            ' CheckBox1 and CheckBox4 use only bit 0 of their bytes, while CheckBox2 converts the
            ' whole byte, so any nonzero value checks it.
            .CheckBox1.Checked = (ReadData(24, 9) And 1)
            .CheckBox2.Checked = ReadData(24, 11)
            .CheckBox4.Checked = (ReadData(24, 13) And 1)

        End With

        Forminit = False
    End Sub
    Private Sub DGV5_set(I As Integer, P As Integer, v As Byte)
        With Form1
            Dim TX As Integer = ReadData(28, P) And v
            If TX > 0 Then
                .DGV(5, I).Value = .Column6.Items(0)
            Else
                .DGV(5, I).Value = .Column6.Items(1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Writes 0 into the array when D(Z, P) exceeds MX, then returns the value. The caller's table
    ''' changes too, so with MX 3 a stored 7 becomes 0.
    ''' </summary>
    Function RangeCheckB(ByVal D As Byte(,), ByVal Z As Integer, ByVal P As Integer, ByVal MX As Byte) As Byte
        If D(Z, P) > MX Then
            D(Z, P) = 0
        End If
        Return D(Z, P)
    End Function
End Module
