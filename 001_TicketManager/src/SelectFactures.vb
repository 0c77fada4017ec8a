''' <summary>
''' Shows one customer's factures in a grid and opens a chosen facture in the shared SelectedFacture
''' dialog. On load it fills the lookup columns for cashier or kiosk, customer category and pay bill
''' type, then binds the factures of the customer in CustomerCode, so that field must be set before
''' the form loads.
''' </summary>
Public Class SelectFactures
    ''' <summary>
    ''' Read only in Load, where its value is placed directly into the factures query text.
    ''' </summary>
    Public CustomerCode As Integer

    Private Sub SelectFactures_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True

        ' Builds one combined key per source, user ID times ten plus one and kiosk ID times ten
        ' plus two, so user 7 becomes 71 and kiosk 7 becomes 72 without clashing in one column.
        Dim DT As DataTable = CType(App.DatabaseHelper.ExecuteQuery("SELECT UserID*10+1 AS CashierID_KioskID,FullName AS Topic FROM Users", True, 30, True, True), DataTable)
        DT.Merge(CType(App.DatabaseHelper.ExecuteQuery("SELECT KioskID*10+2 AS CashierID_KioskID,InstanceName AS Topic FROM Kiosks", True, 30, True, True), DataTable))
        ' The rows for 0 and DBNull give those grid values an entry in the lookup list, so such
        ' cells display a blank instead of failing.
        Dim DR As DataRow = DT.NewRow
        DR("CashierID_KioskID") = 0
        DR("Topic") = ""
        DT.Rows.Add(DR)
        DR = DT.NewRow
        DR("CashierID_KioskID") = DBNull.Value
        DR("Topic") = ""
        DT.Rows.Add(DR)
        CashierKioskColumn.DataSource = DT
        CashierKioskColumn.ValueMember = "CashierID_KioskID"
        CashierKioskColumn.DisplayMember = "Topic"

        ' The extra rows give category 0 its own label and null a blank entry.
        DT = CType(App.DatabaseHelper.ExecuteQuery("SELECT Topic,CustomerCategoryID FROM CustomerCategories ORDER BY Topic", True, 30, True, True), DataTable)
        DR = DT.NewRow
        DR("CustomerCategoryID") = 0
        DR("Topic") = "عادی"
        DT.Rows.Add(DR)
        DR = DT.NewRow
        DR("CustomerCategoryID") = DBNull.Value
        DR("Topic") = ""
        DT.Rows.Add(DR)
        CustomerCategoryColumn.DataSource = DT
        CustomerCategoryColumn.DisplayMember = "Topic"
        CustomerCategoryColumn.ValueMember = "CustomerCategoryID"

        DT = CType(App.DatabaseHelper.ExecuteQuery("SELECT PayBillTypeID,Topic FROM PayBillTypes", True, 30, True, True), DataTable)
        PayBillTypeColumn.DataSource = DT
        PayBillTypeColumn.ValueMember = "PayBillTypeID"
        PayBillTypeColumn.DisplayMember = "Topic"

        ' Computes the same times-ten key as the cashier and kiosk lookup, so a facture shows a
        ' name only when its FactureTypeID is 1 or 2; an unknown customer code returns no rows.
        DT = CType(App.DatabaseHelper.ExecuteQuery("SELECT FactureNumber,FactureID,FactureDate,FactureTime,ValidityTime,PayBillTypeID,CustomerCategoryID,(CashierID_KioskID*10+FactureTypeID) AS CashierID_KioskID FROM Factures WHERE [CustomerID]=(SELECT CustomerID FROM Customers WHERE CustomerCode=" & CustomerCode & ") ORDER BY FactureDate,FactureTime", True, 30, True, True), DataTable)
        CustomerGrid.DataSource = DT
    End Sub

    Private Sub SelectFactures_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub CustomerGrid_CellClick(ByVal sender As System.Windows.Forms.DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomerGrid.CellClick
        ' Only a click on a data cell of the facture number column acts; header clicks carry index
        ' -1.
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso sender.Columns(e.ColumnIndex).Name = FactureNumberColumn.Name Then
            AppHost.Forms.SelectedFacture.Close()
            ' A facture with no ID would make this Guid conversion fail.
            AppHost.Forms.SelectedFacture.FactureID = CType(sender.Rows(e.RowIndex).Cells(FactureIdColumn.Name).Value, System.Guid)
            AppHost.Forms.SelectedFacture.ShowDialog()
        End If
    End Sub

    Private Sub CustomerGrid_DataError(ByVal sender As System.Windows.Forms.DataGridView, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles CustomerGrid.DataError
        ' Handling this event replaces the grid's default error dialog with row, column, context
        ' and value.
        MsgBox("ro:" & e.RowIndex & ControlChars.Cr & ControlChars.Lf & "Col:" & sender.Columns(e.ColumnIndex).Name & ControlChars.Cr & ControlChars.Lf & "Context:" & e.Context & ControlChars.Cr & ControlChars.Lf & "Val:" & sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
    End Sub
End Class
