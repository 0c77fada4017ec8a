' Prepares the ticket office form. It reads this booth's row from Ticketbooths, stops when the
' booth is inactive or the current minute falls outside the allowed range, and shows or hides
' controls by the user's permitted categories. Museums the booth sells become picture buttons in
' ContentPanel2, either by relabelling the buttons already there or by rebuilding them in a
' right-to-left grid, and each button's MouseDown goes to ToggleTicketButton. Company.MuseumIDs is
' read first because both the buttons and the seeded entrance order line depend on it. The order
' is priced through ApplyDiscounts, and PollTimer starts only after every earlier step has
' succeeded.
Imports System.Data.SqlClient
Imports System.IO
Imports ThoughtWorks.QRCode.Codec
Imports System.Math
Imports App
Imports App.ReceiptUtilities

Partial Public Class TicketOfficeForm
    Inherits System.Windows.Forms.Form

    Private Sub OnFormLoad()
        Try
            Dim dt As DataTable

            ' Only the first row is used. A null column leaves the matching Company value as it
            ' was, and IsTicketBoothStarted is reset to False first so that a missing row counts
            ' as an inactive booth.
            dt = DatabaseHelper.ExecuteQuery("SELECT * FROM Ticketbooths WHERE TicketboothID=" & Company.StoreID, True, 30, True, True)
            Company.IsTicketBoothStarted = False

            ' A nonzero row count converts to True here, so a query that returns no rows skips the
            ' whole block.
            If dt IsNot Nothing AndAlso dt.Rows.Count Then
                If IsDBNull(dt.Rows(0)("Active")) = False Then
                    Company.IsTicketBoothStarted = CBool(dt.Rows(0)("Active"))
                End If

                If IsDBNull(dt.Rows(0)("MuseumIDs")) = False Then
                    Company.MuseumIDs = CType(dt.Rows(0)("MuseumIDs"), Byte())
                End If

                If IsDBNull(dt.Rows(0)("CustomerCategoryIDs")) = False Then
                    Company.CustomerCategoryIDs = CType(dt.Rows(0)("CustomerCategoryIDs"), Byte())
                End If
            End If
            ' Drops the colons from the time text and integer-divides by 100 to drop the seconds,
            ' giving hhmm. For example, "14:35:20" becomes 143520, then 1435, which is 14*60+35 =
            ' 875 minutes into the day.
            Dim timeValue As Integer = CInt(CLng(CurrentDate.Sequence.Replace(":", "")) \ 100)
            ' That minute count must lie from Company.Copies up to Company.Margin inclusive, and
            ' the booth must be active; otherwise the message is shown and the application exits.
            If ((timeValue \ 100) * 60 + timeValue Mod 100 < Company.Copies Or (timeValue \ 100) * 60 + timeValue Mod 100 > Company.Margin) Or Company.IsTicketBoothStarted = False Then
                MsgBox("درحال حاضر گیشه غیرفعال است!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "پیغام")
                Application.Exit()
            End If

            If Company.UsePartnersCategories = False Then
                InfoLabel14.Visible = False
                OptionComboBox4.Visible = False
            Else
                ' A blank row with a null PartnerCompanyID is appended after the sorted topics, so
                ' it is listed last. Selecting DBNull then starts the combo on that empty choice.
                dt = DatabaseHelper.ExecuteQuery("SELECT Topic,PartnerCompanyID FROM PartnerCompanies ORDER BY Topic", True, 30, True, True)
                Dim dr As DataRow = dt.NewRow()
                dr("PartnerCompanyID") = DBNull.Value
                dr("Topic") = ""
                dt.Rows.Add(dr)
                OptionComboBox4.DataSource = dt
                OptionComboBox4.DisplayMember = "Topic"
                OptionComboBox4.ValueMember = "PartnerCompanyID"
                OptionComboBox4.SelectedValue = DBNull.Value
            End If
            AmountRadio.Enabled = True
            ChoiceRadioButton1.Enabled = True
            QuantityBox.Enabled = True
            QuantityBox.Maximum = New Decimal(500)
            CategoryComboBox.Enabled = True
            ' Each of the blocks below shows its controls only when IsCategoryAllowed returns True
            ' for the named key. Otherwise the controls keep their designer visibility.
            If IsCategoryAllowed("ViewCash") Then
                EntryTextBox1.Visible = True
                CommandButton2.Visible = True
                InfoLabel7.Visible = True
                InfoLabel6.Visible = True
            End If
            If IsCategoryAllowed("TicketType") Then
                ContentPanel3.Visible = True
                ContentPanel4.Visible = True
                ChoiceRadioButton4.Checked = Company.GroupTicket
                ChoiceRadioButton6.Checked = Company.SingleReceipt
                ChoiceRadioButton3.Checked = Not Company.GroupTicket
                ChoiceRadioButton5.Checked = Not Company.SingleReceipt
            End If

            CancelTicketButton.Visible = IsCategoryAllowed("RequestDeleteTicket")
            CommandButton4.Visible = IsCategoryAllowed("RePrint")
            CommandButton8.Visible = IsCategoryAllowed("RefundTicket")

            DatabaseHelper.LoadMuseums()
            DatabaseHelper.ExportMuseumImages()

            Company.LastUpdate = CurrentDate.BarcodeText
            Dim selectedMuseums As New List(Of Product)
            If IsNothing(Company.MuseumIDs) = False Then
                Dim mus As Product
                For Each mus In Products
                    ' A museum gets a button only when it is available, is not free, and its Id is
                    ' in the booth's byte list of MuseumIDs. Museums already present in _dataTable
                    ' by MuseumID are also skipped. _dataTable is then cleared, so this filter
                    ' applies only once.
                    If mus.IsAvailable AndAlso Not mus.IsFree AndAlso Company.MuseumIDs.ToList.FindIndex(Function(id) id = mus.Id) > -1 Then
                        If _dataTable Is Nothing OrElse _dataTable.Select("MuseumID=" & mus.Id).Count = 0 Then
                            selectedMuseums.Add(mus)
                        End If
                    End If
                Next
            End If
            _dataTable = Nothing
            ' There are four buttons per row, or two when fewer than five museums are shown. In
            ' that case _sizeFactor below doubles the button, image and font sizes.
            Dim btnPictureHeight As Integer = 4
            If selectedMuseums.Count < 5 Then
                btnPictureHeight = 2
            End If
            Dim i As Integer
            Dim productIndex As Integer
            i = 0

            Dim btnList As New List(Of Button)

            For Each c As Control In ContentPanel2.Controls
                If c.Name.Contains("Ice_") Then
                    btnList.Add(c)
                End If
            Next

            ' Existing "Ice_" buttons are reused only when their count equals the number of
            ' selected museums and every button's Tag is the Id of some product. Otherwise all of
            ' them are removed and rebuilt.
            Dim DoWithSelectedMuseum As Boolean = selectedMuseums.Count = btnList.Count
            If DoWithSelectedMuseum Then
                For i = 0 To btnList.Count - 1
                    Dim index As Integer = Products.ToList().FindIndex(Function(p) p.Id = CInt(btnList(i).Tag))
                    If index > -1 Then
                        DoWithSelectedMuseum = True
                    Else
                        DoWithSelectedMuseum = False
                        Exit For
                    End If
                Next
            End If
            If selectedMuseums.Count < 5 Then
                _sizeFactor = 2
            End If
            If DoWithSelectedMuseum Then
                For i = 0 To btnList.Count - 1
                    btnList(i).BackColor = Color.FromArgb(200, 215, 215, 215)
                    If btnList(i).Name.Contains("Ice_") Then
                        productIndex = Products.ToList().FindIndex(Function(p) p.Id = CInt(btnList(i).Tag))
                        ' In Exact mode a button shows the local name, right to left, in B Nazanin
                        ' at 12 points times _sizeFactor. Otherwise it shows the English name in
                        ' Tahoma at 9 points times _sizeFactor.
                        If _booth = MatchMode.Exact Then
                            btnList(i).RightToLeft = RightToLeft.Yes
                            btnList(i).Font = New Font("B Nazanin", CInt(_sizeFactor * 12), FontStyle.Regular)
                            btnList(i).Text = Products(productIndex).Name & " (" & Products(productIndex).Rank & "," & Products(productIndex).Weight & ")"
                        Else
                            btnList(i).RightToLeft = RightToLeft.No
                            btnList(i).Font = New Font("Tahoma", CInt(_sizeFactor * 9), FontStyle.Regular)
                            btnList(i).Text = Products(productIndex).EnglishName & " (" & Products(productIndex).Rank & "," & Products(productIndex).Weight & ")"
                        End If
                    End If
                Next
            Else
                For i = 0 To btnList.Count - 1
                    ContentPanel2.Controls.Remove(btnList(i))
                Next
                i = 0
                For Each m As Product In selectedMuseums
                    ' The square canvas is 150 * _sizeFactor pixels. The logo is scaled into its
                    ' top 142 x 95 area, leaving the lower part for the bottom-aligned text. A
                    ' button with no logo file has no image.
                    Dim temppic As New Bitmap(CInt(150 * _sizeFactor), CInt(150 * _sizeFactor))
                    Dim grap As Graphics = Graphics.FromImage(temppic)

                    Dim museumButton As New Button
                    museumButton.Name = "Ice_" & (i)
                    If _booth = MatchMode.Exact Then
                        museumButton.Text = m.Name & " (" & m.Rank & "," & m.Weight & ")"
                    Else
                        museumButton.Text = m.EnglishName & " (" & m.Rank & "," & m.Weight & ")"
                    End If
                    Dim sourcePic As String = AppDomain.CurrentDomain.BaseDirectory & "Pics/pic-" & m.Id & ".png"
                    If File.Exists(sourcePic) Then
                        Dim logo As Image
                        ' The logo is copied into a new Bitmap inside Using, so the file lock that
                        ' Image.FromFile holds is released as soon as the copy exists.
                        Using fileLogo As Image = Image.FromFile(sourcePic)
                            logo = New Bitmap(fileLogo)
                        End Using
                        Dim logoScaleGrap As Graphics = Graphics.FromImage(logo)
                        grap.DrawImage(logo, New RectangleF(3, 0, CSng(142 * _sizeFactor), CSng(95 * _sizeFactor)))
                        logoScaleGrap.Dispose()
                        logo.Dispose()
                        museumButton.Image = temppic
                    End If
                    grap.Dispose()
                    museumButton.BackgroundImageLayout = ImageLayout.Center
                    museumButton.ImageAlign = ContentAlignment.TopCenter
                    museumButton.TextAlign = ContentAlignment.BottomCenter
                    museumButton.RightToLeft = RightToLeft.Yes

                    museumButton.Size = temppic.Size
                    ' In VB, Mod keeps the sign of the dividend, so (0 - i) Mod cols gives 0, -1,
                    ' -2, ... and columns fill from the right edge leftward. For example, with 4
                    ' columns and 150-pixel buttons: i=0 gives x=W-160, i=1 gives x=W-320, and i=4
                    ' wraps back to x=W-160 on the second row at y=170.
                    museumButton.Location = New Point(ContentPanel2.Width - 10 - museumButton.Width + ((0 - i) Mod btnPictureHeight) * (museumButton.Width + 10), 10 + (museumButton.Height + 10) * Floor(i / btnPictureHeight))
                    museumButton.FlatStyle = FlatStyle.Flat
                    museumButton.FlatAppearance.BorderSize = 0
                    museumButton.Font = New Font("B Nazanin", CInt(22 * _sizeFactor), FontStyle.Regular)

                    museumButton.Tag = m.Id
                    museumButton.BackColor = Color.FromArgb(200, 215, 215, 215)
                    ContentPanel2.Controls.Add(museumButton)
                    ' Handlers are attached only to the rebuilt buttons. Reused buttons keep
                    ' whatever handlers they already had.
                    AddHandler museumButton.MouseDown, AddressOf ForwardButtonMouseDown
                    i += 1
                Next

            End If

            ' The side panel grows to a taller screen but never shrinks below its controls (the form
            ' scrolls instead), so its bottom-anchored controls stay clear of ContentPanel3/4.
            ContentPanel1.Height = Math.Max(ContentPanel1.Height, (ScreenHeight - HeaderHeight) - 2 * ContentPanel1.Location.Y)
            ' Unlike ContentPanel1, this panel is sized exactly to the screen and may shrink.
            ContentPanel2.Height = (ScreenHeight - HeaderHeight) - 2 * ContentPanel2.Location.Y

            ' Users allowed to change the booth get a list of all active booths, preselected on
            ' the current StoreID.
            If IsCategoryAllowed("SetPlace") Then
                OptionComboBox2.DataSource = DatabaseHelper.ExecuteQuery("SELECT TicketboothID,Topic FROM Ticketbooths WHERE Active=1", True, 30, True, True)
                OptionComboBox2.DisplayMember = "Topic"
                OptionComboBox2.ValueMember = "TicketboothID"
                OptionComboBox2.SelectedValue = Company.StoreID
                OptionComboBox2.Visible = True
                InfoLabel10.Visible = True
                CommandButton7.Visible = True
            End If
            OrderLines = New List(Of OrderLine)

            ' The free, available product is added as the first order line only when the booth's
            ' MuseumIDs includes it. Its Discount and FinalPrice are taken from that product's
            ' MinQuantity and MaxQuantity.
            productIndex = Products.ToList().FindIndex(AddressOf IsActiveEntry)
            If productIndex > -1 AndAlso Company.MuseumIDs IsNot Nothing AndAlso Company.MuseumIDs.ToList.FindIndex(Function(id) id = Products(productIndex).Id) > -1 Then
                Dim t As New OrderLine
                t.Id = Products(productIndex).Id
                Dim l As Integer = Products.ToList().FindIndex(Function(p) p.Id = t.Id)
                If l > -1 Then
                    t.Discount = Products(l).MinQuantity
                    t.FinalPrice = Products(l).MaxQuantity
                End If
                OrderLines.Add(t)
            End If

            ' On the first call _isLoading is False, so the discount is cleared and the first
            ' choice is checked. After that the flag stays True, and later calls keep the current
            ' discount and choice.
            If Not _isLoading Then
                CurrentDiscount = Nothing
                ChoiceRadioButton1.Checked = True
            End If
            CurrentInvoice = Nothing
            _isLoading = True

            QuantityBox.Value = 1

            ' The opening total is priced for a quantity of 1 against the seeded order lines, the
            ' booth mode and the current discount.
            _totalPrice = ApplyDiscounts(OrderLines.ToArray(), QuantityBox.Value, _booth, CurrentDiscount, OrderLines, 0, 0)
            EntryTextBox2.Text = _totalPrice

            EntryTextBox1.Text = ""
            ' The caption falls back to a default word when Company.MuseumName is Nothing.
            CommandButton3.Text = "افزودن " & If(Company.MuseumName Is Nothing, "موزه", Company.MuseumName)
            CurrentCustomer = New Customer()
            CurrentInvoice.Buyer = New Customer()
            CustomerNameLabel.Text = ""

            PollTimer.Start()
        Catch ex As Exception
            ' Any failure is logged under this source name and the form stays open. PollTimer is
            ' then left stopped because Start is the last step.
            ex.Source = "TicketOfficeForm_Load"
            LogException(ex, False)
        End Try
    End Sub

    Private Sub ForwardButtonMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ToggleTicketButton(DirectCast(sender, Button), e)
    End Sub

    ''' <summary>The entrance museum (Museums.Primary, active): it gets no button and starts every order.</summary>
    Private Function IsActiveEntry(ByVal p As Product) As Boolean
        ' Because the button loop skips free products, the product this returns never gets a
        ' museum button.
        Return p.IsFree AndAlso p.IsAvailable
    End Function

End Class
