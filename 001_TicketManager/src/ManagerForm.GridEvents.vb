' Wires the manager form's grids, roll combo, add-museum button and report radio buttons to their
' handlers. Grid handlers open the invoice dialog, load PNG bytes into image cells, check IP and
' numeric cells before they commit, and report or absorb data errors. The roll combo fills
' DGVRollAccess from an Items query and ticks the items listed for that roll in `_dataTable`. The
' radio handler splits `DatabaseHelper.FactureDate` (packed as year*10000 + month*100 + day) into
' the report's date combos. Several handlers catch exceptions, set `Source` to a handler label and
' pass them to `ReceiptUtilities.LogException`.
Imports System.Drawing.Printing
Imports ThoughtWorks.QRCode.Codec
Imports System.Drawing
Imports System.Data.SqlClient
Imports App

Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

#Region "DataGridView events"

    ''' <summary>
    ''' Only double-clicks on a data row in the invoice-number column of DGVFacture open the
    ''' invoice; header clicks (row -1) and other columns do nothing.
    ''' </summary>
    Private Sub FactureRowDoubleClick(ByVal DGV As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVFacture.CellDoubleClick
        If e.RowIndex > -1 Then
            If DGV.Name = DGVFacture.Name AndAlso DGV.Columns(e.ColumnIndex).Name = FactureNumberColumn.Name Then
                ' The default SelectedFacture instance is closed before `FactureID` is set, then
                ' shown modally with the id read from the same row's id column.
                My.Forms.SelectedFacture.Close()
                My.Forms.SelectedFacture.FactureID = DGV.Rows(e.RowIndex).Cells(FactureIdColumn.Name).Value
                My.Forms.SelectedFacture.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by three grids. Only writable columns whose DataPropertyName contains "Ima" react,
    ''' and the match is case-sensitive.
    ''' </summary>
    Private Sub BrowseImageCell(ByVal DGV As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVMuseum.CellContentDoubleClick, DGVProvince.CellContentDoubleClick, CountriesGrid.CellContentDoubleClick
        Try

            ' Read-only columns leave before any dialog is created, so a locked image cell never
            ' opens a file picker.
            If DGV.Columns(e.ColumnIndex).ReadOnly Then Exit Sub

            Dim OFD As New OpenFileDialog
            Dim CDL As New ColorDialog
            If DGV.Columns(e.ColumnIndex).DataPropertyName.Contains("Ima") Then
                OFD.Filter = "Image Files|*.png"
                If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim F As New IO.FileInfo(OFD.FileName)
                    ' The limit is in bytes: a 500000-byte file is accepted and a 500001-byte file
                    ' is refused.
                    If F.Length > 500000.0 Then
                        MsgBox("حجم فایل مورد نظر بیش از حدمجاز 500kB است!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Else
                        Dim FileStream As New System.IO.FileStream(OFD.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        Dim reader As New System.IO.BinaryReader(FileStream)
                        ' VB array bounds are inclusive, so Length-1 gives exactly Length
                        ' elements. For example, a 1200-byte file gives photodata(1199), which
                        ' holds 1200 bytes.
                        Dim photodata(CInt(FileStream.Length - 1)) As Byte
                        FileStream.Read(photodata, 0, photodata.Length)
                        ' The cell takes the file's bytes, the form its bound varbinary column
                        ' stores (Mono's grid does not convert an Image into them); the image
                        ' column shows them as the picture.
                        DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = photodata
                        FileStream.Close()
                    End If
                End If
                ' This runs whenever the column is an image column, whatever the dialog returned.
                ' Any column bound to LastUpdate in that row gets a fresh stamp.
                For Each item As DataGridViewColumn In DGV.Columns
                    If item.DataPropertyName = "LastUpdate" Then
                        DGV.Rows(e.RowIndex).Cells(item.Name).Value = DatabaseHelper.LastUpdateStamp
                    End If
                Next
            End If
        Catch ex As Exception
            ' The Source label tells the log which handler failed.
            ex.Source = "DGV_CellContentDoubleClick"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' A refused value is discarded (CancelEdit) and the edit cancelled (Cancel): Mono's grid
    ''' stores the value it parsed before this check unless Cancel is set.
    ''' </summary>
    Private Sub ValidateCellInput(ByVal DGV As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGVKiosk.CellValidating, CustomerCategoriesGrid.CellValidating, DGVMuseum.CellValidating
        If e.RowIndex > -1 Then
            ' Columns are matched by name, not by grid, so a column named like IPCol is checked in
            ' any of the three handled grids.
            If DGV.Columns(e.ColumnIndex).Name = IPCol.Name Then
                Dim Val As String = e.FormattedValue
                If (Val.Split(".").Length <> 4 Or (Not IsNumeric(Val.Replace(".", ""))) Or Not AddSubscriber.IsValidOctets(Val)) Then
                    MsgBox("قالب وارد شده برای IP صحیح نمی‌باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                End If
            ElseIf DGV.Columns(e.ColumnIndex).Name = DiscountPerColCustomerCategoryID.Name Then
                ' Zero passes. "-5" passes IsNumeric and is then refused by the sign check below,
                ' and text such as "abc" is refused here.
                If Not IsNumeric(e.FormattedValue) Then
                    MsgBox("درصد باید عدد باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                ElseIf e.FormattedValue < 0 Then
                    MsgBox("درصد باید مثبت باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                End If
            ElseIf DGV.Columns(e.ColumnIndex).Name = PriceColMuseum.Name Then
                If Not IsNumeric(e.FormattedValue) Then
                    MsgBox("مبلغ باید عدد باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                ElseIf e.FormattedValue < 0 Then
                    MsgBox("مبلغ باید مثبت باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                End If
            ElseIf DGV.Columns(e.ColumnIndex).Name = PriceForeignColMuseum.Name Then
                If Not IsNumeric(e.FormattedValue) Then
                    MsgBox("مبلغ باید عدد باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                ElseIf e.FormattedValue < 0 Then
                    MsgBox("مبلغ باید مثبت باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                End If
            ElseIf DGV.Columns(e.ColumnIndex).Name = IntervalTimeCol.Name Then
                If Not IsNumeric(e.FormattedValue) Then
                    MsgBox("مبلغ باید عدد باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                ElseIf e.FormattedValue < 0 Then
                    MsgBox("مبلغ باید مثبت باشد!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    DGV.CancelEdit() : e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub HandleTotalReportDataError(ByVal DGV As DataGridView, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVTotalReport.DataError
        Try
            ' With CBTotalReport checked, data errors in the cashier column become -1 instead of a
            ' message.
            If CBTotalReport.Checked AndAlso DGV.Columns(e.ColumnIndex).Name = CashierColumn.Name Then
                If DGV.Columns.Count > e.ColumnIndex Then
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = -1
                End If
            Else
                ' The message joins row index, column index, the cell's current value and the
                ' exception text with commas.
                MsgBox(e.RowIndex & "," & e.ColumnIndex & "," & DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString & "," & e.Exception.Message)
            End If
        Catch ex As Exception
            ex.Source = "DGVTotalReport_DataError"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub ShowCellErrorMessage(ByVal DGV As DataGridView, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVFacture.DataError, DGVReport.DataError
        ' Only the cell's current value is shown. The exception in `e` is not displayed.
        MsgBox(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString)
    End Sub

#End Region


#Region "Roll Items Combo Selection Change Event"
    Private Sub LoadItemsForRoll(ByVal CMB As ComboBox, ByVal e As System.EventArgs) Handles RollComboBox.SelectedIndexChanged

        ' Any SelectedValue that is not a positive Byte, or an empty combo text, leaves
        ' DGVRollAccess untouched.
        If TypeOf (CMB.SelectedValue) Is Byte AndAlso CMB.SelectedValue > 0 AndAlso CMB.Text <> "" Then
            ' This lists active items that either have no roll or already belong to the chosen
            ' roll. The Byte value is concatenated into the SQL as a number.
            Dim DT As DataTable = DatabaseHelper.ExecuteQuery("SELECT ItemID,Topic FROM Items WHERE Active=1 AND (RollID IS NULL OR RollID=" & CMB.SelectedValue & ")", True, 30, True, True)
            DGVRollAccess.DataSource = DT
            DGVRollAccess.Visible = True
            ' `_dataTable` is searched for the first row whose RollID equals the selection. Its
            ' comma-separated ItemIDs decide which checkboxes are ticked.
            For Each Row As DataRow In _dataTable.Rows
                If Row("RollID") = CMB.SelectedValue Then
                    ' For example, "3,7,12" splits into {"3","7","12"}. A trailing comma adds an
                    ' empty entry, which the `<> ""` test below skips.
                    Dim IDs As String() = Row("ItemIDs").ToString.Split(",")
                    For Each ROW0 As DataGridViewRow In DGVRollAccess.Rows
                        ' Each checkbox is reset to False first, so only rows whose ItemID appears
                        ' in the list end up ticked.
                        ROW0.Cells(SelectCol.Name).Value = False
                        For i As Integer = 0 To IDs.Length - 1
                            ' This is a late-bound comparison of a Byte with a string, so Byte 7
                            ' matches "7". Cells whose ItemID is DBNull or not a Byte are never
                            ' ticked.
                            If ROW0.Cells(ItemIdColumn.Name).Value IsNot DBNull.Value AndAlso TypeOf (ROW0.Cells(ItemIdColumn.Name).Value) Is Byte AndAlso IDs(i) <> "" AndAlso ROW0.Cells(ItemIdColumn.Name).Value = IDs(i) Then ROW0.Cells(SelectCol.Name).Value = True
                        Next
                    Next
                    ' Only the first matching roll row is applied. If none matches, the checkboxes
                    ' keep the grid's defaults.
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

    Private Sub ReloadMuseums(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddMuseumButton.Click
        ' The default AddMuseum instance is closed and reopened modally, with this form as its
        ' owner.
        My.Forms.AddMuseum.Close()
        My.Forms.AddMuseum.ShowDialog(Me)
        ' After the dialog closes, the whole Museums table is reloaded in LayoutIndex order,
        ' whatever the dialog's result.
        Dim DT As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Museums ORDER BY LayoutIndex", True, 30, True, True)
        DGVMuseum.DataSource = DT
    End Sub

    Private Sub ApplyTimeModeSelection(ByVal RB As RadioButton, ByVal e As System.EventArgs) Handles MonthlyReportRadio.CheckedChanged, DailyReportRadio.CheckedChanged
        Try
            Dim FDate As Integer = DatabaseHelper.FactureDate
            ' CheckedChanged fires on both radios, including the one being unchecked. This guard
            ' lets only the newly checked radio act.
            If RB.Checked Then
                If RB.Name = MonthlyReportRadio.Name Then
                    ' Day is the last two digits. For FactureDate 12340507, the day is 07, the
                    ' month is floor(123405.07) Mod 100 = 05, and the year is floor(1234.0507) =
                    ' 1234.
                    DAYCOMBOS.Text = (DatabaseHelper.FactureDate Mod 100).ToString("00")
                    DAYCOMBOF.Text = (DatabaseHelper.FactureDate Mod 100).ToString("00")
                    MONTHCOMBOS.Text = (Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString("00")
                    MONTHCOMBOF.Text = (Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100).ToString("00")
                    YEARCOMBOS.Text = CStr(Math.Floor(DatabaseHelper.FactureDate / 10000))
                    YEARCOMBOF.Text = CStr(Math.Floor(DatabaseHelper.FactureDate / 10000))
                    ' Hours 0–23 and minutes 0–59 span the whole day.
                    HourI.Value = 0
                    HourF.Value = 23
                    MinI.Value = 0
                    MinF.Value = 59
                    ' The end-date controls are hidden and CBToday is shown checked, so only the
                    ' start date is on screen.
                    DAYCOMBOF.Visible = False
                    MONTHCOMBOF.Visible = False
                    YEARCOMBOF.Visible = False
                    Label14.Visible = False
                    LabFDate3.Visible = False
                    Label23.Visible = False
                    CBToday.Visible = True
                    CBToday.Checked = True
                ElseIf RB.Name = DailyReportRadio.Name Then
                    ' This range runs from the 1st of FactureDate's month to its day. For
                    ' 12340507, that is 01/05/1234 to 07/05/1234.
                    DAYCOMBOS.Text = "01"
                    ' `Mod` binds tighter than `+`, so 7 becomes 107, and Substring(1) leaves the
                    ' two-digit "07".
                    DAYCOMBOF.Text = (100 + FDate Mod 100).ToString.Substring(1)
                    MONTHCOMBOS.Text = (100 + Math.Floor(FDate / 100) Mod 100).ToString.Substring(1)
                    MONTHCOMBOF.Text = (100 + Math.Floor(FDate / 100) Mod 100).ToString.Substring(1)
                    YEARCOMBOS.Text = CStr(Math.Floor(FDate / 10000))
                    YEARCOMBOF.Text = CStr(Math.Floor(FDate / 10000))
                    HourI.Value = 0
                    HourF.Value = 23
                    MinI.Value = 0
                    MinF.Value = 59
                    ' The end-date controls come back and CBToday is hidden and cleared.
                    DAYCOMBOF.Visible = True
                    MONTHCOMBOF.Visible = True
                    YEARCOMBOF.Visible = True
                    Label14.Visible = True
                    LabFDate3.Visible = True
                    Label23.Visible = True
                    CBToday.Visible = False
                    CBToday.Checked = False
                End If
            End If
        Catch ex As Exception
            ' The Source label identifies this handler in the exception log.
            ex.Source = "RButt_CheckedChanged"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

End Class
