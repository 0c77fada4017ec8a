' Handles the option controls on the ticket-office form. Product buttons are toggled into and out
' of the shared ReceiptUtilities.OrderLines list. Two radio-button pairs are saved onto the
' company settings. The location and customer-category lists are rebuilt for the Provinces or
' Countries mode, and amount boxes are formatted with thousands separators. Most repricing ends
' the same way: ApplyDiscounts runs over OrderLines with the quantity, the _booth mode and
' CurrentDiscount, and the result goes to _totalPrice and EntryTextBox2. Nested scope classes hold
' the value each FindIndex predicate compares against, so they must be filled before the search
' runs.
Imports App

Partial Public Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The button's back color is its only selection state: semi-transparent green means selected.
    ''' The Tag must hold the product id as text, because CInt on it feeds both the order-line Id
    ''' and the product lookup. Any exception, including a bad Tag, is logged without rethrowing.
    ''' </summary>
    Private Sub ToggleTicketButton(ByVal sender As System.Windows.Forms.Button, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim butt As New CategoryIdScope
            butt.CategoryId = CInt(sender.Tag.ToString)
            Dim indx As Integer = ReceiptUtilities.Products.ToList.FindIndex(AddressOf butt.MatchesCategoryId)

            If sender.BackColor = Color.FromArgb(200, 0, 215, 0) Then
                sender.BackColor = Color.FromArgb(200, 215, 215, 215)
                'میاد و پارتی که روش کلیک شده رو از لیست پارتی های انتخابی حذف می کند
                For i As Integer = 0 To ReceiptUtilities.OrderLines.Count - 1
                    ' Only the first order line with this id is removed. Exit For also stops the
                    ' loop, whose upper bound was fixed before RemoveAt shortened the list.
                    Dim vpi As ReceiptUtilities.OrderLine = ReceiptUtilities.OrderLines.Item(i)
                    If vpi.Id = butt.CategoryId Then
                        ReceiptUtilities.OrderLines.RemoveAt(i)
                        Exit For
                    End If
                Next
            Else
                ' Selecting always adds a new line; only the color check keeps one button from
                ' adding twice in a row.
                sender.BackColor = Color.FromArgb(200, 0, 215, 0)
                Dim vpi As New ReceiptUtilities.OrderLine

                vpi.Id = butt.CategoryId
                Dim indexofvisibleite As Integer = ReceiptUtilities.Products.ToList.FindIndex(AddressOf butt.MatchesCategoryIdentity)
                ' When no product matches, Discount and FinalPrice (the foreign discount) stay at zero.
                If indexofvisibleite > -1 Then vpi.Discount = CDec(ReceiptUtilities.Products(indexofvisibleite).MinQuantity) : vpi.FinalPrice = CDec(ReceiptUtilities.Products(indexofvisibleite).MaxQuantity)
                ReceiptUtilities.OrderLines.Add(vpi)
            End If
            ' The total is recomputed from the whole list, so both removing and adding reprice.
            ' The quantity comes from QuantityBox, rounded by CInt.
            _totalPrice = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, CInt(QuantityBox.Value), _booth, ReceiptUtilities.CurrentDiscount, ReceiptUtilities.OrderLines, Nothing, Nothing)
            EntryTextBox2.Text = CStr(_totalPrice)
        Catch ex As Exception
            ex.Source = "MuseumButt_MouseDown"
            ReceiptUtilities.LogException(ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Both buttons of a pair raise this handler, so the sender check lets either one save the
    ''' pair. The stored value is always the Checked state of button 4 or 6, and nothing is saved
    ''' while that pair's panel is hidden.
    ''' </summary>
    Private Sub SaveRadioChoices(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs)
        If (sender.Name = ChoiceRadioButton4.Name Or sender.Name = ChoiceRadioButton3.Name) AndAlso ContentPanel3.Visible = True Then ReceiptUtilities.Company.GroupTicket = ChoiceRadioButton4.Checked
        If (sender.Name = ChoiceRadioButton6.Name Or sender.Name = ChoiceRadioButton5.Name) AndAlso ContentPanel4.Visible = True Then ReceiptUtilities.Company.SingleReceipt = ChoiceRadioButton6.Checked
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order. Locations are bound first, then categories are filtered to the
    ''' company's allowed ids. The unrestricted row is added after filtering so it is never removed,
    ''' and only then is the combo bound and _booth set.
    ''' </summary>
    Private Sub ReloadLocationOptions(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs)
        Try
            Dim loadContext As New CategoryLoadContext
            Dim customers As DataTable
            If ChoiceRadioButton1.Checked Then
                InfoLabel11.Text = "استان:"
                customers = DatabaseHelper.ExecuteQuery("SELECT ProvinceID,Topic FROM Provinces WHERE Active=1", True, 30, True, True)
                ' The placeholder row has a null id, so setting SelectedValue to DBNull.Value
                ' below selects it.
                Dim drv As DataRow = customers.NewRow
                drv.Item("Topic") = "خالی"
                drv.Item("ProvinceID") = DBNull.Value
                customers.Rows.Add(drv)
                DiscountCombo.DataSource = customers
                DiscountCombo.ValueMember = "ProvinceID"
                DiscountCombo.DisplayMember = "Topic"
                DiscountCombo.SelectedValue = DBNull.Value
                ' The customers variable is reused; from here on it holds category rows, not
                ' locations.
                customers = DatabaseHelper.ExecuteQuery("SELECT CustomerCategoryID,Topic FROM CustomerCategories WHERE Active=1 AND ([Foreign]=0 OR [Foreign] IS NULL)", True, 30, True, True)
            Else
                InfoLabel11.Text = "کشور:"
                customers = DatabaseHelper.ExecuteQuery("SELECT CountryID,Topic FROM Countries WHERE Active=1", True, 30, True, True)
                Dim drv As DataRow = customers.NewRow
                drv.Item("Topic") = "خالی"
                drv.Item("CountryID") = DBNull.Value
                customers.Rows.Add(drv)
                DiscountCombo.DataSource = customers
                DiscountCombo.ValueMember = "CountryID"
                DiscountCombo.DisplayMember = "Topic"
                DiscountCombo.SelectedValue = DBNull.Value
                customers = DatabaseHelper.ExecuteQuery("SELECT CustomerCategoryID,Topic FROM CustomerCategories WHERE Active=1 AND [Foreign]=1", True, 30, True, True)
            End If

            If customers.Rows.Count > 0 Then

                CategoryComboBox.Visible = True
                ' Rows are gathered first and removed afterwards, because removing from Rows while
                ' enumerating it would throw. If Company.CustomerCategoryIDs is Nothing, every row
                ' is dropped; a row with a null category id never matches, so it is dropped too.
                Dim rowsToRemove As New List(Of DataRow)

                Dim rowScope As New CategoryLoadContext.CategoryRowFilterScope
                For Each dr As DataRow In customers.Rows
                    rowScope.CategoryRow = dr
                    If IsNothing(ReceiptUtilities.Company.CustomerCategoryIDs) OrElse ReceiptUtilities.Company.CustomerCategoryIDs.ToList.FindIndex(AddressOf rowScope.MatchesCategoryRow) = -1 Then
                        rowsToRemove.Add(rowScope.CategoryRow)
                    End If
                Next

                For Each dr As DataRow In rowsToRemove
                    customers.Rows.Remove(dr)
                Next
            End If

            ' The unrestricted row has a null CustomerCategoryID, which MatchesSelectedCategory
            ' treats as matching no discount rule.
            If ReceiptUtilities.IsCategoryAllowed("NormalIssuingTicket") Then
                Dim dr As DataRow = customers.NewRow
                dr.Item("Topic") = "عادی"
                dr.Item("CustomerCategoryID") = DBNull.Value
                customers.Rows.Add(dr)
            End If

            ' With one row the combo shows that single entry but disabled. With none, the label
            ' and combo are hidden, and on first load the issuing controls are disabled below.
            If customers.Rows.Count = 0 Then
                InfoLabel5.Visible = False
                CategoryComboBox.Visible = False
            ElseIf customers.Rows.Count = 1 Then
                CategoryComboBox.Enabled = False
            Else
                CategoryComboBox.Visible = True
                CategoryComboBox.Enabled = True
            End If
            OnFormLoad()
            CategoryComboBox.DataSource = customers
            CategoryComboBox.DisplayMember = "Topic"
            CategoryComboBox.ValueMember = "CustomerCategoryID"
            ' _booth is Exact in the Provinces mode and Prefix in the Countries mode; later
            ' ApplyDiscounts calls and the labels below follow it.
            If ChoiceRadioButton1.Checked Then
                _booth = ReceiptUtilities.MatchMode.Exact
            Else
                _booth = ReceiptUtilities.MatchMode.Prefix
            End If
            If ReceiptUtilities.IsCategoryAllowed("NormalIssuingTicket") Then
                CategoryComboBox.SelectedValue = DBNull.Value
            Else
                ' Without the unrestricted option, the combo's current selection picks the
                ' discount rule by Id. When no rule matches, CurrentDiscount and the shown total
                ' keep their earlier values.
                Dim indx As Integer = ReceiptUtilities.DiscountRules.ToList.FindIndex(AddressOf MatchesSelectedCategory)
                If indx > -1 Then
                    ReceiptUtilities.CurrentDiscount = ReceiptUtilities.DiscountRules(indx)
                    _totalPrice = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, CInt(QuantityBox.Value), _booth, ReceiptUtilities.CurrentDiscount, ReceiptUtilities.OrderLines, Nothing, Nothing)
                    EntryTextBox2.Text = CStr(_totalPrice)
                End If
            End If

            ' Relabeling runs only while _isLoading is set. Each control whose name contains Ice_
            ' needs a product id in its Tag. If no product matches, Products(-1) fails and the
            ' rest of the reload ends in the catch.
            If _isLoading Then
                Dim filterScope As New CategoryLoadContext.ControlFilterScope
                For Each ctrl As Control In ContentPanel2.Controls
                    filterScope.TargetControl = ctrl
                    If filterScope.TargetControl.Name.Contains("Ice_") Then
                        loadContext.RowIndex = ReceiptUtilities.Products.ToList.FindIndex(AddressOf filterScope.MatchesControlTag)
                        If _booth = ReceiptUtilities.MatchMode.Exact Then
                            filterScope.TargetControl.RightToLeft = RightToLeft.Yes
                            ' Font size is rounded by CInt. For example, _sizeFactor 1.25 gives
                            ' 15 here and 11 (from 11.25) for Tahoma below.
                            filterScope.TargetControl.Font = New Font("B Nazanin", CInt(_sizeFactor * 12), FontStyle.Regular)
                            ' Labels read name (Rank,Weight); for example, Rank 2 and Weight 3
                            ' give "name (2,3)".
                            filterScope.TargetControl.Text = ReceiptUtilities.Products(loadContext.RowIndex).Name & " (" & CStr(ReceiptUtilities.Products(loadContext.RowIndex).Rank) & "," & CStr(ReceiptUtilities.Products(loadContext.RowIndex).Weight) & ")"
                        Else
                            filterScope.TargetControl.RightToLeft = RightToLeft.No
                            filterScope.TargetControl.Font = New Font("Tahoma", CInt(_sizeFactor * 9), FontStyle.Regular)
                            filterScope.TargetControl.Text = ReceiptUtilities.Products(loadContext.RowIndex).EnglishName & " (" & CStr(ReceiptUtilities.Products(loadContext.RowIndex).Rank) & "," & CStr(ReceiptUtilities.Products(loadContext.RowIndex).Weight) & ")"
                        End If
                    End If
                Next
                loadContext.RowIndex = ReceiptUtilities.Products.ToList.FindIndex(AddressOf IsEnabledEntry)
                ' RowIndex must be set before MatchesRowCode runs, since that predicate reads
                ' Products(RowIndex). AndAlso skips the predicate when no entry product was found.
                If loadContext.RowIndex > -1 AndAlso ReceiptUtilities.Company.MuseumIDs IsNot Nothing AndAlso ReceiptUtilities.Company.MuseumIDs.ToList.FindIndex(AddressOf loadContext.MatchesRowCode) > -1 Then
                    ' The entrance fee shows Price in Exact mode and SalePrice in Prefix mode.
                    If _booth = ReceiptUtilities.MatchMode.Exact Then
                        EntryTextBox3.Text = CStr(ReceiptUtilities.Products(loadContext.RowIndex).Price)
                    Else
                        EntryTextBox3.Text = CStr(ReceiptUtilities.Products(loadContext.RowIndex).SalePrice)
                    End If
                End If
                _totalPrice = ReceiptUtilities.ApplyDiscounts(ReceiptUtilities.OrderLines.ToArray, CInt(QuantityBox.Value), _booth, ReceiptUtilities.CurrentDiscount, ReceiptUtilities.OrderLines, Nothing, Nothing)
                EntryTextBox2.Text = CStr(_totalPrice)
                If customers.Rows.Count = 0 Then
                    CommandButton7.Enabled = False
                    QuantityBox.Enabled = False
                    CommandButton3.Enabled = False
                    CategoryComboBox.Enabled = False
                End If
            End If
        Catch ex As Exception
            ex.Source = "RB_CheckedChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Text of one character or less is left as typed. Amounts beyond the Integer range fail
    ''' TryParse and are reported with the not-a-number message.
    ''' </summary>
    Private Sub FormatAmountInput(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.EventArgs)
        Try
            If sender.TextLength <= 1 Then Exit Sub
            Dim input As Integer
            If Not Integer.TryParse(sender.Text.Replace(",", ""), input) Then
                MsgBox("مبلغ عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                sender.Text = ""
                Exit Sub
            End If
            If input < 0 Then
                MsgBox("مبلغ باید عدد مثبت باشد.", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                sender.Text = ""
                Exit Sub
            End If
            Dim inputlocation As Integer = sender.SelectionStart
            Dim textinput As String = sender.Text.Replace(",", "")
            ' For example, 1234567 becomes 1,234,567. Reformatting already formatted text gives
            ' the same string, so a repeat run is stable. The caret moves to the end because the
            ' added commas shift positions.
            sender.Text = (CDbl(textinput) * 1).ToString("###,##0")
            sender.SelectionStart = sender.TextLength
        Catch ex As Exception
            ex.Source = "Txt_TextChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try


    End Sub

    ''' <summary>The entrance museum whose price the entrance-fee box shows.</summary>
    Private Function IsEnabledEntry(ByVal p As ReceiptUtilities.Product) As Boolean
        ' FindIndex with this predicate returns the first product that is both free and available.
        Return p.IsFree AndAlso p.IsAvailable
    End Function

    Private Function MatchesSelectedCategory(ByVal rule As ReceiptUtilities.DiscountRule) As Boolean
        ' DBNull and Nothing are checked before CInt, so the unrestricted row or an empty combo
        ' matches no rule.
        Return Not IsDBNull(CategoryComboBox.SelectedValue) AndAlso CategoryComboBox.SelectedValue IsNot Nothing AndAlso rule.Id = CInt(CategoryComboBox.SelectedValue)
    End Function

    ''' <summary>
    ''' Holds the clicked button's product id for the FindIndex predicates. Both methods compare the
    ''' same way, and CategoryId must be set before either is passed.
    ''' </summary>
    Private Class CategoryIdScope
        Public CategoryId As Integer

        Public Function MatchesCategoryId(ByVal p As ReceiptUtilities.Product) As Boolean
            Return p.Id = CategoryId
        End Function

        Public Function MatchesCategoryIdentity(ByVal p As ReceiptUtilities.Product) As Boolean
            Return p.Id = CategoryId
        End Function
    End Class

    Private Class CategoryLoadContext
        ''' <summary>
        ''' Shared between the product-label loop and the entry-fee lookup. MatchesRowCode reads it,
        ''' so it must be a valid index when that predicate runs.
        ''' </summary>
        Public RowIndex As Integer

        ''' <summary>True when the booth's museum id is the product at RowIndex.</summary>
        Public Function MatchesRowCode(ByVal id As Byte) As Boolean
            Return id = ReceiptUtilities.Products(RowIndex).Id
        End Function

        Public Class CategoryRowFilterScope
            ''' <summary>
            ''' Set to each row in turn before the allowed-id search runs against it.
            ''' </summary>
            Public CategoryRow As DataRow

            ''' <summary>True when the booth allows this row's category.</summary>
            Public Function MatchesCategoryRow(ByVal id As Byte) As Boolean
                ' A row with a null category id returns False for every id.
                Return Not IsDBNull(CategoryRow("CustomerCategoryID")) AndAlso id = CInt(CategoryRow("CustomerCategoryID"))
            End Function
        End Class

        Public Class ControlFilterScope
            Public TargetControl As Control

            Public Function MatchesControlTag(ByVal p As ReceiptUtilities.Product) As Boolean
                ' Tag is converted with CInt, so it must hold a number; the caller sets
                ' TargetControl before each search.
                Return p.Id = CInt(TargetControl.Tag)
            End Function
        End Class
    End Class

End Class
