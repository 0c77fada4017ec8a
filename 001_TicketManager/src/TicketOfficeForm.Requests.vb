' Handles ticket cancel and refund requests, customer selection and the poll timer for the ticket
' office form, and passes several control events on to shared handlers. The cancel/refund handler
' reads a barcode or card number from a reused input dialog and turns it into the invoice key. It
' then flags matching rows in Factures. When nothing was flagged, a second query tells an unknown
' ticket apart from one already requested. The customer buttons write into the shared
' ReceiptUtilities.CurrentCustomer, which the invoice-history button and the name label then read.
Imports App
Partial Public Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves both the cancel button and CommandButton8. The branches further down are
    ''' chosen by comparing the sender's Name.
    ''' </summary>
    Private Sub DeleteTicketClick(ByVal sender As Button, ByVal e As System.EventArgs) Handles CancelTicketButton.Click, CommandButton8.Click
        Try
            ' The same input dialog instance is reused, so it is closed and its title, prompt,
            ' 22-character limit and alignment are set again before each show. The limit of 22
            ' matches the varchar(22) conversion of CustomerPan in the queries.
            theInputBox.Close()
            theInputBox.Text = "بازخوانی بلیط قبلی"
            theInputBox.LabelTextBox.Text = "بارکد بلیط یا شماره کارت بازدید کننده:"
            theInputBox.InputTextBox.MaxLength = 22
            theInputBox.EnterActive = True
            theInputBox.InputTextBox.TextAlign = HorizontalAlignment.Center
            If theInputBox.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim FacNum As String = theInputBox.InputTextBox.Text
                Dim dt As DataTable
                ' Walks from the end so that removing a non-digit does not shift characters not
                ' yet checked. For example, "AB-12" becomes "12".
                For i As Integer = FacNum.Length - 1 To 0 Step -1
                    If Not IsNumeric(FacNum(i)) Then FacNum = FacNum.Remove(i, 1)
                Next
                ' The card number is compared using all of its digits, as entered.
                Dim CardNum As String = FacNum
                ' Keeps the first 17 digits when there are at least 17; shorter input is left as
                ' it is. Example: "12345678901200045" passes the next two checks
                ' unchanged.
                If FacNum.Length >= 17 Then
                    FacNum = FacNum.Substring(0, 17)
                    ' A leading zero is dropped, and then any leading digit other than 1, so the
                    ' key can shrink to 15 characters before the split at position 12.
                    If FacNum.Substring(0, 1) = "0" Then FacNum = FacNum.Substring(1)
                    If FacNum.Substring(0, 1) <> "1" Then FacNum = FacNum.Substring(1)
                    ' Rebuilds the key the queries compare against: 12 characters of date and
                    ' time, then the invoice number with its leading zeros removed by CInt,
                    ' matching the unpadded CONVERT of FactureNumber. The example above becomes
                    ' "123456789012" & 45, which is "12345678901245".
                    FacNum = FacNum.Substring(0, 12) & CInt(FacNum.Substring(12))
                End If
                If sender.Name = CancelTicketButton.Name Then
                    ' Flags only invoices whose CancelRequest is 0 or NULL. An invoice matches by
                    ' the rebuilt key, by the full card number or by Net_Code. The number of
                    ' flagged rows comes back as a single cell.
                    Dim SqlComStr As String = "UPDATE F SET F.CancelRequest=1 FROM Factures AS F WHERE " & _
                    "(CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & FacNum & "' " & _
                    "OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' " & _
                    "OR F.Net_Code='" & FacNum & "') " & _
                    "AND (F.CancelRequest=0 OR F.CancelRequest IS NULL) " & _
                    "SELECT @@ROWCOUNT"
                    dt = DatabaseHelper.ExecuteQuery(SqlComStr, True, 30, True, True)
                    ' Zero flagged rows means either no match or a request already made. The plain
                    ' SELECT that follows ignores the flag to tell these two cases apart.
                    If dt.Rows(0).Item(0) = 0 Then
                        SqlComStr = "SELECT F.Number FROM Factures AS F WHERE " & _
                        "CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & FacNum & "' " & _
                        "OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' " & _
                        "OR F.Net_Code='" & FacNum & "'"
                        dt = DatabaseHelper.ExecuteQuery(SqlComStr, True, 30, True, True)
                        If dt.Rows.Count = 0 Then
                            MsgBox("بلیطی با این مشخصات ثبت نشده است!", vbCritical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Else
                            MsgBox("درخواست لغو این بلیط قبلاً ثبت شده است!", vbCritical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        End If
                    Else
                        MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                    End If
                ElseIf sender.Name = CommandButton8.Name Then
                    ' The OUTPUT clause returns one row per flagged invoice, with its FactureID in
                    ' column 1, so an empty table means nothing was flagged.
                    Dim SqlComStr As String = "UPDATE F SET F.RefundRequest=1 OUTPUT @@ROWCOUNT,INSERTED.FactureID FROM Factures AS F WHERE " & _
                    "(CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & FacNum & "' " & _
                    "OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' " & _
                    "OR F.Net_Code='" & FacNum & "') " & _
                    "AND (F.RefundRequest=0 OR F.RefundRequest IS NULL)"
                    dt = DatabaseHelper.ExecuteQuery(SqlComStr, True, 30, True, True)
                    If dt.Rows.Count = 0 Then
                        ' This lookup ignores RefundRequest, so any row found here means the
                        ' refund was already requested.
                        SqlComStr = "SELECT F.Number FROM Factures AS F WHERE " & _
                        "CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & FacNum & "' " & _
                        "OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' " & _
                        "OR F.Net_Code='" & FacNum & "' " & _
                        "OR F.Net_Code='" & FacNum & "'"
                        dt = DatabaseHelper.ExecuteQuery(SqlComStr, True, 30, True, True)
                        If dt.Rows.Count = 0 Then
                            MsgBox("بلیطی با این مشخصات ثبت نشده است!", vbCritical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Else
                            MsgBox("درخواست استرداد این بلیط قبلاً ثبت شده است!", vbCritical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        End If
                    Else
                        ' The shared dialog is closed before its FactureID is set and it is shown
                        ' modally.
                        AddSpecialCaseAdd.Close()
                        ' Only the first updated row's FactureID is passed to the dialog.
                        AddSpecialCaseAdd.FactureID = dt.Rows(0).Item(1)
                        Dim ddd As DialogResult = AddSpecialCaseAdd.ShowDialog
                        If ddd = Windows.Forms.DialogResult.OK Then
                            MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                        Else
                            ' If the refund dialog is not confirmed, the flag is cleared again on
                            ' every updated invoice so the ticket can be requested later.
                            For Each r As DataRow In dt.Rows
                                ' Each invoice is matched by its FactureID compared as text, using
                                ' the IDs returned by the OUTPUT clause.
                                DatabaseHelper.ExecuteQuery("UPDATE F SET F.RefundRequest=0 FROM Factures AS F WHERE CONVERT(char(50),F.FactureID)=N'" & r.Item(1).ToString & "'", True, 30, True, True)
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged under a fixed source name and not rethrown, so the click
            ' ends without an error dialog from this handler.
            ex.Source = "DelTicketButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub OnPollTimerElapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles PollTimer.Elapsed
        ' The timer is stopped before the worker thread starts, so Elapsed does not fire again
        ' while LoadBackgroundImage runs. The thread is kept in _pollingThread.
        PollTimer.Stop()
        _pollingThread = New System.Threading.Thread(AddressOf LoadBackgroundImage)
        _pollingThread.Start()
    End Sub

    ''' <summary>
    ''' Three buttons share this handler and are told apart by name. Each branch may replace
    ''' ReceiptUtilities.CurrentCustomer, and the name label is refreshed afterwards whichever
    ''' button was pressed.
    ''' </summary>
    Private Sub HandleCustomerActions(ByVal sender As Button, ByVal e As System.EventArgs) Handles CommandButton11.Click, CommandButton10.Click, CommandButton9.Click
        Dim dt As DataTable
        If sender.Name = CommandButton11.Name Then
            AddCustomer.Close()
            AddCustomer.OwnerName = Me.Name
            If AddCustomer.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ReceiptUtilities.CurrentCustomer = New ReceiptUtilities.Customer
                ' Age holds the customer code, and the invoice-history branch below reads it back
                ' as the code.
                ReceiptUtilities.CurrentCustomer.Age = AddCustomer.CustomerCode
                ReceiptUtilities.CurrentCustomer.Rank = CInt(AddCustomer.RankNumeric.Value)
                ReceiptUtilities.CurrentCustomer.Name = AddCustomer.FirstNameTextBox.Text
                ' A discount value of -1 from the dialog is stored as 0 points.
                ReceiptUtilities.CurrentCustomer.Points = If(AddCustomer.DiscountNumeric.Value = -1, 0, AddCustomer.DiscountNumeric.Value)
            End If
        ElseIf sender.Name = CommandButton9.Name Then
            SelectCustomer.Close()
            ' Every customer is loaded into the grid, with a constant SelectVal column of 0 added
            ' to each row.
            dt = DatabaseHelper.ExecuteQuery("SELECT CustomerCode,FullName,Phone,Mobile,Address,DiscountPercent,0 AS SelectVal,ValidityTime FROM Customers ", True, 30, True, True)
            SelectCustomer.CustomerGrid.DataSource = dt
            SelectCustomer.ShowDialog()
            ' When SelectedRow is Nothing, the current customer is left unchanged.
            If SelectCustomer.SelectedRow IsNot Nothing Then
                ReceiptUtilities.CurrentCustomer = New ReceiptUtilities.Customer
                ReceiptUtilities.CurrentCustomer.Age = SelectCustomer.CustomerCode
                ' Rank comes from ValidityTime, with NULL giving 0. The name falls back to Mobile
                ' when FullName is NULL.
                ReceiptUtilities.CurrentCustomer.Rank = CInt(If(SelectCustomer.SelectedRow.Item("ValidityTime") Is DBNull.Value, 0, SelectCustomer.SelectedRow.Item("ValidityTime")))
                ReceiptUtilities.CurrentCustomer.Name = If(SelectCustomer.SelectedRow.Item("FullName") Is DBNull.Value, SelectCustomer.SelectedRow.Item("Mobile"), SelectCustomer.SelectedRow.Item("FullName"))
                ReceiptUtilities.CurrentCustomer.Points = If(SelectCustomer.SelectedRow.Item("DiscountPercent") Is DBNull.Value, 0, SelectCustomer.SelectedRow.Item("DiscountPercent"))
            End If
        ElseIf sender.Name = CommandButton10.Name Then
            ' Invoice history opens only for a current customer whose Age field, which holds the
            ' customer code, is above 0.
            If ReceiptUtilities.CurrentCustomer IsNot Nothing AndAlso ReceiptUtilities.CurrentCustomer.Age > 0 Then
                SelectFactures.Close()
                SelectFactures.CustomerCode = ReceiptUtilities.CurrentCustomer.Age
                SelectFactures.ShowDialog()
            End If
        End If
        ' The label is cleared when there is no current customer or its Name is Nothing.
        If ReceiptUtilities.CurrentCustomer IsNot Nothing AndAlso ReceiptUtilities.CurrentCustomer.Name IsNot Nothing Then
            CustomerNameLabel.Text = ReceiptUtilities.CurrentCustomer.Name
        Else
            CustomerNameLabel.Text = ""
        End If
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All load-time setup is left to OnFormLoad.
        OnFormLoad()
    End Sub

    ''' <summary>
    ''' These event handlers only cast the sender to its control type and pass it on, so several
    ''' text boxes share FormatAmountInput and several radio buttons share one reload or save
    ''' routine.
    ''' </summary>
    Private Sub ForwardTicketCodeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryTextBox1.TextChanged
        FormatAmountInput(DirectCast(sender, TextBox), e)
    End Sub

    Private Sub ForwardTicketCodeEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryTextBox2.TextChanged
        FormatAmountInput(DirectCast(sender, TextBox), e)
    End Sub

    Private Sub ForwardComboBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryComboBox.SelectedIndexChanged
        RecalculateByCategory(DirectCast(sender, ComboBox), e)
    End Sub

    Private Sub ForwardRadioCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChoiceRadioButton1.CheckedChanged
        ReloadLocationOptions(DirectCast(sender, RadioButton), e)
    End Sub

    Private Sub ForwardRadioCheckedEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles AmountRadio.CheckedChanged
        ReloadLocationOptions(DirectCast(sender, RadioButton), e)
    End Sub

    Private Sub ForwardTicketCodeValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EntryTextBox3.TextChanged
        FormatAmountInput(DirectCast(sender, TextBox), e)
    End Sub

    ''' <summary>
    ''' Four radio buttons route their CheckedChanged events here to SaveRadioChoices, so it runs
    ''' both for the button being checked and for the one being unchecked.
    ''' </summary>
    Private Sub ForwardRefundRadioChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChoiceRadioButton5.CheckedChanged
        SaveRadioChoices(DirectCast(sender, RadioButton), e)
    End Sub

    Private Sub ForwardRefundRadioEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChoiceRadioButton6.CheckedChanged
        SaveRadioChoices(DirectCast(sender, RadioButton), e)
    End Sub

    Private Sub ForwardRefundRadioValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChoiceRadioButton3.CheckedChanged
        SaveRadioChoices(DirectCast(sender, RadioButton), e)
    End Sub

    Private Sub ForwardRefundRadioClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChoiceRadioButton4.CheckedChanged
        SaveRadioChoices(DirectCast(sender, RadioButton), e)
    End Sub

End Class
