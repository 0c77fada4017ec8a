Public Class SelectedPlace
    Public Bytes As New List(Of Byte)
    Private _UpdateFlag As Boolean
    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' A value still being typed is committed first (its check may refuse it and keep the dialog open).
        If Not PlaceGrid.EndEdit() Then Exit Sub
        Bytes = New List(Of Byte)
        For Each row As DataGridViewRow In PlaceGrid.Rows
            If CBool(row.Cells(SelectColumn.Name).FormattedValue) Then
                ' CByte raises an OverflowException for place codes outside 0 to 255.
                Bytes.Add(CByte(row.Cells(PlaceIdColumn.Name).Value))
            End If

        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub PlaceGrid_CellContentClick(sender As DataGridView, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles PlaceGrid.CellContentClick
        ' Only a click on the header cell of the select column toggles every row; clicks on body
        ' cells keep the grid's own checkbox behaviour.
        If e.RowIndex <> -1 OrElse sender.Columns(e.ColumnIndex).Name <> SelectColumn.Name Then Exit Sub
        ' The flag alternates between select-all and clear-all regardless of the rows' current
        ' ticks, so the first header click ticks every row.
        _UpdateFlag = Not _UpdateFlag
        For i As Integer = 0 To sender.Rows.Count - 1
            sender.Rows(i).Cells(SelectColumn.Name).Value = _UpdateFlag

        Next
    End Sub

    Private Sub PlaceGrid_CellValidating(sender As DataGridView, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles PlaceGrid.CellValidating
        If e.RowIndex > -1 Then
            If sender.Columns(e.ColumnIndex).Name = DiscountColumn.Name Then
                ' Mono passes the parsed number here rather than the typed text.
                If e.FormattedValue Is Nothing OrElse e.FormattedValue Is DBNull.Value OrElse (e.FormattedValue.ToString = "") Then Exit Sub
                If Not IsNumeric(e.FormattedValue) Then
                    MsgBox("مبلغ باید عدد باشد!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    ' CancelEdit discards the typed value and restores the previous one; Cancel keeps
                    ' Mono's grid from storing the value it parsed before this check.
                    sender.CancelEdit() : e.Cancel = True
                    Exit Sub
                End If
                If e.FormattedValue > sender.Rows(e.RowIndex).Cells(PriceColumn.Name).Value Then
                    MsgBox("تخفیف باید از مبلغ کمتر باشد!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    sender.CancelEdit() : e.Cancel = True
                    Exit Sub
                End If
                If e.FormattedValue < 0 Then
                    MsgBox("تخفیف باید مثبت باشد!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    sender.CancelEdit() : e.Cancel = True
                    Exit Sub
                End If
            End If

        End If
    End Sub
End Class
