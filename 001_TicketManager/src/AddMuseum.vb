' A Windows Forms dialog that adds a new museum record, or updates an existing one when a caller
' has already put an ID in MuseumIDTextBox. Load hides the English and Arabic fields when the
' company setting turns them off, and for a new record it clears every input and paints a
' placeholder image. The save handler checks the name, prices and discounts, then hands all values
' to DatabaseHelper.SaveMuseum. After a successful save it reloads the museums, exports their
' images and stamps the company's last update. Focus handlers switch the keyboard language for
' each field, and an on-screen keyboard started here is killed when the form closes.
Imports System.IO
Imports App
Public Class AddMuseum
#Region "variables & properties"
    ''' <summary>
    ''' Holds the on-screen keyboard process started by the keyboard button so FormClosed can end
    ''' it; each new start replaces the previous reference.
    ''' </summary>
    Dim VirtualKeyboardProc As Process
#End Region

#Region "fuctions & methods"
    Private Sub AddMuseum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' This fires from any focused control because Load sets KeyPreview to True.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub AddMuseum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Kill is called only when a keyboard was started and is still running.
        If VirtualKeyboardProc IsNot Nothing AndAlso VirtualKeyboardProc.HasExited = False Then
            VirtualKeyboardProc.Kill()
        End If
    End Sub
#End Region

#Region "events & methodes"

    ''' <summary>
    ''' Takes no parameters so SaveButt_Click can call it again to reset the form when the user
    ''' chooses to add another record.
    ''' </summary>
    Private Sub AddMuseum_Load() Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' When the company setting hides English topics, the English and Arabic topic boxes
            ' are hidden along with their labels.
            If Not ReceiptUtilities.Company.ShowEnTopic Then
                TopicEnTextBox.Visible = False
                TopicArTextBox.Visible = False
                TopicArTextBox.Visible = False
                Label20Control.Visible = False
                Label22Control.Visible = False
            End If

            ' Under the same setting, the description box moves up into the topic box's slot. Its
            ' label moves to x 22 on Label20's row, and the English and Arabic description fields
            ' are hidden.
            If Not ReceiptUtilities.Company.ShowEnTopic Then
                DescriptionTextBox.Location = TopicEnTextBox.Location
                Label19Control.Location = New Drawing.Point(22, Label20Control.Location.Y)
                Label21Control.Visible = False
                Label23Control.Visible = False
                DescriptionEnTextBox.Visible = False
                DescriptionArTextBox.Visible = False
            End If

            ' Persian is the starting input language; the GotFocus handlers at the end switch it
            ' for each field.
            ReceiptUtilities.SelectPersianInput()

            ' An empty ID marks a new record, so all inputs are reset here; this also clears the
            ' form when Load is re-run after a save.
            If MuseumIDTextBox.Text = "" Then
                ProductPictureBox.Image = Nothing
                TopicTextBox.Text = ""
                TopicEnTextBox.Text = ""
                TopicArTextBox.Text = ""
                PriceTextBox.Text = ""
                PriceForeignTextBox.Text = ""
                DescriptionTextBox.Text = ""
                DescriptionEnTextBox.Text = ""
                DescriptionArTextBox.Text = ""
                DiscountTextBox.Text = ""
                DiscountForeignTextBox.Text = ""
                ActiveCheckBox.Checked = False
                ActiveKioskCheckBox.Checked = False
                SelectableCheckBox.Checked = False
                ProPosedCheckBox.Checked = False
                BestSellingCheckBox.Checked = False


                ' The placeholder is a 100×300 bitmap filled with a white diagonal gradient. It
                ' runs from fully transparent (alpha 0) at the top left to nearly opaque (alpha
                ' 250) at the bottom right. This bitmap is the image SaveMuseum receives if no
                ' picture is attached.
                Dim gradientColor As Color = Color.FromArgb(0, 255, 255, 255)
                Dim gradientColor2 As Color = Color.FromArgb(250, 255, 255, 255)
                Dim bmp As New Bitmap(100, 300)
                Dim br = New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(bmp.Width, bmp.Height), gradientColor, gradientColor2)
                Dim g As Graphics = Graphics.FromImage(bmp)
                g.FillRectangle(br, New RectangleF(0, 0, bmp.Width, bmp.Height))
                ' The Graphics and the brush are disposed, but the bitmap stays alive because the
                ' picture box now displays it.
                g.Dispose()
                br.Dispose()
                ProductPictureBox.Image = bmp
            End If

            Label3Control.Text = DatabaseHelper.ReservedLabel
            ' The edit caller sets its own caption and fills the ID.
            If MuseumIDTextBox.Text = "" Then Me.Text = "افزودن " & If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName) & " جدید"
        Catch ex As Exception
            ' Setting Source lets the logged exception name the handler it came from.
            ex.Source = "AddMuseum_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub AttachIma_Click(ByVal sender As Button, ByVal e As System.EventArgs) Handles AttachImageButton.Click
        Dim file As New OpenFileDialog
        file.Filter = "PNG Files|*.png"
        file.FilterIndex = 3
        file.RestoreDirectory = True
        If file.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim getFile As New System.IO.FileInfo(file.FileName)
            ' Files larger than 500000 bytes are rejected with a message. Otherwise the picture
            ' box loads the file from its path through ImageLocation.
            If sender.Name = AttachImageButton.Name And getFile.Length > 500000 Then
                MsgBox("حجم فایل مورد نظر بیش از حدمجاز 500kB است!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            ElseIf sender.Name = AttachImageButton.Name Then
                ProductPictureBox.ImageLocation = file.FileName
            End If
        End If
     
    End Sub

    Private Sub SaveButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The name is required; removing spaces makes a name of only blanks count as empty.
        If TopicTextBox.Text.Replace(" ", "") = "" Then
            MsgBox("لطفاً نام " & If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName) & " را وارد کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        End If

        ' price is a scratch variable for all four parses. Only the two prices are checked for
        ' sign, and the parsed value is never used afterwards.
        Dim price As Integer
        ' Commas are stripped because NumbersMod inserts thousands separators, so "12,500" parses
        ' as 12500.
        If Integer.TryParse(PriceTextBox.Text.Replace(",", ""), price) = False Then
            MsgBox("مبلغ عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        ElseIf price < 0 Then
            MsgBox("مبلغ باید عدد مثبت باشد.", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        End If

        If Integer.TryParse(PriceForeignTextBox.Text.Replace(",", ""), price) = False Then
            MsgBox("مبلغ خارجی عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        ElseIf price < 0 Then
            MsgBox("مبلغ خارجی باید عدد مثبت باشد.", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        End If

        ' Both discounts are only checked to parse as whole numbers; an empty box is allowed and
        ' saved as zero.
        If DiscountTextBox.Text IsNot Nothing AndAlso DiscountTextBox.Text.Replace(" ", "") <> "" AndAlso Integer.TryParse(DiscountTextBox.Text.Replace(",", ""), price) = False Then
            MsgBox("تخفیف عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        End If

        If DiscountForeignTextBox.Text IsNot Nothing AndAlso DiscountForeignTextBox.Text.Replace(" ", "") <> "" AndAlso Integer.TryParse(DiscountForeignTextBox.Text.Replace(",", ""), price) = False Then
            MsgBox("تخفیف خارجی عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Return
        End If
        If MuseumIDTextBox.Text = "" Then
            ' Duplicate names are checked only for new records. Names are compared with all spaces
            ' removed, so "Museum A" collides with an existing "MuseumA".
            If ReceiptUtilities.Products IsNot Nothing AndAlso ReceiptUtilities.Products.ToList.FindIndex(Function(x) x.Name.Replace(" ", "") = TopicTextBox.Text.Replace(" ", "")) > -1 Then
                MsgBox("این نام قبلاً ثبت شده است!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Return
            End If

            ' A new record goes after the highest LayOutIndex. ISNULL returns 0 for an empty
            ' table, so the first record gets 1, and the default of 1 also applies if the query
            ' returns no rows.
            Dim maxLayOutIndex As Integer = 1
            Dim maxLayOut As DataTable = DatabaseHelper.ExecuteQuery("SELECT ISNULL(MAX(LayOutIndex),0) FROM Museums", True, 30, True, True)
            If maxLayOut IsNot Nothing AndAlso maxLayOut.Rows.Count > 0 Then
                maxLayOutIndex = maxLayOut.Rows(0)(0) + 1
            End If
            ' Both prices are saved multiplied by DatabaseHelper.ReservedCount; for example,
            ' "12,500" with a count of 2 is stored as 25000. The ID argument is 0 for a new
            ' record, and an empty discount box is passed as 0.
            If (DatabaseHelper.SaveMuseum(TopicTextBox.Text, TopicEnTextBox.Text, TopicArTextBox.Text, PriceTextBox.Text.Replace(",", "") * DatabaseHelper.ReservedCount, PriceForeignTextBox.Text.Replace(",", "") * DatabaseHelper.ReservedCount, ProductPictureBox.Image, ActiveCheckBox.Checked, ActiveKioskCheckBox.Checked, BestSellingCheckBox.Checked,
                                         ProPosedCheckBox.Checked, DatabaseHelper.LastUpdateStamp, maxLayOutIndex, DescriptionTextBox.Text, DescriptionEnTextBox.Text, DescriptionArTextBox.Text, SelectableCheckBox.Checked, DiscountPerUpDown.Value, PreparationTimeUpDown.Value,
                          0, IIf(DiscountTextBox.Text Is Nothing OrElse DiscountTextBox.Text.Replace(" ", "") = "", 0, DiscountTextBox.Text), IIf(DiscountForeignTextBox.Text Is Nothing OrElse DiscountForeignTextBox.Text.Replace(" ", "") = "", 0, DiscountForeignTextBox.Text))) Then
                ' The success message also asks whether to enter another record, and the answer is
                ' acted on only after the refresh steps below.
                Dim res As MsgBoxResult = MsgBox("با موفقیت ثبت شد. " & vbCrLf & "آیا می‌خواهید " & If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName) & " جدید دیگری ثبت کنید؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo + +MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                ' The museum list is reloaded and images exported before LastUpdate is set, so the
                ' refresh follows the saved data.
                DatabaseHelper.LoadMuseums()

                DatabaseHelper.ExportMuseumImages()
            
                ReceiptUtilities.Company.LastUpdate = ReceiptUtilities.CurrentDate.BarcodeText
                ' Yes re-runs Load, which clears the fields because the ID box is still empty.
                If res = MsgBoxResult.Yes Then
                    Me.AddMuseum_Load()
                Else
                    Me.Close()
                End If
            Else
                ' On failure, DatabaseHelper's own message text, style and title are shown, and
                ' the form stays open for correction.
                MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
            End If
        Else
            ' The edit path passes DBNull.Value for LayOutIndex and the existing ID from the text
            ' box, and it skips the duplicate-name check.
            If (DatabaseHelper.SaveMuseum(TopicTextBox.Text, TopicEnTextBox.Text, TopicArTextBox.Text, PriceTextBox.Text.Replace(",", "") * DatabaseHelper.ReservedCount, PriceForeignTextBox.Text.Replace(",", "") * DatabaseHelper.ReservedCount, ProductPictureBox.Image, ActiveCheckBox.Checked, ActiveKioskCheckBox.Checked, BestSellingCheckBox.Checked,
                                             ProPosedCheckBox.Checked, DatabaseHelper.LastUpdateStamp, DBNull.Value, DescriptionTextBox.Text, DescriptionEnTextBox.Text, DescriptionArTextBox.Text, SelectableCheckBox.Checked, DiscountPerUpDown.Value, PreparationTimeUpDown.Value,
                              MuseumIDTextBox.Text, IIf(DiscountTextBox.Text Is Nothing OrElse DiscountTextBox.Text.Replace(" ", "") = "", 0, DiscountTextBox.Text), IIf(DiscountForeignTextBox.Text Is Nothing OrElse DiscountForeignTextBox.Text.Replace(" ", "") = "", 0, DiscountForeignTextBox.Text))) Then
                MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                DatabaseHelper.LoadMuseums()

                DatabaseHelper.ExportMuseumImages()
               
                ReceiptUtilities.Company.LastUpdate = ReceiptUtilities.CurrentDate.BarcodeText
                Me.Close()
            Else
                MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reformats both price boxes with thousands separators as the user types, once the text has at
    ''' least two characters.
    ''' </summary>
    Private Sub NumbersMod(ByVal cb As TextBox, ByVal e As System.EventArgs) Handles PriceTextBox.TextChanged, PriceForeignTextBox.TextChanged
        If cb.TextLength > 1 Then
            Dim i As Integer
            Try
                ' The implicit string-to-Integer conversion throws for non-numeric text. The box
                ' is then cleared, which raises this handler again with empty text, and the length
                ' check skips it.
                i = cb.Text.Replace(",", "")
            Catch ex As Exception
                MsgBox(cb.Text & " عدد نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                cb.Text = ""
                Return
            End Try

            Dim cur As Integer = cb.SelectionStart
            Dim f = cb.Text.Replace(",", "")
            ' For example, "12345" becomes "12,345". Setting Text raises TextChanged again, which
            ' produces the same string and stops there, and the caret is then placed at the end.
            cb.Text = (CDbl(f) * 1).ToString("###,##0")
            cb.SelectionStart = cb.TextLength
        End If
    End Sub

    Private Sub VirtualKeyboardButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VirtualKeyboardButton.Click
        ' Starts the Windows on-screen keyboard and keeps its process so FormClosed can stop it.
        VirtualKeyboardProc = Process.Start("osk.exe")
    End Sub

    ''' <summary>
    ''' The English topic and description boxes switch input to English.
    ''' </summary>
    Private Sub AddMuseum_Button_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopicEnTextBox.GotFocus, DescriptionEnTextBox.GotFocus
        ReceiptUtilities.SelectEnglishInput()
    End Sub
    ''' <summary>
    ''' The Persian and Arabic boxes switch input back to Persian.
    ''' </summary>
    Private Sub AddMuseum_TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopicTextBox.GotFocus, TopicArTextBox.GotFocus, DescriptionTextBox.GotFocus, DescriptionArTextBox.GotFocus
        ReceiptUtilities.SelectPersianInput()
    End Sub

#End Region

End Class
