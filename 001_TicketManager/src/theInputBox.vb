' A dialog that collects one line of text, confirmed through OkButton, with Escape closing it and
' Enter confirming only when EnterActive is set. On load it switches input to Persian and fills
' the day, month and year boxes from the numeric FactureDate.
Imports App

Public Class theInputBox

    Public NumberOnly As Boolean
    Public EnterActive As Boolean
    ''' <summary>
    ''' The minimum character count checked in OkButton_Click, with spaces counted.
    ''' </summary>
    Public MinLength As UShort

    Private Sub theInputBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub theInputBox_Me_Load() Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ReceiptUtilities.SelectPersianInput()
            ' Adding 100 and dropping the first character pads the value to two digits, so 7
            ' becomes 107 and then "07".
            DayComboBox.Text = (100 + (DatabaseHelper.FactureDate Mod 100)).ToString.Substring(1)
            ' Dividing by 100 and taking the remainder mod 100 gives the middle two digits, which
            ' are padded the same way.
            MonthComboBox.Text = (100 + Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString.Substring(1)
            YearComboBox.Text = Math.Floor(DatabaseHelper.FactureDate / 10000)
        Catch ex As Exception
            ex.Source = "theInputBox_Me_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Input made only of spaces is rejected even when MinLength is zero, but spaces still
        ' count toward the length.
        If InputTextBox.Text.Replace(" ", "") <> "" And InputTextBox.Text.Length >= MinLength Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("طول ورودی کمتر از حد مجاز است!", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
        End If
    End Sub

    Private Sub InputTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InputTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            If EnterActive Then
                OkButton_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub InputTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InputTextBox.KeyPress
        If NumberOnly Then
            ' Control characters such as Backspace still pass, so the user can edit.
            If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
                'not a number or a control - swallow the keypress
                e.Handled = True
            End If
            If Char.IsLetter(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub


End Class
