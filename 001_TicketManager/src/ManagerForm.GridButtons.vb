' Handles content clicks in six of the manager form's grids and picks an action from the clicked
' column's name. Button columns reuse a default-instance dialog from My.Forms: they fill it from
' the clicked row, show it modally, and then either write the dialog's result back into a row cell
' or reload the grid from the database. The access pickers share one flow: query active rows as
' PlaceID/Topic, add a Boolean Select column, tick rows that match the bytes stored in the row's
' cell, and store SelectedPlace.Bytes back on OK. Most editors refuse rows whose ID cell is still
' DBNull. Name and topic cells instead switch the keyboard input language.
Imports System.Drawing.Text
Imports System.IO.StringReader
Imports System.IO.Ports
Imports App

Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves every listed grid. The ElseIf chain compares the clicked column's Name
    ''' against columns from all of them, and the first match wins, so these column names must not
    ''' repeat across grids.
    ''' </summary>
    Private Sub HandleGridCellContentClick(ByVal grid As System.Windows.Forms.DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVUser.CellContentClick, DGVTicketbooth.CellContentClick, DGVKiosk.CellContentClick, CustomerCategoriesGrid.CellContentClick, DGVMuseum.CellContentClick, DGV_Customer.CellContentClick
        ' Header clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex > -1 Then
            If grid.Columns(e.ColumnIndex).Name = EditCustomerButtonColumn.Name Then
                ' The shared default instance is closed before its properties are set, so the
                ' dialog is shown fresh with only the values filled in below.
                My.Forms.AddCustomer.Close()
                My.Forms.AddCustomer.CustomerCode = grid.Rows(e.RowIndex).Cells(CustomerCodeColumn.Name).Value
                My.Forms.AddCustomer.CustomerCodeTextBox.Text = grid.Rows(e.RowIndex).Cells(CustomerCodeColumn.Name).Value
                My.Forms.AddCustomer.ShowDialog()
            ElseIf grid.Columns(e.ColumnIndex).Name = FacturesButtonColumn.Name Then
                My.Forms.SelectFactures.Close()
                My.Forms.SelectFactures.CustomerCode = grid.Rows(e.RowIndex).Cells(CustomerCodeColumn.Name).Value
                My.Forms.SelectFactures.ShowDialog()
            ElseIf grid.Columns(e.ColumnIndex).Name = EditCol.Name Then
                If grid.Rows(e.RowIndex).Cells(PersonalIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس رمز عبور را تعیین کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                ElseIf AuthenticateUser() Then
                    My.Forms.ChangePass.Close()
                    My.Forms.ChangePass.UserID = grid.Rows(e.RowIndex).Cells(PersonalIDCol.Name).Value
                    My.Forms.ChangePass.RollID = grid.Rows(e.RowIndex).Cells(RollIDCol.Name).Value
                    ' ChangePass gets a flag rather than the stored password: 0 when the row has
                    ' no password yet, 1 when one exists.
                    My.Forms.ChangePass.PassWord = If(grid.Rows(e.RowIndex).Cells(PassWordCol.Name).Value Is DBNull.Value, 0, 1)
                    My.Forms.ChangePass.ShowDialog()
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = AccessCol.Name Then
                If grid.Rows(e.RowIndex).Cells(PersonalIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس سطح دسترسی را تعیین کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Else
                    Dim c = New PlaceGrant
                    Dim bytes As Byte()
                    ' When the cell is DBNull, bytes stays Nothing and no row is ticked in the
                    ' picker.
                    If grid.Rows(e.RowIndex).Cells(PlaceAccessCol.Name).Value IsNot DBNull.Value Then bytes = grid.Rows(e.RowIndex).Cells(PlaceAccessCol.Name).Value
                    With My.Forms
                        .SelectedPlace.Close()
                        c.Places = New DataTable
                        ' The row's RollID decides which list is offered: Active shows museums,
                        ' and Suspended or Blocked shows ticketbooths. Any other value keeps the
                        ' empty DataTable from the line above, so the dialog opens with no rows.
                        If grid.Rows(e.RowIndex).Cells(RollIDCol.Name).Value = ReceiptUtilities.ServiceStatus.Active Then
                            c.Places = DatabaseHelper.ExecuteQuery("SELECT MuseumID AS PlaceID,Topic FROM Museums WHERE Active=1 ORDER BY LayoutIndex", True, 30, True, True)
                        ElseIf grid.Rows(e.RowIndex).Cells(RollIDCol.Name).Value = ReceiptUtilities.ServiceStatus.Suspended _
                            Or grid.Rows(e.RowIndex).Cells(RollIDCol.Name).Value = ReceiptUtilities.ServiceStatus.Blocked Then
                            c.Places = DatabaseHelper.ExecuteQuery("SELECT TicketboothID AS PlaceID,Topic FROM Ticketbooths WHERE Active=1", True, 30, True, True)
                        End If
                        ' A Boolean column, False by default, as the dialog's check-box column and its
                        ' OK button read it.
                        c.Places.Columns.Add(New DataColumn("Select", GetType(Boolean)) With {.DefaultValue = False})
                        ' Preselection runs only when the row already holds stored bytes.
                        If bytes IsNot Nothing Then
                            With New PlaceGrant.PlaceGrantCursor
                                .Closure = c
                                ' The loop counter is the cursor's own RowIndex. The predicate
                                ' passed to FindIndex is bound to that same cursor object, so on
                                ' each pass it sees the current row index and the Places table
                                ' through Closure.
                                For .RowIndex = 0 To c.Places.Rows.Count - 1
                                    ' FindIndex returns -1 when the predicate accepts none of the
                                    ' stored bytes. Any accepted byte ticks the row's Select cell.
                                    If bytes.ToList.FindIndex(AddressOf .MatchesPlaceA) > -1 Then c.Places.Rows(.RowIndex)("Select") = True
                                Next
                            End With
                        End If
                        .SelectedPlace.PlaceGrid.DataSource = c.Places
                        ' On OK the cell is replaced with the dialog's Bytes as an array; any
                        ' other result leaves the cell unchanged. Only the grid row is changed
                        ' here, and no database write happens in this handler.
                        If .SelectedPlace.ShowDialog = Windows.Forms.DialogResult.OK Then grid.Rows(e.RowIndex).Cells(PlaceAccessCol.Name).Value = .SelectedPlace.Bytes.ToArray
                    End With
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = CustomerCategoriesCol_.Name Then
                ' The saved-row check reads TicketboothIDCol. The button is
                ' CustomerCategoriesCol_, while the stored bytes are read from and written to
                ' CustomerCategoriesCol.
                If grid.Rows(e.RowIndex).Cells(TicketboothIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس دسترسی به گونه بازدید کننده را تعیین کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Else
                    Dim c = New CategoryGrant
                    Dim bytes() As Byte
                    If grid.Rows(e.RowIndex).Cells(CustomerCategoriesCol.Name).Value IsNot DBNull.Value Then bytes = grid.Rows(e.RowIndex).Cells(CustomerCategoriesCol.Name).Value
                    My.Forms.SelectedPlace.Close()
                    c.Places = New DataTable
                    ' The query result replaces the empty table created on the line above.
                    c.Places = DatabaseHelper.ExecuteQuery("SELECT CustomerCategoryID AS PlaceID,Topic FROM CustomerCategories WHERE Active=1", True, 30, True, True)
                    c.Places.Columns.Add(New DataColumn("Select", GetType(Boolean)) With {.DefaultValue = False})
                    If bytes IsNot Nothing Then
                        With New CategoryGrant.CategoryGrantCursor
                            .Closure = c
                            For .RowIndex = 0 To c.Places.Rows.Count - 1
                                ' Same preselection as the place picker, using the category
                                ' cursor's predicate.
                                If bytes.ToList.FindIndex(AddressOf .MatchesPlaceB) > -1 Then c.Places.Rows(.RowIndex)("Select") = True
                            Next
                        End With
                    End If
                    My.Forms.SelectedPlace.PlaceGrid.DataSource = c.Places
                    If My.Forms.SelectedPlace.ShowDialog = Windows.Forms.DialogResult.OK Then grid.Rows(e.RowIndex).Cells(CustomerCategoriesCol.Name).Value = My.Forms.SelectedPlace.Bytes.ToArray
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = MuseumCol_.Name Then
                ' The error text uses the company's MuseumName, falling back to the fixed word
                ' when it is Nothing.
                If grid.Rows(e.RowIndex).Cells(TicketboothIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس دسترسی به " & If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName) & "‌ها را تعیین کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Else
                    Dim c = New MuseumGrant
                    Dim bytes() As Byte
                    ' For this button the bytes live in MuseumColumn, not in the button column
                    ' MuseumCol_.
                    If grid.Rows(e.RowIndex).Cells(MuseumColumn.Name).Value IsNot DBNull.Value Then bytes = grid.Rows(e.RowIndex).Cells(MuseumColumn.Name).Value
                    My.Forms.SelectedPlace.Close()
                    c.Places = New DataTable
                    c.Places = DatabaseHelper.ExecuteQuery("SELECT MuseumID AS PlaceID,Topic FROM Museums WHERE Active=1 ORDER BY LayoutIndex", True, 30, True, True)
                    c.Places.Columns.Add(New DataColumn("Select", GetType(Boolean)) With {.DefaultValue = False})
                    If bytes IsNot Nothing Then
                        With New MuseumGrant.MuseumGrantCursor
                            .Closure = c
                            For .RowIndex = 0 To c.Places.Rows.Count - 1
                                If bytes.ToList.FindIndex(AddressOf .MatchesPlaceC) > -1 Then c.Places.Rows(.RowIndex)("Select") = True
                            Next
                        End With
                    End If
                    My.Forms.SelectedPlace.PlaceGrid.DataSource = c.Places
                    If My.Forms.SelectedPlace.ShowDialog = Windows.Forms.DialogResult.OK Then grid.Rows(e.RowIndex).Cells(MuseumColumn.Name).Value = My.Forms.SelectedPlace.Bytes.ToArray
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = MuseumButtonColumn.Name Then
                ' This button is saved-row checked on KioskIDCol, and its bytes live in
                ' MuseumNameColumn.
                If grid.Rows(e.RowIndex).Cells(KioskIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس دسترسی به " & If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName) & "‌ها را تعیین کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Else
                    Dim c = New PlaceAccessGrant
                    Dim bytes() As Byte
                    If grid.Rows(e.RowIndex).Cells(MuseumNameColumn.Name).Value IsNot DBNull.Value Then bytes = grid.Rows(e.RowIndex).Cells(MuseumNameColumn.Name).Value
                    My.Forms.SelectedPlace.Close()
                    c.Places = New DataTable
                    c.Places = DatabaseHelper.ExecuteQuery("SELECT MuseumID AS PlaceID,Topic FROM Museums WHERE Active=1 ORDER BY LayoutIndex", True, 30, True, True)
                    c.Places.Columns.Add(New DataColumn("Select", GetType(Boolean)) With {.DefaultValue = False})
                    If bytes IsNot Nothing Then
                        With New PlaceAccessGrant.PlaceAccessGrantCursor
                            .Closure = c
                            For .RowIndex = 0 To c.Places.Rows.Count - 1
                                If bytes.ToList.FindIndex(AddressOf .MatchesPlaceId) > -1 Then c.Places.Rows(.RowIndex)("Select") = True
                            Next
                        End With
                    End If
                    My.Forms.SelectedPlace.PlaceGrid.DataSource = c.Places
                    If My.Forms.SelectedPlace.ShowDialog = Windows.Forms.DialogResult.OK Then grid.Rows(e.RowIndex).Cells(MuseumNameColumn.Name).Value = My.Forms.SelectedPlace.Bytes.ToArray
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = EditColMuseum.Name Then
                ' The first visible row is remembered so the view can scroll back after the grid
                ' is rebound below.
                _itemCount = grid.FirstDisplayedScrollingRowIndex
                My.Forms.AddMuseum.Close()
                With My.Forms.AddMuseum
                    .ProductPictureBox.Image = Nothing
                    .TopicTextBox.Text = ""
                    .Text = "ویرایش " & If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName)
                    ' MuseumIDCol, TopicColMuseum, PriceColMuseum, PriceForeignColMuseum and
                    ' ActiveColMuseum are read without a DBNull check, so these cells must hold
                    ' values.
                    .MuseumIDTextBox.Text = grid.Rows(e.RowIndex).Cells(MuseumIDCol.Name).Value
                    .TopicTextBox.Text = grid.Rows(e.RowIndex).Cells(TopicColMuseum.Name).Value
                    .TopicEnTextBox.Text = If(grid.Rows(e.RowIndex).Cells(TopicEnColMuseum.Name).Value Is DBNull.Value, "", grid.Rows(e.RowIndex).Cells(TopicEnColMuseum.Name).Value)
                    .TopicArTextBox.Text = If(grid.Rows(e.RowIndex).Cells(TopicArColMuseum.Name).Value Is DBNull.Value, "", grid.Rows(e.RowIndex).Cells(TopicArColMuseum.Name).Value)
                    ' Prices are stored times ReservedCount and AddMuseum saves them so again.
                    .PriceTextBox.Text = grid.Rows(e.RowIndex).Cells(PriceColMuseum.Name).Value / DatabaseHelper.ReservedCount
                    .PriceForeignTextBox.Text = grid.Rows(e.RowIndex).Cells(PriceForeignColMuseum.Name).Value / DatabaseHelper.ReservedCount
                    ' Both discount boxes show "0" when the cell is DBNull.
                    .DiscountTextBox.Text = If(grid.Rows(e.RowIndex).Cells(DiscountAmountCol.Name).Value Is DBNull.Value, "0", grid.Rows(e.RowIndex).Cells(DiscountAmountCol.Name).Value)
                    .DiscountForeignTextBox.Text = If(grid.Rows(e.RowIndex).Cells(DiscountForeignCol.Name).Value Is DBNull.Value, "0", grid.Rows(e.RowIndex).Cells(DiscountForeignCol.Name).Value)
                    .ActiveCheckBox.Checked = grid.Rows(e.RowIndex).Cells(ActiveColMuseum.Name).Value
                    .ActiveKioskCheckBox.Checked = If(grid.Rows(e.RowIndex).Cells(ActiveKioskColMuseum.Name).Value Is DBNull.Value, False, grid.Rows(e.RowIndex).Cells(ActiveKioskColMuseum.Name).Value)
                    .ProPosedCheckBox.Checked = If(grid.Rows(e.RowIndex).Cells(ProposedColMuseum.Name).Value Is DBNull.Value, False, grid.Rows(e.RowIndex).Cells(ProposedColMuseum.Name).Value)
                    .BestSellingCheckBox.Checked = If(grid.Rows(e.RowIndex).Cells(BestSellingCol.Name).Value Is DBNull.Value, False, grid.Rows(e.RowIndex).Cells(BestSellingCol.Name).Value)
                    ' FormattedValue of an image cell is the Image object itself, so it can be
                    ' assigned to the picture box directly.
                    .ProductPictureBox.Image = grid.Rows(e.RowIndex).Cells(ImageColMuseum.Name).FormattedValue
                    .DescriptionTextBox.Text = If(grid.Rows(e.RowIndex).Cells(DesColMuseum.Name).Value Is DBNull.Value, "", grid.Rows(e.RowIndex).Cells(DesColMuseum.Name).Value)
                    .DescriptionEnTextBox.Text = If(grid.Rows(e.RowIndex).Cells(DesEnColMuseum.Name).Value Is DBNull.Value, "", grid.Rows(e.RowIndex).Cells(DesEnColMuseum.Name).Value)
                    .DescriptionArTextBox.Text = If(grid.Rows(e.RowIndex).Cells(DesArColMuseum.Name).Value Is DBNull.Value, "", grid.Rows(e.RowIndex).Cells(DesArColMuseum.Name).Value)
                    ' Unlike the other flags, Selectable defaults to True when the cell is DBNull.
                    .SelectableCheckBox.Checked = If(grid.Rows(e.RowIndex).Cells(SeleCtebleColMuseum.Name).Value Is DBNull.Value, True, grid.Rows(e.RowIndex).Cells(SeleCtebleColMuseum.Name).Value)
                    ' DBNull becomes -1. NumericUpDown.Value throws ArgumentOutOfRangeException
                    ' outside Minimum..Maximum, so the AddMuseum box must accept -1.
                    .DiscountPerUpDown.Value = If(grid.Rows(e.RowIndex).Cells(DisPerColMuseum.Name).Value Is DBNull.Value, -1, grid.Rows(e.RowIndex).Cells(DisPerColMuseum.Name).Value)
                    .PreparationTimeUpDown.Value = If(grid.Rows(e.RowIndex).Cells(IntervalTimeCol.Name).Value Is DBNull.Value, 0, grid.Rows(e.RowIndex).Cells(IntervalTimeCol.Name).Value)
                    .ShowDialog(Me)
                    ' The Museums table is reloaded whatever the dialog returned, so edits that
                    ' AddMuseum saved itself show up in the grid.
                    Dim c As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Museums ORDER BY LayoutIndex", True, 30, True, True)
                    DGVMuseum.DataSource = c
                    ' Restores the scroll position taken before the dialog opened.
                    grid.FirstDisplayedScrollingRowIndex = _itemCount
                End With
            ElseIf grid.Columns(e.ColumnIndex).Name = EditColKiosk.Name Then
                If grid.Rows(e.RowIndex).Cells(KioskIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس ویرایش کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Else
                    My.Forms.AddSubscriber.Close()
                    With My.Forms.AddSubscriber
                        .SubscriberID = grid.Rows(e.RowIndex).Cells(KioskIDCol.Name).Value
                        ' The kiosk list is reloaded only when the editor returns OK.
                        If .ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim c As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Kiosks", True, 30, True, True)
                            DGVKiosk.DataSource = c
                        End If
                    End With
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = DelCol.Name Then
                ' Deletion needs a saved row and a successful AuthenticateUser, like the password
                ' change.
                If grid.Rows(e.RowIndex).Cells(PersonalIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس حذف کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                ElseIf AuthenticateUser() Then
                    ' The row bound to the clicked grid row (the table's own index also counts rows
                    ' deleted before). The row is only marked deleted in the table here.
                    grid.Rows(e.RowIndex).DataBoundItem.Delete()
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = EditMuseumCol.Name Then
                If grid.Rows(e.RowIndex).Cells(CustomerCategoryIDCol.Name).Value Is DBNull.Value Then
                    MsgBox("ابتدا ذخیره کنید سپس تخفیف راویرایش کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Else
                    My.Forms.SelectedPlace.Close()
                    With My.Forms.SelectedPlace
                        ' The same SelectedPlace dialog is reconfigured for discounts: it is
                        ' narrower, its Select column is hidden, and its Discount and Price
                        ' columns are shown.
                        .Width = 350
                        .Text = "تخفیف برای گونه بازدید کننده"
                        .PlaceGrid.Columns(.SelectColumn.Name).Visible = False
                        .PlaceGrid.Columns(.DiscountColumn.Name).Visible = True
                        .PlaceGrid.Columns(.PriceColumn.Name).Visible = True
                        Dim whereID As Integer = grid.Rows(e.RowIndex).Cells(CustomerCategoryIDCol.Name).Value
                        ' The LEFT OUTER JOIN lists every museum. Discount is NULL where this
                        ' category has no discount row for that place. The id is an Integer, so it
                        ' is concatenated as digits.
                        Dim c As DataTable = DatabaseHelper.ExecuteQuery("SELECT M.MuseumID AS PlaceID,M.Topic,M.Price,CCPD.Discount FROM Museums AS M LEFT OUTER JOIN CustomerCategory_PlaceDiscount AS CCPD ON M.MuseumID=CCPD.PlaceID AND CCPD.CustomerCategoryID=" & whereID, True, 30, True, True)
                        .PlaceGrid.DataSource = c
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' On OK the category's discounts are replaced as a set: all of its
                            ' rows are deleted first, then one row is inserted per museum with a
                            ' usable discount.
                            DatabaseHelper.ExecuteQuery("DELETE FROM CustomerCategory_PlaceDiscount WHERE CustomerCategoryID=" & whereID, False, 30, True, True)
                            ' Reads back the table the grid edited, which holds the user's
                            ' Discount values.
                            c = .PlaceGrid.DataSource
                            For Each myrow As DataRow In c.Rows
                                ' Blank cells, including cells of spaces only, mean no discount
                                ' for that museum, so no row is written.
                                If myrow("Discount") Is DBNull.Value OrElse myrow("Discount").ToString.Replace(" ", "") = "" Then Continue For
                                Dim discount As Decimal
                                ' Spaces are stripped and the text is parsed in the current
                                ' culture. For example, "1 500" becomes "1500", which parses to
                                ' 1500. Text that fails to parse is skipped without a message.
                                If Not Decimal.TryParse(myrow("Discount").ToString.Replace(" ", ""), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, discount) Then Continue For
                                Dim placeID As Integer = Convert.ToInt32(myrow("PlaceID"))
                                ' Values are written with the invariant culture, so SQL always
                                ' gets "." as the decimal separator: 12.5 parsed under a
                                ' comma-decimal culture is sent as 12.5. A failed insert shows
                                ' DatabaseHelper.MessageText, and the loop goes on with the next
                                ' row.
                                If Not DatabaseHelper.ExecuteQuery("INSERT INTO CustomerCategory_PlaceDiscount (CustomerCategoryID,PlaceID,Discount)VALUES(" & whereID & "," & placeID.ToString(Globalization.CultureInfo.InvariantCulture) & "," & discount.ToString(Globalization.CultureInfo.InvariantCulture) & ")", False, 30, True, True) Then MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.Exclamation, "خطا")
                            Next
                            ' The success message appears after the loop even if some inserts
                            ' reported errors.
                            MsgBox("با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight, "ثبت")
                        End If
                    End With
                End If
            ElseIf grid.Columns(e.ColumnIndex).Name = PC_NameCol.Name Then
                ' Clicking the PC name cell switches input to English, ready for typing.
                ReceiptUtilities.SelectEnglishInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = FullNameCol.Name Then
                ' Name, place and topic cells switch input to Persian.
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = PlaceCOl.Name Then
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = PlaceColTicketbooths.Name Then
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = TopicColCustomerCategory.Name Then
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = InstanceNameKioskCol.Name Then
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = TopicColTicketbooths.Name Then
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = TopicColMuseum.Name Then
                ReceiptUtilities.SelectPersianInput()
            ElseIf grid.Columns(e.ColumnIndex).Name = TopicEnColMuseum.Name Then
                ' The English topic cell switches input back to English.
                ReceiptUtilities.SelectEnglishInput()
            End If
        End If
    End Sub

End Class
