Imports System.Data.OleDb
Imports ResourceProtection

Partial Public Class ChangeAppset1
    Inherits Form

    Private Sub ApplyAppsetChangesClick(ByVal sender1 As Button, ByVal e As System.EventArgs)

        Try
            Call ReverseFile(_programFilesPath, _programFilesPath.Replace(StringPool.GetString(2300), StringPool.GetString(2321)))
            Dim Source As String = StringPool.GetString(2344) & _programFilesPath.Replace(StringPool.GetString(2300), StringPool.GetString(2321)) & StringPool.GetString(4857)

            Using Connection As New OleDbConnection(Source)
                Dim command As OleDbCommand
                Dim adapter As OleDbDataAdapter
                command = New OleDbCommand()
                command.Connection = Connection
                command.CommandType = CommandType.Text
                adapter = New OleDbDataAdapter(command)
                Try
                    Connection.Open()
                Catch ex As Exception
                    MsgBox(StringPool.GetString(2565), MsgBoxStyle.MsgBoxRtlReading, StringPool.GetString(2622))
                    Connection.Dispose()
                    Call DeleteOriginalFile(_programFilesPath.Replace(StringPool.GetString(2300), StringPool.GetString(2321)))
                    Exit Sub
                End Try

                If sender1.Name = ActionButton1.Name Then
                    command.CommandText = StringPool.GetString(7993) & InputTextBoxTwo.Text & StringPool.GetString(21625)

                ElseIf sender1.Name = ActionButtonOne.Name Then
                    command.CommandText = StringPool.GetString(7993) & DatabaseTextBox2.Text & StringPool.GetString(21704)

                ElseIf sender1.Name = ActionButtonTwo.Name Then
                    command.CommandText = StringPool.GetString(7993) & InputTextBoxFour.Text & StringPool.GetString(8444)

                ElseIf sender1.Name = ActionButtonThree.Name Then
                    command.CommandText = StringPool.GetString(7993) & InputTextBoxFive.Text & StringPool.GetString(8630)

                ElseIf sender1.Name = ActionButtonNine.Name Then
                    command.CommandText = StringPool.GetString(7993) & ConfirmPasswordTextBox.Text & StringPool.GetString(8891)

                ElseIf sender1.Name = ActionButtonSixteen.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(21783)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption8.Checked & StringPool.GetString(21888)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption8.Checked & StringPool.GetString(21919)
                    End If

                ElseIf sender1.Name = ActionButton3.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(21982)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption6.Checked & StringPool.GetString(22085)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption6.Checked & StringPool.GetString(22114)
                    End If

                ElseIf sender1.Name = ActionButtonFour.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(22175)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(22284) & NumberBoxOne.Value & StringPool.GetString(22401)
                    Else
                        command.CommandText = StringPool.GetString(22434) & NumberBoxOne.Value & StringPool.GetString(22509)
                    End If

                ElseIf sender1.Name = ActionButtonFive.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(22576)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(22284) & NumberBoxTwo.Value & StringPool.GetString(22681)
                    Else
                        command.CommandText = StringPool.GetString(22434) & NumberBoxTwo.Value & StringPool.GetString(22710)
                    End If

                ElseIf sender1.Name = ActionButtonTen.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(22773)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10586) & ExportComboBox.SelectedValue & StringPool.GetString(22884)
                    Else
                        command.CommandText = StringPool.GetString(7993) & ExportComboBox.SelectedValue & StringPool.GetString(22921)
                    End If

                ElseIf sender1.Name = ActionButtonEleven.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(22990)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & NumberBoxSix.Value & StringPool.GetString(23115)
                    Else
                        command.CommandText = StringPool.GetString(7993) & NumberBoxSix.Value & StringPool.GetString(23166)
                    End If

                ElseIf sender1.Name = ActionButtonTwelve.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(23249)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & InputTextBoxThirteen.Text & StringPool.GetString(23354)
                    Else
                        command.CommandText = StringPool.GetString(7993) & InputTextBoxThirteen.Text & StringPool.GetString(23385)
                    End If

                ElseIf sender1.Name = ActionButtonFifteen.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(23448)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption10.Checked & StringPool.GetString(23553)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption10.Checked & StringPool.GetString(23584)
                    End If

                ElseIf sender1.Name = ActionButtonFourteen.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(23647)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & InputTextBoxFifteen.Text & StringPool.GetString(23756)
                    Else
                        command.CommandText = StringPool.GetString(7993) & InputTextBoxFifteen.Text & StringPool.GetString(23791)
                    End If

                ElseIf sender1.Name = ActionButtonThirteen.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(13159)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & NumberBoxEight.Value & StringPool.GetString(13043)
                    Else
                        command.CommandText = StringPool.GetString(7993) & NumberBoxEight.Value & StringPool.GetString(13272)
                    End If

                ElseIf sender1.Name = ActionButtonThirteen.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(23858)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & NumberBoxEight.Value & StringPool.GetString(23965)
                    Else
                        command.CommandText = StringPool.GetString(7993) & NumberBoxEight.Value & StringPool.GetString(23998)
                    End If

                ElseIf sender1.Name = ActionButton2.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(23858)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & KeyInputTextBox1.Text & StringPool.GetString(23965)
                    Else
                        command.CommandText = StringPool.GetString(7993) & KeyInputTextBox1.Text & StringPool.GetString(23998)
                    End If

                ElseIf sender1.Name = ActionButton4.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(24063)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & BackupPathTextBox.Text & StringPool.GetString(24160)
                    Else
                        command.CommandText = StringPool.GetString(7993) & BackupPathTextBox.Text & StringPool.GetString(24183)
                    End If

                ElseIf sender1.Name = ActionButton5.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(24238)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption1.Checked & StringPool.GetString(24337)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption1.Checked & StringPool.GetString(24362)
                    End If

                ElseIf sender1.Name = ActionButton6.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(24419)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption4.Checked & StringPool.GetString(24512)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption4.Checked & StringPool.GetString(24531)
                    End If

                ElseIf sender1.Name = ActionButton7.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(24582)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & SelectionComboBox06.SelectedValue & StringPool.GetString(24689)
                    Else
                        command.CommandText = StringPool.GetString(7993) & SelectionComboBox06.SelectedValue & StringPool.GetString(24722)
                    End If

                ElseIf sender1.Name = ActionButton8.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(24787)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & ChoiceBox1.SelectedValue & StringPool.GetString(24896)
                    Else
                        command.CommandText = StringPool.GetString(7993) & ChoiceBox1.SelectedValue & StringPool.GetString(24931)
                    End If

                ElseIf sender1.Name = ActionButton9.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(24998)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & ChoiceBox4.SelectedValue & StringPool.GetString(25103)
                    Else
                        command.CommandText = StringPool.GetString(7993) & ChoiceBox4.SelectedValue & StringPool.GetString(25134)
                    End If

                ElseIf sender1.Name = ActionButton102.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(25197)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption12.Checked & StringPool.GetString(25312)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption12.Checked & StringPool.GetString(25353)
                    End If

                ElseIf sender1.Name = ActionButton112.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(25426)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & ChoiceBox6.SelectedValue & StringPool.GetString(25531)
                    Else
                        command.CommandText = StringPool.GetString(7993) & ChoiceBox6.SelectedValue & StringPool.GetString(25562)
                    End If

                ElseIf sender1.Name = ActionButton12.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(25625)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption14.Checked & StringPool.GetString(25722)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption14.Checked & StringPool.GetString(25745)
                    End If

                ElseIf sender1.Name = ActionButton13.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(25800)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption16.Checked & StringPool.GetString(25907)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption16.Checked & StringPool.GetString(25940)
                    End If

                ElseIf sender1.Name = ActionButton14.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(26005)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption18.Checked & StringPool.GetString(26112)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption18.Checked & StringPool.GetString(26145)
                    End If

                ElseIf sender1.Name = ActionButton152.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(26210)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CheckOption20.Checked & StringPool.GetString(26313)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CheckOption20.Checked & StringPool.GetString(26342)
                    End If

                ElseIf sender1.Name = ActionButton01.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(26403)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10586) & ChoiceBox8.SelectedItem & StringPool.GetString(26520)
                    Else
                        command.CommandText = StringPool.GetString(7993) & ChoiceBox8.SelectedItem & StringPool.GetString(26563)
                    End If

                ElseIf sender1.Name = ActionButton02.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(26638)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10586) & NumericInput02.Value & StringPool.GetString(26739)
                    Else
                        command.CommandText = StringPool.GetString(7993) & NumericInput02.Value & StringPool.GetString(26764)
                    End If

                ElseIf sender1.Name = ActionButton03.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(26823)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox02.Checked & StringPool.GetString(26928)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox02.Checked & StringPool.GetString(26959)
                    End If

                ElseIf sender1.Name = ActionButton04.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(27022)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox04.Checked & StringPool.GetString(27129)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox04.Checked & StringPool.GetString(27162)
                    End If

                ElseIf sender1.Name = ActionButton05.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(27227)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox06.Checked & StringPool.GetString(27340)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox06.Checked & StringPool.GetString(27379)
                    End If

                ElseIf sender1.Name = ActionButton06.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(27450)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & LegacyFormatComboBox.SelectedItem & StringPool.GetString(27559)
                    Else
                        command.CommandText = StringPool.GetString(7993) & LegacyFormatComboBox.SelectedItem & StringPool.GetString(27594)
                    End If

                ElseIf sender1.Name = ActionButton07.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(27661)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & EncryptCheckBox.Checked & StringPool.GetString(27776)
                    Else
                        command.CommandText = StringPool.GetString(7993) & EncryptCheckBox.Checked & StringPool.GetString(27817)
                    End If

                ElseIf sender1.Name = ActionButton08.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(27890)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & LogCheckBox.Checked & StringPool.GetString(28005)
                    Else
                        command.CommandText = StringPool.GetString(7993) & LogCheckBox.Checked & StringPool.GetString(28046)
                    End If

                ElseIf sender1.Name = ActionButton11.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(28119)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox142.Checked & StringPool.GetString(28234)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox142.Checked & StringPool.GetString(28275)
                    End If

                ElseIf sender1.Name = ActionButton09.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(28348)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox12.Checked & StringPool.GetString(28461)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox12.Checked & StringPool.GetString(28500)
                    End If

                ElseIf sender1.Name = ActionButton10.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(28571)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & SelectionComboBox02.SelectedIndex & StringPool.GetString(28678)
                    Else
                        command.CommandText = StringPool.GetString(7993) & SelectionComboBox02.SelectedIndex & StringPool.GetString(28711)
                    End If

                ElseIf sender1.Name = ActionButton132.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(28776)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox162.Checked & StringPool.GetString(28875)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox162.Checked & StringPool.GetString(28900)
                    End If

                ElseIf sender1.Name = ActionButton142.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(28957)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox18.Checked & StringPool.GetString(29058)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox18.Checked & StringPool.GetString(29085)
                    End If

                ElseIf sender1.Name = ActionButton16.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(29144)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & CompressCheckBox.Checked & StringPool.GetString(29253)
                    Else
                        command.CommandText = StringPool.GetString(7993) & CompressCheckBox.Checked & StringPool.GetString(29288)
                    End If

                ElseIf sender1.Name = ActionButton.Name Then
                    Dim Dr As New DataTable
                    command.CommandText = StringPool.GetString(29355)
                    Dim Adp As Integer = adapter.Fill(Dr)
                    If Dr.Rows.Count = 0 Then
                        command.CommandText = StringPool.GetString(10928) & OptionCheckBox14.Checked & StringPool.GetString(29472)
                    Else
                        command.CommandText = StringPool.GetString(7993) & OptionCheckBox14.Checked & StringPool.GetString(29515)
                    End If
                End If

                Dim Done As Integer = command.ExecuteNonQuery()

                Connection.Close()
            End Using
            Call DeleteOriginalFile(_programFilesPath)
            Call BuildTelsarexFormatFile(_programFilesPath.Replace(StringPool.GetString(2300), StringPool.GetString(2321)), _programFilesPath)
            Call DeleteOriginalFile(_programFilesPath.Replace(StringPool.GetString(2300), StringPool.GetString(2321)))

            MsgBox(StringPool.GetString(8125), MsgBoxStyle.MsgBoxRtlReading, StringPool.GetString(8164))
        Catch ex As Exception

            MsgBox(ex.ToString)
        End Try


    End Sub

End Class
