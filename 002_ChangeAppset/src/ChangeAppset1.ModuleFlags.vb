' Routes check-state changes from ten checkboxes on the form through one shared SaveSelection
' call, passing each the sender cast to CheckBox along with the original event arguments, and
' declares the nested LoginRoll enumeration.
Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ten handlers differ only in their Handles clause; each fires on every toggle, checking
    ''' or unchecking, and CType throws InvalidCastException if the sender is not a CheckBox.
    ''' </summary>
    Private Sub HandleCheckBox1Changed(sender As Object, e As EventArgs) Handles IncludeDataCheckBox.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox2Changed(sender As Object, e As EventArgs) Handles IncludeSchemaCheckBox.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox3Changed(sender As Object, e As EventArgs) Handles OptionCheckBox3.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox4Changed(sender As Object, e As EventArgs) Handles OptionCheckBox4.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox5Changed(sender As Object, e As EventArgs) Handles OptionCheckBox5.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox6Changed(sender As Object, e As EventArgs) Handles OptionCheckBox6.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox7Changed(sender As Object, e As EventArgs) Handles OptionCheckBox7.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox8Changed(sender As Object, e As EventArgs) Handles OptionCheckBox8.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox9Changed(sender As Object, e As EventArgs) Handles OptionCheckBox9.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox10Changed(sender As Object, e As EventArgs) Handles OptionCheckBox10.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    ''' <summary>
    ''' Members take implicit values in declaration order, so Admin is 0 and SEP is 1; inserting a
    ''' member before SEP would shift its value.
    ''' </summary>
    Enum LoginRoll
        Admin                       ' 管理者権限　変更・設定　0
        SEP

    End Enum
End Class
