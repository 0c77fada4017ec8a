' Keeps the report filter checkboxes consistent with each other and switches the form between its
' normal view and the two total-report grids. Each listed box's CheckedChanged runs this one
' handler. The handler picks a branch by comparing the sender's Name and then always adjusts the
' payment-type boxes. Many branches set Checked on other listed boxes, which raises their
' CheckedChanged and runs this handler again before the current call finishes. Any exception is
' logged here and not rethrown.
Imports App

Partial Public Class ManagerForm
    Inherits Form

    Private Sub HandleCheckChanged(ByVal CB As CheckBox, ByVal e As System.EventArgs) Handles CBPay.CheckedChanged, CBToday.CheckedChanged, CBCashierSelect.CheckedChanged, CBKioskSelect.CheckedChanged, CBCash.CheckedChanged, CBKiosk.CheckedChanged, CBNet.CheckedChanged, CBTotalReport.CheckedChanged, CBTotalReportCC.CheckedChanged
        Try
            ' A sender with an empty Name leaves at once and skips even the payment block at the
            ' end.
            If CB.Name = "" Then Exit Sub

            If CB.Name = CBPay.Name Then
                CardPaymentCheckBox.Visible = CB.Checked
                CashPaymentCheckBox.Visible = CB.Checked
            ElseIf CB.Name = CBToday.Name Then
                If CB.Checked Then
                    ' Sequence is split on ":", so index 0 is the hour and index 1 the minute.
                    HourF.Value = ReceiptUtilities.CurrentDate.Sequence.Split(":")(0)
                    MinF.Value = ReceiptUtilities.CurrentDate.Sequence.Split(":")(1)
                    ' FactureDate is read as an eight-digit number of the form yyyymmdd. For
                    ' example, 12345678 Mod 100 gives day 78, Floor(12345678/100) Mod 100 gives
                    ' month 56, and Floor(12345678/10000) gives year 1234.
                    DAYCOMBOS.Text = (DatabaseHelper.FactureDate Mod 100).ToString("00")
                    DAYCOMBOF.Text = (DatabaseHelper.FactureDate Mod 100).ToString("00")
                    MONTHCOMBOS.Text = (Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString("00")
                    MONTHCOMBOF.Text = (Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString("00")
                    YEARCOMBOS.Text = Math.Floor(DatabaseHelper.FactureDate / 10000)
                    YEARCOMBOF.Text = Math.Floor(DatabaseHelper.FactureDate / 10000)
                Else
                    ' Unchecking only resets the end time to 23:59. The date combos keep whatever
                    ' was last filled in.
                    HourF.Value = 23
                    MinF.Value = 59
                End If
            ElseIf CB.Name = CBCashierSelect.Name Then
                CBUser.Visible = CB.Checked
                If CB.Checked Then
                    ' Each of these assignments re-enters this handler for CBNet and CBKiosk
                    ' before the code below runs.
                    CBNet.Checked = Not CB.Checked
                    CBKiosk.Checked = Not CB.Checked
                End If
            ElseIf CB.Name = CBKioskSelect.Name Then
                CBKiosks.Visible = CB.Checked
                If CB.Checked Then
                    CBNet.Checked = Not CB.Checked
                    CBCash.Checked = Not CB.Checked
                End If
            ElseIf CB.Name = CBCash.Name Then
                ' CBCashierSelect is shown only while cash sales are included.
                CBCashierSelect.Visible = CB.Checked
                ' When CBCashierSelect is disabled, CBKiosk and CBNet take the
                ' opposite of CBCash.
                If CBCashierSelect.Enabled = False Then
                    If CBKiosk.Visible Then
                        CBKiosk.Checked = Not CBCash.Checked
                        CBNet.Checked = Not CBCash.Checked
                    End If
                End If
                ' CBCashierSelect follows CBCash only while CBCashierSelect is disabled.
                ' Otherwise it is cleared.
                If Not CBCashierSelect.Enabled And CBCash.Checked Then
                    CBCashierSelect.Checked = True
                Else
                    CBCashierSelect.Checked = False
                End If
                ' Toggling CBCash always drops the kiosk selection.
                CBKioskSelect.Checked = False
            ElseIf CB.Name = CBKiosk.Name Then
                ' CBKioskSelect is offered only when more than one category item exists.
                CBKioskSelect.Visible = CB.Checked And CBKiosks.Items.Count > 1
                CBKioskSelect.Checked = False
                ' When CBCashierSelect is disabled, CBCash and CBNet simply mirror the opposite of
                ' CBKiosk.
                If CBCashierSelect.Enabled Then
                    CBCashierSelect.Checked = False
                Else
                    CBCash.Checked = Not CBKiosk.Checked
                    CBNet.Checked = Not CBKiosk.Checked
                End If
            ElseIf CB.Name = CBNet.Name Then
                If CBCashierSelect.Enabled Then
                    CBCashierSelect.Checked = False
                End If
            ElseIf CB.Name = CBTotalReport.Name And (CBTotalReportCC.Checked = False Or CBTotalReport.Checked) Then
                ' The search reruns before any visibility change, whichever way the box was
                ' toggled.
                SearchClick(SearchFacture, Nothing)
                MainTabs2.Visible = CB.Checked = False
                DGVTotalReport.Visible = CB.Checked
                LeftPanel.Visible = CB.Checked = False
                Panel3.Visible = CB.Checked = False
                CBCustomerCategory.Visible = True
                Label25.Visible = True
                DGVTotalReport.BringToFront()

                If CB.Checked Then
                    ' This report loads with FlagState.Inactive, and the CC report loads with
                    ' FlagState.Active.
                    LoadReport(FlagState.Inactive)
                    DGVReport.Visible = False
                    DGVFacture.Visible = False
                    ' Clearing CBTotalReportCC leaves only this report view shown.
                    CBTotalReportCC.Checked = False
                End If
            ElseIf CB.Name = CBTotalReportCC.Name And (CBTotalReport.Checked = False Or CBTotalReportCC.Checked) Then
                ' The same re-entry guard as the branch above applies here, with the two boxes
                ' swapped.
                SearchClick(SearchFacture, Nothing)
                MainTabs2.Visible = CB.Checked = False
                DGVTotalReport.Visible = CB.Checked
                LeftPanel.Visible = CB.Checked = False
                Panel3.Visible = CB.Checked = False
                ' Unlike the CBTotalReport report, this view hides CBCustomerCategory and Label25.
                CBCustomerCategory.Visible = CB.Checked = False
                Label25.Visible = CB.Checked = False
                If CB.Checked Then
                    LoadReport(FlagState.Active)
                    DGVReport.Visible = False
                    DGVFacture.Visible = False
                    CBTotalReport.Checked = False
                End If
                ' Here BringToFront runs after the report load, while the branch above calls it
                ' before.
                DGVTotalReport.BringToFront()
            End If

            ' This block runs after every branch, even when no name matched. Assigned alone forces
            ' card payment, and Exclusive alone forces CBPayNet on.
            If CBKiosk.Checked And CBCash.Checked = False And CBNet.Checked = False Then
                CashPaymentCheckBox.Visible = False
                CBPayNet.Visible = False
                CardPaymentCheckBox.Enabled = False
                CardPaymentCheckBox.Checked = True
            ElseIf CBNet.Checked And CBCash.Checked = False And CBKiosk.Checked = False Then
                CashPaymentCheckBox.Visible = False
                CardPaymentCheckBox.Visible = False
                CBPayNet.Enabled = False
                CBPayNet.Checked = True
            Else
                ' Otherwise visibility follows CBPay and both boxes are re-enabled.
                CBPayNet.Visible = CBPay.Checked
                CardPaymentCheckBox.Visible = CBPay.Checked
                CashPaymentCheckBox.Visible = CBPay.Checked
                CardPaymentCheckBox.Enabled = True
                CBPayNet.Enabled = True
            End If
            ' These labels are set last so they match the visibility the branches above may have
            ' changed.
            LabFTime1.Visible = CBKiosks.Visible
            LabUser.Visible = CBUser.Visible
        Catch ex As Exception
            ' Source is overwritten with the handler's name before the exception is logged.
            ex.Source = "CB_CheckedChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

End Class
