Imports App

Partial Public Class ManagerForm
    Inherits Form

    ''' <summary>
    ''' Routes a CheckBox change by the sender's Name and then recomputes the payment options. Any
    ''' exception is logged under the source "CB_CheckedChanged" and is not rethrown.
    ''' </summary>
    Private Sub HandleCheckChanged(ByVal CB As CheckBox, ByVal e As System.EventArgs) Handles MasterCheck.CheckedChanged, CheckBox07.CheckedChanged, AllTicketsCheck.CheckedChanged, CheckBox2.CheckedChanged, CheckBox4.CheckedChanged, AssignedCheck.CheckedChanged, ExclusiveCheck.CheckedChanged, CheckBox1.CheckedChanged, ArchivedCheck.CheckedChanged
        Try
            If CB.Name = "" Then Exit Sub

            If CB.Name = MasterCheck.Name Then
                CardPaymentCheckBox.Visible = CB.Checked
                CashPaymentCheckBox.Visible = CB.Checked
            ElseIf CB.Name = CheckBox07.Name Then
                If CB.Checked Then
                    ' LastPlayTime must be "hour:minute". A missing part, a non-number or a value
                    ' outside the up-down's range throws, and the error is logged below.
                    EndHourUpDown2.Value = ReceiptUtilities.CurrentDate.Sequence.Split(":")(0)
                    EndMinuteUpDown.Value = ReceiptUtilities.CurrentDate.Sequence.Split(":")(1)
                    ' FactureDate is split by digits into the last two, the next two and the rest.
                    ' For example, 12345678 gives "78", "56" and "1234". Each pair of combos
                    ' receives the same value.
                    ComboBox04.Text = (DatabaseHelper.FactureDate Mod 100).ToString("00")
                    ComboBox03.Text = (DatabaseHelper.FactureDate Mod 100).ToString("00")
                    ComboBox06.Text = (Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString("00")
                    ComboBox05.Text = (Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString("00")
                    ComboBox02.Text = Math.Floor(DatabaseHelper.FactureDate / 10000)
                    ComboBox01.Text = Math.Floor(DatabaseHelper.FactureDate / 10000)
                Else
                    ' Unticking resets the end time to 23:59.
                    EndHourUpDown2.Value = 23
                    EndMinuteUpDown.Value = 59
                End If
            ElseIf CB.Name = AllTicketsCheck.Name Then
                DueCombo.Visible = CB.Checked
                If CB.Checked Then
                    ' Clearing happens only on ticking. Unticking leaves the other boxes as they
                    ' were.
                    ExclusiveCheck.Checked = Not CB.Checked
                    AssignedCheck.Checked = Not CB.Checked
                End If
            ElseIf CB.Name = CheckBox2.Name Then
                CategoryCombo.Visible = CB.Checked
                If CB.Checked Then
                    ExclusiveCheck.Checked = Not CB.Checked
                    CheckBox4.Checked = Not CB.Checked
                End If
            ElseIf CB.Name = CheckBox4.Name Then
                AllTicketsCheck.Visible = CB.Checked
                ' When AllTicketsCheck is disabled, AssignedCheck and ExclusiveCheck take the
                ' opposite of CheckBox4.
                If AllTicketsCheck.Enabled = False Then
                    If AssignedCheck.Visible Then
                        AssignedCheck.Checked = Not CheckBox4.Checked
                        ExclusiveCheck.Checked = Not CheckBox4.Checked
                    End If
                End If
                ' AllTicketsCheck follows CheckBox4 only while AllTicketsCheck is disabled.
                ' Otherwise it is cleared.
                If Not AllTicketsCheck.Enabled And CheckBox4.Checked Then
                    AllTicketsCheck.Checked = True
                Else
                    AllTicketsCheck.Checked = False
                End If
                CheckBox2.Checked = False
            ElseIf CB.Name = AssignedCheck.Name Then
                ' CheckBox2 is offered only when more than one category item exists.
                CheckBox2.Visible = CB.Checked And CategoryCombo.Items.Count > 1
                CheckBox2.Checked = False
                If AllTicketsCheck.Enabled Then
                    AllTicketsCheck.Checked = False
                Else
                    CheckBox4.Checked = Not AssignedCheck.Checked
                    ExclusiveCheck.Checked = Not AssignedCheck.Checked
                End If
            ElseIf CB.Name = ExclusiveCheck.Name Then
                If AllTicketsCheck.Enabled Then
                    AllTicketsCheck.Checked = False
                End If
            ElseIf CB.Name = CheckBox1.Name And (ArchivedCheck.Checked = False Or CheckBox1.Checked) Then
                ' The search runs before the view switch, on both tick and untick.
                SearchClick(BrowseButton, Nothing)
                MainTabs2.Visible = CB.Checked = False
                HistoryGrid2.Visible = CB.Checked
                LeftPanel.Visible = CB.Checked = False
                Panel3.Visible = CB.Checked = False
                ComboBox08.Visible = True
                Label25.Visible = True
                HistoryGrid2.BringToFront()

                If CB.Checked Then
                    LoadReport(FlagState.Inactive)
                    OrdersGrid.Visible = False
                    DetailsGrid.Visible = False
                    ' Clearing ArchivedCheck leaves only this report view shown.
                    ArchivedCheck.Checked = False
                End If
            ElseIf CB.Name = ArchivedCheck.Name And (CheckBox1.Checked = False Or ArchivedCheck.Checked) Then
                SearchClick(BrowseButton, Nothing)
                MainTabs2.Visible = CB.Checked = False
                HistoryGrid2.Visible = CB.Checked
                LeftPanel.Visible = CB.Checked = False
                Panel3.Visible = CB.Checked = False
                ' Unlike the CheckBox1 report, this view hides ComboBox08 and Label25.
                ComboBox08.Visible = CB.Checked = False
                Label25.Visible = CB.Checked = False
                If CB.Checked Then
                    LoadReport(FlagState.Active)
                    OrdersGrid.Visible = False
                    DetailsGrid.Visible = False
                    CheckBox1.Checked = False
                End If
                HistoryGrid2.BringToFront()
            End If

            ' This block runs after every branch, even when no name matched. Assigned alone forces
            ' card payment, and Exclusive alone forces ArchivedCheckBox on.
            If AssignedCheck.Checked And CheckBox4.Checked = False And ExclusiveCheck.Checked = False Then
                CashPaymentCheckBox.Visible = False
                ArchivedCheckBox.Visible = False
                CardPaymentCheckBox.Enabled = False
                CardPaymentCheckBox.Checked = True
            ElseIf ExclusiveCheck.Checked And CheckBox4.Checked = False And AssignedCheck.Checked = False Then
                CashPaymentCheckBox.Visible = False
                CardPaymentCheckBox.Visible = False
                ArchivedCheckBox.Enabled = False
                ArchivedCheckBox.Checked = True
            Else
                ' Otherwise visibility follows MasterCheck and both boxes are re-enabled.
                ArchivedCheckBox.Visible = MasterCheck.Checked
                CardPaymentCheckBox.Visible = MasterCheck.Checked
                CashPaymentCheckBox.Visible = MasterCheck.Checked
                CardPaymentCheckBox.Enabled = True
                ArchivedCheckBox.Enabled = True
            End If
            ' Labels track their combos' visibility.
            CategoryLabel.Visible = CategoryCombo.Visible
            DueLabel.Visible = DueCombo.Visible
        Catch ex As Exception
            ex.Source = "CB_CheckedChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

End Class
