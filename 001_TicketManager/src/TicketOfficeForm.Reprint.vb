' Reprints an existing ticket receipt from a barcode or visitor card number typed into the shared
' input dialog. The click handler strips the entry to digits and rebuilds the invoice key from a
' barcode. It then tries to claim one reprint by raising the invoice's ReprintTimes in the
' database; when nothing is claimed, a chain of narrower queries picks the message that explains
' why. A claimed invoice is checked against its validity time, its items are mapped onto
' configured products, and the receipt is printed in Persian or English as one or several slips,
' depending on the company's GroupTicket and SingleReceipt settings. Two small nested classes
' carry a data row so their methods can serve as list search predicates.
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports ThoughtWorks.QRCode.Codec
Imports System.Security.Cryptography
Imports App
Imports TicketManager.Barcode

Partial Public Class TicketOfficeForm

    ''' <summary>
    ''' Any exception raised inside the handler ends in the catch block at the bottom, where it is
    ''' tagged and logged rather than rethrown.
    ''' </summary>
    Private Sub ReprintButtonClick(ByVal senderObject As Object, ByVal e As System.EventArgs) Handles CommandButton4.Click
        Try
            ' A limit of zero turns the feature off before any dialog opens or any query runs.
            If ReceiptUtilities.Company.ReprintLimit = 0 Then
                MsgBox("اجازه چاپ مجدد داده نشده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                Exit Sub
            End If

            ' The input box is a shared form, so it is closed before ShowDialog opens it modally,
            ' and its caption, label and limits are all reassigned on each use.
            AppHost.Forms.theInputBox.Close()
            AppHost.Forms.theInputBox.Text = "بازخوانی بلیط قبلی"
            AppHost.Forms.theInputBox.LabelTextBox.Text = "بارکد بلیط یا شماره کارت بازدید کننده:"
            ' 22 characters matches the widest card number the queries compare,
            ' CONVERT(varchar(22), CustomerPan).
            AppHost.Forms.theInputBox.InputTextBox.MaxLength = 22
            AppHost.Forms.theInputBox.EnterActive = True
            AppHost.Forms.theInputBox.InputTextBox.TextAlign = HorizontalAlignment.Center
            ' Any result other than OK, such as cancelling the dialog, leaves the handler without
            ' running a query.
            If AppHost.Forms.theInputBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim Str1 As String = AppHost.Forms.theInputBox.InputTextBox.Text

                Dim i As Integer
                ' Walking backwards lets Remove delete a character without shifting the positions
                ' still to be visited; only digits survive, so spaces or separators are dropped.
                For i = Str1.Length - 1 To 0 Step -1
                    If Not IsNumeric(Str1.Chars(i)) Then
                        Str1 = Str1.Remove(i, 1)
                    End If
                Next
                ' The card number is compared using all of its digits, as entered.
                Dim CardNum As String = Str1
                ' A barcode keeps its first 17 digits; shorter input is left as it is.
                If Str1.Length >= 17 Then
                    ' Rebuilds the key the queries form from eight date characters, four
                    ' zero-padded time digits and the unpadded FactureNumber. Example:
                    ' 01234567812340042 loses its leading 0 and becomes 1234567812340042. It keeps
                    ' the next digit because that digit is 1, then splits into 123456781234 and
                    ' 0042, giving 12345678123442: date 12345678, time 1234, number 42.
                    Str1 = Str1.Substring(0, 17)
                    If (Str1.Substring(0, 1) = "0") Then
                        Str1 = Str1.Substring(1)
                    End If
                    ' After the optional zero, a first digit other than 1 is dropped as well; at
                    ' least 15 digits remain, so the part after the first 12 is never empty.
                    If (Str1.Substring(0, 1) <> "1") Then
                        Str1 = Str1.Substring(1)
                    End If
                    ' CInt removes leading zeros from the remainder so it matches
                    ' CONVERT(varchar(10), FactureNumber), which carries no padding.
                    Str1 = Str1.Substring(0, 12) + CStr(CInt(Str1.Substring(12)))
                End If

                Dim FactureDataTable As DataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "') AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)  AND (F.Refunded IS NULL OR F.Refunded=0) AND (F.RefundRequest IS NULL OR F.RefundRequest=0) AND (F.ReprintTimes IS NULL OR F.ReprintTimes<" & ReceiptUtilities.Company.ReprintLimit & ")", True, 30, True, True)
                ' Claims one reprint by raising ReprintTimes on each invoice that matches the key,
                ' the card number or Net_Code. The invoice must not be cancelled, refunded or
                ' requested for either, must be under the limit, and must have at least one item
                ' whose Used flag is unset. OUTPUT INSERTED.* returns the updated rows with their
                ' new counts. The count rises here, before the validity check and printing further
                ' down.
                FactureDataTable = DatabaseHelper.ExecuteQuery("UPDATE F SET F.ReprintTimes=ISNULL(F.ReprintTimes,0)+1 OUTPUT @@ROWCOUNT,INSERTED.* FROM Factures AS F INNER JOIN Facture_Item AS FI ON F.FactureID=FI.FactureID AND (FI.Used IS NULL OR FI.Used=0) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "') AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)  AND (F.Refunded IS NULL OR F.Refunded=0) AND (F.RefundRequest IS NULL OR F.RefundRequest=0) AND (F.ReprintTimes IS NULL OR F.ReprintTimes<" & ReceiptUtilities.Company.ReprintLimit & ")", True, 30, True, True)
                ' With no claimed row, each query that follows tests one reason, and the first one
                ' that finds a row decides the message. The order of the checks therefore sets
                ' which reason is shown when several apply.
                If FactureDataTable.Rows.Count = 0 Then
                    ' Tests whether the entry matches any invoice that has items, whatever its
                    ' state.
                    FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "')", True, 30, True, True)
                    If FactureDataTable.Rows.Count = 0 Then
                        MsgBox("بلیطی با این مشخصات ثبت نشده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                    Else
                        ' Uses the same eligibility as the claim, but without the unused-item
                        ' condition and with PayBillTypeID>0 added. A row here means only the item
                        ' condition failed, and that case gets the message in the Else branch
                        ' below. This update also raises ReprintTimes on the rows it finds.
                        FactureDataTable = DatabaseHelper.ExecuteQuery("UPDATE F SET F.ReprintTimes=ISNULL(F.ReprintTimes,0)+1 OUTPUT @@ROWCOUNT,INSERTED.* FROM Factures AS F WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "') AND F.PayBillTypeID>0 AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)  AND (F.Refunded IS NULL OR F.Refunded=0) AND (F.RefundRequest IS NULL OR F.RefundRequest=0) AND (F.ReprintTimes IS NULL OR F.ReprintTimes<" & ReceiptUtilities.Company.ReprintLimit & ")", True, 30, True, True)
                        If FactureDataTable.Rows.Count = 0 Then
                            ' An otherwise eligible invoice with PayBillTypeID=0 gets its own
                            ' message in the Else branch.
                            FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM Factures AS F WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "') AND F.PayBillTypeID=0 AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)  AND (F.Refunded IS NULL OR F.Refunded=0) AND (F.RefundRequest IS NULL OR F.RefundRequest=0) AND (F.ReprintTimes IS NULL OR F.ReprintTimes<" & ReceiptUtilities.Company.ReprintLimit & ")", True, 30, True, True)
                            If FactureDataTable.Rows.Count = 0 Then
                                ' The remaining checks test, in turn, Cancel, CancelRequest,
                                ' Refunded, RefundRequest and ReprintTimes against the limit, each
                                ' answered by the message in its own Else branch.
                                FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "')AND F.Cancel=1", True, 30, True, True)
                                If FactureDataTable.Rows.Count = 0 Then
                                    FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "')AND F.CancelRequest=1", True, 30, True, True)
                                    If FactureDataTable.Rows.Count = 0 Then
                                        FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "')AND F.Refunded=1", True, 30, True, True)
                                        If FactureDataTable.Rows.Count = 0 Then
                                            FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "')AND F.RefundRequest=1", True, 30, True, True)
                                            If FactureDataTable.Rows.Count = 0 Then
                                                ' If no check matches, the unknown-entry message is
                                                ' shown again. One such case is an otherwise
                                                ' eligible invoice whose items are all used and
                                                ' whose PayBillTypeID is null or negative.
                                                FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT F.* FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & Str1 & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardNum & "' OR F.Net_Code='" & Str1 & "')AND F.ReprintTimes>=" & ReceiptUtilities.Company.ReprintLimit, True, 30, True, True)
                                                If FactureDataTable.Rows.Count = 0 Then
                                                    MsgBox("بلیطی با این مشخصات ثبت نشده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                                                Else
                                                    MsgBox("تعداد چاپهای مجدد از حد مجاز گذشته است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                                                End If
                                            Else
                                                MsgBox("درخواست استرداد این بلیط صادر شده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                                            End If
                                        Else
                                            MsgBox("این بلیط مسترد شده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                                        End If
                                    Else
                                        MsgBox("درخواست لغو این بلیط صادر شده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                                    End If
                                Else
                                    MsgBox("این بلیط لغو شده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                                End If
                            Else
                                MsgBox("این بلیط پرداخت نشده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                            End If
                        Else
                            MsgBox("این بلیط باطل شده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                        End If
                    End If
                ElseIf FactureDataTable.Rows.Count > 0 Then
                    OnFormLoad()
                    ' Validity is measured from FactureDate using the invoice's ValidityTime; a
                    ' null or zero value falls back to the company default.
                    If ReceiptUtilities.IsWithinDateRange(FactureDataTable.Rows(0).Item("FactureDate"), If(FactureDataTable.Rows(0).Item("ValidityTime") IsNot DBNull.Value AndAlso FactureDataTable.Rows(0).Item("ValidityTime") <> 0, FactureDataTable.Rows(0).Item("ValidityTime"), ReceiptUtilities.Company.ValidityTime)) Then
                        ' Only Rows(0) is printed; the context object carries that row for the
                        ' category search below.
                        Dim FactureScope As New FactureContext()
                        With FactureScope
                            .MuseumRow = FactureDataTable.Rows(0)

                            Dim PayValue As ReceiptUtilities.PaymentInfo
                            PayValue.Serial = .MuseumRow.Item("FactureNumber")
                            ' RRN is optional; when it is null, the description is Nothing rather
                            ' than an empty string.
                            PayValue.Description = If(.MuseumRow.Item("RRN") Is DBNull.Value, Nothing, .MuseumRow.Item("RRN").ToString)
                            PayValue.MethodCode = .MuseumRow.Item("PayBillTypeID")

                            ' FactureDataTable now holds the invoice's items. The invoice itself
                            ' stays reachable through MuseumRow, which was taken before the
                            ' variable was reused. FactureID is compared as text.
                            FactureDataTable = DatabaseHelper.ExecuteQuery("SELECT FI.* FROM Facture_Item AS FI  WHERE CONVERT(varchar(60),FI.FactureID)='" & .MuseumRow.Item("FactureID").ToString & "'", True, 30, True, True)

                            Dim FactureGroup As New List(Of ReceiptUtilities.OrderLine)

                            Dim CustomerCategory As ReceiptUtilities.DiscountRule
                            If .MuseumRow.Item("CustomerCategoryID") IsNot DBNull.Value Then
                                ' When several rules share the invoice's category Id, FindLast
                                ' picks the last one; its Amounts and ProductIds are emptied
                                ' before it becomes the invoice's Discount.
                                CustomerCategory = ReceiptUtilities.DiscountRules.ToList().FindLast(AddressOf FactureScope.MatchesMuseumCategory)
                                CustomerCategory.Amounts = Nothing
                                CustomerCategory.ProductIds = Nothing
                            End If

                            Dim CRowIndex As Integer
                            ' One ItemContext serves the whole loop, because its row is replaced
                            ' on each pass before FindIndex reads it.
                            Dim ItemScope As New FactureContext.ItemContext()
                            For Each FactureItemRow As DataRow In FactureDataTable.Rows
                                ItemScope.MuseumEntryRow = FactureItemRow

                                Dim PayItem As New ReceiptUtilities.OrderLine

                                ' FindIndex returns -1 when no configured product has the item's
                                ' MuseumID. Indexing Products with -1 throws, so the catch block
                                ' logs the failure and nothing is printed.
                                CRowIndex = ReceiptUtilities.Products.ToList().FindIndex(AddressOf ItemScope.MatchesMuseumId)
                                ' Foreign selects the product's English name for the line; the
                                ' same flag later chooses English or Persian printing.
                                If .MuseumRow.Item("Foreign") IsNot DBNull.Value AndAlso .MuseumRow.Item("Foreign") Then
                                    PayItem.Topic = ReceiptUtilities.Products(CRowIndex).EnglishName
                                Else
                                    PayItem.Topic = ReceiptUtilities.Products(CRowIndex).Name
                                End If
                                ' PersonCount comes from the product's current Capacity, not from
                                ' the stored item.
                                PayItem.PersonCount = ReceiptUtilities.Products(CRowIndex).Capacity

                                ' A null Discount counts as zero, while price, quantity and
                                ' MuseumID are converted without a null check.
                                PayItem.Discount = CDec(If(FactureItemRow.Item("Discount") Is DBNull.Value, 0, FactureItemRow.Item("Discount")))
                                PayItem.Id = CInt(FactureItemRow.Item("MuseumID"))
                                PayItem.UnitPrice = CULng(FactureItemRow.Item("Price"))
                                PayItem.Quantity = CDec(FactureItemRow.Item("Number"))

                                FactureGroup.Add(PayItem)
                            Next

                            Dim ReprintFacDateTime As ReceiptUtilities.DateInfo
                            ' FactureDate is read as Persian-calendar text: characters 0-3 are the
                            ' year, 4-5 the month and 6-7 the day, each assigned through implicit
                            ' conversion.
                            ReprintFacDateTime.Year = .MuseumRow.Item("FactureDate").ToString.Substring(0, 4)
                            ReprintFacDateTime.Month = .MuseumRow.Item("FactureDate").ToString.Substring(4, 2)
                            ReprintFacDateTime.Day = .MuseumRow.Item("FactureDate").ToString.Substring(6, 2)
                            ' PersianMonthNames is zero-based, so month 1 reads index 0.
                            ReprintFacDateTime.MonthName = DatabaseHelper.PersianMonthNames(ReprintFacDateTime.Month - 1)
                            ' BarcodeText repeats the first twelve characters of the lookup key:
                            ' the date followed by the time padded to four digits, so a time of
                            ' 930 becomes 0930.
                            ReprintFacDateTime.BarcodeText = .MuseumRow.Item("FactureDate") & CInt(.MuseumRow.Item("FactureTime")).ToString("0000")
                            ReprintFacDateTime.Date = New System.Globalization.PersianCalendar().ToDateTime(Convert.ToInt32(.MuseumRow.Item("FactureDate").ToString.Substring(0, 4)), Convert.ToInt32(.MuseumRow.Item("FactureDate").ToString.Substring(4, 2)), Convert.ToInt32(.MuseumRow.Item("FactureDate").ToString.Substring(6)), 0, 0, 0, 0)
                            Dim DayOfWeekGet As New System.Globalization.PersianCalendar()
                            ' The DateTime constructor that takes a calendar reads year, month and
                            ' day as Persian-calendar values.
                            Dim ConvDate As New DateTime(ReprintFacDateTime.Year, ReprintFacDateTime.Month, ReprintFacDateTime.Day, DayOfWeekGet)
                            ' GetDayOfWeek numbers Sunday 0 through Saturday 6, and adding 1 mod 7
                            ' moves Saturday to index 0, so PersianWeekDayNames starts at
                            ' Saturday. Example: Saturday 6 becomes 0 and Friday 5 becomes 6.
                            ReprintFacDateTime.DayName = DatabaseHelper.PersianWeekDayNames((CInt(DayOfWeekGet.GetDayOfWeek(ConvDate)) + 1) Mod 7)

                            Dim FactureGroupArray As ReceiptUtilities.OrderLine() = FactureGroup.ToArray
                            ' Lines are printed in order of Topic, which already holds the English
                            ' or Persian name chosen above.
                            Array.Sort(FactureGroupArray, New Comparison(Of ReceiptUtilities.OrderLine)(AddressOf CompareCategoryNames))

                            Dim CashierNameText As String
                            ' A seller name is looked up only when the company shows sellers, both
                            ' lookups keyed by CashierID_KioskID. FactureTypeID 1 reads a user's
                            ' FullName and 2 a kiosk's InstanceName. Any other type, or a missing
                            ' row, leaves CashierNameText as Nothing.
                            If ReceiptUtilities.Company.HasSeller AndAlso .MuseumRow.Item("FactureTypeID") IsNot DBNull.Value Then
                                If .MuseumRow.Item("FactureTypeID") = 1 Then
                                    Dim CashierDataTable As DataTable = DatabaseHelper.ExecuteQuery("SELECT FullName FROM Users WHERE UserID=" & .MuseumRow.Item("CashierID_KioskID"), True, 30, True, True)
                                    If CashierDataTable IsNot Nothing AndAlso CashierDataTable.Rows.Count > 0 Then
                                        CashierNameText = CashierDataTable.Rows(0).Item("FullName")
                                    End If
                                ElseIf .MuseumRow.Item("FactureTypeID") = 2 Then
                                    Dim KioskInstanceDataTable As DataTable = DatabaseHelper.ExecuteQuery("SELECT InstanceName FROM Kiosks WHERE KioskID=" & .MuseumRow.Item("CashierID_KioskID"), True, 30, True, True)
                                    If KioskInstanceDataTable IsNot Nothing AndAlso KioskInstanceDataTable.Rows.Count > 0 Then
                                        CashierNameText = KioskInstanceDataTable.Rows(0).Item("InstanceName")
                                    End If
                                End If
                            End If

                            ' The same FactureTypeID that chose the seller lookup is cast to
                            ' PaymentMethod here. Only the Persian print takes this Invoice; the
                            ' English print receives the row's fields, ReprintFacDateTime and the
                            ' category name separately, and no seller name.
                            Dim PrintedFacture As New ReceiptUtilities.Invoice With {
                                .Number = FactureScope.MuseumRow.Item("FactureNumber"),
                                .Method = CType(FactureScope.MuseumRow.Item("FactureTypeID"), ReceiptUtilities.PaymentMethod),
                                .DateCode = FactureScope.MuseumRow.Item("FactureDate"),
                                .TimeCode = FactureScope.MuseumRow.Item("FactureTime"),
                                .Payment = PayValue,
                                .Discount = CustomerCategory,
                                .IsPaid = True,
                                .TotalDiscount = 0}
                            ' GroupTicket prints each line with its full Quantity: one slip for
                            ' all lines with SingleReceipt, otherwise one slip per line. Example:
                            ' lines with Quantity 3 and 1 give 1 slip or 2.
                            If ReceiptUtilities.Company.GroupTicket Then
                                If ReceiptUtilities.Company.SingleReceipt Then
                                    ' A null or zero Foreign selects Persian printing.
                                    If .MuseumRow.Item("Foreign") Is DBNull.Value OrElse .MuseumRow.Item("Foreign") = 0 Then
                                        ReceiptUtilities.PrintPersianInvoice(PrintedFacture, FactureGroupArray, False, ReceiptUtilities.Company.GroupTicket, ReceiptUtilities.Company.PaperScale, CashierNameText)
                                    Else
                                        ReceiptUtilities.PrintEnglishInvoice(.MuseumRow.Item("FactureNumber"), .MuseumRow.Item("FactureTypeID"), ReprintFacDateTime, .MuseumRow.Item("FactureTime"), PayValue, FactureGroupArray, 0, True, False, CustomerCategory.Name, ReceiptUtilities.Company.GroupTicket)
                                    End If
                                Else
                                    For x As Integer = 0 To FactureGroupArray.Length - 1
                                        If .MuseumRow.Item("Foreign") Is DBNull.Value OrElse .MuseumRow.Item("Foreign") = 0 Then
                                            ReceiptUtilities.PrintPersianInvoice(PrintedFacture, {FactureGroupArray(x)}, False, ReceiptUtilities.Company.GroupTicket, ReceiptUtilities.Company.PaperScale, CashierNameText)
                                        Else
                                            ReceiptUtilities.PrintEnglishInvoice(.MuseumRow.Item("FactureNumber"), .MuseumRow.Item("FactureTypeID"), ReprintFacDateTime, .MuseumRow.Item("FactureTime"), PayValue, {FactureGroupArray(x)}, 0, True, False, CustomerCategory.Name, ReceiptUtilities.Company.GroupTicket)
                                        End If
                                    Next
                                End If
                            Else
                                ' Without GroupTicket, there is one round per visitor, up to the
                                ' largest Quantity; each round holds, with Quantity 1, the lines
                                ' whose Quantity reaches it. Example: lines with Quantity 3 and 1
                                ' give 3 receipts with SingleReceipt and 4 without. The end value
                                ' is evaluated once, so setting Quantity below does not change the
                                ' number of rounds.
                                For CopyIndex As Decimal = 0 To FactureGroupArray.Max(Function(l) l.Quantity) - 1
                                    ' A new array is built in each round and filled from the
                                    ' sorted lines, after which every entry's Quantity is set to
                                    ' 1.
                                    Dim PayItemArray(FactureGroupArray.Length - 1) As ReceiptUtilities.OrderLine
                                    For p As Integer = 0 To FactureGroupArray.Length - 1
                                        PayItemArray(p) = New ReceiptUtilities.OrderLine
                                        PayItemArray(p) = FactureGroupArray(p)
                                        PayItemArray(p).Quantity = 1
                                    Next
                                    ' The index overload of Where pairs each entry with the line
                                    ' at the same position in FactureGroupArray. It keeps the
                                    ' entry while that line's Quantity is greater than the round
                                    ' number.
                                    PayItemArray = PayItemArray.Where(Function(l, p) FactureGroupArray(p).Quantity > CopyIndex).ToArray()
                                    ' With SingleReceipt the round's lines share one slip;
                                    ' otherwise each line gets its own slip.
                                    If ReceiptUtilities.Company.SingleReceipt Then
                                        If .MuseumRow.Item("Foreign") Is DBNull.Value OrElse .MuseumRow.Item("Foreign") = 0 Then
                                            ReceiptUtilities.PrintPersianInvoice(PrintedFacture, PayItemArray, False, ReceiptUtilities.Company.GroupTicket, ReceiptUtilities.Company.PaperScale, CashierNameText)
                                        Else
                                            ReceiptUtilities.PrintEnglishInvoice(.MuseumRow.Item("FactureNumber"), .MuseumRow.Item("FactureTypeID"), ReprintFacDateTime, .MuseumRow.Item("FactureTime"), PayValue, PayItemArray, 0, True, False, CustomerCategory.Name, ReceiptUtilities.Company.GroupTicket)
                                        End If
                                    Else
                                        For j As Integer = 0 To PayItemArray.Length - 1
                                            If .MuseumRow.Item("Foreign") Is DBNull.Value OrElse .MuseumRow.Item("Foreign") = 0 Then
                                                ReceiptUtilities.PrintPersianInvoice(PrintedFacture, {PayItemArray(j)}, False, ReceiptUtilities.Company.GroupTicket, ReceiptUtilities.Company.PaperScale, CashierNameText)
                                            Else
                                                ReceiptUtilities.PrintEnglishInvoice(.MuseumRow.Item("FactureNumber"), .MuseumRow.Item("FactureTypeID"), ReprintFacDateTime, .MuseumRow.Item("FactureTime"), PayValue, {PayItemArray(j)}, 0, True, False, CustomerCategory.Name, ReceiptUtilities.Company.GroupTicket)
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                        End With

                    Else
                        MsgBox("بلیط منقضی شده است!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, MsgBoxStyle), "خطا")
                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception is tagged with a Source name before being handed to LogException.
            ex.Source = "RePrintButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>Receipt lines in order of their museum names.</summary>
    Private Function CompareCategoryNames(ByVal x As ReceiptUtilities.OrderLine, ByVal y As ReceiptUtilities.OrderLine) As Integer
        ' String.Compare uses the current culture, and a Nothing Topic sorts before any name.
        Return String.Compare(x.Topic, y.Topic)
    End Function

    ''' <summary>
    ''' Holds the invoice row so that MatchesMuseumCategory fits the one-argument predicate FindLast
    ''' expects; MuseumRow must be set before the search runs.
    ''' </summary>
    Private Class FactureContext
        Public MuseumRow As DataRow

        ''' <summary>
        ''' Returns True when the rule's Id equals the row's CustomerCategoryID; the caller checks
        ''' that column for DBNull first, because CInt cannot convert DBNull.
        ''' </summary>
        Public Function MatchesMuseumCategory(ByVal rule As ReceiptUtilities.DiscountRule) As Boolean
            Return rule.Id = CInt(MuseumRow.Item("CustomerCategoryID"))
        End Function

        ''' <summary>
        ''' Uses the same pattern for a single item row, serving FindIndex over Products.
        ''' </summary>
        Public Class ItemContext
            Public MuseumEntryRow As DataRow

            ''' <summary>
            ''' Returns True when the product's Id equals the item row's MuseumID.
            ''' </summary>
            Public Function MatchesMuseumId(ByVal p As ReceiptUtilities.Product) As Boolean
                Return p.Id = CInt(MuseumEntryRow.Item("MuseumID"))
            End Function
        End Class
    End Class
End Class
