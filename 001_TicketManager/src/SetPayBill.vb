' Runs a modal payment dialog for the current invoice: it shows the total, the discount and the
' amount payable, then records either a non-card payment or a card-terminal sale. Load copies the
' total and the discount from ReceiptUtilities.CurrentInvoice into fields and text boxes. The
' discount controls keep Discount and the payable text in step. The save handler either sets a
' method-1 payment and closes with OK, or saves the invoice and calls PayCard_Func to start a
' terminal sale. The terminal events then fill the card payment, and POSBusy stays True until
' OnDone arrives.
Imports App

Public Class SetPayBill
    ''' <summary>
    ''' اگر توسط دستگاه خواندن کارت مشغول باشد مقدار خواهد داشت
    ''' </summary>
    Public POSBusy As Boolean
    ''' <summary>
    ''' اینکه در ثبت قیمت فاکتور تغییری رخ داده است یا نه؟
    ''' </summary>
    Public OrderChanged As Boolean
    ''' <summary>
    ''' Holds the terminal's response text from the last failed sale in thePos_OnDone.
    ''' </summary>
    Private Message As String

    ''' <summary>
    ''' Created fresh on each PayCard_Func call. Its OnDone and WaiteforAck events are handled in
    ''' the POS region.
    ''' </summary>
    Private WithEvents thePos As POS.POS

    ''' <summary>
    ''' Stored in the same units as TotalPrice. The text boxes show these values divided by
    ''' DatabaseHelper.ReservedCount.
    ''' </summary>
    Public Discount As Integer
    Public DiscountPercent As Integer
    Public TotalPrice As Integer
    ''' <summary>
    ''' Nothing in this class assigns it. Load and DiscountPer_ValueChanged read it, and the
    ''' per-person discount division needs it to be nonzero.
    ''' </summary>
    Public Number As Integer

    Private Sub SetPayBill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub SetPayBill_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If POSBusy Then
            ' The condition is True unless POSType contains both keywords and WaitVal is False.
            ' That last case skips the prompt and shuts the terminal port directly.
            If Not ReceiptUtilities.Company.POSType.Contains("Saman") OrElse Not ReceiptUtilities.Company.POSType.Contains("SSP") OrElse thePos.theSamanPOS.WaitVal Then
                Dim result As MsgBoxResult = MsgBox("دستگاه کارتخوان مشغول است درصورت خروج نرم‌افزار بسته خواهد شد." & vbCrLf & "آیا مطمئن هستید که می‌خواهید از نرم‌افزار خارح شوید؟", CType(MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), "اخطار")
                If result = MsgBoxResult.Yes Then
                    ' Answering Yes leaves e.Cancel unset, so the form closes with Abort.
                    ' Answering No keeps it open.
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                Else
                    e.Cancel = True
                End If
            Else
                ' The port is disposed, closed and disposed again. After a 400 ms pause, Raised is
                ' cleared and the wrapper's PortClose is called with a cancellation reason.
                thePos.theSamanPOS.Port_Dispose()
                thePos.theSamanPOS.PortClose()
                thePos.theSamanPOS.Port_Dispose()
                Threading.Thread.Sleep(400)
                thePos.Raised = False
                thePos.PortClose("لغو عملیات توسط مشتری")
            End If
        End If
    End Sub

    Private Sub SetPayBill_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.Manual
            ' Fixed screen position. It only takes effect because StartPosition is set to Manual
            ' on the line above.
            Me.Location = New Point(500, 300)
            TotalPriceLabel.Text = TotalPriceLabel.Text.Replace("ریال", DatabaseHelper.ReservedLabel)
            DiscountLabel.Text = DiscountLabel.Text.Replace("ریال", DatabaseHelper.ReservedLabel)
            PayPriceLabel.Text = PayPriceLabel.Text.Replace("ریال", DatabaseHelper.ReservedLabel)

            ' The card button is offered only when the company has a terminal and the invoice's
            ' method code is not already 2. When it is hidden, the save button moves up 36 pixels
            ' and the form shrinks by the same amount.
            PayCardButton.Visible = ReceiptUtilities.Company.HasPOS AndAlso ReceiptUtilities.CurrentInvoice.Payment.MethodCode <> 2
            If Not PayCardButton.Visible Then SaveButton.Location = New Point(SaveButton.Location.X, SaveButton.Location.Y - 36) : Me.Height -= 36

            Dim TB As DataTable
            TB = DatabaseHelper.ExecuteQuery("SELECT * FROM PayBillTypes", True, 30, True, True)
            PayTypeComboBox.DataSource = TB
            PayTypeComboBox.DisplayMember = "Topic"
            PayTypeComboBox.ValueMember = "PayBillTypeID"
            ' The combo only shows the current method. It is disabled, so the user cannot change
            ' the method here.
            PayTypeComboBox.SelectedValue = ReceiptUtilities.CurrentInvoice.Payment.MethodCode
            PayTypeComboBox.Enabled = False
            Me.Text = "پرداخت به‌صورت  "


            Discount = ReceiptUtilities.CurrentInvoice.TotalDiscount
            ' The invoice's Amount field is used as the discount percentage.
            DiscountPercent = CInt(ReceiptUtilities.CurrentInvoice.Amount)
            TotalPrice = ReceiptUtilities.CurrentInvoice.TotalAmount


            ' The display value is the stored total divided by ReservedCount. For example, 120000
            ' with a ReservedCount of 10 shows "12,000".
            TotalPriceTextBox.Text = CULng(TotalPrice / DatabaseHelper.ReservedCount).ToString("###,##0")
            PersonCountUpDown.Value = Number


            ' When a discount already exists and the order has not changed, the stored discount is
            ' shown. Its percentage is rounded to two decimals: 15000 of 120000 gives 1250 after
            ' the ×10000 step, so the box shows 12.5.
            If Discount <> 0 And Not OrderChanged Then
                DiscountTextBox.Text = (Discount / DatabaseHelper.ReservedCount).ToString("###,##0")
                DiscountPercentUpDown.Value = CDec(CInt(Discount / ReceiptUtilities.CurrentInvoice.TotalAmount * 10000) / 100)

            Else
                ' Otherwise the discount is rebuilt from the stored percentage, for example 10% of
                ' 120000 gives 12000. If there is no percentage, the box is set to 0.
                If DiscountPercent <> 0 Then
                    Discount = CInt(DiscountPercent * ReceiptUtilities.CurrentInvoice.TotalAmount / 100)
                    DiscountPercentUpDown.Value = DiscountPercent
                    DiscountTextBox.Text = (Discount / DatabaseHelper.ReservedCount).ToString("###,##0")
                Else
                    DiscountTextBox.Text = 0
                End If
            End If
            ' The text is compared as a number. Any nonzero discount reveals the discount and
            ' payable controls, which otherwise keep their designer visibility.
            If DiscountTextBox.Text <> 0 Then
                DiscountPercentUpDown.Visible = True
                DiscountTextBox.Visible = True
                PayPriceTextBox.Visible = True
                DiscountLabel.Visible = True
                DiscountPercentLabel.Visible = True
                PayPriceLabel.Visible = True
            End If
            ' This recomputes Discount from the percentage box using 250-unit rounding, so it
            ' overrides the value set above and refreshes the payable text.
            DiscountPer_ValueChanged(DiscountPercentUpDown, Nothing)

            ' With no terminal there is nothing to choose, so the dialog saves at once through the
            ' non-card path (sender is Nothing) and closes with OK.
            If Not ReceiptUtilities.Company.HasPOS Then
                SaveButt_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ex.Source = "SetPayBill_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both buttons. A Nothing sender, as passed from Load and PayCard_KeyDown, always
    ''' takes the non-card branch.
    ''' </summary>
    Private Sub SaveButt_Click(ByVal sender As System.Windows.Forms.Button, ByVal e As System.EventArgs) Handles SaveButton.Click, PayCardButton.Click
        Try
            If POSBusy Then
                ' This is the same test as in FormClosing. In the general case the user is only
                ' told the terminal is busy and the save stops. In the both-keywords, not-waiting
                ' case the user may cancel the running sale, and the code then continues below.
                If Not ReceiptUtilities.Company.POSType.Contains("Saman") OrElse Not ReceiptUtilities.Company.POSType.Contains("SSP") OrElse thePos.theSamanPOS.WaitVal Then
                    MsgBox("دستگاه کارتخوان مشغول است!", CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                    Exit Sub
                Else
                    Dim result As MsgBoxResult = MsgBox("دستگاه کارتخوان مشغول است !" & vbCrLf & "آیا مطمئن هستید که می‌خواهید لغو کنید؟", CType(MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle), "اخطار")
                    If result = MsgBoxResult.Yes Then
                        thePos.theSamanPOS.Port_Dispose()
                        thePos.theSamanPOS.PortClose()
                        thePos.theSamanPOS.Port_Dispose()
                        thePos.Raised = False
                        thePos.PortClose("لغو عملیات توسط مشتری")
                    End If
                End If
            End If

            ' Card path. The card flags are cleared, the invoice takes its credit option,
            ' discount, validity days and lines from shared state, and it is saved before the sale
            ' starts so that OnDone can delete it on failure.
            If sender IsNot Nothing AndAlso sender.Name = PayCardButton.Name Then
                ReceiptUtilities.CurrentInvoice.UseSCard = False
                ReceiptUtilities.CurrentInvoice.UseBCard = False
                ReceiptUtilities.CurrentInvoice.UseECard = False

                ReceiptUtilities.CurrentInvoice.UseCredit = AppHost.Forms.TicketOfficeForm.CreditCard.Checked
                ReceiptUtilities.CurrentInvoice.Discount = ReceiptUtilities.CurrentDiscount
                ReceiptUtilities.CurrentInvoice.Credit = CInt(ValidityDaysUpDown.Value)
                ReceiptUtilities.CurrentInvoice.Lines = ReceiptUtilities.OrderLines.ToArray()

                Dim ERR As String
                ' SaveInvoice's result is treated as an error message. Nothing means success, and
                ' only then is the payable amount (converted back to stored units) sent to the
                ' terminal.
                ERR = CStr(DatabaseHelper.SaveInvoice(ReceiptUtilities.CurrentInvoice))
                If ERR Is Nothing Then
                    PayCard_Func(CInt(PayPriceTextBox.Text * DatabaseHelper.ReservedCount), ReceiptUtilities.CurrentInvoice.Number)
                Else
                    MsgBox(ERR & vbCrLf & "مجدداً تلاش کنید.", CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                End If

            Else
                ' Non-card path. Unless the invoice is already method 2, a method-1 payment is
                ' built whose Serial holds the payable amount in stored units.
                If Not ReceiptUtilities.CurrentInvoice.Payment.MethodCode = 2 Then
                    Dim _Cus1 As ReceiptUtilities.PaymentInfo
                    _Cus1 = New ReceiptUtilities.PaymentInfo
                    _Cus1.MethodCode = 1
                    ' A 100% discount can leave the payable box empty. It is set to 0 so the
                    ' empty-amount check below does not reject it.
                    If PayPriceTextBox.Text = "" And DiscountPercentUpDown.Value = 100 Then PayPriceTextBox.Text = 0

                    If PayPriceTextBox.Text = "" Then
                        MsgBox("مبلغ کالا صحیح نیست!", CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Critical, MsgBoxStyle), "خطا")
                        Exit Sub
                    End If
                    _Cus1.Serial = CULng(PayPriceTextBox.Text * DatabaseHelper.ReservedCount)
                    ReceiptUtilities.CurrentInvoice.Payment = _Cus1
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ex.Source = "SaveButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' Starts one terminal sale and always returns True. The result of the sale arrives later
    ''' through the OnDone and WaiteforAck events.
    ''' </summary>
    Function PayCard_Func(ByVal _Price As Integer, ByVal _InvoiceNumber As String)
        POSBusy = True
        Dim TerminalID As String

        ' IsMyGood is True only for Ascending sort order. StrWord pads the max and min amounts to
        ' 15 digits each, so max 5000000 and min 1000 give a 30-character string; it is Nothing
        ' when both are zero.
        Dim IsMyGood As Boolean = ReceiptUtilities.Company.SortOrder = ReceiptUtilities.SortOrder.Ascending
        Dim StrWord As String = If(ReceiptUtilities.Company.MaxAmount = 0 And ReceiptUtilities.Company.MinAmount = 0, Nothing, ReceiptUtilities.Company.MaxAmount.ToString("000000000000000") & ReceiptUtilities.Company.MinAmount.ToString("000000000000000"))
        ' The reference is DateCode, then TimeCode as 4 digits, then the invoice number. Group
        ' tickets pad the number to 5 digits, for example 42 becomes "00042". Other tickets add a
        ' leading "0" and pad the number to 4 digits instead.
        If ReceiptUtilities.Company.GroupTicket Then
            TerminalID = ReceiptUtilities.CurrentInvoice.DateCode & ReceiptUtilities.CurrentInvoice.TimeCode.ToString("0000") & ReceiptUtilities.CurrentInvoice.Number.ToString("00000")
        Else
            TerminalID = "0" & ReceiptUtilities.CurrentInvoice.DateCode & ReceiptUtilities.CurrentInvoice.TimeCode.ToString("0000") & ReceiptUtilities.CurrentInvoice.Number.ToString("0000")
        End If
        ' POSType is a comma-separated setting. Field 2 is the address or port name, and field 3
        ' is the TCP port for LAN; field 3 is also the extra argument for one provider's COM mode.
        ' For the providers with an extra argument, field 4 is that argument over LAN. The
        ' provider is the first keyword that matches, in the order tested.
        If ReceiptUtilities.Company.POSType.Contains("Mellat") Then
            If ReceiptUtilities.Company.POSType.Contains("LAN") Then
                thePos = New POS.POS("LAN", ReceiptUtilities.Company.POSType.Split(",")(2), CInt(ReceiptUtilities.Company.POSType.Split(",")(3)), "Mellat", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            Else
                thePos = New POS.POS("COM", ReceiptUtilities.Company.POSType.Split(",")(2), CInt(ReceiptUtilities.Company.POSType.Split(",")(3)), "Mellat", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            End If
        ElseIf ReceiptUtilities.Company.POSType.Contains("Pasargad") Then
            If ReceiptUtilities.Company.POSType.Contains("LAN") Then
                thePos = New POS.POS("LAN", ReceiptUtilities.Company.POSType.Split(",")(2), CInt(ReceiptUtilities.Company.POSType.Split(",")(3)), "Pasargad", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            Else
                thePos = New POS.POS("COM", ReceiptUtilities.Company.POSType.Split(",")(2), CInt(ReceiptUtilities.Company.POSType.Split(",")(3)), "Pasargad", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            End If
        ElseIf ReceiptUtilities.Company.POSType.Contains("Saman") Then
            If ReceiptUtilities.Company.POSType.Contains("LAN") Then
                thePos = New POS.POS("LAN", ReceiptUtilities.Company.POSType.Split(",")(2), CInt(ReceiptUtilities.Company.POSType.Split(",")(3)), "Saman", If(ReceiptUtilities.Company.POSType.Split(",").Length >= 5, ReceiptUtilities.Company.POSType.Split(",")(4), Nothing), ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            Else
                ' COM connections here use a fixed 115200, and the extra argument is passed only
                ' when the setting has at least 4 fields.
                thePos = New POS.POS("COM", ReceiptUtilities.Company.POSType.Split(",")(2), 115200, "Saman", If(ReceiptUtilities.Company.POSType.Split(",").Length >= 4, ReceiptUtilities.Company.POSType.Split(",")(3), Nothing), ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            End If
        ElseIf ReceiptUtilities.Company.POSType.Contains("Asan") Then
            If ReceiptUtilities.Company.POSType.Contains("LAN") Then
                thePos = New POS.POS("LAN", ReceiptUtilities.Company.POSType.Split(",")(2), CInt(ReceiptUtilities.Company.POSType.Split(",")(3)), "Asan", ReceiptUtilities.Company.POSType.Split(",")(4), ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            Else
                thePos = New POS.POS("COM", ReceiptUtilities.Company.POSType.Split(",")(2), 115200, "Asan", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            End If
        Else
            ' An unrecognised POSType is itself the address. It is taken as a LAN host when it
            ' contains a dot and as a COM port otherwise, with 17000 in both cases.
            If ReceiptUtilities.Company.POSType.Contains(".") Then
                thePos = New POS.POS("LAN", ReceiptUtilities.Company.POSType, 17000, "Else", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            Else
                thePos = New POS.POS("COM", ReceiptUtilities.Company.POSType, 17000, "Else", Nothing, ReceiptUtilities.Company.CustomerPassword, IsMyGood, StrWord)
            End If
        End If
        ' The sale is sent as single-element arrays of amount, invoice number and label. The
        ' terminal reference is replaced by an empty string when sort order is Descending.
        thePos.btbDoSyncPayment_Click(New Long() {_Price}, New String() {_InvoiceNumber}, New String() {"شماره"}, If(ReceiptUtilities.Company.SortOrder = ReceiptUtilities.SortOrder.Descending, "", TerminalID))
        Return True
    End Function

    Private Sub DiscountTxt_GotFocus(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.EventArgs) Handles DiscountTextBox.GotFocus
        sender.SelectAll()
    End Sub


    ''' <summary>
    ''' Converts the displayed discount back to stored units, for example 1,200 × ReservedCount 10
    ''' gives 12000.
    ''' </summary>
    Private Sub DiscountTxt_LostFocus(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.EventArgs) Handles DiscountTextBox.LostFocus
        Try
            If sender.Text.Replace(" ", "") <> "" Then
                Discount = CInt(CDbl(sender.Text) * DatabaseHelper.ReservedCount)
            End If

        Catch ex As Exception
            MsgBox("تخفیف باید عدد باشد!", CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Critical, MsgBoxStyle), "خطا")
            sender.Text = 0
        End Try
    End Sub

    ''' <summary>
    ''' Strips the thousands commas and rewrites the text formatted. Assigning sender.Text raises
    ''' this event again, but the value has not changed, so the second pass settles.
    ''' </summary>
    Private Sub DiscountTxt_TextChanged(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.EventArgs) Handles DiscountTextBox.TextChanged
        Try
            Dim tmp As Integer
            Dim PayPriceTxtNew As Double
            If sender.Text <> "" Then

                Try
                    tmp = CInt(sender.Text.Replace(",", "").Replace(",", ""))
                    ' A discount larger than the total (in stored units) is reset to 0. The
                    ' payable amount is then recalculated from the 0.
                    If tmp * DatabaseHelper.ReservedCount > TotalPrice And sender.Name = DiscountTextBox.Name Then
                        MsgBox("تخفیف باید کمتر از مبلغ کل باشد!", CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Critical, MsgBoxStyle), "خطا")
                        sender.Text = 0
                        tmp = 0
                        sender.SelectAll()
                    Else
                        sender.Text = tmp.ToString("###,##0")
                    End If
                    ' Moves the caret to the end after reformatting, so typing continues after the
                    ' commas.
                    sender.Select(sender.Text.Length, 0)
                    If sender.Name = DiscountTextBox.Name Then
                        If TotalPriceTextBox.Text <> "" Then

                            ' The payable amount is worked out in display units: a total of 12,000
                            ' minus a discount of 1,200 shows 10,800.
                            PayPriceTxtNew = (CDbl(TotalPriceTextBox.Text.Replace(",", "")) - tmp)
                            PayPriceTextBox.Text = PayPriceTxtNew.ToString("###,##0")
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("تخفیف باید عدد باشد!", CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Critical, MsgBoxStyle), "خطا")
                    sender.Text = 0
                    sender.SelectAll()
                End Try
            Else
                ' An empty box becomes "0", which raises this event once more to reformat.
                sender.Text = 0
            End If
        Catch ex As Exception
            ex.Source = "DiscountTxt_TextChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub DiscountPer_ValueChanged(ByVal sender As System.Windows.Forms.NumericUpDown, ByVal e As System.EventArgs) Handles DiscountPercentUpDown.ValueChanged
        Try
            ' The percentage is applied to one person's share, rounded to a multiple of 250, then
            ' multiplied back by Number. For example, 10% of a 100000 total for 2 people gives
            ' 5000 per person, which is 20 × 250, so the discount is 10000.
            Discount = Me.Number * 250 * CInt(CDbl(sender.Value) * (CDbl(Me.TotalPrice) / CDbl(Me.Number)) / 100 / 250)

            DiscountTextBox.Text = CULng(Discount / DatabaseHelper.ReservedCount).ToString("###,##0")
            If Discount = 0 Then
                ' A zero discount copies the total straight into the payable box. A nonzero
                ' discount updates it through DiscountTxt_TextChanged.
                PayPriceTextBox.Text = TotalPriceTextBox.Text
            End If
        Catch ex As Exception
            ex.Source = "DiscountPer_ValueChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Enter saves through the non-card path because the sender is Nothing.
    ''' </summary>
    Private Sub PayCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            SaveButt_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Fires once to put focus on the discount box if it is shown, then disables itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FocusTimer.Tick
        If DiscountTextBox.Visible Then DiscountTextBox.Focus()
        FocusTimer.Enabled = False
    End Sub

#Region "POS"
    ''' <summary>
    ''' Clears POSBusy. Response code 0 records a method-2 payment from the sale data and closes
    ''' with OK. Any other code deletes the invoice row saved before the sale and shows the
    ''' terminal's message.
    ''' </summary>
    Private Sub thePos_OnDone(ByVal NewSaleData As TicketManager.POS.POS.SamanData) Handles thePos.OnDone
        Try
            POSBusy = False
            If NewSaleData.ResponseCode = 0 Then
                Dim _Cart2 As ReceiptUtilities.PaymentInfo
                _Cart2.MethodCode = 2
                _Cart2.Serial = CULng(NewSaleData.AffectedAmount)
                _Cart2.Description = NewSaleData.RRN
                _Cart2.Timestamp = CLng(NewSaleData.CardNumber.Replace("-", "").Replace("#", ""))
                ReceiptUtilities.CurrentInvoice.Payment = _Cart2
                ' The shortfall between the requested and charged amounts is added to the
                ' discount, and its percentage is added to Amount. For example, 100000 requested
                ' and 90000 charged adds 10000 and 10.
                ReceiptUtilities.CurrentInvoice.TotalDiscount += NewSaleData.Amount - NewSaleData.AffectedAmount
                ReceiptUtilities.CurrentInvoice.Amount += 100.0 - (100 * NewSaleData.AffectedAmount) / NewSaleData.Amount

                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Message = NewSaleData.ResponseFa
                DatabaseHelper.ExecuteQuery("DELETE Factures WHERE CONVERT(VARCHAR(60),FactureID)='" & ReceiptUtilities.CurrentInvoice.Token.ToString().Replace("'", "''") & "'", False, 30, True, True)
                MsgBox(NewSaleData.ResponseFa, CType(MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
            End If
        Catch ex As Exception
            ex.Source = "thePos_OnDone"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the same card payment as OnDone and sets UseSCard. It saves the invoice, then gives
    ''' the save result to the terminal object as Ack_Result with Ack set so the device side can
    ''' continue.
    ''' </summary>
    Private Sub thePos_WaiteforAck(ByVal NewSaleData As TicketManager.POS.POS.SamanData) Handles thePos.WaiteforAck
        Dim _Cart2 As ReceiptUtilities.PaymentInfo
        _Cart2 = New ReceiptUtilities.PaymentInfo
        _Cart2.MethodCode = 2
        _Cart2.Serial = CULng(NewSaleData.AffectedAmount)
        _Cart2.Description = NewSaleData.RRN
        _Cart2.Timestamp = CLng(NewSaleData.CardNumber.Replace("-", "").Replace("#", ""))
        ReceiptUtilities.CurrentInvoice.Payment = _Cart2
        ReceiptUtilities.CurrentInvoice.UseSCard = True
        ReceiptUtilities.CurrentInvoice.TotalDiscount += NewSaleData.Amount - NewSaleData.AffectedAmount
        ReceiptUtilities.CurrentInvoice.Amount += 100.0 - (100 * NewSaleData.AffectedAmount) / NewSaleData.Amount
        Dim str As String = CStr(DatabaseHelper.SaveInvoice(ReceiptUtilities.CurrentInvoice))
        thePos.theSamanPOS.Ack = True
        thePos.theSamanPOS.Ack_Result = str

    End Sub
#End Region

    ''' <summary>
    ''' Also subscribed to ValueChanged. Its body is empty, so only DiscountPer_ValueChanged changes
    ''' the form.
    ''' </summary>
    Private Sub DiscountPer_ValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscountPercentUpDown.ValueChanged

    End Sub
End Class
