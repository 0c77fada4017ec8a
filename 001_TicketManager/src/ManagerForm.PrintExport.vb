' Lets a manager print whichever report grid is on screen, and pick a customer from a lookup
' dialog. For printing, the handler builds title, header and summary text from the form's date,
' time and total controls. It preloads that text into the PrintText dialog so it can be edited
' there. If the user confirms, it copies the dialog's boxes into a PrintDGVCopy and prints the
' visible grid. Customer selection fills SelectCustomer's grid from the Customers table, then
' moves the chosen row's CustomerID into CustomerComboBox.
Imports App

Partial Public Class ManagerForm
    Inherits Form

    Private Sub PrintButt_Click(sender As Object, e As EventArgs) Handles PrintButt.Click
        Try
            ' The three tests are joined with Or, so a visible grid with zero rows blocks printing
            ' even if another visible grid has rows.
            If (DGVTotalReport.Visible AndAlso DGVTotalReport.RowCount = 0) Or (DGVReport.Visible AndAlso DGVReport.RowCount = 0) Or (DGVFacture.Visible AndAlso DGVFacture.RowCount = 0) Then
                MsgBox("هیچ ردیفی برای چاپ وجود ندارد!", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            End If

            Dim tmpPDGV As New PrintDGVCopy
            ' Only newTitle, newTextCLeft and newContRows are ever given text below. The other
            ' variables reach the dialog as empty strings.
            Dim newTitle As String = ""
            Dim newTextCLeft As String = ""
            Dim newTextCRight As String = ""
            Dim newTextRLeft As String = ""
            Dim newTextRRight As String = ""
            Dim newTextLLeft As String = ""
            Dim newTextLRight As String = ""
            Dim newFooterLeft As String = ""
            Dim newFooterCenrer As String = ""
            Dim newFooterRight As String = ""

            ' When neither radio is checked, the title stays empty and only the time lines that
            ' follow are added.
            If MonthlyReportRadio.Checked Then
                newTitle = "گزارش فروش روزانه صندوق"
                newTextCLeft = "تاریخ: " & YEARCOMBOS.Text & "/" & MONTHCOMBOS.Text & "/" & DAYCOMBOS.Text & vbNewLine
            ElseIf DailyReportRadio.Checked Then
                newTitle = "گزارش فروش صندوق"
                newTextCLeft = "از تاریخ: " & YEARCOMBOS.Text & "/" & MONTHCOMBOS.Text & "/" & DAYCOMBOS.Text & vbNewLine & "تا تاریخ: " & YEARCOMBOF.Text & "/" & MONTHCOMBOF.Text & "/" & DAYCOMBOF.Text & vbNewLine
            End If
            ' Adding 100 and dropping the first digit pads to two digits: hour 7 gives 107, which
            ' becomes "07". The print time comes from ItemCount read as hours and minutes, so 930
            ' gives "09:30". FactureDate is split by division, so 12345678 gives 1234/56/78.
            newTextCLeft &= "از ساعت: " & (HourI.Value + 100).ToString.Substring(1) & ":" & (MinI.Value + 100).ToString.Substring(1) & vbNewLine & "تا ساعت: " & (HourF.Value + 100).ToString.Substring(1) & ":" & (MinF.Value + 100).ToString.Substring(1) & vbNewLine & "زمان و تاریخ چاپ: " & (Math.Floor(DatabaseHelper.ItemCount / 100) + 100).ToString.Substring(1) & ":" & (DatabaseHelper.ItemCount Mod 100 + 100).ToString.Substring(1) & "    " & Math.Floor(DatabaseHelper.FactureDate / 10000) & "/" & Math.Floor(DatabaseHelper.FactureDate / 100) Mod 100 & "/" & DatabaseHelper.FactureDate Mod 100
            Dim newContRows As String = ""
            ' Summary rows are built only when DGVTotalReport is hidden. The layout used depends on
            ' which summary boxes are visible.
            If Not DGVTotalReport.Visible Then
                ' A visible TnotPayTxt gives seven rows (sales, unpaid, cancelled, discount, cash,
                ' invoice count, museum count). A hidden TMuseumNumber gives four rows. Otherwise
                ' only sales and museum count are printed.
                If TnotPayTxt.Visible Then
                    newContRows = Label11.Text & "                " & TSell.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                                & Label3.Text & "             " & TnotPayTxt.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                               & Label4.Text & "                    " & TCancelTxt.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                                & Label10.Text & "                    " & TDiscount.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                               & Label08.Text & "        " & TCash.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                               & LbFactorCount.Text & "                " & TFactureNumber.Text & " عدد" & vbNewLine _
                                & Label12.Text & "                 " & TMuseumNumber.Text & " عدد"
                ElseIf Not TMuseumNumber.Visible Then
                    newContRows = Label11.Text & "                " & TSell.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                               & Label10.Text & "                    " & TDiscount.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                               & Label08.Text & "        " & TCash.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                               & LbFactorCount.Text & "                " & TFactureNumber.Text & " عدد"
                Else
                    newContRows = Label11.Text & "                " & TSell.Text & " " & DatabaseHelper.ReservedLabel & vbNewLine _
                   & Label12.Text & "                 " & TMuseumNumber.Text & " عدد"
                End If

                ' These checks make sure an item is selected before column 0 (FullName) of the
                ' selected item is read as the cashier name.
                If CBCashierSelect.Checked AndAlso CBUser.Text <> "" AndAlso CBUser.SelectedValue IsNot Nothing AndAlso TypeOf CBUser.SelectedValue Is Integer Then
                    ' This line lives inside the hidden-DGVTotalReport branch, so a totals
                    ' printout never names a cashier.
                    newTextCLeft &= (vbNewLine & "صندوق‌دار: " & CBUser.SelectedItem(0))
                End If
            End If

            ' PrintText is closed before it is filled, so the dialog opens fresh with this call's
            ' text.
            PrintText.Close()
            ' The variable-to-box pairing is not one-to-one by name. For example, the dated header
            ' text goes to HeaderRightBox and the summary rows go to FooterRightBox.
            PrintText.TitleBox.Text = newTitle
            PrintText.HeaderCenterBox.Text = newTextCRight
            PrintText.HeaderRightBox.Text = newTextCLeft
            PrintText.HeaderLeftBox.Text = newTextRLeft
            PrintText.TitleCenterNoteBox.Text = newTextRRight
            PrintText.TitleRightNoteBox.Text = newFooterLeft
            PrintText.TitleLeftNoteBox.Text = newFooterCenrer
            PrintText.FooterCenterBox.Text = newFooterRight
            PrintText.FooterRightBox.Text = newContRows
            PrintText.FooterLeftBox.Text = newTextLLeft
            PrintText.FooterTextBox.Text = newTextLRight

            ' Cancelling the dialog prints nothing, and any edits are dropped.
            If PrintText.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Values are read back from the dialog's boxes rather than the local variables, so
                ' text the user edited there is what gets printed.
                tmpPDGV.PrintTitle = PrintText.TitleBox.Text
                tmpPDGV.PrintTextCenter = PrintText.HeaderCenterBox.Text
                tmpPDGV.PrintTextRight = PrintText.HeaderRightBox.Text
                tmpPDGV.PrintTextLeft = PrintText.HeaderLeftBox.Text
                tmpPDGV.PrintTextCenter_ = PrintText.TitleCenterNoteBox.Text
                tmpPDGV.PrintTextRight_ = PrintText.TitleRightNoteBox.Text
                tmpPDGV.PrintTextLeft_ = PrintText.TitleLeftNoteBox.Text
                tmpPDGV.PrintFooterCenter = PrintText.FooterCenterBox.Text
                tmpPDGV.PrintFooterRight = PrintText.FooterRightBox.Text
                tmpPDGV.PrintFooterLeft = PrintText.FooterLeftBox.Text
                tmpPDGV.PrintFooter = PrintText.FooterTextBox.Text
                tmpPDGV.NewFontRows = New Font("B Mitra", 11, FontStyle.Regular)
                tmpPDGV.FastPrint = DatabaseHelper.FastPrint
                ' ColumnCount always comes from DGVFacture, whichever grid is printed.
                If DGVTotalReport.Visible Then
                    ' Grids are tried in order (total report, report, facture), and only the first
                    ' visible one is printed.
                    tmpPDGV.ColumnCount = DGVFacture.Columns.Count - 1
                    tmpPDGV.PrintTheDataGridView(DGVTotalReport, Nothing)
                ElseIf DGVReport.Visible Then
                    tmpPDGV.ColumnCount = DGVFacture.Columns.Count - 1
                    tmpPDGV.PrintTheDataGridView(DGVReport, Nothing)
                ElseIf DGVFacture.Visible Then
                    tmpPDGV.ColumnCount = DGVFacture.Columns.Count - 1
                    tmpPDGV.PrintTheDataGridView(DGVFacture, Nothing)
                End If
            End If
        Catch ex As Exception
            ' Source is overwritten so the logged entry names this handler. The exception is then
            ' logged without being rethrown, so the click ends quietly.
            ex.Source = "PrintButt_Click"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Sub CustomerComboBox_Click(sender As Object, e As EventArgs) Handles CustomerComboBox.Click
        ' Closing first makes ShowDialog below open a fresh dialog holding only the newly loaded
        ' table.
        SelectCustomer.Close()
        ' Each customer row comes back with an extra SelectVal column fixed at 0 for the selection
        ' grid.
        Dim tmpTable As DataTable = DatabaseHelper.ExecuteQuery("SELECT CustomerCode,CustomerID,FullName,Phone,Mobile,Address,0 AS SelectVal FROM Customers ", True, 30, True, True)
        SelectCustomer.CustomerGrid.DataSource = tmpTable
        SelectCustomer.ShowDialog()
        ' SelectedRow stays Nothing when the dialog closes without a choice, and the combo box is
        ' then left unchanged.
        If SelectCustomer.SelectedRow IsNot Nothing Then
            Dim SelectedID As String = SelectCustomer.SelectedRow.Item("CustomerID").ToString
            ' Selecting by the CustomerID value lets the combo box find the matching customer
            ' entry.
            CustomerComboBox.SelectedValue = SelectCustomer.SelectedRow.Item("CustomerID")
        End If
    End Sub

    Private Sub ExportButt_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ExportGridToCsv(sender As Object, e As EventArgs)

    End Sub
End Class
