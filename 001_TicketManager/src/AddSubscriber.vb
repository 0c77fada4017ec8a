' Edits one row of the Kiosks table in a dialog. When SubscriberID is 0 the form starts blank and
' saving adds a record; otherwise the load handler fills the fields from the row whose KioskID
' matches. Saving checks the required names, the IP format and name uniqueness in that order,
' packs three language check boxes into one settings byte, and passes everything to
' DatabaseHelper.SaveKiosk. Focus handlers switch the input language per field, and an on-screen
' keyboard started from a button is tracked so closing the form can end it.
Imports App

Public Class AddSubscriber

    ''' <summary>
    ''' The caller sets this before the form loads. A value of 0 means add mode, and the value is
    ''' both passed to SaveKiosk and used to exclude the edited row from the duplicate-name check.
    ''' </summary>
    Public SubscriberID As Integer = 0

#Region " VirtualKeyboard "

    Dim R_Mouse As Process

    Private Sub AddSubscriber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' This fires from any focused control because the load handler turns KeyPreview on.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub AddSubscriber_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If (Not R_Mouse Is Nothing) AndAlso (Not R_Mouse.HasExited) Then
            R_Mouse.Kill()
        End If
    End Sub

#End Region

#Region " AddKiosk_Load "

    Private Sub AddKiosk_Load() Handles MyBase.Load
        Try

            Me.KeyPreview = True
            ReceiptUtilities.SelectPersianInput()

            '-----------------------------------------------------
            If Me.SubscriberID = 0 Then

            Else

                ' A query failure returns Nothing and an unknown ID returns zero rows; both cases
                ' show a message and close the form.
                Dim DT As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Kiosks WHERE KioskID =" & SubscriberID, True, 30, True, True)
                If DT Is Nothing Then
                    MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.Exclamation, DatabaseHelper.MessageTitle)
                    Me.Close()
                Else
                    If DT.Rows.Count = 0 Then
                        MsgBox("هیچ ردیفی وجود ندارد!", MsgBoxStyle.Exclamation, DatabaseHelper.MessageTitle)
                        Me.Close()
                    Else
                        Me.InstanceNameTxt.Text = If(DT.Rows(0)("InstanceName") Is DBNull.Value, "", DT.Rows(0)("InstanceName"))
                        Me.PCNameTxt.Text = If(DT.Rows(0)("PC_Name") Is DBNull.Value, "", DT.Rows(0)("PC_Name"))
                        Me.PlaceTxt.Text = If(DT.Rows(0)("Place") Is DBNull.Value, "", DT.Rows(0)("Place"))
                        Me.IPTxt.Text = If(DT.Rows(0)("IP") Is DBNull.Value, "", DT.Rows(0)("IP"))
                        Me.CBActive.Checked = If(DT.Rows(0)("Active") Is DBNull.Value, False, DT.Rows(0)("Active"))

                        Dim SettingsData As Byte() = If(DT.Rows(0)("Settings") Is DBNull.Value, Nothing, DT.Rows(0)("Settings"))
                        If Not SettingsData Is Nothing Then
                            ' Only the first byte is read, one bit per language: a stored 5 (1+4)
                            ' checks CBFa and CBAr and leaves CBEn clear.
                            Me.CBFa.Checked = SettingsData(0) And 1
                            Me.CBEn.Checked = SettingsData(0) And 2
                            Me.CBAr.Checked = SettingsData(0) And 4
                        End If
                    End If
                End If
            End If
            '-----------------------------------------------------
        Catch ex As Exception
            ' Errors are logged, not rethrown, so the form stays open with whatever fields were
            ' filled before the failure.
            ex.Source = "AddKiosk_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

#End Region

#Region " SaveButt "

    Private Sub SaveButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButt.Click
        If Me.InstanceNameTxt.Text.Replace(" ", "") = "" Then
            MsgBox("لطفاً نام مجازی کیوسک را وارد کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
        ElseIf Me.PCNameTxt.Text.Replace(" ", "") = "" Then
            MsgBox("لطفاً نام رایانه کیوسک را وارد کنید!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
        Else
            Dim IP As String = Me.IPTxt.Text
            ' An empty IP is allowed. Otherwise it needs exactly four dot-separated parts, each made
            ' of digits only with a value from 0 to 255.
            If IP <> "" AndAlso Not (IP.Split("."c).Length = 4 And IsNumeric(IP.Replace(".", "")) And IsValidOctets(IP)) Then
                MsgBox("قالب وارد شده برای IP صحیح نمی‌باشد!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            End If

            '-------------------------------------------------------
            Dim DT As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Kiosks WHERE InstanceName = N'" & Me.InstanceNameTxt.Text.Replace("'", "''") & "' AND KioskID<>" & SubscriberID, True, 30, True, True)

            If DT Is Nothing Then
                MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.Exclamation, DatabaseHelper.MessageTitle)
                Exit Sub
            End If

            ' Any row here is another kiosk with the same name. KioskID<>SubscriberID lets an
            ' edited kiosk keep its own name, while in add mode with ID 0 every matching row
            ' counts.
            If DT.Rows.Count > 0 Then
                MsgBox("این نام تکراری است!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            End If
            '-------------------------------------------------------
            Dim SettingsData As Short
            ' These bits mirror the load handler's decoding. The sum is at most 7, so it fits in
            ' the single byte passed to SaveKiosk.
            SettingsData += If(Me.CBFa.Checked, 1, 0)
            SettingsData += If(Me.CBEn.Checked, 2, 0)
            SettingsData += If(Me.CBAr.Checked, 4, 0)

            '-------------------------------------------------------
            If DatabaseHelper.SaveKiosk(Me.InstanceNameTxt.Text, Me.PCNameTxt.Text, Me.PlaceTxt.Text, Me.IPTxt.Text, Me.CBActive.Checked, New Byte() {SettingsData}, SubscriberID) Then
                Dim Result As MsgBoxResult = MsgBox("با موفقیت ثبت شد. ", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                ' OK tells the caller the record was stored; closing without saving leaves the
                ' default result.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            Else
                MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle)
            End If
        End If

    End Sub

    Friend Shared Function IsValidOctets(ByVal IP As String) As Boolean
        For Each Part As String In IP.Split("."c)
            Dim Octet As Byte
            If Not Byte.TryParse(Part, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, Octet) Then Return False
        Next
        Return True
    End Function

#End Region

#Region " GotFocus "

    Private Sub EnglishTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PCNameTxt.GotFocus, IPTxt.GotFocus

        ReceiptUtilities.SelectEnglishInput()

    End Sub

    Private Sub PersianTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstanceNameTxt.GotFocus, PlaceTxt.GotFocus

        ReceiptUtilities.SelectPersianInput()

    End Sub

#End Region

#Region " VirtualKeyboardButt "

    Private Sub VirtualKeyboardButt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VirtualKeyboardButt.Click

        ' A second click overwrites this reference, so the close handler can end only the latest
        ' keyboard process.
        R_Mouse = Process.Start("osk.exe")

    End Sub

#End Region

End Class
