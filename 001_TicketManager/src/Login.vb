Imports App

Public Class Login
    Dim KeyboardPro As Process

    Private Sub LoginButt_Click() Handles LoginButton.Click

        Try
            ErrorLabel.Text = "کلمه عبور اشتباه است"
            DatabaseHelper.ReservedFlag = True
            If PasswordTextBox.Text.Replace(" ", "") = "" Then
                MsgBox("لطفاً کلمه عبور را وارد کنید.", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                ReceiptUtilities.CurrentService.AllowedIds = "0"
            Else
                If PasswordTextBox.Text = DatabaseHelper.LastUpdateStamp Then
                    ReceiptUtilities.CurrentService.AllowedIds = "Full"
                    ReceiptUtilities.CurrentService.Id = 0
                    ReceiptUtilities.CurrentService.Title = "Admin"
                    If RollComboBox.SelectedValue = 1 Then
                        ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Active
                    Else
                        If RollComboBox.SelectedValue = 2 Then
                            ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Suspended
                        Else
                            If RollComboBox.SelectedValue = 3 Then
                                ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Pending
                            Else
                                If RollComboBox.SelectedValue = 6 Then
                                    ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Closed
                                End If
                            End If
                        End If
                    End If
                Else
                    Dim Result As DataTable = DatabaseHelper.GetUserByPassword(PasswordTextBox.Text, RollComboBox.SelectedValue)

                    If Result Is Nothing And DatabaseHelper.MessageText <> "" Then
                        ReceiptUtilities.CurrentService.AllowedIds = "0"
                        MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
                    Else

                        If Result.Rows.Count > 0 Then
                            ReceiptUtilities.CurrentService.AllowedIds = If(Result.Rows(0).Item("ItemIDs") Is DBNull.Value, "", Result.Rows(0).Item("ItemIDs"))
                            ReceiptUtilities.CurrentService.Id = Result.Rows(0).Item("UserID")
                            If Result.Rows(0).Item("PlaceAccessIDs") IsNot DBNull.Value Then
                                ReceiptUtilities.CurrentService.Payload = Result.Rows(0).Item("PlaceAccessIDs")
                            End If
                            ReceiptUtilities.CurrentService.Title = If(Result.Rows(0).Item("FullName") Is DBNull.Value, "", Result.Rows(0).Item("FullName"))
                            ReceiptUtilities.CurrentService.Code = PasswordTextBox.Text
                            ReceiptUtilities.CurrentService.Status = RollComboBox.SelectedValue

                            DatabaseHelper.LoadItems()

                            Dim NoErr As Boolean
                            If ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Suspended _
                                Or ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Blocked Then
                                NoErr = Not ReceiptUtilities.IsCategoryAllowed("AllTicketboot")
                            ElseIf ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Active Then
                                NoErr = Not ReceiptUtilities.IsCategoryAllowed("AllMuseum")
                            End If

                            ' make a list of UserPlaceIDs by converting byte array to list
                            If Not NoErr OrElse CloseButton.Visible OrElse Not (ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Active _
                                Or ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Blocked Or ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Suspended) _
                                OrElse ReceiptUtilities.CurrentService.Payload IsNot Nothing AndAlso ReceiptUtilities.CurrentService.Payload.ToList().FindIndex(Function(ByVal iii As Byte) iii = ReceiptUtilities.Company.StoreID) <> -1 Then
                            Else
                                ErrorLabel.Text = "عدم دسترسی به این مکان"
                                ReceiptUtilities.CurrentService.AllowedIds = "0"
                            End If
                        Else
                            ReceiptUtilities.CurrentService.AllowedIds = "0"
                        End If
                    End If
                End If
            End If

            If KeyboardPro IsNot Nothing Then
                If Not KeyboardPro.HasExited Then
                    KeyboardPro.Kill()
                End If
            End If

            If ReceiptUtilities.CurrentService.AllowedIds = "0" Then
                ErrorLabel.Visible = True
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                If Not CloseButton.Visible Then AppHost.Forms.Main.LoadFirstPage()
            End If
        Catch ex As Exception
            ex.Source = "LoginButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try



    End Sub

    Private Sub Login_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If PasswordTextBox.Text = "" Then
            DatabaseHelper.ReservedFlag = False
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Location = New Point((AppHost.Forms.Main.Width - Me.Width) / 2, (AppHost.Forms.Main.Height - Me.Height) / 2)

            DatabaseHelper.ReservedFlag = False
            RollComboBox.DataSource = DatabaseHelper.ExecuteQuery("SELECT * FROM Rolls WHERE Active=1", True, 30, True, True)
            RollComboBox.DisplayMember = "Topic"
            RollComboBox.ValueMember = "RollID"
            ReceiptUtilities.CurrentService = Nothing
            ReceiptUtilities.SelectEnglishInput()

            PasswordTextBox.Focus()
        Catch ex As Exception
            ex.Source = "Login_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub PassWordTxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PasswordTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            LoginButt_Click()
        End If
    End Sub

    Private Sub VirtualKeyboardButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VirtualKeyboardButton.Click
        Try
            KeyboardPro = Process.Start("osk.exe")
        Catch ex As Exception
        End Try

        PasswordTextBox.Focus()
    End Sub

    Private Sub CloseButt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
