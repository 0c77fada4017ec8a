' Reloads an earlier ticket into the sale form from a barcode or visitor card number typed into
' the shared input box. The digits are reduced to the serial form that the queries build from
' FactureDate, FactureTime and FactureNumber. Factures are then matched on that serial, on the
' card PAN or on Net_Code, and limited to the first product accepted by IsVisibleEntry when there
' is one. On a match, the form is rebuilt through the radio buttons and OnFormLoad, validity is
' checked, and the category and quantity are filled in and locked. Otherwise, two further queries
' choose which error to show.
Imports App

Partial Public Class TicketOfficeForm
    Inherits Form

    Private Sub LoadTicketButtonClick(sender As Object, e As System.EventArgs) Handles CommandButton3.Click
        Try
            ' The dialog is shared, so every caller overwrites its settings. Closing it first
            ' matters because ShowDialog throws on a form that is already visible.
            AppHost.Forms.theInputBox.Close()
            AppHost.Forms.theInputBox.Text = "بازخوانی بلیط قبلی"
            AppHost.Forms.theInputBox.LabelTextBox.Text = "بارکد بلیط یا شماره کارت بازدید کننده:"
            ' 22 is the width the queries give CustomerPan in CONVERT(varchar(22), ...).
            AppHost.Forms.theInputBox.InputTextBox.MaxLength = 22
            AppHost.Forms.theInputBox.EnterActive = True
            AppHost.Forms.theInputBox.InputTextBox.TextAlign = HorizontalAlignment.Center
            If AppHost.Forms.theInputBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim TicketSerialCode As String = AppHost.Forms.theInputBox.InputTextBox.Text
                ' Runs backwards so that Remove never shifts a character that is still to be
                ' checked.
                For i As Integer = TicketSerialCode.Length - 1 To 0 Step -1
                    If Not IsNumeric(TicketSerialCode.Chars(i)) Then
                        TicketSerialCode = TicketSerialCode.Remove(i, 1)
                    End If
                Next
                ' Keeps every digit for the card-number comparison.
                Dim CardCode As String = TicketSerialCode
                ' A barcode needs at least 17 digits after filtering. A shorter code is left as it
                ' is and is matched as a card number.
                If TicketSerialCode.Length >= 17 Then
                    ' Anything past 17 digits is dropped.
                    TicketSerialCode = TicketSerialCode.Substring(0, 17)
                    ' After the optional leading 0 is dropped and a second leading digit other
                    ' than 1 is dropped, 15 to 17 digits remain, so Substring(12) always has at
                    ' least 3 digits.
                    If TicketSerialCode.Substring(0, 1) = "0" Then
                        TicketSerialCode = TicketSerialCode.Substring(1)
                    End If
                    If TicketSerialCode.Substring(0, 1) <> "1" Then
                        TicketSerialCode = TicketSerialCode.Substring(1)
                    End If

                    ' This matches the query's 8 date characters, 4 zero-padded time digits and
                    ' unpadded FactureNumber. For example, 01234567890100045 becomes
                    ' 1234567890100045, then 123456789010 plus CInt("0045") = 45, giving
                    ' 12345678901045.
                    TicketSerialCode = TicketSerialCode.Substring(0, 12) & CInt(TicketSerialCode.Substring(12))
                End If
                ' Yields -1 when no product passes IsVisibleEntry. In that case items of every
                ' MuseumID count.
                Dim ii As Integer = ReceiptUtilities.Products.ToList().FindIndex(AddressOf IsVisibleEntry)
                Dim TicketResult, PanResult As DataTable
                If ii = -1 Then
                    TicketResult = DatabaseHelper.ExecuteQuery("SELECT FI.Number,ISNULL(F.CustomerCategoryID,0),FI.Price,F.FactureDate,F.[Foreign],F.ValidityTime FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & TicketSerialCode & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardCode & "' OR F.Net_Code=" & TicketSerialCode & ") AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)", True, 30, True, True)
                Else
                    TicketResult = DatabaseHelper.ExecuteQuery("SELECT FI.Number,ISNULL(F.CustomerCategoryID,0),FI.Price,F.FactureDate,F.[Foreign],F.ValidityTime FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID AND FI.MuseumID=" & ReceiptUtilities.Products(ii).Id & ") WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & TicketSerialCode & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardCode & "' OR F.Net_Code=" & TicketSerialCode & ") AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)", True, 30, True, True)
                End If

                If TicketResult.Rows.Count = 0 Then
                    PanResult = DatabaseHelper.ExecuteQuery("SELECT F.Number,ISNULL(F.CustomerCategoryID,0) FROM Factures AS F WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & TicketSerialCode & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardCode & "' OR F.Net_Code='" & TicketSerialCode & "') AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)", True, 30, True, True)
                    If PanResult.Rows.Count = 0 Then
                        PanResult = DatabaseHelper.ExecuteQuery("SELECT F.Number,ISNULL(F.CustomerCategoryID,0) FROM Factures AS F WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & TicketSerialCode & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardCode & "' OR F.Net_Code='" & TicketSerialCode & "')", True, 30, True, True)
                        If PanResult.Rows.Count = 0 Then
                            MsgBox("بلیطی با این مشخصات ثبت نشده است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Else
                            MsgBox("این بلیط لغو شده است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        End If
                    Else
                        MsgBox("برای این بلیط ورودیه ثبت نشده است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    End If
                ElseIf TicketResult.Rows.Count >= 1 Then
                    ' The radio is set first: its change reloads the categories of that kind (checked
                    ' below) and the buttons, before the ticket's museums are hidden.
                    ' A null Foreign value counts as not foreign.
                    If TicketResult.Rows(0).Item(4) IsNot DBNull.Value AndAlso TicketResult.Rows(0).Item(4) Then
                        AmountRadio.Checked = True
                    Else
                        ChoiceRadioButton1.Checked = True
                    End If
                    ' Collects the MuseumID of each item on the matched non-cancelled factures,
                    ' with no product filter.
                    _dataTable = DatabaseHelper.ExecuteQuery("SELECT FI.MuseumID FROM (Factures AS F INNER JOIN Facture_Item AS FI ON FI.FactureID=F.FactureID) WHERE (CONVERT(char(8),F.FactureDate)+RIGHT('0000' + CONVERT(varchar(4),F.FactureTime),4)+CONVERT(varchar(10),F.FactureNumber)='" & TicketSerialCode & "' OR CONVERT(varchar(22),F.CustomerPan)='" & CardCode & "' OR F.Net_Code=" & TicketSerialCode & ") AND (F.Cancel IS NULL OR F.Cancel=0) AND (F.CancelRequest IS NULL OR F.CancelRequest=0)", True, 30, True, True)
                    OnFormLoad()
                    ' Uses the facture's own ValidityTime, falling back to the company's
                    ' ValidityTime when that value is null or 0. Only the first matching row is
                    ' used.
                    If ReceiptUtilities.IsWithinDateRange(CInt(TicketResult.Rows(0).Item(3)), CInt(If(TicketResult.Rows(0).Item("ValidityTime") Is DBNull.Value OrElse TicketResult.Rows(0).Item("ValidityTime") = 0, ReceiptUtilities.Company.ValidityTime, TicketResult.Rows(0).Item("ValidityTime")))) Then
                        Dim bBreak As Boolean
                        For Each item As DataRowView In CategoryComboBox.Items
                            If If(item("CustomerCategoryID") Is DBNull.Value, 0, item("CustomerCategoryID")) = TicketResult.Rows(0).Item(1) Then
                                bBreak = True
                                Exit For
                            End If
                        Next
                        If bBreak Then
                            QuantityBox.Value = TicketResult.Rows(0).Item(0)
                            ' 0 is turned back into DBNull, since that is the value the combo
                            ' holds for the null category.
                            CategoryComboBox.SelectedValue = If(TicketResult.Rows(0).Item(1) = 0, DBNull.Value, TicketResult.Rows(0).Item(1))
                            ' The same new, empty list is passed to ApplyDiscounts both as an
                            ' array and as the list itself.
                            ReceiptUtilities.OrderLines = New List(Of ReceiptUtilities.OrderLine)
                            _totalPrice = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, QuantityBox.Value, _booth, ReceiptUtilities.CurrentDiscount, ReceiptUtilities.OrderLines, 0, 0)
                            EntryTextBox2.Text = _totalPrice
                            CategoryComboBox.Enabled = False
                            ' A single ticket fixes the quantity outright. A larger ticket caps it
                            ' at the count that was sold.
                            If QuantityBox.Value = 1 Then
                                QuantityBox.Enabled = False
                            Else : QuantityBox.Maximum = QuantityBox.Value
                            End If
                            AmountRadio.Enabled = False
                            ChoiceRadioButton1.Enabled = False
                        Else
                            MsgBox("اجازه دسترسی به این گونه بلیط را برای این گیشه صادر نشده است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        End If
                    Else
                        MsgBox("بلیط منقضی شده است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    End If
                End If
            End If
        Catch ex As Exception
            ' The label set here is what LogException records as the source. Any failure in the
            ' steps above is logged here and not shown to the user.
            ex.Source = "LoadTicketButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try

    End Sub

    ''' <summary>The entrance museum, which every ticket that can take more museums holds.</summary>
    Private Function IsVisibleEntry(ByVal p As ReceiptUtilities.Product) As Boolean
        Return p.IsFree AndAlso p.IsAvailable
    End Function

End Class
