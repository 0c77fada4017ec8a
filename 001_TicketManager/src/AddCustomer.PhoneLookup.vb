' Checks phone and mobile numbers typed into the customer form against the Customers table, and
' offers to load an existing customer who already uses them. Grid-cell edits and the two text
' boxes each build a LIKE query over Phone, Mobile and ElseTels that skips the form's own customer
' code. One match asks whether to load that row, and several open the shared SelectCustomer
' dialog. The chosen row goes to ReceiptUtilities.LoadCustomer.
Imports App

Partial Public Class AddCustomer
    Inherits Form

    ''' <summary>
    ''' Signature used with BeginInvoke so that a single-row load can be queued on the form's
    ''' message loop.
    ''' </summary>
    Delegate Sub MyLoadCustomer(ByVal ro As DataRow)
    Private Sub ValidatePhoneCell(ByVal grid As DataGridView, ByVal e As DataGridViewCellEventArgs) Handles TelNumbersGrid.CellEndEdit
        ' Runs only for a real, non-new row in DescriptionColumn whose value is not blank once
        ' spaces are removed, so header cells, the new-row placeholder and cleared cells trigger
        ' no query.
        If e.RowIndex > -1 AndAlso grid.Columns(e.ColumnIndex).Name = DescriptionColumn.Name AndAlso Not grid.Rows(e.RowIndex).IsNewRow AndAlso (grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing AndAlso grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString.Replace(" ", "") <> "") Then
            Try
                ' X is only a numeric check: a value that can't convert to Int64 throws and lands
                ' in the Catch, which clears the cell.
                Dim X As Int64 = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                Dim tel As String = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                ' Single quotes are doubled so the text stays inside the N'...' literals below,
                ' e.g. 12'3 becomes 12''3.
                tel = tel.Replace("'", "''")
                Dim d As DataTable = DatabaseHelper.ExecuteQuery("SELECT CustomerCode,FullName,Phone,Mobile,Address,0 AS SelectVal,ValidityTime FROM Customers WHERE CustomerCode<>" & CustomerCodeLiteral() & " AND (Phone LIKE N'%" & tel & "%' OR Mobile LIKE N'%" & tel & "%' OR ElseTels LIKE N'%" & tel & "%')", True, 30, True, True)
                ' A Nothing table with a message means the query failed, so the helper's message
                ' is shown and no prompt follows.
                If d Is Nothing And DatabaseHelper.MessageText <> "" Then MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle) : Exit Sub
                If d IsNot Nothing AndAlso d.Rows.Count = 1 Then
                    Select Case MsgBox("این شماره تلفن قبلاً برای مشترک شماره " & d.Rows(0)("CustomerCode") & Chr(13) & Chr(10) & " آیا می‌خواهید اطلاعات این مشترک بارگزاری شود؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRtlReading, "اخطار")
                        Case MsgBoxResult.Yes
                            grid.EndEdit()
                            ' EndEdit commits the cell first, and BeginInvoke defers the load
                            ' until this CellEndEdit handler has returned.
                            BeginInvoke(New MyLoadCustomer(AddressOf ReceiptUtilities.LoadCustomer), New Object() {d.Rows(0)})
                    End Select
                ElseIf d IsNot Nothing AndAlso d.Rows.Count > 1 Then
                    Select Case MsgBox("این شماره تلفن قبلاً برای چند مشترک ثبت شده است " & Chr(13) & Chr(10) & " آیا باز هم می‌خواهید از بین آنها انتخاب کنید؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRtlReading, "اخطار")
                        Case MsgBoxResult.Yes
                            ' The dialog is a shared instance, and closing it first keeps
                            ' ShowDialog from throwing on a form that is already visible.
                            AppHost.Forms.SelectCustomer.Close()
                            AppHost.Forms.SelectCustomer.CustomerGrid.DataSource = d
                            If AppHost.Forms.SelectCustomer.ShowDialog = DialogResult.OK Then
                                grid.EndEdit()
                                BeginInvoke(New MyLoadCustomer(AddressOf ReceiptUtilities.LoadCustomer), New Object() {AppHost.Forms.SelectCustomer.SelectedRow})
                            End If
                    End Select
                End If
            Catch ex As Exception
                grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                MsgBox("تلفن عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight, "خطا")
            End Try
        End If
    End Sub

    Private Sub LookupCustomerByPhone(ByVal box As TextBox, ByVal e As EventArgs) Handles MobileTextBox.Validated, PhoneTextBox.Validated
        ' Minimum length without spaces is 5 for the phone box and 11 for the mobile box, e.g.
        ' 0912 345 6789 gives 09123456789 (11) and is searched, while 912345678 (9) is not.
        Dim l As Integer = 5
        If box.Name = MobileTextBox.Name Then
            l = 11
        End If
        If box.Text IsNot Nothing AndAlso box.Text.Replace(" ", "") <> "" AndAlso box.Text.Replace(" ", "").Length >= l Then
            ' Mobile is stored as a number (CULng on save), so it is searched without the leading 0.
            Dim d As DataTable = DatabaseHelper.ExecuteQuery("SELECT CustomerCode,FullName,Phone,Mobile,Address,0 AS SelectVal,ValidityTime FROM Customers WHERE CustomerCode<>" & CustomerCodeLiteral() & " AND (Phone LIKE N'%" & box.Text.Replace("'", "''") & "%' OR Mobile LIKE N'%" & box.Text.Replace("'", "''").TrimStart("0"c) & "%' OR ElseTels LIKE N'%" & box.Text.Replace("'", "''") & "%')", True, 30, True, True)
            If d Is Nothing And DatabaseHelper.MessageText <> "" Then MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle) : Exit Sub
            If d IsNot Nothing AndAlso d.Rows.Count = 1 Then
                Select Case MsgBox("این شماره تلفن قبلاً برای مشترک شماره " & d.Rows(0)("CustomerCode") & Chr(13) & Chr(10) & " آیا می‌خواهید اطلاعات این مشترک بارگزاری شود؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRtlReading, "اخطار")
                    Case MsgBoxResult.Yes
                        ' Unlike the grid path, the load runs directly here, with an empty second
                        ' argument.
                        ReceiptUtilities.LoadCustomer(d.Rows(0), "")
                End Select
            ElseIf d IsNot Nothing AndAlso d.Rows.Count > 1 Then
                Select Case MsgBox("این شماره تلفن قبلاً برای چند مشترک ثبت شده است " & Chr(13) & Chr(10) & " آیا باز هم می‌خواهید از بین آنها انتخاب کنید؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRtlReading, "اخطار")
                    Case MsgBoxResult.Yes
                        AppHost.Forms.SelectCustomer.Close()
                        AppHost.Forms.SelectCustomer.CustomerGrid.DataSource = d
                        If AppHost.Forms.SelectCustomer.ShowDialog = DialogResult.OK Then
                            ReceiptUtilities.LoadCustomer(AppHost.Forms.SelectCustomer.SelectedRow, "")
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the form's customer code for the SQL exclusion as an invariant-culture integer, e.g. '
    ''' 42 ' gives 42, while blank or non-numeric text gives -1 so the query stays valid.
    ''' </summary>
    Private Function CustomerCodeLiteral() As String
        Dim code As Long
        If CustomerCodeTextBox.Text IsNot Nothing AndAlso Long.TryParse(CustomerCodeTextBox.Text.Trim(), code) Then
            Return code.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "-1"
    End Function

    Private Sub FilterNumericKeyPress(ByVal box As TextBox, ByVal e As KeyPressEventArgs) Handles PhoneTextBox.KeyPress, AgeTextBox.KeyPress, DiscountPercentTextBox2.KeyPress, FirstNumberTextBox.KeyPress, DiscountPercentTextBox.KeyPress, InsuranceCodeTextBox.KeyPress, MobileTextBox.KeyPress, PurchaseCeilingTextBox.KeyPress
        ' Char.IsNumber also accepts non-ASCII digits such as Persian ones, and control characters
        ' like Backspace pass so the text can still be edited.
        If Char.IsNumber(e.KeyChar) = False AndAlso Char.IsControl(e.KeyChar) = False Then
            e.Handled = True
        End If
        If Char.IsLetter(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

End Class
