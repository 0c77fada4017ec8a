' Prints the rows of a grid bound to a DataTable as an English receipt, either through a preview
' dialog or straight to the printer. Print_DataGridView collects the visible column headers into
' FinalColumns, resets the paging state, then picks the printer and the paper (A5 when one is
' listed). PrintDoc then raises BeginPrint, which builds the string formats and sums the widths of
' the chosen columns. It then raises PrintPage once per page; each call scales those widths to the
' page and draws the header, rows, barcode and footer. All state is shared: rowStart and
' FooterFinished carry the position from one page to the next, so two jobs running at once would
' disturb each other.
Imports OnBarcode.Barcode
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class PrintDGVEn
#Region "Share"
    Public Shared MyName As String = ""
    ''' <summary>
    ''' HeaderMessage is printed first and then this text, each as a block whose height comes from
    ''' its count of line-feed separated lines; an empty block is skipped.
    ''' </summary>
    Public Shared HeaderText As String = ""
    Public Shared HeaderMessage As String = ""
    Public Shared PrintDate As String = ""
    Public Shared PrintTime As String = ""
    ''' <summary>
    ''' Handed to PrintDGV.DrawTicketBarcode, which draws it under the grid.
    ''' </summary>
    Public Shared PrintBarcode As String = ""
    Public Shared PrintNumber As String = ""
    ''' <summary>
    ''' The "Visit time" line is printed only when this is not empty.
    ''' </summary>
    Public Shared DeliveryTime As String = ""
    ''' <summary>
    ''' Printed under the barcode; its line count also sets how much room the last row must leave
    ''' free.
    ''' </summary>
    Public Shared PrintFooter As String = ""
    ''' <summary>
    ''' DataSource must be a DataTable, and each printed column's Name must match a DataTable
    ''' column, because cells are read by that name.
    ''' </summary>
    Public Shared datagrid As DataGridView
    Public Shared _PrinterName As String
    ''' <summary>
    ''' The last TitleRowCount rows of the table print as summary rows, which read the "Topic" and
    ''' "TPrice" columns.
    ''' </summary>
    Public Shared TitleRowCount As Integer
    Public Shared ColumnCount As Integer
#End Region
#Region "Private"
    ''' <summary>
    ''' 1-based index of the first table row to draw on the next page.
    ''' </summary>
    Private Shared rowStart As Short
    Private Shared HasMorePages As Boolean
    Private Shared CurrentRow As Short
    ''' <summary>
    ''' ColumnLefts, ColumnWidths and ColumnTitles are parallel: index c describes the same printed
    ''' column in each.
    ''' </summary>
    Private Shared ColumnLefts As New ArrayList()
    Private Shared ColumnWidths As New ArrayList()
    Private Shared ColumnTitles As New ArrayList()
    Private Shared CurrentColIndex, CurrentRowIndex As Short
    Private Shared CurrentCell As DataGridViewCell
    Private Shared TempTextBox As TextBox
    ''' <summary>
    ''' Sum of the grid widths of the printed columns, set in BeginPrint; PrintPage divides by it to
    ''' scale columns to the page.
    ''' </summary>
    Private Shared FirstColumRightMargin As Short
#End Region
#Region "BackGroundItem"
    ''' <summary>
    ''' Built in BeginPrint, which PrintDocument raises before the first PrintPage.
    ''' </summary>
    Private Shared BGRowTopic1 As Drawing.StringFormat
    Private Shared BGRowTopic2 As Drawing.StringFormat
    Private Shared BGRowTopic3 As Drawing.StringFormat
    Private Shared BGRowTopic4 As Drawing.StringFormat
    Private Shared BGRowTopic5 As Drawing.StringFormat
    Private Shared BGRowTopic6 As Drawing.StringFormat
    Private Shared BGRowTopic7 As Drawing.StringFormat
    Private Shared BGRowCenter As Drawing.StringFormat
#End Region

    ''' <summary>
    ''' WithEvents lets BeginPrint bind through Handles; PrintPage is attached in
    ''' Print_DataGridView.
    ''' </summary>
    Public Shared WithEvents PrintDoc As New PrintDocument
#Region "PrintStarting"
    Public Shared Sub Print_DataGridView()
        Try
            datagrid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            VisibleColumns.Clear()
            '~~~~~1-Column Titles
            For Each col As DataGridViewColumn In datagrid.Columns
                If col.Visible = False Then : Else
                    VisibleColumns.Add(col.HeaderText)
                End If
            Next
            ' True makes the next page drawn the first of a job, so it gets the logo and header
            ' block.
            FooterFinished = True
            ' Reverses the visible header texts; later code only checks whether a header is in
            ' this list, so placement follows the grid's column order.
            For i As Integer = 0 To VisibleColumns.Count - 1 Step 1
                FinalColumns.Add(VisibleColumns(VisibleColumns.Count - 1 - i))
            Next
            rowStart = 1
            HasMorePages = True
            CurrentRow = 0

            ColumnLefts.Clear()
            ColumnWidths.Clear()
            ColumnTitles.Clear()

            CurrentColIndex = 0
            CurrentRowIndex = 0

            Dim preview As PrintPreviewDialog = New PrintPreviewDialog()

            preview.Document = PrintDoc
            PrintDoc.DefaultPageSettings.Margins = margins
            PrintDoc.PrinterSettings.PrinterName = App.DatabaseHelper.PrinterName

            If PrintDoc.PrinterSettings.PaperSizes.Count = 0 Then
                MsgBox("تنظیمات چاپگر صحیح نیست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Exit Sub
            End If

            ' Removing first leaves exactly one handler, however often this is called; otherwise
            ' every call would add another and each page would be drawn once per handler.
            RemoveHandler PrintDoc.PrintPage, AddressOf PrintDoc_PrintPage
            AddHandler PrintDoc.PrintPage, AddressOf PrintDoc_PrintPage

            ' This is the size used when no entry is named exactly "A5": the second size, or the
            ' only one when just one is listed; the loop below replaces it when one is.
            PrintDoc.DefaultPageSettings.PaperSize = PrintDoc.PrinterSettings.PaperSizes(Math.Min(1, PrintDoc.PrinterSettings.PaperSizes.Count - 1))
            ' The first entry named "A5" wins; its 50/100-inch margins replace the shared margins
            ' and stay in place for later calls.
            For i As Integer = 0 To PrintDoc.PrinterSettings.PaperSizes.Count - 1 Step 1

                If PrintDoc.PrinterSettings.PaperSizes(i).PaperName = "A5" Then
                    margins = New Margins(50, 50, 50, 50)
                    PrintDoc.DefaultPageSettings.Margins = margins

                    PrintDoc.DefaultPageSettings.PaperSize = PrintDoc.PrinterSettings.PaperSizes(i)
                    Exit For
                End If
            Next
            ' The preview dialog renders the document itself, raising BeginPrint and PrintPage;
            ' FastPrint skips it and prints at once.
            If FastPrint = False Then
                If preview.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If
            Else
                PrintDoc.Print()
            End If

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error",
           MessageBoxButtons.OK, MessageBoxIcon.Stop)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Lays out the English receipt: logo and name, header messages, number/date/time, visit time,
    ''' the grid (topic at the left, the last TitleRowCount rows as summary rows), the barcode with
    ''' its digits, then the footer. Rows that do not fit go on the next page from rowStart.
    ''' </summary>
    Private Shared Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Try
            Dim g As Graphics = e.Graphics
            ' The page is drawn in points scaled to hundredths of an inch, the unit of MarginBounds,
            ' with the fonts enlarged by the same factor (OnPage): text and shapes then share one
            ' scale, also on Mono's print surface, which places text in points.
            g.PageUnit = GraphicsUnit.Point
            g.ScaleTransform(PrintDGV.PageScale, PrintDGV.PageScale)
            Dim b As Rectangle = e.MarginBounds
            Dim HeaderFont As Font = PrintDGV.OnPage(NewFontHeader), RowFont As Font = PrintDGV.OnPage(NewFontRows), FooterFont As Font = PrintDGV.OnPage(NewFontFooter1)
            Dim y As Single = b.Top
            ' The cast throws when DataSource is not a DataTable; the Catch below logs that.
            Dim table As DataTable = CType(datagrid.DataSource, DataTable)
            pr = New List(Of PrintTex)
            ' Only the first page of a job gets the logo, name, messages and info line;
            ' continuation pages start straight with the grid.
            If FooterFinished Then
                Dim TitleFont As Font = PrintDGV.OnPage(New Font(NewFontHeader.FontFamily, NewFontHeader.Size + 2, FontStyle.Bold))
                If Logo IsNot Nothing Then g.DrawImage(Logo, b.Left, y, 60, 60)
                pr.Add(New PrintTex With {.Text = MyName, .Font = TitleFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left + 70, y + 10, b.Width - 70, PrintDGV.LineHeight(TitleFont) * 2), .TextFormat = BGRowTopic1})
                ' With a logo, the 60-unit image plus a 5-unit gap; without one, two title lines
                ' plus 10.
                y += If(Logo IsNot Nothing, 65, PrintDGV.LineHeight(TitleFont) * 2 + 10)
                For Each Message As String In {HeaderMessage, HeaderText}
                    If Message Is Nothing OrElse Message = "" Then Continue For
                    ' For example, "a" & vbLf & "b" gives 2 lines, so the block is 2 line heights
                    ' plus 6.
                    Dim Lines As Integer = Message.Split(vbLf).Length
                    MardGapTitle = CShort(PrintDGV.LineHeight(RowFont) * Lines + 6)
                    pr.Add(New PrintTex With {.Text = Message, .Font = RowFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y, b.Width, MardGapTitle), .TextFormat = BGRowTopic1})
                    y += MardGapTitle
                Next
                Dim InfoHeight As Single = PrintDGV.LineHeight(HeaderFont) + 4
                ' The number takes the left third, left-aligned; date and time take the other two
                ' thirds, right-aligned.
                pr.Add(New PrintTex With {.Text = "No. " & PrintNumber, .Font = HeaderFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y, b.Width / 3, InfoHeight), .TextFormat = BGRowTopic5})
                pr.Add(New PrintTex With {.Text = PrintDate & "  " & PrintTime, .Font = RowFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left + b.Width / 3, y, b.Width * 2 / 3, InfoHeight), .TextFormat = BGRowTopic6})
                y += InfoHeight
                If DeliveryTime <> "" Then
                    pr.Add(New PrintTex With {.Text = "Visit time: " & DeliveryTime, .Font = RowFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y, b.Width, PrintDGV.LineHeight(RowFont) + 2), .TextFormat = BGRowTopic5})
                    y += PrintDGV.LineHeight(RowFont) + 2
                End If
                y += 4
            End If
            ' The pr list is only filled on a job's first page, so nothing is drawn here on later
            ' pages.
            For Each t As PrintTex In pr
                g.DrawString(t.Text, t.Font, t.Brushes, t.rect, t.TextFormat)
            Next

            ' FinalColumns lists the columns last to first; they are placed from the right edge, so
            ' the topic ends at the left. Widths keep the grid's proportions over the page width.
            ColumnLefts.Clear()
            ColumnWidths.Clear()
            ColumnTitles.Clear()
            Dim x As Single = b.Right
            ' Grid widths 100, 200, 100 (sum 400) on a 500-wide page become 125, 250, 125. Placed
            ' from the right edge leftwards, the last grid column sits rightmost.
            For i As Integer = datagrid.Columns.Count - 1 To 0 Step -1
                Dim col As DataGridViewColumn = datagrid.Columns(i)
                If Not col.Visible OrElse Not FinalColumns.Contains(col.HeaderText) Then Continue For
                ColumnWidths.Add(CSng(col.Width * b.Width / FirstColumRightMargin))
                x -= CSng(ColumnWidths(ColumnWidths.Count - 1))
                ColumnLefts.Add(x)
                ' The column Name, not its header text, is stored; it is used to look up both the
                ' header text and the row cell.
                ColumnTitles.Add(col.Name)
            Next
            Dim RowHeight As Single = PrintDGV.LineHeight(RowFont) + 6
            Dim HeadHeight As Single = PrintDGV.LineHeight(HeaderFont) + 6
            Dim GridTop As Single = y
            ' This is -1 when no printed column is named "TPrice"; a summary row then fails on
            ' ColumnLefts(-1), and the Catch logs it.
            Dim Amount As Integer = ColumnTitles.IndexOf("TPrice")
            g.FillPath(Brushes.LightGray, GetRoundedRectangle(b.Left, y, b.Width, HeadHeight, 4))
            For c As Integer = 0 To ColumnTitles.Count - 1
                g.DrawString(datagrid.Columns(CStr(ColumnTitles(c))).HeaderText, HeaderFont, Brushes.Black, New RectangleF(ColumnLefts(c), y, ColumnWidths(c), HeadHeight), BGRowTopic4)
            Next
            y += HeadHeight
            ' The footer block (barcode and footer text) must fit under the last row.
            Dim FooterHeight As Single = 110 + PrintDGV.LineHeight(FooterFont) * (PrintFooter.Split(vbLf).Length + 1)
            ' With 10 rows and TitleRowCount 2, SummaryStart is 8, so 1-based rows 9 and 10 print
            ' as summary rows; with 0, none do.
            Dim SummaryStart As Integer = table.Rows.Count - TitleRowCount
            CurrentRow = rowStart
            While CurrentRow <= table.Rows.Count
                ' Only the last row must leave room for the footer block, so earlier rows may use
                ' the page down to b.Bottom.
                If y + RowHeight > b.Bottom - If(CurrentRow = table.Rows.Count, FooterHeight, 0) Then
                    ' Closes the outline around the part of the grid that fits on this page.
                    g.DrawPath(Pens.Black, GetRoundedRectangle(b.Left, GridTop, b.Width, y - GridTop, 4))
                    ' The next page resumes at this row, without the header block, because
                    ' FooterFinished is now False.
                    rowStart = CurrentRow
                    FooterFinished = False
                    e.HasMorePages = True
                    Exit Sub
                End If
                Dim Row As DataRow = table.Rows(CurrentRow - 1)
                If CurrentRow - 1 >= SummaryStart Then
                    ' A summary row: the amount (with its unit) over the amount column and the one
                    ' beside it, the title over the rest.
                    g.DrawLine(Pens.Black, b.Left, y, b.Right, y)
                    ' With the amount column at left 400 and width 100, the amount spans 300 to
                    ' 496, right-aligned, and the topic spans b.Left+4 to 300.
                    g.DrawString(CStr(Row("Topic")), HeaderFont, Brushes.Black, New RectangleF(b.Left + 4, y, ColumnLefts(Amount) - ColumnWidths(Amount) - b.Left - 4, RowHeight), BGRowTopic5)
                    g.DrawString(CStr(Row("TPrice")), HeaderFont, Brushes.Black, New RectangleF(ColumnLefts(Amount) - ColumnWidths(Amount), y, 2 * ColumnWidths(Amount) - 4, RowHeight), BGRowTopic6)
                Else
                    For c As Integer = 0 To ColumnTitles.Count - 1
                        ' A DBNull cell prints as an empty string.
                        g.DrawString(If(Row(CStr(ColumnTitles(c))) Is DBNull.Value, "", CStr(Row(CStr(ColumnTitles(c))))), RowFont, Brushes.Black, New RectangleF(ColumnLefts(c), y, ColumnWidths(c), RowHeight), BGRowTopic4)
                    Next
                End If
                y += RowHeight
                CurrentRow += 1S
            End While
            g.DrawPath(Pens.Black, GetRoundedRectangle(b.Left, GridTop, b.Width, y - GridTop, 4))

            ' DrawTicketBarcode returns the y below what it drew; the footer starts there.
            y = PrintDGV.DrawTicketBarcode(g, PrintBarcode, RowFont, b, y, BGRowCenter)
            If PrintFooter.Trim() <> "" Then
                g.DrawImage(_LogoHand, b.Left, y, 24, 24)
                g.DrawString(PrintFooter, FooterFont, Brushes.Black, New RectangleF(b.Left + 28, y, b.Width - 28, b.Bottom - y), BGRowCenter)
            End If
            ' Reset so that the next print or preview rendering starts again at row 1 with the
            ' header.
            rowStart = 1
            FooterFinished = True
            e.HasMorePages = False
        Catch ex As Exception
            ' After an exception, HasMorePages stays False, so the job ends with this page.
            ex.Source = "PrintDGVEn.PrintPage"
            App.ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Header texts of the columns to print; BeginPrint and PrintPage both match against it.
    ''' </summary>
    Private Shared FinalColumns As New List(Of String)
    Private Shared VisibleColumns As New List(Of String)

    ''' <summary>
    ''' True when the next page is the first of a job; set False on a page break.
    ''' </summary>
    Private Shared FooterFinished As Boolean = True
    ''' <summary>
    ''' Height of the header message block drawn last; y advances by it.
    ''' </summary>
    Private Shared MardGapTitle As Short = 0


    ''' <summary>
    ''' Runs before the first page of every rendering, the preview and the real print alike. It
    ''' resets the paging fields, so each rendering starts at row 1.
    ''' </summary>
    Private Shared Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.BeginPrint
        Try

            '-------------------------
            '---Stringformats, used to format the column text so that long strings
            'which won't fit on the page will be cut of with ellipsis "..."
            '-------------------------

            Dim BGRowStyle As New DataGridViewCellStyle()
            BGRowStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            BGRowStyle.ForeColor = Color.IndianRed
            BGRowStyle.BackColor = Color.Ivory


            ' Centred both ways, with an ellipsis when the text does not fit; used for the grid
            ' header and the cells.
            BGRowTopic4 = New Drawing.StringFormat()
            BGRowTopic1 = New Drawing.StringFormat(StringFormatFlags.MeasureTrailingSpaces)
            BGRowTopic4.Alignment = StringAlignment.Center
            BGRowTopic4.LineAlignment = StringAlignment.Center
            BGRowTopic4.Trimming = StringTrimming.EllipsisCharacter

            ' Centred horizontally and top-aligned; LineLimit shows only lines that fit whole.
            ' Used for the title and header messages.
            BGRowTopic1 = New Drawing.StringFormat(StringFormatFlags.LineLimit)
            BGRowTopic1.Alignment = StringAlignment.Center
            BGRowTopic1.LineAlignment = StringAlignment.Near
            BGRowTopic1.Trimming = StringTrimming.EllipsisCharacter


            ' Left-aligned and vertically centred: the number, the visit time and the summary-row
            ' topics.
            BGRowTopic5 = New Drawing.StringFormat(StringFormatFlags.LineLimit)
            BGRowTopic5.Alignment = StringAlignment.Near
            BGRowTopic5.LineAlignment = StringAlignment.Center
            BGRowTopic5.Trimming = StringTrimming.EllipsisCharacter

            ' Right-aligned and vertically centred: the date and time, and the summary-row
            ' amounts.
            BGRowTopic6 = New Drawing.StringFormat(StringFormatFlags.LineLimit)
            BGRowTopic6.Alignment = StringAlignment.Far
            BGRowTopic6.LineAlignment = StringAlignment.Center
            BGRowTopic6.Trimming = StringTrimming.EllipsisCharacter

            BGRowTopic7 = New Drawing.StringFormat(StringFormatFlags.LineLimit)
            BGRowTopic7.Alignment = StringAlignment.Near
            BGRowTopic7.LineAlignment = StringAlignment.Center
            BGRowTopic7.Trimming = StringTrimming.EllipsisCharacter

            BGRowTopic2 = New Drawing.StringFormat(StringFormatFlags.LineLimit)
            BGRowTopic2.Alignment = StringAlignment.Near
            BGRowTopic2.LineAlignment = StringAlignment.Far
            BGRowTopic2.Trimming = StringTrimming.EllipsisCharacter

            BGRowTopic3 = New Drawing.StringFormat(StringFormatFlags.LineLimit)
            BGRowTopic3.Alignment = StringAlignment.Center
            BGRowTopic3.LineAlignment = StringAlignment.Near
            BGRowTopic3.Trimming = StringTrimming.EllipsisCharacter

            ' Without LineLimit, a partly fitting last line is still drawn; used for the barcode
            ' text and the footer.
            BGRowCenter = New Drawing.StringFormat()
            BGRowCenter.Alignment = StringAlignment.Center
            BGRowCenter.LineAlignment = StringAlignment.Near
            BGRowCenter.Trimming = StringTrimming.EllipsisCharacter

            ColumnLefts.Clear()
            ColumnWidths.Clear()
            ColumnTitles.Clear()
            CurrentColIndex = 0
            CurrentRowIndex = 0

            TempTextBox = New TextBox()
            FirstColumRightMargin = 0
            ' Widths 100 + 200 + 100 give 400. The field is a Short, so a sum above 32767 throws,
            ' and the message box below reports it.
            For Each col As DataGridViewColumn In datagrid.Columns


                If col.Visible = False Then : Else

                    If FinalColumns.Contains(col.HeaderText) = False Then : Else

                        ' Every matched header cell gets the same style object built above.
                        col.HeaderCell.Style = BGRowStyle

                        FirstColumRightMargin += col.Width
                    End If
                End If
            Next

            rowStart = 1
            HasMorePages = True
            CurrentRow = 0
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error",
           MessageBoxButtons.OK, MessageBoxIcon.Stop)

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Builds a closed outline of the given box with rounded corners, which PrintPage fills or
    ''' draws around the grid header and the grid.
    ''' </summary>
    Private Shared Function GetRoundedRectangle(ByVal X As Single, ByVal Y As Single, ByVal width As Single, ByVal height As Single, ByVal radius As Single) As GraphicsPath
        Dim path As GraphicsPath = New GraphicsPath()
        Dim diameter As Single = radius + radius

        ' The corner diameter is capped at the shorter side. For example, width 500, height 6 and
        ' radius 4 give a diameter of 6, not 8.
        If height < width Then
            If diameter > height Then
                diameter = height
            End If
        Else
            If diameter > width Then
                diameter = width
            End If
        End If

        path.StartFigure()
        ' These zero-length lines only mark points; GraphicsPath joins each segment to the
        ' previous one in the figure, so arcs and sides connect.
        path.AddLine(X, Y + radius, X, Y + radius)
        path.AddArc(X, Y, diameter, diameter, 180, 90)
        path.AddLine(X + radius, Y, X + radius, Y)
        path.AddLine(X + width - radius, Y, X + width - radius, Y)
        path.AddArc(X + width - diameter, Y, diameter, diameter, 270, 90)
        path.AddLine(X + width, Y + radius, X + width, Y + radius)
        path.AddLine(X + width, Y + height - radius, X + width, Y + height - radius)
        path.AddArc(X + width - diameter, Y + height - diameter, diameter, diameter, 0, 90)
        path.AddLine(X + width - radius, Y + height, X + width - radius, Y + height)
        path.AddLine(X + radius, Y + height, X + radius, Y + height)
        path.AddArc(X, Y + height - diameter, diameter, diameter, 90, 90)
        path.AddLine(X, Y + height - radius, X, Y + height - radius)
        ' Closing adds the last side, from the bottom-left arc back to the start.
        path.CloseAllFigures()
        Return path
    End Function

    ''' <summary>
    ''' Draws a linear barcode with no text at double resolution into a white bitmap twice the
    ''' requested height. It then copies the lower half into a width by height bitmap.
    ''' </summary>
    Private Shared Function BarcodeImage(ByVal data As String, ByVal width As Integer, ByVal height As Integer) As Object
        Dim barcode As New OnBarcode.Barcode.Linear
        barcode.Data = data
        barcode.UOM = OnBarcode.Barcode.UnitOfMeasure.PIXEL
        barcode.X = 1
        barcode.Y = height
        barcode.LeftMargin = 0
        barcode.RightMargin = 0
        barcode.TopMargin = 0
        barcode.BottomMargin = 0

        Dim b1 As Bitmap
        Dim b2 As Bitmap
        Dim g1 As Graphics
        Dim g2 As Graphics

        Dim scale As Integer = 2

        barcode.Resolution = 90 * scale
        barcode.BarcodeWidth = width * scale
        barcode.BarcodeHeight = height * scale * 2
        barcode.BarAlignment = OnBarcode.Barcode.AlignmentHori.Center
        barcode.AutoResize = True
        barcode.Rotate = OnBarcode.Barcode.Rotate.Rotate0
        barcode.ShowText = False
        barcode.TextFont = New Font("B Nazanin", 16, FontStyle.Regular)
        barcode.TextMargin = 6
        barcode.Format = System.Drawing.Imaging.ImageFormat.Gif


        ' Twice the target height; only rows height through 2*height are kept below.
        b1 = New Bitmap(width, height * 2)
        g1 = Graphics.FromImage(b1)
        g1.Clear(Color.White)
        barcode.drawBarcode(g1)

        b2 = New Bitmap(width, height)

        g2 = Graphics.FromImage(b2)
        g2.DrawImage(b1, New Rectangle(0, 0, width, height), New Rectangle(0, height, width, height), GraphicsUnit.Pixel)
        g2.Dispose()
        g1.Dispose()
        b1.Dispose()
        ' The returned bitmap is new, and the caller must dispose it; the temporary bitmap and
        ' graphics are disposed here.
        Return b2
    End Function

    ''' <summary>
    ''' Lets the library size the barcode image from the data, reads the image back, and keeps its
    ''' rows from height to 2*height. The result is as wide as the rendered image.
    ''' </summary>
    Private Shared Function BarcodeImage( _
           ByVal data As String, _
           ByVal height As Integer _
       ) As Object

        ' create barcode object
        Dim barcode As New OnBarcode.Barcode.Linear
        ' declare and initialize parameters

        barcode.Data = data


        barcode.X = 1
        ' Bar height is twice the requested height, so the kept lower half is all bars.
        barcode.Y = height * 2

        barcode.ShowText = False

        Dim stream As New System.IO.MemoryStream
        barcode.drawBarcode(stream)
        ' Rewinding is needed because drawBarcode leaves the position at the end, and
        ' Image.FromStream reads from the current position.
        stream.Position = 0

        Dim image1 As Image = Image.FromStream(stream)
        Dim bitmap1 As New Bitmap(image1.Width, height)
        Dim graphic1 As Graphics = Graphics.FromImage(bitmap1)

        graphic1.DrawImage(image1, _
            New Rectangle(0, 0, image1.Width, height), _
            New Rectangle(0, height, image1.Width, height), _
            GraphicsUnit.Pixel)
        graphic1.Dispose()
        image1.Dispose()
        stream.Dispose()

        Return bitmap1
    End Function

    ''' <summary>
    ''' One queued text drawing; PrintPage collects the header texts as these and draws them in one
    ''' pass.
    ''' </summary>
    Public Structure PrintTex
        Public Text As String
        Public Font As Font
        Public Brushes As Brush
        Public rect As RectangleF
        Public TextFormat As StringFormat
    End Structure


    ''' <summary>
    ''' Replaced with a new list on every page.
    ''' </summary>
    Private Shared pr As List(Of PrintTex)

    '*************************************
    Public Shared FastPrint As Boolean
    ''' <summary>
    ''' When set, drawn 60 by 60 at the top left of the first page, with the name beside it.
    ''' </summary>
    Public Shared Logo As Image
    ''' <summary>
    ''' Loaded when the class is first used. If Image/Hand.png is missing under the application
    ''' folder, that first use fails.
    ''' </summary>
    Private Shared _LogoHand As Image = Image.FromFile(IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Image", "Hand.png"))
    ''' <summary>
    ''' Applied to PrintDoc on every call; once an A5 size is found, this holds the 50-unit margins.
    ''' </summary>
    Public Shared margins As New Margins

    ''' <summary>
    ''' Base fonts. PrintDGV.OnPage enlarges them for each page's scale, and the title uses this
    ''' font 2 points larger and bold.
    ''' </summary>
    Public Shared NewFontHeader As New Font("Myriad Pro", 12, FontStyle.Bold)
    Public Shared NewFontRows As New Font("Myriad Pro", 8, FontStyle.Regular)
    Public Shared NewFontFooter1 As New Font("Myriad Pro", 10, FontStyle.Regular)


#End Region
End Class
