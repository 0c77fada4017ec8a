' Builds the sales summary shown in DGVTotalReport and keeps the "today" tick box in step with the
' chosen start date. LoadReport turns the date, time, payment-status and lookup selections into
' one SQL WHERE clause. It runs aggregate queries through DatabaseHelper.ExecuteQuery and binds
' the result to the grid. A lookup combo column turns each row's CashierID_KioskID key into a
' display name. The grouping depends on the FlagState argument: Inactive groups by cashier or
' kiosk and adds a grand-total row, while Active groups by customer category.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.DataVisualization
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports ThoughtWorks.QRCode.Codec
Imports System.Math
Imports App

Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds CashierColumn on every call, so the grid never holds two copies of it. On a failed
    ''' query the method returns before the new column and data are bound. The summary text boxes
    ''' are cleared after each successful load.
    ''' </summary>
    Private Sub LoadReport(ByVal state As FlagState)
        Dim statusFilter As String
        Dim paymentColumn As String
        Dim whereClause As String
        Dim notCancelled As String
        Dim dateFilter As String
        Dim notRefunded As String
        Dim cashCardColumns As String
        Dim reportTable As New DataTable
        Dim totalTable As New DataTable
        Dim startDate As Integer
        Dim endDate As Integer
        Dim startTime As Integer
        Dim endTime As Integer
        ' With the end-date combos hidden, the end date copies the start date, so the report
        ' covers a single day.
        If Not YEARCOMBOF.Visible Then
            YEARCOMBOF.Text = YEARCOMBOS.Text
            MONTHCOMBOF.Text = MONTHCOMBOS.Text
            DAYCOMBOF.Text = DAYCOMBOS.Text
        End If
        ' Dates are packed as yyyymmdd integers so they compare directly with F.WorkDate. For
        ' example, year 2023, month 5, day 9 gives 2023*10000 + 5*100 + 9 = 20230509.
        startDate = CInt(CDbl(YEARCOMBOS.Text) * 10000 + CDbl(MONTHCOMBOS.Text) * 100 + CDbl(DAYCOMBOS.Text))
        endDate = CInt(CDbl(YEARCOMBOF.Text) * 10000 + CDbl(MONTHCOMBOF.Text) * 100 + CDbl(DAYCOMBOF.Text))
        ' Times are packed as hhmm in the same way, so 8:30 gives 830 and is compared with
        ' F.FactureTime.
        startTime = CInt(HourI.Value * 100 + MinI.Value)
        endTime = CInt(HourF.Value * 100 + MinF.Value)
        ' A NULL flag counts as not set, so rows that never had the flag written still pass as not
        ' cancelled or not refunded.
        notCancelled = "(F.Cancel=0 OR F.Cancel IS NULL) AND(F.CancelRequest=0 OR F.CancelRequest IS NULL)"
        notRefunded = "(F.Refunded=0 OR F.Refunded IS NULL) AND(F.RefundRequest=0 OR F.RefundRequest IS NULL)"
        If DateFilterCheckBox.Checked Then
            dateFilter = " F.WorkDate>=" & startDate & " AND F.WorkDate<=" & endDate & " AND F.FactureTime>=" & startTime & " AND F.FactureTime<=" & endTime
        Else
            dateFilter = " F.WorkDate>=" & startDate & " AND F.WorkDate<=" & endDate & " AND F.FactureTime>=" & startTime & " AND F.FactureTime<=" & endTime
        End If
        ' The date and time range is the base condition; every later filter is appended with AND.
        whereClause = dateFilter
        ' Each checked status option adds one parenthesised condition. The first one opens " AND
        ' (" and later ones are joined with " OR ", so the selected statuses widen the result
        ' rather than narrow it. For example, card plus cancelled gives AND ((...PayBillTypeID=2)
        ' OR F.Cancel=1 ).
        statusFilter = ""
        If CBPayNet.Visible And CBPayNet.Checked Then
            If statusFilter = "" Then statusFilter &= " AND ("
            ' The payment-type options (3, 2, 1, 0) match only factures that are neither cancelled
            ' nor refunded, nor have either request pending.
            statusFilter = statusFilter & "(" & notCancelled & " AND " & notRefunded & " AND F.PayBillTypeID=" & 3 & ")"
        End If
        If CardPaymentCheckBox.Visible And CardPaymentCheckBox.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter = statusFilter & "(" & notCancelled & " AND " & notRefunded & " AND F.PayBillTypeID=" & 2 & ")"
        End If
        If CashPaymentCheckBox.Visible And CashPaymentCheckBox.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter = statusFilter & "(" & notCancelled & " AND " & notRefunded & " AND F.PayBillTypeID=" & 1 & ")"
        End If
        If CBNotPay.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter = statusFilter & "(" & notCancelled & " AND " & notRefunded & " AND F.PayBillTypeID=" & 0 & ")"
        End If
        If CancelledCheckBox.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter &= " F.Cancel=1 "
        End If
        If CancelRequestCheckBox.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter &= " F.CancelRequest=1 "
        End If
        If CBRefund.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter &= " F.Refunded=1 "
        End If
        If CBRefundRequest.Checked Then
            If statusFilter = "" Then
                statusFilter &= " AND ("
            Else
                statusFilter &= " OR "
            End If
            statusFilter &= " F.RefundRequest=1 "
        End If
        ' The group is closed only if something opened it; with no status option checked, no
        ' status restriction is applied.
        If statusFilter <> "" Then statusFilter &= " ) "
        whereClause &= statusFilter
        paymentColumn = "F.Payment"
        ' A museum filter applies only when the selected value is a Byte above zero and the text
        ' is not blank. In that case Payment becomes the sum of that museum's item lines,
        ' Number*(Price-Discount) with a NULL discount read as 0, instead of the whole facture's
        ' F.Payment.
        If TypeOf CBMuseum.SelectedValue Is Byte AndAlso CBMuseum.SelectedValue > 0 AndAlso CBMuseum.Text <> "" Then
            whereClause &= " AND FI.MuseumID=" & CBMuseum.SelectedValue
            paymentColumn = "SUM(CONVERT(bigint,FI.Number*(FI.Price-ISNULL(FI.Discount,0))))"
        End If
        ' Checked is Boolean, and True converts to -1, so the sum is -1 only when exactly one box
        ' is ticked. With both or neither ticked, no used/unused filter is added.
        If CBUsed.Checked + CBUnUsed.Checked = -1 Then whereClause = whereClause & " AND " & If(CBUsed.Checked, "FI.Used=1", "(FI.Used=0 OR FI.Used IS NULL)")
        If TypeOf ProvinceComboBox.SelectedValue Is Byte AndAlso ProvinceComboBox.SelectedValue > 0 AndAlso ProvinceComboBox.Text <> "" Then whereClause &= " AND F.ProvinceID=" & ProvinceComboBox.SelectedValue
        If TypeOf CBCountry.SelectedValue Is Byte AndAlso CBCountry.SelectedValue > 0 AndAlso CBCountry.Text <> "" Then whereClause &= " AND F.CountryID=" & CBCountry.SelectedValue
        If ReprintedCheckBox.Checked Then whereClause &= " AND F.ReprintTimes>0 "
        ' Customer category is matched with a NULL category read as 0, and only while its combo is
        ' visible.
        If CBCustomerCategory.Visible AndAlso TypeOf CBCustomerCategory.SelectedValue Is Byte AndAlso CBCustomerCategory.SelectedValue > 0 AndAlso CBCustomerCategory.Text <> "" Then whereClause &= " AND ISNULL(F.CustomerCategoryID,0)=" & CBCustomerCategory.SelectedValue
        ' Same exactly-one test. CBForeign selects foreign, otherwise non-foreign.
        If CBIranian.Checked + CBForeign.Checked = -1 Then whereClause = whereClause & " AND F.[Foreign]=" & If(CBForeign.Checked, "1", "0")
        ' Keeps only factures whose ID appears more than once in Facture_Archive.
        If CBChangedOrder.Checked Then whereClause &= " AND F.FactureID in (select FactureID from Facture_Archive group by FactureID HAVING COUNT(Facture_Archive.FactureID)>1)"
        ' Skipped when no customer is picked (Nothing or DBNull) or the text is blank. Single quotes
        ' are doubled so the ID stays inside the SQL string literal.
        If Not (CustomerComboBox.SelectedValue Is Nothing OrElse CustomerComboBox.SelectedValue Is DBNull.Value OrElse CustomerComboBox.Text.Replace(" ", "") = "") Then whereClause &= " AND F.CustomerID='" & Replace(CStr(CustomerComboBox.SelectedValue), "'", "''") & "'"
        If CustomerTotalCheckBox.Checked Then whereClause &= " AND NOT F.CustomerID IS NULL"
        reportTable = New DataTable
        totalTable = New DataTable
        Try
            ' Any exception from removing the old column is ignored, so a first load with no
            ' column present still continues.
            DGVTotalReport.Columns.Remove(CashierColumn.Name)
        Catch ex As Exception
        End Try
        'USERS
        CashierColumn = New DataGridViewComboBoxColumn
        CashierColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        CashierColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        CashierColumn.DataPropertyName = "CashierID_KioskID"
        CashierColumn.HeaderText = "نام"
        CashierColumn.Name = "CashierID_UserIDCol"
        CashierColumn.ValueType = GetType(Short)
        ' The Inactive lookup uses offset keys: UserID+100 for users, KioskID+200 for kiosks, 0
        ' for the total row and -1 for an unknown entry. These match the report key
        ' CashierID_KioskID+100*FactureTypeID. For example, user 7 on facture type 1 gives 107,
        ' and kiosk 3 on type 2 gives 203. The keys stay distinct only while IDs are below 100.
        If state = FlagState.Inactive Then
            reportTable = DatabaseHelper.ExecuteQuery("SELECT UserID+100 AS CashierID_KioskID,FullName AS Topic " & _
                                                            "FROM Users", True, 30, True, True)
            reportTable.Merge(DatabaseHelper.ExecuteQuery("SELECT KioskID+200 AS CashierID_KioskID,InstanceName AS Topic FROM Kiosks", True, 30, True, True))
            Dim newRow As DataRow = reportTable.NewRow()
            newRow("CashierID_KioskID") = 0
            newRow("Topic") = "کل"
            reportTable.Rows.Add(newRow)
            newRow = reportTable.NewRow()
            newRow("CashierID_KioskID") = -1
            newRow("Topic") = "نامشخص"
            reportTable.Rows.Add(newRow)
            CashierColumn.DataSource = Nothing

            CashierColumn.DataSource = reportTable
            CashierColumn.ValueMember = "CashierID_KioskID"
            CashierColumn.DisplayMember = "Topic"
            DGVTotalReport.Refresh()
            ' Cash sums payments with PayBillTypeID 1 and Card sums those with PayBillTypeID 2;
            ' other payment types count only toward TotalPayment.
            cashCardColumns = ",ISNULL(SUM(CASE WHEN FF.PayBillTypeID =1 THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Cash,ISNULL(SUM(CASE WHEN FF.PayBillTypeID =2 THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Card "
            ' The inner query reduces each facture to one row: TPrice is the sum of Price*Number,
            ' TNumber is the ticket count, and Payment follows paymentColumn. The outer query sums
            ' these rows per key. TDiscount is TPrice minus Payment, and the CONVERT to bigint
            ' keeps the sums in 64-bit.
            reportTable = DatabaseHelper.ExecuteQuery("SELECT (FF.CashierID_KioskID+100*FF.FactureTypeID) AS CashierID_KioskID,ISNULL(SUM(FF.TNumber),0) AS TNumber,ISNULL(COUNT(FF.FactureNumber),0) AS TFactureNumber,ISNULL(SUM(CONVERT(bigint,FF.Tprice)),0) AS TPrice,ISNULL(SUM(CONVERT(bigint,FF.Tprice-FF.Payment)),0) AS TDiscount,ISNULL(SUM(CONVERT(bigint,FF.Payment)),0) AS TotalPayment" & cashCardColumns & _
                                " FROM (SELECT SUM(FI.Price*FI.Number) AS TPrice,SUM(FI.Number) AS TNumber,F.CashierID_KioskID,F.PayBillTypeID,F.FactureTypeID,(F.FactureNumber) AS FactureNumber,F.Discount," & paymentColumn & " AS Payment FROM (Factures AS F INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON M.MuseumID=FI.MuseumID) ON F.FactureID=FI.FactureID) WHERE " & whereClause & _
                                " GROUP BY F.CashierID_KioskID,F.PayBillTypeID,F.FactureTypeID,F.FactureNumber,F.FactureID,F.Discount,F.Payment) AS FF GROUP BY FF.CashierID_KioskID,FF.FactureTypeID ORDER BY FF.FactureTypeID", True, 30, True, True)
            ' Nothing means the query failed: its message is shown and the grid is left as it was.
            If reportTable Is Nothing Then MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle) : Return

            Dim newRow1 As DataRow = reportTable.NewRow()
            'Sum of All
            totalTable = DatabaseHelper.ExecuteQuery("SELECT 0 AS CashierID_KioskID,ISNULL(SUM(FF.TNumber),0) AS TNumber,ISNULL(COUNT(FF.FactureID),0) AS TFactureNumber,ISNULL(SUM(CONVERT(bigint,FF.Tprice)),0) AS TPrice,ISNULL(SUM(CONVERT(bigint,FF.Tprice-FF.Payment)),0) AS TDiscount,ISNULL(SUM(CONVERT(bigint,FF.Payment)),0) AS TotalPayment" & cashCardColumns & _
                                " FROM (SELECT SUM(FI.Price*FI.Number) AS TPrice,SUM(FI.Number) AS TNumber,F.PayBillTypeID,F.FactureID,F.Discount," & paymentColumn & " AS Payment FROM (Factures AS F INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON M.MuseumID=FI.MuseumID) ON F.FactureID=FI.FactureID) WHERE " & whereClause & _
                                " GROUP BY F.FactureID,F.PayBillTypeID,F.Discount,F.Payment) AS FF", True, 30, True, True)
            If totalTable Is Nothing Then MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle) : Return
            ' Both tables share the same columns, so the total row is appended under the
            ' per-cashier rows.
            reportTable.Merge(totalTable)
        ElseIf state = FlagState.Active Then
            ' The Active mode keys rows by customer category, and a NULL category becomes 0 so it
            ' matches the lookup row added next.
            reportTable = DatabaseHelper.ExecuteQuery("SELECT ISNULL(CustomerCategoryID,0) AS CashierID_KioskID,Topic " & _
                                                               "FROM CustomerCategories", True, 30, True, True)
            Dim newRow As DataRow = reportTable.NewRow()
            newRow("CashierID_KioskID") = 0
            newRow("Topic") = "عادی"
            reportTable.Rows.Add(newRow)
            CashierColumn.DataSource = Nothing
            CashierColumn.DataSource = reportTable
            CashierColumn.ValueMember = "CashierID_KioskID"
            CashierColumn.DisplayMember = "Topic"
            DGVTotalReport.Refresh()
            Dim cashCardColumns2 As String = ",ISNULL(SUM(CASE WHEN FF.PayBillTypeID =1 THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Cash,ISNULL(SUM(CASE WHEN FF.PayBillTypeID =2 THEN CONVERT(bigint,FF.Payment) ELSE 0 END),0) AS Card "
            ' The per-facture rows are grouped by category here, so the grid shows one line per
            ' customer category ordered by its ID.
            reportTable = DatabaseHelper.ExecuteQuery("SELECT (ISNULL(FF.CustomerCategoryID,0)) AS CashierID_KioskID,ISNULL(SUM(FF.TNumber),0) AS TNumber,ISNULL(COUNT(FF.FactureNumber),0) AS TFactureNumber,ISNULL(SUM(CONVERT(bigint,FF.Tprice)),0) AS TPrice,ISNULL(SUM(CONVERT(bigint,FF.Tprice-FF.Payment)),0) AS TDiscount,ISNULL(SUM(CONVERT(bigint,FF.Payment)),0) AS TotalPayment" & cashCardColumns2 & _
                                " FROM (SELECT SUM(FI.Price*FI.Number) AS TPrice,SUM(FI.Number) AS TNumber,ISNULL(F.CustomerCategoryID,0) AS CustomerCategoryID,F.PayBillTypeID,F.FactureNumber,F.Discount," & paymentColumn & " AS Payment FROM (Factures AS F INNER JOIN (Facture_Item AS FI INNER JOIN Museums AS M ON M.MuseumID=FI.MuseumID) ON F.FactureID=FI.FactureID) WHERE " & whereClause & _
                                " GROUP BY F.CustomerCategoryID,F.PayBillTypeID,F.FactureNumber,F.Discount,F.Payment) AS FF GROUP BY FF.CustomerCategoryID ORDER BY FF.CustomerCategoryID", True, 30, True, True)
            ' A failed query leaves the grid empty; its message says why.
            If reportTable Is Nothing Then MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
        End If
        ' The column is added after the data queries, then moved to the first display position
        ' before the grid is bound.
        DGVTotalReport.Columns.Add(CashierColumn)
        DGVTotalReport.Columns.Item(CashierColumn.Name).DisplayIndex = 0
        DGVTotalReport.DataSource = reportTable
        ' The summary boxes are reset after each load; the card and cash totals start at 0, while
        ' the others are left blank.
        TnotPayTxt.Text = ""
        TCancelTxt.Text = ""
        TSell.Text = ""
        TFactureNumber.Text = ""
        TMuseumNumber.Text = ""
        TDiscount.Text = ""
        TCash.Text = ""

        TCardTxt.Text = 0
        TCashTxt.Text = 0


    End Sub
    ''' <summary>
    ''' Ticks CBToday only when it is visible and the packed start date equals
    ''' DatabaseHelper.FactureDate.
    ''' </summary>
    Private Sub UpdateSameDayCheck(ByVal sender As ComboBox, ByVal e As EventArgs) Handles YEARCOMBOS.SelectedIndexChanged, MONTHCOMBOS.SelectedIndexChanged, DAYCOMBOS.SelectedIndexChanged
        ' Returns early if any start-date combo is empty, so CDbl below is never given blank text.
        If YEARCOMBOS.Text = "" Or MONTHCOMBOS.Text = "" Or DAYCOMBOS.Text = "" Then Return
        Try
            ' Uses the same yyyymmdd packing as LoadReport, so the comparison with
            ' DatabaseHelper.FactureDate is a plain number match.
            If CBToday.Visible And (CDbl(YEARCOMBOS.Text) * 10000 + CDbl(MONTHCOMBOS.Text) * 100 + CDbl(DAYCOMBOS.Text) = DatabaseHelper.FactureDate) Then
                CBToday.Checked = True
            Else
                CBToday.Checked = False
            End If
        Catch ex As Exception
            ' Conversion errors are logged under the day combo's handler name rather than raised
            ' to the user.
            ex.Source = "DAYCOMBOS_SelectedIndexChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
End Class
