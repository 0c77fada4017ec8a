' Prepares the customer form when it loads, in either add or edit mode. An empty customer code
' means add mode, so the text boxes are cleared. A filled code means edit mode, so the matching
' customer row is queried and handed to a helper after loading finishes. The category list is
' bound in both modes, and any failure is logged rather than thrown.
Partial Public Class AddCustomer
    Inherits System.Windows.Forms.Form

    Friend WithEvents InsuranceCodeLabel As System.Windows.Forms.Label
    Friend WithEvents InsuranceCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionPanel As System.Windows.Forms.Panel
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerCategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ValidityTimeLabel As System.Windows.Forms.Label
    Friend WithEvents RankNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents PercentLabel As System.Windows.Forms.Label
    Friend WithEvents PurchaseCeilingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PurchaseCeilingLabel As System.Windows.Forms.Label

    Private Sub HandleEscapeKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub LoadCustomerForm() Handles MyBase.Load
        Try
            ' Makes the form receive key presses before its child controls, so the Escape handler
            ' fires whichever control has focus.
            Me.KeyPreview = True

            Dim Dt As DataTable = CType(App.DatabaseHelper.ExecuteQuery("SELECT CustomerCategoryID,Topic FROM CustomerCategories", True, 30, True, True), DataTable)
            CustomerCategoryComboBox.DataSource = Dt
            CustomerCategoryComboBox.ValueMember = "CustomerCategoryID"
            CustomerCategoryComboBox.DisplayMember = "Topic"
            ' Starts with no category selected, even when the list has rows.
            CustomerCategoryComboBox.SelectedValue = DBNull.Value

            If CustomerCodeTextBox.Text = "" Then
                DiscountPercentTextBox2.Text = ""
                FirstNameTextBox.Text = ""
                AddressTextBox.Text = ""
                MobileTextBox.Text = ""
                PhoneTextBox.Text = ""
            Else
                Me.Text = "ویرایش مشترک"
                Dim customerCodeValue As Long
                ' A code that will not parse leaves the value at 0, so "abc" queries
                ' CustomerCode=0. The concatenated SQL therefore only ever holds digits.
                Long.TryParse(CustomerCodeTextBox.Text, customerCodeValue)
                Dim DtEdit As DataTable = CType(App.DatabaseHelper.ExecuteQuery("SELECT CustomerCode,FullName,Phone,Mobile,Address,DiscountPercent,0 AS SelectVal,ValidityTime FROM Customers WHERE CustomerCode=" & customerCodeValue.ToString(), True, 30, True, True), DataTable)
                ' The message box is shown only when the query returned nothing and the helper
                ' recorded a message.
                If DtEdit Is Nothing And Not App.DatabaseHelper.MessageText = "" Then
                    MsgBox(App.DatabaseHelper.MessageText, App.DatabaseHelper.MessageStyle, App.DatabaseHelper.MessageTitle)
                Else
                    ' BeginInvoke posts the row load to the message queue, so it runs after this
                    ' Load handler returns.
                    Me.BeginInvoke(New MyLoadCustomer(AddressOf LoadCustomerFromRow), DtEdit.Rows(0))
                End If
            End If

            App.ReceiptUtilities.SelectPersianInput()
        Catch ex As Exception
            ' Exceptions from the query or binding are logged instead of stopping the form from
            ' opening.
            App.ReceiptUtilities.LogException(ex, True)
        End Try
    End Sub

    Private Sub LoadCustomerFromRow(ByVal ro As DataRow)
        App.ReceiptUtilities.LoadCustomer(ro)
    End Sub

End Class
