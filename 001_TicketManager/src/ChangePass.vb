Imports App
''' <summary>
''' Form for setting a new password for the user given by UserID under a chosen role. The caller
''' sets UserID, RollID and PassWord before showing it.
''' </summary>
Public Class ChangePass
    ''' <summary>
    ''' UserID picks the account whose password is updated and is checked against the lookup result.
    ''' RollID only preselects the role in the combo box when the form loads.
    ''' </summary>
    Public UserID, RollID As Integer
    ''' <summary>
    ''' When True, the old password must be entered and verified, unless the current service's
    ''' AllowedIds is "Full". When False, the old-password controls are hidden and that check is
    ''' skipped.
    ''' </summary>
    Public PassWord As Boolean
    ''' <summary>
    ''' Holds the on-screen keyboard process started by the virtual keyboard button, so a save
    ''' attempt can close it.
    ''' </summary>
    Dim p1 As Process

    Private Sub ChangePass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub ChangePass_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' SavePassword sets ReservedFlag to True at the start of each attempt. It is cleared here
        ' only if the repeat box is empty when the form closes.
        If RepeatPasswordBox.Text = "" Then DatabaseHelper.ReservedFlag = False
    End Sub

    Private Sub ChangePass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.Manual : Me.Location = New Point(500, 300)
        ' Only active roles are listed. Topic is what the user sees, and RollID becomes the
        ' SelectedValue passed to both database calls.
        RollComboBox.DataSource = DatabaseHelper.ExecuteQuery("SELECT * FROM Rolls WHERE Active=1", True, 30, True, True)
        RollComboBox.DisplayMember = "Topic"
        RollComboBox.ValueMember = "RollID"
        ' RollID is tinyint (Byte) in the list; Mono's ComboBox matches SelectedValue with Equals.
        RollComboBox.SelectedValue = CByte(RollID)
        ReceiptUtilities.SelectEnglishInput()
        If PassWord = False Then
            OldPasswordBox.Visible = False : OldPasswordLabel.Visible = False
        End If
        OldPasswordBox.Focus()
    End Sub
    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        SavePassword()
    End Sub

    Private Sub SavePassword()
        Try
            DatabaseHelper.ReservedFlag = True
            ' Spaces are stripped before the test, so a box holding only spaces counts as empty.
            If OldPasswordBox.Text.Replace(" ", "") = "" And ReceiptUtilities.CurrentService.AllowedIds <> "Full" And PassWord = True Then
                MsgBox("لطفاً کلمه عبور قدیم را وارد کنید!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا") : Exit Sub
            End If
            If NewPasswordBox.Text.Replace(" ", "") = "" Then
                MsgBox("لطفاً کلمه عبور  جدید را وارد کنید!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا") : Exit Sub
            End If
            If RepeatPasswordBox.Text.Replace(" ", "") = "" Then
                MsgBox("لطفاً کلمه عبور جدید را مجدداً وارد کنید!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا") : Exit Sub
            End If

            ' The match uses the raw text, so "ab" and " ab" differ, even though the emptiness
            ' checks above ignore spaces.
            If RepeatPasswordBox.Text <> NewPasswordBox.Text Then
                MsgBox("تکرار کلمه عبور صحیح نیست!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا") : Exit Sub
            End If

            ' With "Full" access or PassWord False, the new password is written straight away
            ' without checking the old one.
            If ReceiptUtilities.CurrentService.AllowedIds = "Full" Or PassWord = False Then
                If DatabaseHelper.UpdateUserPassword(NewPasswordBox.Text, UserID, RollComboBox.SelectedValue) Then
                    MsgBox("تغییرات با موفقیت ذخیره گردید.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت") : Me.Close()
                Else
                    MsgBox("ثبت نشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                End If
            Else
                Dim SQLDT As DataTable = DatabaseHelper.GetUserByPassword(OldPasswordBox.Text, RollComboBox.SelectedValue)
                ' A row count alone is not enough: UserID must be among the rows found for that
                ' password and role. For example, rows for users 3 and 7 accept UserID 7 but
                ' reject UserID 5.
                If SQLDT.Rows.Count > 0 AndAlso SQLDT.Select("UserID=" & UserID).Length > 0 Then
                    If DatabaseHelper.UpdateUserPassword(NewPasswordBox.Text, UserID, RollComboBox.SelectedValue) Then
                        Me.Close() : MsgBox("تغییرات با موفقیت ذخیره گردید.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                    Else
                        MsgBox("ثبت نشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    End If
                Else
                    MsgBox("نام کاربری یا کلمه عبور اشتباه است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                End If
            End If
            ' The validation failures above exit before reaching this point, so the keyboard stays
            ' open for another try. Every other outcome closes it if it is still running.
            If p1 IsNot Nothing AndAlso p1.HasExited = False Then
                p1.Kill()
            End If
        Catch ex As Exception
            ex.Source = "ChangePass_Save_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub reNewPassTxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RepeatPasswordBox.KeyDown
        ' Enter in the repeat box runs the same save path as the button.
        If e.KeyCode = Keys.Enter Then SavePassword()
    End Sub

    Private Sub VirtualKeyboardButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VirtualKeyboardButton.Click
        ' Keeps the started process in p1 so SavePassword can kill it. Focus then returns to the
        ' old password box.
        p1 = Process.Start("osk.exe")
        OldPasswordBox.Focus()
    End Sub
End Class
