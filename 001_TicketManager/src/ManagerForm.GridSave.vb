Imports App

Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The clicked button is matched by Name to choose which grid and table to save.
    ''' </summary>
    Private Sub SaveSelectedTableClick(ByVal sender As Button, ByVal e As System.EventArgs) Handles SaveUsers.Click, SaveTicketbooths.Click, KiosksButton.Click, CustomerCategoriesButton.Click, MuseumsButton.Click, SaveProvince.Click, SaveCountry.Click, SavePartnerCompanyButt.Click
        Dim grid As New DataGridView
        Dim tableName As String = ""

        ' Users rows are checked before anything is written. The first row with a blank name or no
        ' role aborts the whole save.
        If CType(sender, Button).Name = SaveUsers.Name Then

            For Each row As DataGridViewRow In DGVUser.Rows
                If (row.IsNewRow OrElse IsBlankRow(row.DataBoundItem.Row)) Then Continue For
                ' A name made only of spaces counts as empty.
                If (row.Cells("FullNameCol").Value Is DBNull.Value OrElse row.Cells("FullNameCol").Value.ToString.Replace(" ", "") = "") Then
                    MsgBox("نام کامل را وارد کنید!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Exclamation, "خطا")
                    Exit Sub
                End If
                If (row.Cells("RollIDCol").Value Is DBNull.Value) Then
                    MsgBox("سمت را انتخاب کنید!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Exclamation, "خطا")
                    Exit Sub
                End If

            Next

            grid = DGVUser
            tableName = "Users"
        ElseIf CType(sender, Button).Name = SaveTicketbooths.Name Then
            grid = DGVTicketbooth
            tableName = "Ticketbooths"

        ElseIf CType(sender, Button).Name = KiosksButton.Name Then
            grid = DGVKiosk
            tableName = "Kiosks"

        ElseIf CType(sender, Button).Name = CustomerCategoriesButton.Name Then
            grid = CustomerCategoriesGrid
            tableName = "CustomerCategories"

        ElseIf CType(sender, Button).Name = MuseumsButton.Name Then
            grid = DGVMuseum
            tableName = "Museums"

        ElseIf CType(sender, Button).Name = SaveProvince.Name Then
            grid = DGVProvince
            tableName = "Provinces"

        ElseIf CType(sender, Button).Name = SaveCountry.Name Then
            grid = CountriesGrid
            tableName = "Countries"

        ElseIf CType(sender, Button).Name = SavePartnerCompanyButt.Name Then
            grid = PartnerCompaniesGrid
            tableName = "PartnerCompanies"

        End If

        ' The row being edited in the grid (not the empty new row) is committed to its table first,
        ' as leaving the grid would do (the click does not always move the focus off it).
        If grid.CurrentRow IsNot Nothing AndAlso Not grid.CurrentRow.IsNewRow Then BindingContext(grid.DataSource).EndCurrentEdit()
        ' The blank row kept for a new record (KeepBlankRow) is not inserted.
        Dim blankRows As DataRow() = CType(grid.DataSource, DataTable).Select("", "", DataViewRowState.Added).Where(AddressOf IsBlankRow).ToArray()
        For Each row As DataRow In blankRows
            row.AcceptChanges()
        Next
        ' On success the table is queried again, so the grid shows the rows as stored.
        If (DatabaseHelper.UpdateTable(grid.DataSource, "Select * FROM " & tableName)) Then
            MsgBox("تغییرات با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Dim table As DataTable = DatabaseHelper.ExecuteQuery("Select * FROM " & tableName, True, 30, True, True)
            grid.DataSource = table
            ' Runs after every successful save, whichever table was edited.
            DatabaseHelper.LoadUsers()
        Else
            ' The blank rows are new again, so a record typed into one later is inserted, not updated.
            Array.ForEach(blankRows, Sub(row) row.SetAdded())
            MsgBox("خطا در ثبت تغییرات!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Exclamation, "خطا")
        End If

    End Sub

    ''' <summary>
    ''' Mono's grid takes no new record through its own new row while bound to a table: leaving
    ''' the first typed cell starts a second record, loses the typed value or throws. So these grids
    ''' show no new row of their own (AllowUserToAddRows is off); their table keeps one blank row
    ''' at its end for a new record instead, and gets another once that one is typed into or
    ''' deleted. A blank row is never saved.
    ''' </summary>
    Private Sub KeepBlankRow(ByVal grid As DataGridView, ByVal e As EventArgs) Handles DGVUser.DataSourceChanged, DGVUser.CellEndEdit, DGVUser.RowsRemoved,
            DGVTicketbooth.DataSourceChanged, DGVTicketbooth.CellEndEdit, DGVTicketbooth.RowsRemoved, DGVKiosk.DataSourceChanged, DGVKiosk.CellEndEdit, DGVKiosk.RowsRemoved,
            CustomerCategoriesGrid.DataSourceChanged, CustomerCategoriesGrid.CellEndEdit, CustomerCategoriesGrid.RowsRemoved, DGVProvince.DataSourceChanged, DGVProvince.CellEndEdit, DGVProvince.RowsRemoved,
            CountriesGrid.DataSourceChanged, CountriesGrid.CellEndEdit, CountriesGrid.RowsRemoved, PartnerCompaniesGrid.DataSourceChanged, PartnerCompaniesGrid.CellEndEdit, PartnerCompaniesGrid.RowsRemoved
        Dim table As DataTable = grid.DataSource
        If table IsNot Nothing AndAlso (table.Rows.Count = 0 OrElse Not IsBlankRow(table.Rows(table.Rows.Count - 1))) Then table.Rows.Add()
    End Sub

    ''' <summary>A row with no value, in the table (added, or left unchanged by a save), not one being deleted.</summary>
    Private Shared Function IsBlankRow(ByVal row As DataRow) As Boolean
        Return (row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Unchanged) AndAlso row.ItemArray.All(Function(value) value Is DBNull.Value)
    End Function

    ''' <summary>
    ''' Mono's combo cell reads the role's shown name back as its RollID and fails; the role picked
    ''' in the list is stored instead, and the edit ends.
    ''' </summary>
    Private Sub StorePickedRoll(ByVal grid As DataGridView, ByVal e As DataGridViewDataErrorEventArgs) Handles DGVUser.DataError
        If TypeOf grid.EditingControl Is ComboBox Then
            grid.CurrentCell.Value = CType(grid.EditingControl, ComboBox).SelectedValue
            grid.CancelEdit()
        End If
    End Sub

    ''' <summary>
    ''' A role picked in the list is committed at once (through StorePickedRoll), so the next click
    ''' and typing land where the user clicks. Mono makes a new list for each edit of the cell.
    ''' </summary>
    Private Sub CommitPickedRoll(ByVal grid As DataGridView, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DGVUser.EditingControlShowing
        If TypeOf e.Control Is ComboBox Then AddHandler CType(e.Control, ComboBox).SelectionChangeCommitted, Sub() grid.EndEdit()
    End Sub

#Region "Rolls"

    Private Sub SaveRollItemsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RollButton.Click
        If AuthenticateUser() Then
            ' The list starts and ends with a comma, so each id is wrapped in commas. For example,
            ' items 3 and 7 checked give ",3,7," and none checked gives ",".
            Dim ids As String = ","
            For Each row As DataGridViewRow In DGVRollAccess.Rows
                ' Unchecked cells and cells never set compare as not True, so their items are left
                ' out.
                If (row.Cells(SelectCol.Name).Value = True) Then
                    ids &= row.Cells(ItemIdColumn.Name).Value & ","
                End If
            Next

            If (DatabaseHelper.ExecuteQuery("Update Rolls SET ItemIDs='" & ids.Replace("'", "''") & _
                             "' WHERE RollID=" & RollComboBox.SelectedValue, False, 30, True, True)) Then
                MsgBox("تغییرات با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight, "ثبت")

                ' Both role pickers are rebound to the same fresh Rolls table.
                _dataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Rolls", True, 30, True, True)
                RollIDCol.DataSource = _dataTable
                RollIDCol.DisplayMember = "Topic"
                RollIDCol.ValueMember = "RollID"

                RollComboBox.DataSource = _dataTable
                RollComboBox.DisplayMember = "Topic"
                RollComboBox.ValueMember = "RollID"

                ' The grid is hidden and the selection cleared, so a role must be chosen again
                ' before further edits.
                DGVRollAccess.Visible = False
                RollComboBox.SelectedItem = Nothing
            Else
                MsgBox("خطا در ثبت تغییرات!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Exclamation, "خطا")
            End If

            ' A non-Admin user may have just edited their own role, so their AllowedIds are
            ' reloaded from the database. "0" marks no access when the lookup fails or finds no
            ' user.
            If (ReceiptUtilities.CurrentService.Title <> "Admin") Then
                Dim userTable As DataTable = DatabaseHelper.GetUserByPassword(ReceiptUtilities.CurrentService.Code, ReceiptUtilities.CurrentService.Status)
                If (userTable Is Nothing And DatabaseHelper.MessageText <> "") Then
                    ReceiptUtilities.CurrentService.AllowedIds = "0"
                    MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                Else
                    If (userTable.Rows.Count > 0) Then
                        ' A null ItemIDs becomes an empty string, which is kept apart from the "0"
                        ' no-access marker.
                        ReceiptUtilities.CurrentService.AllowedIds = If(userTable.Rows(0).Item("ItemIDs") Is DBNull.Value, "", userTable.Rows(0).Item("ItemIDs"))
                    Else
                        ReceiptUtilities.CurrentService.AllowedIds = "0"
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-verifies identity through the modal verification dialog, which replaces CurrentService.
    ''' Every path restores the saved service, so this only checks credentials and never switches
    ''' the signed-in user. A Nothing AllowedIds means no credentials came back, "0" means they were
    ''' rejected, and only Pending status passes.
    ''' </summary>
    Private Function AuthenticateUser()
        Dim savedService As ReceiptUtilities.ServiceInfo = ReceiptUtilities.CurrentService
        AppHost.Forms.Login.Close()
        AppHost.Forms.Login.BackgroundImage = Nothing
        AppHost.Forms.Login.ShowDialog()
        If (ReceiptUtilities.CurrentService.AllowedIds Is Nothing) Then
            ReceiptUtilities.CurrentService = savedService
            Return False
        End If
        If (ReceiptUtilities.CurrentService.AllowedIds = "0") Then
            MsgBox("اطلاعات وارد شده صحیح نمی‌باشد!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Exclamation, "خطا")
            ReceiptUtilities.CurrentService = savedService
            Return False
        End If
        If (ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Pending) Then
            ReceiptUtilities.CurrentService = savedService
            Return True
        Else
            MsgBox("این عملیات برای شما مجاز نمی‌باشد!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Exclamation, "خطا")
            ReceiptUtilities.CurrentService = savedService
            Return False
        End If
    End Function

#End Region

End Class
