' Builds one SQL filter string from the form's date, time, payment, status, sale-type and lookup
' controls, then uses it for every query the three search buttons run. The same DateFilter text
' grows step by step and feeds the summary totals, the per-payment-type sums and the grid query,
' so a clause added early narrows all of them. The one exception is the exact-payment clause,
' which is appended only after the totals. Depending on which button raised the event, either
' DGVFacture is bound to invoice or item rows, or DGVReport is bound to grouped rows that merge a
' local-sales query with a foreign-sales query in memory. Database errors reported by
' DatabaseHelper appear in a message box; other exceptions go to ReceiptUtilities.LogException.
Imports App

Partial Public Class ManagerForm
    Inherits Form

#Region "Search"
    ''' <summary>
    ''' Handles three buttons that share one filter. SearchFacture lists one row per invoice,
    ''' SearchFullFacture lists one row per invoice item, and SearchDate shows grouped totals split
    ''' into local and foreign sales. Failures are logged, not shown.
    ''' </summary>
    Private Sub SearchClick(sender As Button, e As EventArgs) Handles SearchFacture.Click, SearchFullFacture.Click, SearchDate.Click
        Try
            ' Moves the chart panel to the back of the z-order so the grid this handler makes
            ' visible is not covered by it.
            ChartPanel.SendToBack()
            ' SearchDate is refused unless at least one grouping option is checked. When the
            ' end-date combos are hidden, the search covers a single day, so the start date is
            ' copied into the end date.
            If sender.Name = SearchDate.Name And Not (CBDateSeverance.Checked Or CBTimeSeverance.Checked Or BreakdownCheckBox.Checked) Then
                MsgBox("بایستی یک گزینه را برای تفکیک انتخاب کنید!", MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            ElseIf Not YEARCOMBOF.Visible Then
                YEARCOMBOF.Text = YEARCOMBOS.Text
                MONTHCOMBOF.Text = MONTHCOMBOS.Text
                DAYCOMBOF.Text = DAYCOMBOS.Text
            End If

            ' Dates are packed as yyyymmdd integers, e.g. year 2024, month 3, day 9 gives
            ' 20240309. Such numbers sort in date order and can be compared directly with the date
            ' columns. Non-numeric combo text makes CDbl throw, and the outer Catch logs it.
            Dim StartIfInt32 As Integer = CDbl(YEARCOMBOS.Text) * 10000 + CDbl(MONTHCOMBOS.Text) * 100 + CDbl(DAYCOMBOS.Text)
            Dim EndIfInt32 As Integer = CDbl(YEARCOMBOF.Text) * 10000 + CDbl(MONTHCOMBOF.Text) * 100 + CDbl(DAYCOMBOF.Text)
            ' Times are packed as HHMM, e.g. 9:05 gives 905, the form that is compared against
            ' F.FactureTime below.
            Dim TimeStart As Integer = CDec(HourI.Value * 100 + MinI.Value)
            Dim TimeEnd As Integer = CDec(HourF.Value * 100 + MinF.Value)
            ' All three grids are hidden first, and only the branch that runs turns its own grid
            ' back on.
            DGVFacture.Visible = False
            DGVReport.Visible = False
            DGVTotalReport.Visible = False
            Dim DateFilter As String
            ' With CB_I_F checked, the range runs without a break from the start date and time to
            ' the end date and time. Days strictly between are fully included, the start day only
            ' from TimeStart, and the end day only up to TimeEnd. When start and end are the same
            ' day, the (Start<End OR …) guards apply both bounds to that day. Example: 20240309
            ' 22:00 to 20240310 06:00 keeps 23:30 on the 9th and 02:00 on the 10th, but not 12:00
            ' on either day.
            If CB_I_F.Checked Then
                ' DateFilterCheckBox chooses whether F.WorkDate or F.FactureDate is the date
                ' column tested.
                If DateFilterCheckBox.Checked Then
                    DateFilter = " ((F.WorkDate>" & StartIfInt32 & " AND F.WorkDate<" & EndIfInt32 & ") OR " &
                    "(F.WorkDate=" & StartIfInt32 & " AND F.FactureTime>=" & TimeStart & " AND (" & StartIfInt32 & "<" & EndIfInt32 & " OR F.FactureTime<=" & TimeEnd & ")) OR " &
                    "(F.WorkDate=" & EndIfInt32 & " AND F.FactureTime<=" & TimeEnd & " AND (" & StartIfInt32 & "<" & EndIfInt32 & " OR F.FactureTime>=" & TimeStart & ")))"
                Else
                    DateFilter = " ((F.FactureDate>" & StartIfInt32 & " AND F.FactureDate<" & EndIfInt32 & ") OR " &
                    "(F.FactureDate=" & StartIfInt32 & " AND F.FactureTime>=" & TimeStart & " AND (" & StartIfInt32 & "<" & EndIfInt32 & " OR F.FactureTime<=" & TimeEnd & ")) OR " &
                    "(F.FactureDate=" & EndIfInt32 & " AND F.FactureTime<=" & TimeEnd & " AND (" & StartIfInt32 & "<" & EndIfInt32 & " OR F.FactureTime>=" & TimeStart & ")))"
                End If
            Else
                ' Without CB_I_F, the time window applies to every day on its own. A window like
                ' 22:00 to 06:00 then matches nothing, because no time is both >=2200 and <=600.
                If DateFilterCheckBox.Checked Then
                    DateFilter = " F.WorkDate>=" & StartIfInt32 & " AND F.WorkDate<=" & EndIfInt32 & " AND F.FactureTime>=" & TimeStart & " AND F.FactureTime<=" & TimeEnd
                Else
                    DateFilter = " F.FactureDate>=" & StartIfInt32 & " AND F.FactureDate<=" & EndIfInt32 & " AND F.FactureTime>=" & TimeStart & " AND F.FactureTime<=" & TimeEnd
                End If
            End If

            ' A NULL flag counts as 0, so an invoice is live when none of its cancel and refund
            ' flags or requests is 1. Every payment-type clause requires a live invoice. The
            ' status clauses added later do not.
            Dim DateFilterNotCanceledAndRefundNotRequested As String = "(F.Cancel=0 OR F.Cancel IS NULL) AND (F.CancelRequest=0 OR F.CancelRequest IS NULL)"
            Dim RefundNotRequested As String = "(F.Refunded=0 OR F.Refunded IS NULL) AND (F.RefundRequest=0 OR F.RefundRequest IS NULL)"
            ' Where_Status starts empty. The first clause added opens " AND (", each later one is
            ' prefixed with " OR ", and the group is closed only if something was added. With
            ' nothing checked, status does not restrict the result. Checking Cash and Cancelled
            ' yields live cash invoices OR cancelled ones.
            Dim Where_Status As String = ""
            ' The payment-type boxes count only while visible, so a hidden box is ignored even if
            ' it stays checked. CBNotPay and the four status boxes are tested without a visibility
            ' check.
            If CBPayNet.Visible And CBPayNet.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                End If
                Where_Status &= "(" & DateFilterNotCanceledAndRefundNotRequested & " AND " & RefundNotRequested & " AND F.PayBillTypeID=" & 3 & ")"
            End If
            If CardPaymentCheckBox.Visible And CardPaymentCheckBox.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= "(" & DateFilterNotCanceledAndRefundNotRequested & " AND " & RefundNotRequested & " AND F.PayBillTypeID=" & 2 & ")"
            End If
            If CashPaymentCheckBox.Visible And CashPaymentCheckBox.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= "(" & DateFilterNotCanceledAndRefundNotRequested & " AND " & RefundNotRequested & " AND F.PayBillTypeID=" & 1 & ")"
            End If
            If CBNotPay.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= "(" & DateFilterNotCanceledAndRefundNotRequested & " AND " & RefundNotRequested & " AND F.PayBillTypeID=" & 0 & ")"
            End If
            If CancelledCheckBox.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= " F.Cancel=1 "
            End If
            If CancelRequestCheckBox.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= " F.CancelRequest=1 "
            End If
            If CBRefund.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= " F.Refunded=1 "
            End If
            If CBRefundRequest.Checked Then
                If Where_Status = "" Then
                    Where_Status &= " AND ("
                Else
                    Where_Status &= " OR "
                End If
                Where_Status &= " F.RefundRequest=1 "
            End If
            ' Closes the OR group opened by the first selected option.
            If Where_Status <> "" Then Where_Status &= " ) "
            DateFilter &= Where_Status

            ' Sale types use the same OR-group pattern on F.FactureTypeID: 3, 2 and 1 for the
            ' three boxes. If no visible box is checked, sale type is unrestricted.
            Dim Where_TF As String = ""
            If CBNet.Visible And CBNet.Checked Then
                If Where_TF = "" Then
                    Where_TF &= " AND ("
                End If
                Where_TF &= " F.FactureTypeID=" & 3
            End If
            If CBKiosk.Visible And CBKiosk.Checked Then
                If Where_TF = "" Then
                    Where_TF &= " AND ("
                Else
                    Where_TF &= " OR "
                End If
                Where_TF &= " F.FactureTypeID=" & 2
            End If
            If CBCash.Visible And CBCash.Checked Then
                If Where_TF = "" Then
                    Where_TF &= " AND ("
                Else
                    Where_TF &= " OR "
                End If
                Where_TF &= " F.FactureTypeID=" & 1
            End If
            If Where_TF <> "" Then Where_TF &= " ) "
            DateFilter &= Where_TF
            ' By default an invoice's amount is its stored F.Payment. Once a museum is picked,
            ' only that museum's items match. The amount then becomes the items'
            ' Number*(Price-Discount), summed per invoice in the _S form for grouped queries or
            ' per item row in the _F form. Example: Number 2, Price 500, Discount 100 gives 800.
            Dim PrisePriceSum_S As String = "F.Payment"
            Dim PrisePriceSum_F As String = "F.Payment"
            ' A lookup filter applies only when the combo's SelectedValue is a Byte above 0 and
            ' its text is not blank. Anything else, such as no bound item, leaves that dimension
            ' unfiltered.
            If TypeOf CBMuseum.SelectedValue Is Byte AndAlso CBMuseum.SelectedValue > 0 AndAlso CBMuseum.Text <> "" Then
                DateFilter &= " AND FI.MuseumID=" & CBMuseum.SelectedValue
                PrisePriceSum_S = "SUM(CONVERT(bigint,FI.Number*(FI.Price-ISNULL(FI.Discount,0))))"
                PrisePriceSum_F = "CONVERT(bigint,FI.Number*(FI.Price-ISNULL(FI.Discount,0)))"
            End If
            If ReprintedCheckBox.Checked Then
                DateFilter &= " AND F.ReprintTimes>0 "
            End If
            ' In VB a checked Boolean is -1 when added, so a sum of -1 means exactly one of the
            ' two boxes is checked. With both or neither checked, the Used filter is left off.
            If CBUsed.Checked + CBUnUsed.Checked = -1 Then
                DateFilter &= " AND " & If(CBUsed.Checked, "FI.Used=1", "(FI.Used=0 OR FI.Used IS NULL)")
            End If
            If TypeOf ProvinceComboBox.SelectedValue Is Byte AndAlso ProvinceComboBox.SelectedValue > 0 AndAlso ProvinceComboBox.Text <> "" Then
                DateFilter &= " AND F.ProvinceID=" & ProvinceComboBox.SelectedValue
            End If
            If TypeOf CBCountry.SelectedValue Is Byte AndAlso CBCountry.SelectedValue > 0 AndAlso CBCountry.Text <> "" Then
                DateFilter &= " AND F.CountryID=" & CBCountry.SelectedValue
            End If
            If ReprintedCheckBox.Checked Then
                DateFilter &= " AND F.ReprintTimes>0 "
            End If
            ' The customer category is compared through ISNULL(…,0), so an invoice with no
            ' category counts as 0.
            If CBCustomerCategory.Visible AndAlso TypeOf CBCustomerCategory.SelectedValue Is Byte AndAlso CBCustomerCategory.SelectedValue > 0 AndAlso CBCustomerCategory.Text <> "" Then
                DateFilter &= " AND ISNULL(F.CustomerCategoryID,0)=" & CBCustomerCategory.SelectedValue
            End If
            ' Unlike the other combos, value 0 is accepted here and matches the sales without a
            ' partner (PartnerCompanyID NULL, as SaveFacture stores 0).
            If TypeOf CBPartner.SelectedValue Is Byte AndAlso CBPartner.Text <> "" Then
                If CBPartner.SelectedValue = 0 Then
                    DateFilter &= " AND ISNULL(F.PartnerCompanyID,0)=0"
                Else
                    DateFilter &= " AND F.PartnerCompanyID=" & CBPartner.SelectedValue
                End If
            End If

            ' Same exactly-one test as above; CBForeign selects foreign invoices.
            If CBIranian.Checked + CBForeign.Checked = -1 Then
                DateFilter &= " AND F.[Foreign]=" & If(CBForeign.Checked, "1", "0")
            End If

            ' Keeps only invoices that have more than one row in Facture_Archive.
            If CBChangedOrder.Checked Then
                DateFilter &= " AND F.FactureID in (select FactureID from Facture_Archive group by FactureID HAVING COUNT(Facture_Archive.FactureID)>1)"
            End If
            ' A cashier can be chosen only when cash is the only visible checked sale type. The
            ' cashier's id must be an Integer and is matched against F.CashierID_KioskID.
            If CBCash.Checked And CBCash.Visible And Not (CBKiosk.Checked And CBKiosk.Visible) And Not (CBNet.Checked And CBNet.Visible) Then
                If CBUser.Visible And CBCashierSelect.Checked AndAlso Not CBUser.Text = "" AndAlso Not CBUser.SelectedValue Is Nothing AndAlso TypeOf CBUser.SelectedValue Is Integer Then
                    DateFilter &= " AND F.FactureTypeID=1 And F.CashierID_KioskID = " & CBUser.SelectedValue
                Else
                    DateFilter &= " AND F.FactureTypeID=1 "
                End If
            End If
            ' The kiosk choice works the same way, except that the id must be a Byte. It applies
            ' when kiosk is checked and neither cash nor a visible net type is.
            If CBKiosk.Checked And Not CBCash.Checked And Not (CBNet.Checked And CBNet.Visible) Then
                If CBKiosks.Visible AndAlso CBKioskSelect.Checked AndAlso Not CBKiosks.Text = "" AndAlso Not CBKiosks.SelectedValue Is Nothing AndAlso TypeOf CBKiosks.SelectedValue Is Byte Then
                    DateFilter &= " AND F.FactureTypeID=2 AND F.CashierID_KioskID =" & CBKiosks.SelectedValue
                Else
                    DateFilter &= " AND F.FactureTypeID=2 "
                End If
            End If
            ' A blank or spaces-only entry, or text that names no customer, means no customer
            ' filter. Single quotes are doubled so the value stays inside the SQL string literal.
            If CustomerComboBox.SelectedValue IsNot Nothing AndAlso Not CustomerComboBox.SelectedValue Is DBNull.Value AndAlso Not CustomerComboBox.Text.Replace(" ", "") = "" Then
                DateFilter &= " AND F.CustomerID='" & CustomerComboBox.SelectedValue.ToString.Replace("'", "''") & "'"
            End If
            ' Limits the results to invoices that have a customer attached.
            If CustomerTotalCheckBox.Checked Then
                DateFilter &= " AND NOT F.CustomerID IS NULL"
            End If
            Dim dtOffsSale As New DataTable
            Dim dtOnsSale As New DataTable
            ' The inner query groups the item-joined rows back to invoice level. As a result, each
            ' invoice's Discount and Payment are counted once rather than once per item. The outer
            ' query then counts those invoices and sums their discount and payment.
            dtOffsSale = DatabaseHelper.ExecuteQuery("SELECT ISNULL(COUNT(FF.FactureNumber),0) AS FactureNumber,ISNULL(SUM(CONVERT(DECIMAL(10,1),FF.Discount,0)),0) AS Discount,ISNULL(SUM(CONVERT(bigint,FF.Payment,0)),0) AS TotalPrice FROM " &
                                      "(" &
                                      "SELECT (F.FactureNumber) AS FactureNumber,(F.Discount) AS Discount," & PrisePriceSum_S & " AS Payment,C.FullName AS CustomerFullName FROM ((Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON M.MuseumID=FI.MuseumID) ON F.FactureID=FI.FactureID) WHERE " & DateFilter &
                                      " GROUP BY F.FactureNumber,F.FactureDate,F.Discount,F.Payment,C.FullName,F.ReprintTimes" &
                                      ") AS FF", True, 60, True, True)
            ' The handler stops only when the result is Nothing and DatabaseHelper left a message.
            ' A Nothing result with an empty message reaches the Rows access below, throws, and is
            ' logged by the Catch.
            If dtOffsSale Is Nothing And Not DatabaseHelper.MessageText = "" Then
                MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                Exit Sub
            End If
            ' These are item-level totals in one aggregate row: tickets sold, gross Price*Number,
            ' and the amount net of item discounts.
            dtOnsSale = DatabaseHelper.ExecuteQuery("SELECT ISNULL(SUM(FI.Number),0) AS MuseumNumber,ISNULL(SUM(CONVERT(bigint,FI.Price*FI.Number)),0) AS TotalPrice,ISNULL(SUM(CONVERT(bigint,FI.Number*(FI.Price-ISNULL(FI.Discount,0)))),0) AS TotalCash FROM ((Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON M.MuseumID=FI.MuseumID) ON F.FactureID=FI.FactureID) WHERE " & DateFilter, True, 60, True, True)
            If dtOnsSale Is Nothing And Not DatabaseHelper.MessageText = "" Then
                MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                Exit Sub
            End If
            ' Money values are divided by DatabaseHelper.ReservedCount before display, and
            ' "###,##0" adds thousands separators (1234567 shows as "1,234,567"). TSell comes from
            ' item gross, while TCash and TDiscount come from invoice-level sums. The counts are
            ' shown without division.
            TSell.Text = (Convert.ToInt64(dtOnsSale.Rows(0).Item("TotalPrice")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            TCash.Text = (Convert.ToInt64(dtOffsSale.Rows(0).Item("TotalPrice")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            TDiscount.Text = (Convert.ToInt64(dtOffsSale.Rows(0).Item("Discount")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            TMuseumNumber.Text = Convert.ToInt64(dtOnsSale.Rows(0).Item("MuseumNumber")).ToString("###,##0")
            TFactureNumber.Text = Convert.ToInt64(dtOffsSale.Rows(0).Item("FactureNumber")).ToString("###,##0")
            ' Cash (1), card (2) and unpaid (0) sum the live invoices as the status boxes above pick
            ' them; cancelled invoices sum apart. One row per invoice, as in the totals above. An
            ' unpaid invoice keeps Payment 0, so it counts what its items are worth, as the sales
            ' figure counts them: Number 3, Price 300,000 and no discount give 900,000.
            Dim dtPayTypeSums As New DataTable
            ' This query uses its own SqlConnection, with the type codes passed as parameters,
            ' rather than DatabaseHelper. The Using block closes the connection even if Fill
            ' throws.
            Using PayTypeConnection As New SqlConnection(DatabaseHelper.ConnectionString)
                ' The inner query yields one row per FactureID, with a Live flag built from the
                ' same cancel and refund tests. The outer query then splits the sums. Payment
                ' follows PrisePriceSum_S, so it becomes the museum's share when a museum is
                ' picked. The Cancelled sum ignores Live and PayBillTypeID.
                Dim PayTypeCommand As New SqlCommand("SELECT ISNULL(SUM(CASE WHEN FF.Live=1 AND FF.PayBillTypeID=@Cash THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Cash," &
                                      "ISNULL(SUM(CASE WHEN FF.Live=1 AND FF.PayBillTypeID=@Card THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Card," &
                                      "ISNULL(SUM(CASE WHEN FF.Live=1 AND FF.PayBillTypeID=@NotPaid THEN FF.Amount ELSE 0 END),0) AS NotPaid," &
                                      "ISNULL(SUM(CASE WHEN FF.Cancel=@Cancelled THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Cancelled FROM " &
                                      "(" &
                                      "SELECT F.PayBillTypeID,F.Cancel,CASE WHEN " & DateFilterNotCanceledAndRefundNotRequested & " AND " & RefundNotRequested & " THEN 1 ELSE 0 END AS Live," & PrisePriceSum_S & " AS Payment,SUM(CONVERT(bigint,FI.Number*(FI.Price-ISNULL(FI.Discount,0)))) AS Amount FROM ((Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON M.MuseumID=FI.MuseumID) ON F.FactureID=FI.FactureID) WHERE " & DateFilter &
                                      " GROUP BY F.FactureID,F.PayBillTypeID,F.Cancel,F.CancelRequest,F.Refunded,F.RefundRequest,F.Payment" &
                                      ") AS FF", PayTypeConnection)
                PayTypeCommand.Parameters.AddWithValue("@Cash", 1)
                PayTypeCommand.Parameters.AddWithValue("@Card", 2)
                PayTypeCommand.Parameters.AddWithValue("@NotPaid", 0)
                PayTypeCommand.Parameters.AddWithValue("@Cancelled", 1)
                PayTypeConnection.Open()
                Dim PayTypeAdapter As New SqlDataAdapter(PayTypeCommand)
                PayTypeAdapter.Fill(dtPayTypeSums)
            End Using
            ' Scaled and formatted the same way as the totals above.
            TCashTxt.Text = (Convert.ToInt64(dtPayTypeSums.Rows(0).Item("Cash")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            TCardTxt.Text = (Convert.ToInt64(dtPayTypeSums.Rows(0).Item("Card")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            TnotPayTxt.Text = (Convert.ToInt64(dtPayTypeSums.Rows(0).Item("NotPaid")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            TCancelTxt.Text = (Convert.ToInt64(dtPayTypeSums.Rows(0).Item("Cancelled")) / DatabaseHelper.ReservedCount).ToString("###,##0")
            ' Item-only columns are hidden by default; the SearchFullFacture branch turns most of them
            ' back on.
            DGVFacture.Columns.Item(MuseumNameCol.Name).Visible = False
            DGVFacture.Columns.Item(CheckedTimeColumn.Name).Visible = False
            DGVFacture.Columns.Item(CheckedDateColumn.Name).Visible = False
            DGVFacture.Columns.Item(NumberColumn.Name).Visible = False
            DGVFacture.Columns.Item(UsedNumberColumn.Name).Visible = False
            DGVFacture.Columns.Item(CountryComboColumn.Name).Visible = False
            DGVFacture.Columns.Item(ProvinceComboColumn.Name).Visible = False
            DGVFacture.Columns.Item(UsedColumn.Name).Visible = False

            ' Each button runs the same handler, and the branch is chosen by comparing the
            ' sender's Name with each button's Name.
            If sender.Name = SearchFacture.Name Then
                ' The exact-payment filter is added only now, so it narrows the grid rows but not
                ' the totals already shown.
                If TPriceVal.Value > 0 Then DateFilter &= " AND F.Payment=" & TPriceVal.Value
                DGVFacture.Visible = True
                ' Returns one row per invoice. CashierID_KioskID*10+FactureTypeID packs two ids
                ' into one value (cashier 7 with type 1 gives 71), so the last digit is the sale
                ' type. The NULL item columns keep the same column set as the per-item query, so
                ' one grid layout binds to both.
                dtOffsSale = DatabaseHelper.ExecuteQuery("SELECT F.PayBillTypeID ,F.FactureID,F.FactureNumber,F.FactureDate,F.FactureTime,F.CustomerCategoryID," &
                                      "SUM(FI.Number) AS Number,SUM(CONVERT(bigint,FI.Number*FI.Price)) AS Prices," & PrisePriceSum_S & " AS TPrice,F.Discount,F.RRN,F.Cancel,F.[Foreign],F.CountryID,F.ProvinceID,F.ReprintTimes" &
                                      ",(F.CashierID_KioskID*10+F.FactureTypeID) AS CashierID_KioskID,NULL AS MuseumName,NULL AS UsedNumber,NULL AS Used,NULL AS CheckedDate,NULL AS CheckedTime,C.FullName AS CustomerFullName" &
                                      " FROM (Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON FI.MuseumID=M.MuseumID) ON FI.FactureID=F.FactureID" &
                                      " WHERE " & DateFilter &
                                      " GROUP BY F.PayBillTypeID ,F.FactureID,F.FactureNumber,F.FactureDate,F.FactureTime,F.Cancel,F.Payment,C.FullName,F.Discount,F.RRN,F.ReprintTimes" &
                                      ",F.FactureTypeID,F.CashierID_KioskID,F.[Foreign],F.CountryID,F.ProvinceID,F.CustomerCategoryID" &
                                      " ORDER BY F.FactureDate,F.FactureTime,F.FactureNumber", True, 60, True, True)
                If dtOffsSale Is Nothing And Not DatabaseHelper.MessageText = "" Then
                    MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                    Exit Sub
                End If
                DGVFacture.DataSource = dtOffsSale
            ElseIf sender.Name = SearchFullFacture.Name Then
                DGVFacture.Columns.Item(MuseumNameCol.Name).Visible = True
                DGVFacture.Columns.Item(CheckedTimeColumn.Name).Visible = True
                DGVFacture.Columns.Item(CheckedDateColumn.Name).Visible = True
                DGVFacture.Columns.Item(NumberColumn.Name).Visible = True
                DGVFacture.Columns.Item(UsedNumberColumn.Name).Visible = True
                DGVFacture.Columns.Item(CountryComboColumn.Name).Visible = True
                DGVFacture.Columns.Item(UsedColumn.Name).Visible = True
                UsedColumn.Visible = True
                If TPriceVal.Value > 0 Then DateFilter &= " AND F.Payment=" & TPriceVal.Value
                DGVFacture.Visible = True
                ' No GROUP BY here, so each invoice item is its own row. TPrice uses the per-row
                ' _F form, and Prices is that item's Number*Price.
                dtOffsSale = DatabaseHelper.ExecuteQuery("SELECT F.PayBillTypeID ,F.FactureID,F.FactureNumber,F.FactureDate,F.FactureTime,F.CustomerCategoryID" &
                                      ",FI.Number,(FI.Number*FI.Price) AS Prices," & PrisePriceSum_F & " AS TPrice,F.Discount,F.RRN,F.Cancel,F.[Foreign],F.CountryID,F.ProvinceID,F.ReprintTimes" &
                                      ",(F.CashierID_KioskID*10+F.FactureTypeID) AS CashierID_KioskID,M.Topic AS MuseumName,FI.UsedNumber,FI.Used,FI.CheckedDate,FI.CheckedTime,C.FullName AS CustomerFullName" &
                                      " FROM (Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON FI.MuseumID=M.MuseumID) ON FI.FactureID=F.FactureID" &
                                      " WHERE " & DateFilter &
                                      " ORDER BY F.FactureDate,F.FactureTime,F.FactureNumber", True, 60, True, True)
                If dtOffsSale Is Nothing And Not DatabaseHelper.MessageText = "" Then
                    MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                    Exit Sub
                End If
                DGVFacture.DataSource = dtOffsSale
            ElseIf sender.Name = SearchDate.Name Then
                ' Report columns follow the grouping options, so only the dimensions being grouped
                ' are shown.
                DGVReport.Columns(TopicColReport.Name).Visible = BreakdownCheckBox.Checked
                DGVReport.Columns(Price_ForeignColReport.Name).Visible = BreakdownCheckBox.Checked
                DGVReport.Columns(PriceColReport.Name).Visible = BreakdownCheckBox.Checked
                DGVReport.Columns(OrderDateColReport.Name).Visible = CBDateSeverance.Checked
                DGVReport.Columns(OrderTimeColReport.Name).Visible = CBTimeSeverance.Checked
                ' DateFilter0 collects the GROUP BY list, DateFilter1 the ORDER BY list, and
                ' DateFilter2 the leading SELECT columns, ending in a comma so SUM(...) can
                ' follow. An unchecked option still emits a constant column, so both report
                ' queries return the same columns.
                Dim DateFilter0 As String = ""
                Dim DateFilter1 As String = ""
                Dim DateFilter2 As String = ""
                If CBDateSeverance.Checked Then
                    DateFilter1 &= "F.FactureDate,"
                    DateFilter0 &= "F.FactureDate,"
                    DateFilter2 &= "ISNULL(F.FactureDate,0) AS FactureDate,"
                Else
                    DateFilter2 &= "0 AS FactureDate,"
                End If
                If CBTimeSeverance.Checked Then
                    DateFilter0 &= "FLOOR(F.FactureTime/100),"
                    DateFilter1 &= "FLOOR(F.FactureTime/100),"
                    DateFilter2 &= "ISNULL(FLOOR(F.FactureTime/100),0) AS FactureTime,"
                Else
                    DateFilter2 &= "0 AS FactureTime,"
                End If
                If BreakdownCheckBox.Checked Then
                    ' Grouping by museum carries the museum's attributes needed for display.
                    ' Ordering uses only LayoutIndex.
                    DateFilter0 &= "M.MuseumID,M.LayoutIndex,M.Price,M.Topic,M.Price_Foreign"
                    DateFilter1 &= "M.LayoutIndex"
                    DateFilter2 &= "M.MuseumID,M.Topic,M.Price,M.Price_Foreign,"
                Else
                    DateFilter2 &= "0 AS MuseumID,'' AS Topic,0 AS Price,0 AS Price_Foreign,"
                End If
                ' Drops the trailing comma. The earlier check guarantees at least one option is
                ' checked, so neither list is empty here.
                If DateFilter0.Substring(DateFilter0.Length - 1) = "," Then DateFilter0 = DateFilter0.Substring(0, DateFilter0.Length - 1)
                If DateFilter1.Substring(DateFilter1.Length - 1) = "," Then DateFilter1 = DateFilter1.Substring(0, DateFilter1.Length - 1)
                ' Museums is the outer table, and DateFilter sits in the ON clause. Museums with
                ' no matching local sale therefore still appear, with NULL sums, instead of being
                ' filtered out. Number_Foreign and TPrice_Foreign are placeholders filled from the
                ' foreign query below.
                dtOffsSale = DatabaseHelper.ExecuteQuery("SELECT " & DateFilter2 & "SUM(FI.Number) AS Number,0 AS Number_Foreign,ISNULL(SUM(CONVERT(bigint,FI.Price*FI.Number)),0) AS TPrice,CONVERT(bigint,0) AS TPrice_Foreign,0 AS [Percent] FROM (Museums AS M LEFT OUTER JOIN ((Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN Facture_Item AS FI ON F.FactureID=FI.FactureID AND F.[Foreign]=0) ON FI.MuseumID=M.MuseumID AND " & DateFilter & ") GROUP BY " & DateFilter0 & " ORDER BY " & DateFilter1, True, 60, True, True)
                ' Same query for F.[Foreign]=1, giving the foreign figures that are merged into
                ' the local rows.
                dtOnsSale = DatabaseHelper.ExecuteQuery("SELECT " & DateFilter2 & "SUM(FI.Number) AS Number_Foreign,ISNULL(SUM(CONVERT(bigint,FI.Price*FI.Number)),0) AS TPrice_Foreign,0 AS [Percent] FROM (Museums AS M LEFT OUTER JOIN ((Factures AS F LEFT OUTER JOIN Customers AS C ON F.CustomerID=C.CustomerID) INNER JOIN Facture_Item AS FI ON F.FactureID=FI.FactureID AND F.[Foreign]=1) ON FI.MuseumID=M.MuseumID AND " & DateFilter & ") GROUP BY " & DateFilter0 & " ORDER BY " & DateFilter1, True, 60, True, True)
                If dtOffsSale Is Nothing Then
                    MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
                ' Rows are only collected here and removed after the loop, because removing them
                ' inside the index loop would shift later rows and skip some.
                Dim removeList As New List(Of DataRow)()
                For i = 0 To dtOffsSale.Rows.Count - 1
                    ' A group whose date or hour became 0 through ISNULL comes from a museum with
                    ' no matching sale in the outer join, so it is dropped from the report.
                    If CBDateSeverance.Checked AndAlso dtOffsSale.Rows(i).Item("FactureDate") = 0 Then
                        removeList.Add(dtOffsSale.Rows(i))
                    ElseIf CBTimeSeverance.Checked AndAlso dtOffsSale.Rows(i).Item("FactureTime") = 0 Then
                        removeList.Add(dtOffsSale.Rows(i))
                    End If
                    ' The foreign row is found by matching every active grouping key: museum, date
                    ' and hour. The first match supplies the foreign count and gross. A local row
                    ' with no match keeps 0.
                    For j = 0 To dtOnsSale.Rows.Count - 1
                        If BreakdownCheckBox.Checked AndAlso Not (dtOffsSale.Rows(i).Item("MuseumID") = dtOnsSale.Rows(j).Item("MuseumID")) Then Continue For
                        If CBDateSeverance.Checked AndAlso Not dtOffsSale.Rows(i).Item("FactureDate") = dtOnsSale.Rows(j).Item("FactureDate") Then Continue For
                        If CBTimeSeverance.Checked AndAlso Not dtOffsSale.Rows(i).Item("FactureTime") = dtOnsSale.Rows(j).Item("FactureTime") Then Continue For
                        dtOffsSale.Rows(i).Item("Number_Foreign") = dtOnsSale.Rows(j).Item("Number_Foreign")
                        dtOffsSale.Rows(i).Item("TPrice_Foreign") = dtOnsSale.Rows(j).Item("TPrice_Foreign")
                        Exit For
                    Next
                    ' This is each venue's share of the overall gross, counting local plus
                    ' foreign; 250 out of 1000 gives 25. It is computed only for a venue-only
                    ' breakdown, and skipped when the total is 0 to avoid dividing by zero. The
                    ' total box is in the price unit (÷ReservedCount), so the venue's gross is too.
                    If Not CDbl(TSell.Text) = 0 AndAlso BreakdownCheckBox.Checked AndAlso Not CBDateSeverance.Checked AndAlso Not CBTimeSeverance.Checked Then
                        dtOffsSale.Rows(i).Item("Percent") = CInt(100 * (dtOffsSale.Rows(i).Item("TPrice_Foreign") + dtOffsSale.Rows(i).Item("TPrice")) / DatabaseHelper.ReservedCount / TSell.Text)
                    End If
                Next
                ' Removes the collected rows now that the index loop is finished.
                For Each dr As DataRow In removeList
                    dtOffsSale.Rows.Remove(dr)
                Next
                ' The Percent column is shown under the same condition under which it was
                ' computed.
                DGVReport.Columns(PercentCol_.Name).Visible = BreakdownCheckBox.Checked And Not CBDateSeverance.Checked And Not CBTimeSeverance.Checked
                DGVReport.Visible = True
                DGVReport.Visible = True
                DGVReport.DataSource = dtOffsSale
            End If
        Catch ex As Exception
            ' Tags the exception with the handler's name before it is logged.
            ex.Source = "Search_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

#End Region
End Class
