' Checks the customer entry form and saves it through DatabaseHelper.InsertCustomer, then acts on
' the result according to OwnerName. SaveCustomer first test-converts the numeric boxes with CLng,
' then applies presence and minimum-length rules, then joins the extra numbers from TelNumbersGrid
' into ElseTels, and finally makes one insert call. A non-Nothing result either closes the form
' for SelectCustomer, fills ReceiptUtilities.CurrentCustomer for TicketOfficeForm, or offers to
' start another entry. Focus handlers call ReceiptUtilities input selectors, and the grid handler
' deletes extra number rows.
Imports App

Partial Public Class AddCustomer
    Inherits System.Windows.Forms.Form

    Private Sub SaveCustomer(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click
        ' These Longs hold only the trial conversions; the checks that follow decide whether the
        ' save goes ahead.
        Dim mobileValue As Long
        Dim phoneValue As Long
        Dim postalValue As Long
        Dim nationalValue As Long

        ' Each Try converts only when the text has non-space characters, so blank boxes pass. A
        ' failed CLng, for example "09a1", shows its error and leaves before any later check runs.
        Try
            If MobileTextBox.Text.Replace(" ", "") <> "" Then mobileValue = CLng(MobileTextBox.Text)
        Catch err As Exception
            MsgBox("تلفن همراه عدد نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
            Exit Sub
        End Try

        Try
            If PhoneTextBox.Text.Replace(" ", "") <> "" Then phoneValue = CLng(PhoneTextBox.Text)
        Catch err As Exception
            MsgBox("تلفن عدد نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
            Exit Sub
        End Try

        Try
            ' DiscountPercentTextBox2 is converted into postalValue, and its error message refers
            ' to that field.
            If DiscountPercentTextBox2.Text.Replace(" ", "") <> "" Then postalValue = CLng(DiscountPercentTextBox2.Text)
        Catch err As Exception
            MsgBox("کدپستی عدد نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
            Exit Sub
        End Try

        Try
            ' AgeTextBox is converted into nationalValue, and the minimum-length rule for it comes
            ' later.
            If AgeTextBox.Text.Replace(" ", "") <> "" Then nationalValue = CLng(AgeTextBox.Text)
        Catch err As Exception
            MsgBox("کدملی عدد نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
            Exit Sub
        End Try

        Try

            If FirstNameTextBox.Text.Replace(" ", "") = "" Then
                MsgBox("لطفاً نام مشترک را وارد کنید!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If
            ' At least one of phone or mobile must be given, and either one alone is enough.
            If PhoneTextBox.Text.Replace(" ", "") = "" And MobileTextBox.Text.Replace(" ", "") = "" Then
                MsgBox("تلفن ثابت یا همراه را وارد کنید!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If

            ' Length rules set only minimums and count the raw Text, spaces included: phone 4,
            ' DiscountPercentTextBox2 4, mobile 11, AgeTextBox 10. For example, "0912345678" has
            ' 10 characters and fails the mobile rule.
            If PhoneTextBox.Text.Replace(" ", "") <> "" And PhoneTextBox.Text.Length < 4 Then
                MsgBox("تعداد ارقام تلفن صحیح نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If

            If DiscountPercentTextBox2.Text.Replace(" ", "") <> "" And DiscountPercentTextBox2.Text.Length < 4 Then
                MsgBox("تعداد ارقام کدپستی صحیح نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If

            If MobileTextBox.Text.Replace(" ", "") <> "" And MobileTextBox.Text.Length < 11 Then
                MsgBox("تعداد ارقام تلفن همراه صحیح نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If

            If AgeTextBox.Text.Replace(" ", "") <> "" And AgeTextBox.Text.Length < 10 Then
                MsgBox("تعداد ارقام کدملی صحیح نیست!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If
            If AddressTextBox.Text Is DBNull.Value OrElse AddressTextBox.Text.Replace(" ", "") = "" Then
                MsgBox("آدرس را وارد کنید!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If
            ' Commas are removed before the length test, so "12,345,678,901" becomes 11 digits and
            ' is rejected, while "1,234,567,890" passes with 10.
            If PurchaseCeilingTextBox.Text IsNot DBNull.Value AndAlso PurchaseCeilingTextBox.Text IsNot Nothing AndAlso PurchaseCeilingTextBox.Text.Replace(" ", "") <> "" AndAlso PurchaseCeilingTextBox.Text.Replace(",", "").Length > 10 Then
                MsgBox("سقف خرید بیش از حد مجاز است!", MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Critical, "خطا")
                Exit Sub
            End If

            ' ElseTels is a class member, reset here so numbers from an earlier save are not
            ' carried over.
            ElseTels = ""
            ' The loop stops at RowCount - 2, so the last grid row is never read. Blank cells are
            ' skipped, so the values "021", blank and "031" become "021,031,".
            For j = 0 To TelNumbersGrid.RowCount - 2
                If Convert.ToString(TelNumbersGrid.Rows(j).Cells("TelNumberCol").Value).Replace(" ", "") = "" Then Continue For
                ElseTels &= TelNumbersGrid.Rows(j).Cells("TelNumberCol").Value
                ElseTels &= ","
            Next j
            ' This drops the trailing comma. With no numbers ElseTels stays "", which contains no
            ' comma.
            If ElseTels.Contains(",") Then
                ElseTels = ElseTels.Substring(0, ElseTels.Length - 1)
            End If

            Dim result As New DataTable
            ' -1 marks a new customer. After a successful insert it is replaced by the code the
            ' database returns. Non-numeric code text makes CInt throw, and the outer Catch logs
            ' it.
            If CustomerCodeTextBox.Text = "" Then
                CustomerCode = -1
            Else
                CustomerCode = CInt(CustomerCodeTextBox.Text)
            End If

            ' Blank mobile is passed as 0 and DiscountNumeric -1 as DBNull. Each combo pair
            ' becomes (index+1) joined to the item, for example index 2 with "A" gives "3A", or
            ' DBNull if either combo is unselected. Empty numeric boxes and a DBNull category
            ' become 0.
            result = DatabaseHelper.InsertCustomer(FirstNameTextBox.Text, PhoneTextBox.Text, CULng(IIf(MobileTextBox.Text Is Nothing Or MobileTextBox.Text.Replace(" ", "") = "", 0, MobileTextBox.Text)), AddressTextBox.Text, ElseTels, AgeTextBox.Text.Replace(" ", ""), NoteTextBox.Text, Nothing, CityTextBox.Text, StateTextBox.Text, CountryTextBox.Text, IIf(DiscountNumeric.Value = -1, DBNull.Value, DiscountNumeric.Value), DBNull.Value, ActiveCheckBox.Checked, OptionOneCheckBox.Checked, OptionThreeCheckBox.Checked, ConsentCheckBox.Checked, If((FirstIndexComboBox.SelectedItem Is Nothing Or FirstItemComboBox.SelectedItem Is Nothing), DBNull.Value, (FirstIndexComboBox.SelectedIndex + 1) & FirstItemComboBox.SelectedItem), If((GenderComboBox.SelectedItem Is Nothing Or SecondItemComboBox.SelectedItem Is Nothing), DBNull.Value, (GenderComboBox.SelectedIndex + 1) & SecondItemComboBox.SelectedItem), DBNull.Value, DBNull.Value, CustomerCode, CShort(DiscountUpDown.Value), DiscountPercentTextBox2.Text, CommentTextBox.Text, CInt(IIf(FirstNumberTextBox.Text = "", 0, FirstNumberTextBox.Text)), CInt(IIf(DiscountPercentTextBox.Text = "", 0, DiscountPercentTextBox.Text)), DescriptionTextBox.Text, 0, EmailTextBox.Text, CInt(If(CustomerCategoryComboBox.SelectedValue Is DBNull.Value, 0, CustomerCategoryComboBox.SelectedValue)), CInt(RankNumeric.Value), CInt(IIf(PurchaseCeilingTextBox.Text Is Nothing OrElse PurchaseCeilingTextBox.Text = "", 0, PurchaseCeilingTextBox.Text)))

            ' A Nothing result is the failure signal, and DatabaseHelper's message, style and
            ' title are then shown instead.
            If result IsNot Nothing Then
                If CustomerCode = -1 Then CustomerCode = result.Rows(0)("CustomerCode")
                ' For SelectCustomer the form returns OK and closes. A success message is shown
                ' only when a customer code was already filled in.
                If OwnerName = AppHost.Forms.SelectCustomer.Name Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    If CustomerCodeTextBox.Text <> "" Then MsgBox("با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                    Close()

                ElseIf OwnerName = AppHost.Forms.TicketOfficeForm.Name Then
                    ' The first returned row fills CurrentCustomer: CustomerCode goes into Age,
                    ' ValidityTime into Rank and DiscountPercent into Points. Each nullable column
                    ' is copied only when it is not DBNull.
                    ReceiptUtilities.CurrentCustomer.Name = result.Rows(0)("FullName")
                    ReceiptUtilities.CurrentCustomer.Age = result.Rows(0)("CustomerCode")
                    If result.Rows(0)("Address") IsNot Nothing AndAlso result.Rows(0)("Address") IsNot DBNull.Value Then
                        ReceiptUtilities.CurrentCustomer.Address = result.Rows(0)("Address")
                    End If
                    If result.Rows(0)("Description") IsNot Nothing AndAlso result.Rows(0)("Description") IsNot DBNull.Value Then
                        ReceiptUtilities.CurrentCustomer.Description = result.Rows(0)("Description")
                    End If
                    If result.Rows(0)("ValidityTime") IsNot Nothing AndAlso result.Rows(0)("ValidityTime") IsNot DBNull.Value Then
                        ReceiptUtilities.CurrentCustomer.Rank = result.Rows(0)("ValidityTime")
                    End If
                    If result.Rows(0)("DiscountPercent") IsNot Nothing AndAlso result.Rows(0)("DiscountPercent") IsNot DBNull.Value Then
                        ReceiptUtilities.CurrentCustomer.Points = result.Rows(0)("DiscountPercent")
                    End If
                    ' Mobile is preferred; when it is empty, Phone is stored in the Mobile
                    ' property instead.
                    If result.Rows(0)("Mobile") IsNot Nothing AndAlso result.Rows(0)("Mobile") IsNot DBNull.Value AndAlso result.Rows(0)("Mobile") <> "" Then
                        ReceiptUtilities.CurrentCustomer.Mobile = result.Rows(0)("Mobile")
                    ElseIf result.Rows(0)("Phone") IsNot Nothing AndAlso result.Rows(0)("Phone") IsNot DBNull.Value AndAlso result.Rows(0)("Phone") <> "" Then
                        ReceiptUtilities.CurrentCustomer.Mobile = result.Rows(0)("Phone")
                    End If
                    MsgBox("با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                    ' This branch sets DialogResult after the message and does not call Close
                    ' itself.
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    ' AndAlso makes the prompt appear only for a new customer. Yes reloads the
                    ' form through LoadCustomerForm, and any other answer, or an existing code,
                    ' closes it.
                    If CustomerCodeTextBox.Text = "" AndAlso MsgBox("با موفقیت ثبت شد. " & vbCrLf & "آیا می‌خواهید مشترک جدید ثبت کنید؟", MsgBoxStyle.Question + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.YesNo, "ثبت") = MsgBoxResult.Yes Then
                        LoadCustomerForm()
                    Else
                        If CustomerCodeTextBox.Text <> "" Then MsgBox("با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                        Close()
                    End If
                End If
            Else
                MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
            End If
        Catch ex As Exception
            ' Any exception from the validation, conversion or insert steps above lands here and
            ' is logged.
            ReceiptUtilities.LogException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this runs when the phone, mobile or DiscountPercentTextBox2 box receives
    ''' focus.
    ''' </summary>
    Private Sub CloseButtonClick(sender As Object, e As EventArgs) Handles PhoneTextBox.GotFocus, MobileTextBox.GotFocus, DiscountPercentTextBox2.GotFocus

        ReceiptUtilities.SelectEnglishInput()

    End Sub

    ''' <summary>
    ''' Despite its name, this runs when the name or address box receives focus.
    ''' </summary>
    Private Sub RefreshButtonClick(sender As Object, e As EventArgs) Handles FirstNameTextBox.GotFocus, AddressTextBox.GotFocus

        ReceiptUtilities.SelectPersianInput()

    End Sub

    Private Sub GridCellContentClick(sender As DataGridView, e As DataGridViewCellEventArgs) Handles TelNumbersGrid.CellContentClick

        ' Header clicks (RowIndex -1), clicks in other columns and the grid's new row are ignored.
        If e.RowIndex > -1 AndAlso sender.Columns(e.ColumnIndex).Name = DeleteButtonColumn.Name AndAlso Not sender.Rows(e.RowIndex).IsNewRow Then
            ' Rows of a loaded customer are bound to LoadCustomer's phone table; Mono's RemoveAt adds a
            ' blank row there instead of removing one, so a bound row is deleted from its table.
            If TypeOf sender.Rows(e.RowIndex).DataBoundItem Is DataRowView Then
                DirectCast(sender.Rows(e.RowIndex).DataBoundItem, DataRowView).Delete()
            Else
                ' Unbound rows, such as numbers typed in before any load, are removed directly
                ' from the grid.
                sender.Rows.RemoveAt(e.RowIndex)
            End If
        End If

    End Sub
End Class
