''' <summary>
''' Lets the user pick a customer from a searchable grid, or add a new one, and returns the choice
''' through the public CustomerCode and SelectedRow fields. Enter in the search box and the search
''' button both run Searchtxt_Click, which builds a LIKE filter over several Customers columns and
''' rebinds the grid. A click on a data row, or a successful add through the shared AddCustomer
''' form, fills both fields and sets DialogResult to OK, which closes the dialog when it is shown
''' modally, so callers read the fields after that. Escape closes the form without setting them.
''' </summary>
Public Class SelectCustomer
    Public CustomerCode As Integer
    Public SelectedRow As DataRow

    Public Enum TypeID
        Company
        Customer
        Stuff
    End Enum

    Private Sub SelectCustumer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub DGVCustomer_CellClick(ByVal sender As System.Windows.Forms.DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomerGrid.CellClick
        ' RowIndex is -1 for a header click, which selects nothing.
        If e.RowIndex > -1 Then
            Me.CustomerCode = CInt(sender.Rows(e.RowIndex).Cells(CustomerCodeColumn.Name).Value)
            ' The grid is bound to a DataTable, so each bound item is a DataRowView and its Row is
            ' the underlying DataRow.
            SelectedRow = DirectCast(sender.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub CustomerCodetxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchCustomerTextBox.GotFocus
        App.ReceiptUtilities.SelectPersianInput()
    End Sub

    Private Sub CustomerCodetxt_KeyDown(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchCustomerTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            Searchtxt_Click(SearchCustomerTextBox, Nothing)
        End If
    End Sub

    Private Sub SearchCustomerButton_Click(ByVal sender As System.Windows.Forms.Button, ByVal e As System.EventArgs) Handles SearchCustomerButton.Click
        Searchtxt_Click(SearchCustomerTextBox, Nothing)
    End Sub

    Public Sub Searchtxt_Click(ByVal sender As System.Windows.Forms.TextBox, _
                               ByVal e As System.EventArgs)
        Try
            ' Doubling single quotes keeps a quote typed by the user inside the N'...' literal, so
            ' O'Neil is sent as O''Neil.
            Dim SearchText As String = sender.Text.Replace("'", "''")
            ' The second FullName term swaps Persian ی for Arabic ي, so typing علی also finds a
            ' name stored as علي. The other columns get the text unchanged.
            Dim Condition As String = "FullName LIKE N'%" & SearchText _
                                      & "%' OR FullName LIKE N'%" & SearchText.Replace("ی", "ي") _
                                      & "%' OR Mobile LIKE N'%" & SearchText _
                                      & "%' OR Address LIKE N'%" & SearchText _
                                      & "%' OR Phone LIKE N'%" & SearchText _
                                      & "%' OR CustomerCode LIKE N'%" & SearchText & "%'"

            Dim Dt As DataTable = App.DatabaseHelper.ExecuteQuery("SELECT CustomerCode,CustomerID,FullName,Phone,Mobile,Address,DiscountPercent,0 AS SelectVal,ValidityTime" & _
                                                       " FROM Customers" & _
                                                       " WHERE " & Condition & _
                                                       " ORDER BY CustomerCode",
                                       True, 30, True, True)
            CustomerGrid.DataSource = Dt
        Catch ex As Exception
            App.ReceiptUtilities.LogException(ex, True)
        End Try
    End Sub

    Private Sub SetUpCustomerButt_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        ' ShowDialog fails on a form that is already visible, so the shared instance is closed
        ' first.
        AppHost.Forms.AddCustomer.Close()
        AppHost.Forms.AddCustomer.OwnerName = Me.Name

        If AppHost.Forms.AddCustomer.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            SearchCustomerTextBox.Text = ""

            ' This row carries DiscountPercent, as search results do, for callers that read it from SelectedRow.
            Dim Dt As DataTable = App.DatabaseHelper.ExecuteQuery("SELECT CustomerCode,CustomerID,FullName,Phone,Mobile,Address,DiscountPercent,0 AS SelectVal,ValidityTime" & _
                                                       " FROM Customers" & _
                                                       " WHERE CustomerCode=" & AppHost.Forms.AddCustomer.CustomerCode,
                                       True, 30, True, True)
            ' The code comes from the add form, and the row is read back from the database by that
            ' code.
            Me.CustomerCode = AppHost.Forms.AddCustomer.CustomerCode
            Me.SelectedRow = Dt.Rows(0)

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub SelectCustomer_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without KeyPreview, Escape pressed in the grid or the text box would not reach the
        ' form's KeyDown handler.
        Me.KeyPreview = True

    End Sub

    Private Sub SearchCustomerTxt_TextChanged(sender As Object, e As EventArgs) Handles SearchCustomerTextBox.TextChanged

    End Sub
End Class
