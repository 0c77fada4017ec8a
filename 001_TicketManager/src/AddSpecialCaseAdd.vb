' A data-entry dialog collects a visitor's identity and contact details, checks them, and inserts
' one row into the Facture_SpecialCase table tied to FactureID. The caller must set FactureID
' before saving, because it becomes the row's FactureID value. Saving runs the field checks in a
' fixed order and stops at the first failure with a message box. Only when every check passes does
' it open a SQL connection and run a parameterised INSERT. A successful insert sets DialogResult
' to OK. An on-screen keyboard process may be started from this form, and it is killed when the
' form closes.
Imports App

Public Class AddSpecialCaseAdd
    Public FactureID As Guid
    ''' <summary>
    ''' Holds the on-screen keyboard process started by this form, so it can be reused while running
    ''' and killed on close.
    ''' </summary>
    Dim virtualkeyboardProcess As Process
    Private Sub AddNewMuseum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub AddNewMuseum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Only a process that is still running is killed; a keyboard the user already closed is
        ' left alone.
        If virtualkeyboardProcess IsNot Nothing AndAlso Not virtualkeyboardProcess.HasExited Then virtualkeyboardProcess.Kill()
    End Sub

    Private Sub AddNewMuseum_Load() Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ReceiptUtilities.SelectPersianInput()
            ' If the company's museum name is Nothing, a fixed word is used in the title instead.
            Me.Text = "افزودن " & (If(ReceiptUtilities.Company.MuseumName Is Nothing, "موزه", ReceiptUtilities.Company.MuseumName)) & " جدید"
        Catch ex As Exception
            ex.Source = "AddSpecialCase_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    Private Sub SaveButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim number As Long
        ' Stripping spaces makes a name made only of blanks count as empty.
        If FullNameTextBox.Text.Replace(" ", "") = "" Then
            MsgBox("لطفاً نام بازدیدکننده را وارد کنید!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf FatherNameTextBox.Text.Replace(" ", "") = "" Then
            MsgBox("لطفاً نام پدر بازدیدکننده را وارد کنید!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        End If
        Try
            ' Commas are removed before parsing, but the length and prefix checks below still read
            ' the raw text.
            Dim number2 As Boolean = Long.TryParse(MobileNumberTextBox.Text.Replace(",", ""), number)
            If Not number2 Then
                MsgBox("شماره همراه عدد نیست!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
                Exit Sub
            ElseIf (number < 0 OrElse MobileNumberTextBox.Text.Length < 11 OrElse MobileNumberTextBox.Text.Substring(0, 2) <> "09") Then
                MsgBox("شماره همراه باید عدد مثبت 11 رقمی باشد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
                Exit Sub
            End If
        Catch ex As Exception
            ex.Source = "SaveButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
        ' The number variable is reused, and each TryParse overwrites the value from the previous
        ' field.
        If Not Long.TryParse(PhoneNumberTextBox.Text.Replace(",", ""), number) Then
            MsgBox("شماره تلفن عدد نیست!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf (number < 0 Or number.ToString.Length < 8) Then
            MsgBox("شماره تلفن باید عدد مثبت بیش از 8 رقم باشد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf Not Long.TryParse(NationalCodeTextBox.Text.Replace(",", ""), number) Then
            MsgBox("کدملی عدد نیست!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf (number < 0 Or NationalCodeTextBox.Text.Length < 10) Then
            MsgBox("کدملی باید عدد مثبت 10 رقمی باشد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf Not Long.TryParse(VisitorIdTextBox.Text.Replace(",", ""), number) Then
            MsgBox("شماره شناسنامه عدد نیست!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf number < 0 Then
            MsgBox("شماره شناسنامه باید عدد مثبت باشد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf Not Long.TryParse(CardNumberTextBox.Text.Replace(",", ""), number) Then
            MsgBox("شماره کارت عدد نیست!", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        ElseIf (number < 0 Or CardNumberTextBox.Text.Length < 16) Then
            MsgBox("شماره کارت باید عدد مثبت 16 رقمی باشد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.Exclamation, "خطا")
            Exit Sub
        End If


        Try
            ' Cleared first so that only a connection failure from this save leaves a message in
            ' it.
            DatabaseHelper.MessageText = ""
            Dim datatable As New DataTable
            Using MyConnection As New SqlClient.SqlConnection(DatabaseHelper.ConnectionString)
                Dim sql As New SqlClient.SqlCommand
                sql.Connection = MyConnection
                Dim data_Adapter As New SqlClient.SqlDataAdapter(sql)
                sql.CommandType = CommandType.Text
                ' A failed Open only sets MessageText. ExecuteNonQuery then throws on the closed
                ' connection, and the outer handler shows the error and sets DialogResult to
                ' Cancel.
                Try
                    MyConnection.Open()
                Catch ex As Exception
                    DatabaseHelper.MessageText = "به سرور متصل نمی باشد."
                End Try
                sql.Parameters.Clear()
                ' The Guid is added with an explicit type, while the other values go in through
                ' AddWithValue as strings or text-box contents.
                sql.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier)
                sql.Parameters("@OrderID").Value = FactureID
                ' Both the date and DatabaseHelper.ItemCount are converted to strings before being
                ' bound.
                sql.Parameters.AddWithValue("@RequestDate", CStr(DatabaseHelper.FactureDate))
                sql.Parameters.AddWithValue("@RequestTime", CStr(DatabaseHelper.ItemCount))
                sql.Parameters.AddWithValue("@ApplicantID", CStr(ReceiptUtilities.CurrentService.Id))
                sql.Parameters.AddWithValue("@VisitorFullName", FullNameTextBox.Text)
                sql.Parameters.AddWithValue("@VisitorFatherName", FatherNameTextBox.Text)
                sql.Parameters.AddWithValue("@VisitorMelliCode", NationalCodeTextBox.Text)
                sql.Parameters.AddWithValue("@VisitorID", VisitorIdTextBox.Text)
                sql.Parameters.AddWithValue("@PhoneNumber", PhoneNumberTextBox.Text)
                sql.Parameters.AddWithValue("@Mobile", MobileNumberTextBox.Text)
                sql.Parameters.AddWithValue("@CardNumber", CardNumberTextBox.Text)
                ' RequestTypeID is written as the literal 2, and every other column is bound from
                ' a parameter.
                sql.CommandText = "INSERT INTO Facture_SpecialCase " +
                                    "(FactureID,RequestTypeID,RequestDate,RequestTime,ApplicantPersonalD,VisitorFullName,VisitorFatherName,VisitorMelliCode,VisitorID,PhoneNumber,Mobile,CardNumber)" +
                                    "VALUES" +
                                    "(@OrderID,2,@RequestDate,@RequestTime,@ApplicantID,@VisitorFullName,@VisitorFatherName,@VisitorMelliCode,@VisitorID,@PhoneNumber,@Mobile,@CardNumber)"
                sql.ExecuteNonQuery()
                MyConnection.Close()
                ' This is reached only after the insert returns without error. On a form shown as
                ' a dialog, setting DialogResult closes it.
                Me.DialogResult = DialogResult.OK
            End Using
        Catch ex As Exception
            ex.Source = "SaveButt_Click_1"
            DatabaseHelper.ShowError(ex)
            Me.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    Private Sub VirtualKeyboardButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VirtualKeyboardButton.Click
        ' A new keyboard is started only if none has been started or the previous one has exited,
        ' so repeated clicks never start a second copy.
        If virtualkeyboardProcess Is Nothing OrElse virtualkeyboardProcess.HasExited Then virtualkeyboardProcess = Process.Start("osk.exe")
    End Sub
    ''' <summary>
    ''' Switches the input language each time either name box gains focus.
    ''' </summary>
    Private Sub FillKeyboards(ByVal sender As Object, ByVal e As System.EventArgs) Handles FullNameTextBox.GotFocus, FatherNameTextBox.GotFocus
        ReceiptUtilities.SelectPersianInput()
    End Sub

    ''' <summary>
    ''' Setting Handled drops the key, so only numeric characters and control keys such as Backspace
    ''' reach these boxes.
    ''' </summary>
    Private Sub Numbers(sender As TextBox, e As KeyPressEventArgs) Handles VisitorIdTextBox.KeyPress, NationalCodeTextBox.KeyPress, PhoneNumberTextBox.KeyPress, CardNumberTextBox.KeyPress, MobileNumberTextBox.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
        If Char.IsLetter(e.KeyChar) Then e.Handled = True
    End Sub
End Class
