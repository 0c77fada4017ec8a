' Records a counter sale from the current order lines, resets the ticket form, saves the store
' setting and shows the seller's cash total for the work day. SaveInvoice builds
' ReceiptUtilities.CurrentInvoice step by step. It applies discounts, collects the buyer and
' possibly looks them up by mobile number, settles the discount percent, then opens the payment
' dialog before saving through DatabaseHelper. The invoice, order lines and customer all live in
' shared ReceiptUtilities state, so the form is reloaded afterwards. Each handler catches its own
' exceptions and passes them to ReceiptUtilities.LogException with a fixed Source label.
Imports App

Partial Public Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    Private Sub SaveInvoice(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton5.Click
        Try
            ' An empty order stops here, before any invoice field is touched.
            If ReceiptUtilities.OrderLines.Count = 0 Then
                MsgBox("هیچ موردی انتخاب نشده است!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            End If

            ' The sale goes ahead if the user holds the NormalIssuingTicket permission, or if a
            ' category is picked (its value is neither Nothing nor DBNull and its text is not
            ' empty).
            If (ReceiptUtilities.IsCategoryAllowed("NormalIssuingTicket") OrElse Not (CategoryComboBox.SelectedValue Is Nothing Or CategoryComboBox.SelectedValue Is DBNull.Value Or CategoryComboBox.Text = "")) = False Then
                MsgBox("اجازه این کار را ندارید!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            End If
            Dim SavedItems As New List(Of ReceiptUtilities.OrderLine)
            ' The shared invoice keeps values from the previous sale, so its total is zeroed
            ' before ApplyDiscounts fills in this sale's figures.
            ReceiptUtilities.CurrentInvoice.TotalAmount = 0

            Dim DiscountAmount As Long
            Dim SN As Long

            SN = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, QuantityBox.Value, _booth, Nothing, SavedItems, ReceiptUtilities.CurrentInvoice.TotalAmount, DiscountAmount)

            ReceiptUtilities.CurrentInvoice.TotalDiscount = DiscountAmount
            ReceiptUtilities.CurrentInvoice.Method = ReceiptUtilities.PaymentMethod.Counter

            ' The discount combo's value goes into Width or into Height, depending on the radio
            ' button, and DBNull counts as 0.
            If ChoiceRadioButton1.Checked Then
                ReceiptUtilities.CurrentInvoice.Width = CUShort(If(DiscountCombo.SelectedValue Is DBNull.Value, 0, DiscountCombo.SelectedValue))
            Else
                ReceiptUtilities.CurrentInvoice.Height = CUShort(If(DiscountCombo.SelectedValue Is DBNull.Value, 0, DiscountCombo.SelectedValue))
            End If

            ReceiptUtilities.CurrentInvoice.OptionId = CInt(If(OptionComboBox4.SelectedValue Is DBNull.Value, 0, OptionComboBox4.SelectedValue))
            ReceiptUtilities.CurrentInvoice.Buyer = ReceiptUtilities.CurrentCustomer

            ' Only when Buyer.Age is 0 and the company flag is active does the cashier get asked
            ' for an 11-character mobile number that starts with "09".
            If ReceiptUtilities.CurrentInvoice.Buyer.Age = 0 AndAlso ReceiptUtilities.Company.IsActive Then
                ' Closing the My.Forms default instance first means the next access gets a new
                ' form, so the settings that follow start from defaults.
                My.Forms.theInputBox.Close()
                My.Forms.theInputBox.Text = "ثبت مشترک"
                My.Forms.theInputBox.LabelTextBox.Text = "شماره همراه مشترک:"
                My.Forms.theInputBox.InputTextBox.Text = "09"
                My.Forms.theInputBox.InputTextBox.SelectionStart = My.Forms.theInputBox.InputTextBox.TextLength
                My.Forms.theInputBox.InputTextBox.MaxLength = 11
                My.Forms.theInputBox.InputTextBox.RightToLeft = RightToLeft.No
                My.Forms.theInputBox.MinLength = 11
                My.Forms.theInputBox.EnterActive = True
                My.Forms.theInputBox.InputTextBox.TextAlign = HorizontalAlignment.Center
                If My.Forms.theInputBox.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If IsNumeric(My.Forms.theInputBox.InputTextBox.Text) And My.Forms.theInputBox.InputTextBox.Text.Substring(0, 2) = "09" Then
                        Dim Phone As String
                        ' Dropping the first character and doubling apostrophes turns
                        ' "09121234567" into "9121234567". The LIKE then matches any Phone, Mobile
                        ' or ElseTels value that contains it.
                        Phone = My.Forms.theInputBox.InputTextBox.Text.Substring(1).Replace("'", "''")
                        Dim dtb As DataTable = DatabaseHelper.ExecuteQuery("SELECT CustomerCode,FullName,Phone,Mobile,Address,DiscountPercent,0 AS SelectVal,ValidityTime FROM Customers WHERE Phone LIKE N'%" & Phone & "%' OR Mobile LIKE N'%" & Phone & "%' OR ElseTels LIKE N'%" & Phone & "%'", True, 30, True, True)
                        ReceiptUtilities.CurrentInvoice.Buyer.Mobile = My.Forms.theInputBox.InputTextBox.Text
                        ' A failed query comes back as Nothing with DatabaseHelper.MessageText
                        ' set, and that message is shown as it stands.
                        If dtb Is Nothing And DatabaseHelper.MessageText <> "" Then
                            MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                        ElseIf Not dtb Is Nothing AndAlso dtb.Rows.Count > 0 Then
                            ' Only the first matching row is offered. If the cashier declines, the
                            ' typed mobile is kept on a buyer with no code.
                            If MsgBox("این شماره تلفن قبلاً برای مشترک شماره " & dtb.Rows(0).Item("CustomerCode") & (If(Not dtb.Rows(0).Item("FullName") Is DBNull.Value, dtb.Rows(0).Item("FullName"), "")) & _
                                Chr(13) & Chr(10) & " آیا می‌خواهید اطلاعات این مشترک بارگزاری شود؟", MsgBoxStyle.YesNo Or _
                                MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxRtlReading, "اخطار") = MsgBoxResult.Yes Then
                                ' CustomerCode goes into Age, FullName into Name, ValidityTime
                                ' into Rank and DiscountPercent into Points. DBNull becomes "" or
                                ' 0.
                                ReceiptUtilities.CurrentInvoice.Buyer.Age = dtb.Rows(0).Item("CustomerCode")
                                ReceiptUtilities.CurrentInvoice.Buyer.Name = If(Not dtb.Rows(0).Item("FullName") Is DBNull.Value, dtb.Rows(0).Item("FullName"), "")
                                ReceiptUtilities.CurrentInvoice.Buyer.Rank = If(Not dtb.Rows(0).Item("ValidityTime") Is DBNull.Value, dtb.Rows(0).Item("ValidityTime"), 0)
                                ReceiptUtilities.CurrentInvoice.Buyer.Points = If(Not dtb.Rows(0).Item("DiscountPercent") Is DBNull.Value, dtb.Rows(0).Item("DiscountPercent"), 0)
                            End If
                        End If
                    End If
                End If
            Else

                ReceiptUtilities.CurrentInvoice.Buyer = ReceiptUtilities.CurrentCustomer
            End If
            If ReceiptUtilities.CurrentInvoice.TotalAmount = 0 Then
                ReceiptUtilities.CurrentInvoice.Amount = 0
            Else
                ' This turns the discount into a whole-sale percent: a discount of 5000 on a total
                ' of 50000 gives 10. The zero-total branch above avoids dividing by zero.
                ReceiptUtilities.CurrentInvoice.Amount = 100 * DiscountAmount / ReceiptUtilities.CurrentInvoice.TotalAmount
            End If

            If ReceiptUtilities.CurrentInvoice.Buyer IsNot Nothing Then
                ' The customer's own percent replaces the computed one only when it is larger.
                If ReceiptUtilities.CurrentInvoice.Buyer.Points > ReceiptUtilities.CurrentInvoice.Amount Then
                    ReceiptUtilities.CurrentInvoice.Amount = ReceiptUtilities.CurrentInvoice.Buyer.Points
                    ' The discount is the total times the percent, rounded to a multiple of 100.
                    ' For example, 123456 × 15 / 10000 = 185.184, which rounds to 185 and gives
                    ' 18500. Math.Round rounds halves to even.
                    ReceiptUtilities.CurrentInvoice.TotalDiscount = Math.Round(ReceiptUtilities.CurrentInvoice.TotalAmount * ReceiptUtilities.CurrentInvoice.Amount / 10000) * 100
                    For i As Integer = 0 To ReceiptUtilities.OrderLines.Count - 1
                        Dim OPSecInst As ReceiptUtilities.OrderLine = ReceiptUtilities.OrderLines.Item(i)
                        Dim SecInst As ReceiptUtilities.OrderLine = ReceiptUtilities.OrderLines.Item(i)
                        ' Each line's discount is its UnitPrice times the new percent. The changed
                        ' line is stored back at index i so the list holds the new value.
                        OPSecInst.Discount = SecInst.UnitPrice * ReceiptUtilities.CurrentInvoice.Amount / 100
                        ReceiptUtilities.OrderLines.Item(i) = OPSecInst
                    Next
                End If

            End If

            My.Forms.SetPayBill.Close()
            If ReceiptUtilities.CurrentInvoice.Buyer IsNot Nothing Then
                ' A loaded customer (Age > 0) with a positive Rank supplies the validity days.
                ' Otherwise the company default is used.
                If ReceiptUtilities.CurrentInvoice.Buyer.Age > 0 AndAlso ReceiptUtilities.CurrentInvoice.Buyer.Rank > 0 Then
                    My.Forms.SetPayBill.ValidityDaysUpDown.Value = ReceiptUtilities.CurrentInvoice.Buyer.Rank
                Else
                    My.Forms.SetPayBill.ValidityDaysUpDown.Value = ReceiptUtilities.Company.ValidityTime
                End If
            Else
                My.Forms.SetPayBill.ValidityDaysUpDown.Value = ReceiptUtilities.Company.ValidityTime
            End If
            My.Forms.SetPayBill.Number = QuantityBox.Value
            My.Forms.SetPayBill.OrderChanged = _isSyncing
            Dim dr As DialogResult
            ' A zero total skips the payment dialog, sets payment method code 4 and continues as
            ' if OK was pressed.
            If ReceiptUtilities.CurrentInvoice.TotalAmount = 0 Then
                ReceiptUtilities.CurrentInvoice.Payment.MethodCode = 4
                dr = Windows.Forms.DialogResult.OK
            Else
                dr = My.Forms.SetPayBill.ShowDialog(Me)
            End If
            If dr = Windows.Forms.DialogResult.OK Then

                ReceiptUtilities.CurrentInvoice.Credit = My.Forms.SetPayBill.ValidityDaysUpDown.Value
                ReceiptUtilities.CurrentInvoice.IsPaid = True
                ReceiptUtilities.CurrentInvoice.IsDeliveryInside = False
                ReceiptUtilities.CurrentInvoice.IsTakeAway = False
                ReceiptUtilities.CurrentInvoice.IsForeign = AmountRadio.Checked
                ReceiptUtilities.CurrentInvoice.Discount = ReceiptUtilities.CurrentDiscount
                ReceiptUtilities.CurrentInvoice.Lines = ReceiptUtilities.OrderLines.ToArray
                ' The save is skipped only when thermal printing is allowed and the payment method
                ' code is 2. A non-Nothing return from SaveOrder is an error text.
                If ((ReceiptUtilities.Company.ThermalPrintAllowed And ReceiptUtilities.CurrentInvoice.Payment.MethodCode = 2) = False) Then
                    Dim Rt As String = DatabaseHelper.SaveOrder(ReceiptUtilities.CurrentInvoice)
                    If Rt Is Nothing = False Then
                        MsgBox(Rt & vbCrLf & "مجدداً تلاش کنید.", MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.Critical, "خطا")
                    End If
                End If
            ElseIf dr = Windows.Forms.DialogResult.Abort Then
                ' Abort from the payment dialog runs the main form's exit handler.
                My.Forms.Main.Exit_But_Click(Nothing, Nothing)
            End If

            ' The form is reloaded after every outcome, Cancel included. Users with
            ' NormalIssuingTicket also get the category cleared.
            OnFormLoad()
            If ReceiptUtilities.IsCategoryAllowed("NormalIssuingTicket") Then CategoryComboBox.SelectedValue = DBNull.Value

        Catch ex As Exception
            ex.Source = "SaveFactureButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub ResetForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton6.Click
        Try
            OnFormLoad()
            ' This is the same reset that SaveInvoice runs at its end.
            If ReceiptUtilities.IsCategoryAllowed("NormalIssuingTicket") Then CategoryComboBox.SelectedValue = DBNull.Value
        Catch ex As Exception
            ex.Source = "ResetButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub SaveStoreSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton7.Click
        Try
            ReceiptUtilities.Company.StoreID = CUShort(OptionComboBox2.SelectedValue)
            ' The settings file is copied without its header to AppSett.mdb, and SaveSettings runs
            ' while that copy exists. The header-bearing file is then rebuilt from it and the copy
            ' is deleted. An exception stops the remaining steps and is only logged.
            ReceiptUtilities.CopyWithoutHeader(My.Application.Info.DirectoryPath & "\Appett.ASI", My.Application.Info.DirectoryPath & "\AppSett.mdb")

            DatabaseHelper.SaveSettings({"StoreID"}, {CStr(ReceiptUtilities.Company.StoreID)})
            ReceiptUtilities.DeleteFilePermanently(My.Application.Info.DirectoryPath & "\Appett.ASI")
            ReceiptUtilities.CopyWithHeader(My.Application.Info.DirectoryPath & "\AppSett.mdb", My.Application.Info.DirectoryPath & "\Appett.ASI")
            ReceiptUtilities.DeleteFilePermanently(My.Application.Info.DirectoryPath & "\AppSett.mdb")
            MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            ex.Source = "OKButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the cash this seller has taken at the booth on the work day: cash invoices that are not
    ''' cancelled or refunded, counted as the manager's cashier totals count cash.
    ''' </summary>
    Private Sub ShowCashBalance(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton2.Click
        Try
            Dim dtCash As New DataTable
            Using CashConnection As New SqlConnection(DatabaseHelper.ConnectionString)
                ' ISNULL makes the sum 0 when nothing matches, so row 0 always exists. Cancelled,
                ' refunded, or requested-cancel/refund invoices are left out, and NULL flags count
                ' as not set.
                Dim CashCommand As New SqlCommand("SELECT ISNULL(SUM(CONVERT(bigint,F.Payment)),0) AS Cash FROM Factures AS F WHERE F.FactureTypeID=@FactureTypeID AND F.CashierID_KioskID=@CashierID AND F.WorkDate=@WorkDate AND F.PayBillTypeID=@Cash" &
                                                  " AND (F.Cancel=0 OR F.Cancel IS NULL) AND (F.CancelRequest=0 OR F.CancelRequest IS NULL) AND (F.Refunded=0 OR F.Refunded IS NULL) AND (F.RefundRequest=0 OR F.RefundRequest IS NULL)", CashConnection)
                ' FactureTypeID and PayBillTypeID are both bound to 1, the second through the
                ' @Cash parameter.
                CashCommand.Parameters.AddWithValue("@FactureTypeID", 1)
                CashCommand.Parameters.AddWithValue("@CashierID", ReceiptUtilities.CurrentService.Id)
                CashCommand.Parameters.AddWithValue("@WorkDate", DatabaseHelper.FactureDate)
                CashCommand.Parameters.AddWithValue("@Cash", 1)
                CashConnection.Open()
                Dim CashAdapter As New SqlDataAdapter(CashCommand)
                CashAdapter.Fill(dtCash)
            End Using
            ' The sum is divided by DatabaseHelper.ReservedCount and formatted with thousands
            ' separators and no decimals. For example, 1234567 / 10 = 123456.7 is shown as
            ' "123,457".
            EntryTextBox1.Text = (Convert.ToInt64(dtCash.Rows(0).Item("Cash")) / DatabaseHelper.ReservedCount).ToString("###,##0")
        Catch ex As Exception
            ex.Source = "CashButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

End Class
