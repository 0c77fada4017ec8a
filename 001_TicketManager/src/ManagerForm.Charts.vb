' Builds charts from the report and invoice grids and exports any of three grids to a text file.
' Both chart handlers re-parent and clear the one shared ChartPanel. Each copies grid rows into a
' DataTable whose series come in numbered pairs of "Val:n:label" and "Title:n" columns, then hands
' it to App.ReceiptUtilities.BuildChart. Errors in the chart handlers go to
' App.ReceiptUtilities.LogException, and the export handler shows a message box on error.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks
Imports System.IO
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Text
Imports System.Data
Imports OnBarcode.Barcode.ASPNET
Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    Private Sub BuildDateChart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartButtDate.Click
        Try
            ' The one chart panel moves to the tab whose chart button was pressed.
            DateReportTab.Controls.Add(ChartPanel)
            ChartPanel.BringToFront()
            ChartPanel.Controls.Clear()
            ' Location and size are copied from DGVReport so the chart covers the report grid
            ' exactly.
            ChartPanel.Location = DGVReport.Location
            ChartPanel.Size = DGVReport.Size
            Dim DT As New DataTable

            ' Per-topic breakdown is used only when the breakdown box is checked and neither
            ' severance box is; every other combination, including breakdown plus a severance box,
            ' takes the date/time branch.
            If BreakdownCheckBox.Checked = True And CBDateSeverance.Checked = False And CBTimeSeverance.Checked = False Then
                DT.Columns.Add("Val:1:فروش:دسته جنس")
                DT.Columns.Add("Title:1")
                If DGVReport.DataSource IsNot Nothing Then
                    For Each dr As DataRow In DGVReport.DataSource.rows
                        Dim NewDR As DataRow = DT.NewRow
                        ' The two currency totals are added before scaling, so TPrice 50000 and
                        ' TPrice_Foreign 20000 give (20000 + 50000) / 1000 = 70.
                        NewDR("Val:1:فروش:دسته جنس") = (dr("TPrice_Foreign") + dr("TPrice")) / 1000
                        NewDR("Title:1") = dr("Topic")
                        DT.Rows.Add(NewDR)
                    Next

                    ChartPanel.Controls.Add(App.ReceiptUtilities.BuildChart(DT, ChartPanel.Width, ChartPanel.Height, "White", ChartTypeComboBox.SelectedIndex, "خرید", "جنس", "هزار ریال", False))
                End If
            Else
                ' Two series share one table: domestic amounts under pair 3 and foreign amounts
                ' under pair 4, each row feeding both.
                DT.Columns.Add("Val:3:ایرانی")
                DT.Columns.Add("Title:3")
                DT.Columns.Add("Val:4:خارجی")
                DT.Columns.Add("Title:4")

                If DGVReport.DataSource IsNot Nothing Then
                    For Each dr As DataRow In DGVReport.DataSource.rows
                        Dim NewDR As DataRow = DT.NewRow
                        ' Each amount is divided by 10000, so a TPrice of 50000 plots as 5.
                        NewDR("Val:3:ایرانی") = dr("TPrice") / 10000
                        NewDR("Val:4:خارجی") = dr("TPrice_Foreign") / 10000
                        ' If neither severance box is checked, both title columns stay empty for
                        ' every row.
                        If CBDateSeverance.Checked = True Then
                            NewDR("Title:3") = dr("FactureDate")
                            NewDR("Title:4") = dr("FactureDate")
                        ElseIf CBTimeSeverance.Checked = True Then
                            NewDR("Title:3") = dr("FactureTime")
                            NewDR("Title:4") = dr("FactureTime")
                        End If
                        DT.Rows.Add(NewDR)
                    Next

                    ChartPanel.Controls.Add(App.ReceiptUtilities.BuildChart(DT, ChartPanel.Width, ChartPanel.Height, "White", ChartTypeComboBox.SelectedIndex, "خرید", "زمان", "هزار تومان", False))
                End If
            End If
        Catch ex As Exception

            ' Source is overwritten so the logged exception names the handler it came from.
            ex.Source = "ChartButtDate_Click"
            App.ReceiptUtilities.LogException(ex, False)

        End Try
    End Sub

    Private Sub BuildTotalChart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartButtFacture.Click
        Try
            ' The panel is moved to the invoice tab but keeps whatever location and size it last
            ' had.
            OrderTab.Controls.Add(ChartPanel)
            ChartPanel.BringToFront()
            ChartPanel.Controls.Clear()
            Dim DT As New DataTable
            DT.Columns.Add("Val:1:کل")
            DT.Columns.Add("Title:1")
            DT.Columns.Add("Val:4:نقد")
            DT.Columns.Add("Title:4")
            ' The discount series exists only while the discount column is shown, and the loop
            ' below repeats this check so it never writes to a column the table lacks.
            If DGVFacture.Columns(DiscountColumn.Name).Visible = True Then
                DT.Columns.Add("Val:5:تخفیف")
                DT.Columns.Add("Title:5")
            End If
            If DGVFacture.DataSource IsNot Nothing Then

                For Each dr As DataRow In DGVFacture.DataSource.rows
                    Dim NewDR As DataRow = DT.NewRow
                    NewDR("Val:1:کل") = dr("TPrice") / 10000
                    NewDR("Title:1") = dr("FactureDate")
                    ' Cash is the amount of the invoices paid in cash (PayBillTypeID 1).
                    NewDR("Val:4:نقد") = If(dr("PayBillTypeID") = 1, dr("TPrice"), 0) / 10000
                    NewDR("Title:4") = dr("FactureDate")


                    If DGVFacture.Columns(DiscountColumn.Name).Visible = True Then
                        NewDR("Val:5:تخفیف") = dr("Discount") / 10000
                        NewDR("Title:5") = dr("FactureDate")
                    End If

                    DT.Rows.Add(NewDR)

                Next

                ChartPanel.Controls.Add(App.ReceiptUtilities.BuildChart(DT, ChartPanel.Width, ChartPanel.Height, "White", ChartTypeComboBox.SelectedIndex, "خرید", "زمان", "هزار تومان", False))

            End If
        Catch ex As Exception

            ex.Source = "ChartButt_Click"
            App.ReceiptUtilities.LogException(ex, False)

        End Try
    End Sub

    ''' <summary>
    ''' The three buttons are told apart by name, and any button other than payments or customer
    ''' exports DGVReport.
    ''' </summary>
    Private Sub ExportGridToCsv(ByVal sender As System.Windows.Forms.Button, ByVal e As System.EventArgs) Handles ExportPaymentsButton.Click, ExportDateReportButt.Click, ExportExcelCustomerButton.Click
        Dim line As String = ""
        Dim Dv As DataGridView

        Try
            ' Buttons are matched by Name, so renaming a button changes which grid is exported.
            If sender.Name = ExportPaymentsButton.Name Then
                Dv = DGVFacture
            ElseIf sender.Name = ExportExcelCustomerButton.Name Then
                Dv = DGV_Customer
            Else
                Dv = DGVReport
            End If

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "Excel Files (*.csv*)|*.csv"
            If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                ' The file is written as Unicode text, with values separated by tabs, and an
                ' existing file is overwritten.
                Dim outputFile As New StreamWriter(saveFileDialog1.FileName, False, Encoding.Unicode)
                Dim val As String
                For col As Integer = 0 To Dv.Columns.Count - 1
                    ' Edit and Factures columns are skipped in both the header and the data rows,
                    ' keeping the two aligned.
                    If Dv.Columns(col).DataPropertyName = "Edit" Or _
                        Dv.Columns(col).DataPropertyName = "Factures" Then Continue For
                    ' Hidden columns and columns 5 pixels wide or narrower are left out.
                    If Dv.Columns(col).Visible = True AndAlso Dv.Columns(col).Width > 5 Then

                        val = Dv.Columns(col).HeaderText
                        ' A tab follows every value except one taken from the grid's last column.
                        If col <> Dv.Columns.Count - 1 Then
                            line += val & vbTab
                        Else
                            line += val
                        End If

                    End If
                Next

                outputFile.WriteLine(line)
                line = ""

                ' Rows are read through the grid, so they follow its current sort order and carry
                ' its formatted values.
                For row As Integer = 0 To Dv.Rows.Count - 1
                    For col As Integer = 0 To Dv.Columns.Count - 1
                        If Dv.Columns(col).DataPropertyName = "Edit" Or _
                        Dv.Columns(col).DataPropertyName = "Factures" Then Continue For
                        If Dv.Columns(col).Visible = True AndAlso Dv.Columns(col).Width > 5 Then
                            ' DBNull cells become empty strings.
                            If Not TypeOf Dv(col, row).FormattedValue Is DBNull Then
                                ' Commas are stripped from numbers such as "1,250", giving "1250",
                                ' and CR and LF become spaces so each grid row stays on one output
                                ' line.
                                val = Dv(col, row).FormattedValue.ToString.Replace(",", "").Replace(vbCr, " ").Replace(vbLf, " ")
                            Else
                                val = ""
                            End If
                            If col <> Dv.Columns.Count - 1 Then
                                line += val & vbTab
                            Else
                                line += val
                            End If
                        End If
                    Next
                    ' The line buffer is written and reset after each row, so rows never run
                    ' together.
                    outputFile.WriteLine(line)
                    line = ""

                Next
                outputFile.Close()
                MsgBox("انجام شد.", vbMsgBoxRight Or vbMsgBoxRtlReading, "پیام")
            End If
        Catch Ex As Exception
            MessageBox.Show("Error occured while writing to the file." & Ex.ToString)
        Finally
            FileClose(1)
        End Try

    End Sub

End Class
