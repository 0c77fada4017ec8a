Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CheckedChanged also fires when code sets Checked, so loading values into these boxes saves
    ''' them again. Handler numbers do not follow the control numbers, so match them by the Handles
    ''' clause.
    ''' </summary>
    Private Sub HandleCheckBox1Changed(sender As Object, e As EventArgs) Handles CheckBox186.CheckedChanged
        ' The cast throws if a control of another type is added to a Handles clause.
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox2Changed(sender As Object, e As EventArgs) Handles CheckBox188.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox3Changed(sender As Object, e As EventArgs) Handles CheckBox189.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox4Changed(sender As Object, e As EventArgs) Handles CheckBox190.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox5Changed(sender As Object, e As EventArgs) Handles CheckBox191.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox6Changed(sender As Object, e As EventArgs) Handles CheckBox192.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleButton1Click(sender As Object, e As EventArgs) Handles Button194.Click
        ApplyAppsetChangesClick(CType(sender, Button), e)
    End Sub

    Private Sub HandleCheckBox7Changed(sender As Object, e As EventArgs) Handles CheckBox196.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox8Changed(sender As Object, e As EventArgs) Handles CheckBox197.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox9Changed(sender As Object, e As EventArgs) Handles CheckBox198.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    Private Sub HandleCheckBox10Changed(sender As Object, e As EventArgs) Handles CheckBox199.CheckedChanged
        SaveSelection(CType(sender, CheckBox), e)
    End Sub

    ''' <summary>
    ''' Values are implicit: Admin is 0 and SEP is 1, so inserting or reordering members changes
    ''' them.
    ''' </summary>
    Enum LoginRoll
        Admin                       ' 管理者権限　変更・設定　0
        SEP

    End Enum
End Class
