' Prints a right-to-left receipt from a DataGridView bound to a DataTable, using one shared
' PrintDocument whose events do the layout. Print_DataGridView sets font sizes for the chosen
' scale, records the visible column headers in DoNotPrintHead, picks the printer and paper (A5
' when listed), then shows a preview or prints directly. BeginPrint builds the shared
' StringFormats, resets the paging state and sums the printed column widths into TotalWidth.
' PrintPage draws the header block on the first page only, then grid rows from RowIndex on,
' breaking pages as needed, and draws the barcode and footer after the last row. All state lives
' in shared fields, so the calls follow the order Print_DataGridView, BeginPrint, then one
' PrintPage per page.
Imports System.Drawing
Imports System.Drawing.Printing
Imports OnBarcode.Barcode
Imports System.IO


Partial Public Class PrintDGV

    ''' <summary>
    ''' One queued text draw: PrintPage collects the first-page header texts as PrintTex values and
    ''' passes each field to DrawString after the shapes are drawn.
    ''' </summary>
    Public Structure PrintTex
        Public Text As String
        Public Font As Font
        Public Brushes As Brush
        Public rect As RectangleF
        Public TextFormat As StringFormat
    End Structure

    ''' <summary>
    ''' Small is the default. Print_DataGridView shrinks the fonts only for Small; PrintPage adds a
    ''' QR code and reserves 90 more units of footer room only for Large.
    ''' </summary>
    Public Enum Scale


        Small = 0
        Large = 1

    End Enum

    ''' <summary>
    ''' Must be set before printing: PrintPage casts its DataSource to DataTable and uses each
    ''' column's Name as a DataTable column name, with "Topic" and "TPrice" read by name for summary
    ''' rows.
    ''' </summary>
    Public Shared datagrid As DataGridView

    ''' <summary>
    ''' BeginPrint is wired through Handles; the PrintPage handler is attached in
    ''' Print_DataGridView, after a RemoveHandler so repeated calls leave a single handler.
    ''' </summary>
    Public Shared WithEvents PrintDoc As New System.Drawing.Printing.PrintDocument()

    Public Shared MyName As String = ""

    ''' <summary>
    ''' Drawn on the first page inside a rounded box half the page wide; the box gets one line of
    ''' height per line-feed-separated line.
    ''' </summary>
    Public Shared HeaderText As String = ""


    Public Shared HeaderMessage As String = ""

    Public Shared PrintDate As String = ""
    Public Shared PrintTime As String = ""

    ''' <summary>
    ''' The text encoded in the linear barcode and printed under it; on Large paper it is also the
    ''' QR content, encoded as numeric.
    ''' </summary>
    Public Shared PrintBarcode As String = ""
    Public Shared PrintNumber As String = ""
    Public Shared DeliveryTime As String = ""

    ''' <summary>
    ''' Split on line feeds to size the room PrintPage reserves under the last row; printed only
    ''' when it has non-blank text.
    ''' </summary>
    Public Shared PrintFooter As String = ""
    ''' <summary>
    ''' Holds the headers of the columns that are printed: BeginPrint and PrintPage skip any column
    ''' whose header is not in it. Print_DataGridView appends the visible headers to it on each
    ''' call.
    ''' </summary>
    Private Shared DoNotPrintHead As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Rebuilt on each Print_DataGridView call with the visible headers, then copied in reverse
    ''' order into DoNotPrintHead; only membership is checked later, so the order does not matter.
    ''' </summary>
    Private Shared HeadText As List(Of String) = New List(Of String)
    ''' <summary>
    ''' True means PrintPage draws the logo and header block. It is set False when a page breaks and
    ''' back to True after the last page, so the next job starts with the header again.
    ''' </summary>
    Private Shared FirstPage As Boolean = True
    Private Shared CountColumn As Int16 = 0
    ''' <summary>
    ''' Base fonts; PrintPage never draws with them directly but enlarges each through OnPage.
    ''' Print_DataGridView replaces them with smaller ones for Small.
    ''' </summary>
    Public Shared NewFontHeader As New System.Drawing.Font("B Mitra", 10, FontStyle.Bold)
    Public Shared NewFontRows As New System.Drawing.Font("B Mitra", 11, FontStyle.Regular)
    Public Shared NewFontFooter1 As New System.Drawing.Font("B Mitra", 11, FontStyle.Regular)
    Public Shared _PrinterName As String


    ''' <summary>
    ''' How many rows at the end of the table print as summary rows. Example: 8 rows with
    ''' TitleRowCount 2 puts rows at index 6 and 7 in summary form.
    ''' </summary>
    Public Shared TitleRowCount As Integer

    Public Shared ColumnCount As Integer

    ''' <summary>
    ''' True fills the header box black and draws its text white; False outlines the box and draws
    ''' black text.
    ''' </summary>
    Public Shared FillBlack As Boolean

    ''' <summary>
    ''' Rebuilt at the start of every page; only the first page adds entries.
    ''' </summary>
    Private Shared lstTexts As List(Of PrintTex)
    ''' <summary>
    ''' True sends the document straight to the printer; False shows the preview dialog.
    ''' </summary>
    Public Shared FastPrint As Boolean

    ''' <summary>
    ''' Optional; when set it is copied, turned black and white and drawn 60 by 60 at the top right,
    ''' and the title block then takes a fixed 65 units of height.
    ''' </summary>
    Public Shared Logo As Image

    ''' <summary>
    ''' Loaded once when the class is first touched, so a missing Image/Hand.png file makes the
    ''' first use of any shared member throw TypeInitializationException.
    ''' </summary>
    Private Shared HandImage As Image = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Image", "Hand.png"))


    ''' <summary>
    ''' Applied to the page settings before the paper is chosen; replaced with 50 on each side when
    ''' an A5 size is found.
    ''' </summary>
    Public Shared margins As New System.Drawing.Printing.Margins

    Public Shared theScale As Scale = Scale.Small


    ''' <summary>
    ''' Each printed on its own line on the first page; skipped when Nothing or empty.
    ''' </summary>
    Public Shared Seller As String
    Public Shared CustomerName As String
    ''' <summary>
    ''' Point sizes for parts of the receipt; Print_DataGridView overwrites them with smaller values
    ''' for Small. PrintPage reads HeaderFontSize, TicketHeadFontSize and TrackingCodeFontSize.
    ''' </summary>
    Private Shared HeaderFontSize As Integer = 11
    Private Shared DGVFontSize As Integer = 14
    Private Shared AgancyNameFontSize As Integer = 14
    Private Shared TrackingCodeFontSize As Integer = 16
    Private Shared DestinationFontSize As Integer = 16

    Private Shared SenderFontSize As Integer = 14
    Private Shared SenderWidth As Integer = 42
    Private Shared RecieverFontSize As Integer = 12
    Private Shared RecieverWidth As Integer = 26
    Private Shared DestinationCityFontSize As Integer = 12
    Private Shared GivableCostFontSize As Integer = 8
    Private Shared SenderMobileFontSize As Integer = 14
    Private Shared RecieverMobileFontSize As Integer = 12
    Private Shared GivableCostTitleFontSize As Integer = 8
    Private Shared TicketHeadFontSize As Integer = 10
    Private Shared TicketFooterFontSize As Integer = 12

    ''' <summary>
    ''' Runs once per print job before the first PrintPage, so both a preview render and a print
    ''' from the preview start from the same reset state.
    ''' </summary>
    Private Shared Sub PrintDoc_BeginPrint(sender As Object, ev As Printing.PrintEventArgs) Handles PrintDoc.BeginPrint
        Try
            Dim cellStyle As New DataGridViewCellStyle()
            cellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            cellStyle.ForeColor = System.Drawing.Color.IndianRed
            cellStyle.BackColor = Color.Ivory

            ' Despite the name, centred both ways and right to left with an ellipsis when cut;
            ' used for the grid header and ordinary cells.
            sfLeftMid = New StringFormat()
            sfCenterMid = New StringFormat(StringFormatFlags.MeasureTrailingSpaces)

            sfLeftMid.Alignment = StringAlignment.Center
            sfLeftMid.LineAlignment = StringAlignment.Center
            sfLeftMid.Trimming = StringTrimming.EllipsisCharacter
            sfLeftMid.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' Centred horizontally and top aligned; passed to DrawTicketBarcode for the barcode
            ' digits.
            sfCenterMid = New StringFormat(StringFormatFlags.LineLimit)
            sfCenterMid.Alignment = StringAlignment.Center
            sfCenterMid.LineAlignment = StringAlignment.Near
            sfCenterMid.Trimming = StringTrimming.EllipsisCharacter

            ' Near alignment under DirectionRightToLeft starts the text at the right edge; used
            ' for the number line, the seller and customer lines and summary titles.
            sfoLeftMid = New StringFormat(StringFormatFlags.LineLimit)
            sfoLeftMid.Alignment = StringAlignment.Near
            sfoLeftMid.LineAlignment = StringAlignment.Center
            sfoLeftMid.Trimming = StringTrimming.EllipsisCharacter
            sfoLeftMid.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' Far alignment under DirectionRightToLeft puts the text at the left edge; used for
            ' the date and time and for summary amounts.
            sfoCenterMid = New StringFormat(StringFormatFlags.LineLimit)
            sfoCenterMid.Alignment = StringAlignment.Far
            sfoCenterMid.LineAlignment = StringAlignment.Center
            sfoCenterMid.Trimming = StringTrimming.EllipsisCharacter
            sfoCenterMid.FormatFlags = StringFormatFlags.DirectionRightToLeft


            sf = New StringFormat(StringFormatFlags.LineLimit)
            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.EllipsisCharacter


            sf_rowText = New StringFormat(StringFormatFlags.LineLimit)
            sf_rowText.Alignment = StringAlignment.Near
            sf_rowText.LineAlignment = StringAlignment.Far
            sf_rowText.Trimming = StringTrimming.EllipsisCharacter
            sf_rowText.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' Centred, top aligned, right to left; used for the title, the header message, the
            ' header box text and the footer.
            sf_HeaderDGV = New StringFormat(StringFormatFlags.LineLimit)
            sf_HeaderDGV.Alignment = StringAlignment.Center
            sf_HeaderDGV.LineAlignment = StringAlignment.Near
            sf_HeaderDGV.Trimming = StringTrimming.EllipsisCharacter
            sf_HeaderDGV.FormatFlags = StringFormatFlags.DirectionRightToLeft

            sf_HeaderDGV1 = New StringFormat()
            sf_HeaderDGV1.Alignment = StringAlignment.Center
            sf_HeaderDGV1.LineAlignment = StringAlignment.Near
            sf_HeaderDGV1.Trimming = StringTrimming.EllipsisCharacter
            sf_HeaderDGV1.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' Clear the paging state and restart at row 1 of the first page, which a second run of
            ' the same document needs.
            PrintRows.Clear()
            PageCounter_Per_Page.Clear()
            MsgPrint.Clear()
            ColCounter = 0
            NextPrintPageCounter = 0
            tb = New TextBox

            TotalWidth = 0
            ' Sums the widths of visible columns whose header is in DoNotPrintHead; PrintPage
            ' divides each printed column's width by this total to spread the columns over the
            ' page.
            For Each c As DataGridViewColumn In datagrid.Columns
                If c.Visible = False Then
                    Continue For
                End If
                If Not DoNotPrintHead.Contains(c.HeaderText) Then
                    Continue For
                End If
                ' Assigning this style to the header cells also changes how the grid's headers
                ' look on screen.
                c.HeaderCell.Style = cellStyle
                ' TotalWidth is a Short, so a sum above 32767 throws OverflowException, which the
                ' Catch below shows in a message box.
                TotalWidth = CShort(TotalWidth + c.Width)
            Next
            RowIndex = 1
            First = True
            ColumnIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region "Private Functions"


    'Draw Rounded Corners
    Private Shared Function DrawRoundedCorners(ByVal x As Single, ByVal y As Single, ByVal Width As Single, ByVal Height As Single, ByVal radius As Single) As Drawing2D.GraphicsPath
        ' Builds a closed rounded rectangle. r is the corner diameter, clamped to the shorter side
        ' so opposite arcs cannot overlap. Example: width 200, height 20, radius 6 gives r 12;
        ' radius 15 gives r 30, clamped to 20.
        Dim graphPath As New Drawing2D.GraphicsPath()
        Dim r As Single = radius + radius

        If Height < Width Then
            If r > Height Then r = Height
        Else
            If r > Width Then r = Width
        End If
        ' The zero-length AddLine calls only mark points; GraphicsPath joins each arc to the
        ' previous point, so the straight edges come from those joins and CloseAllFigures adds the
        ' last one.
        graphPath.StartFigure()
        graphPath.AddLine(x, y + radius, x, y + radius)
        graphPath.AddArc(x, y, r, r, 180, 90)
        graphPath.AddLine(x + radius, y, x + radius, y)
        graphPath.AddLine(x + Width - radius, y, x + Width - radius, y)
        graphPath.AddArc(x + Width - r, y, r, r, 270, 90)
        graphPath.AddLine(x + Width, y + radius, x + Width, y + radius)
        graphPath.AddLine(x + Width, y + Height - radius, x + Width, y + Height - radius)
        graphPath.AddArc(x + Width - r, y + Height - r, r, r, 0, 90)
        graphPath.AddLine(x + Width - radius, y + Height, x + Width - radius, y + Height)
        graphPath.AddLine(x + radius, y + Height, x + radius, y + Height)
        graphPath.AddArc(x, y + Height - r, r, r, 90, 90)
        graphPath.AddLine(x, y + Height - radius, x, y + Height - radius)
        graphPath.CloseAllFigures()
        Return graphPath
    End Function

    'Get Barcode Image
    Private Shared Function GetBarcodeImage(ByVal barcodeData As String, ByVal barcodeWidth As Integer, ByVal barcodeHeight As Integer)

        ' Renders the data with the Linear barcode class at double height, then keeps only the
        ' lower half. Example: 300 by 50 draws into a 300 by 100 bitmap and copies rows 50 to 99.
        ' The function has no declared return type, so callers cast the result to Bitmap.
        Dim barcode As New Linear()
        barcode.Data = barcodeData
        barcode.UOM = UnitOfMeasure.PIXEL
        barcode.X = 1.0F
        barcode.Y = barcodeHeight
        barcode.LeftMargin = 0.0F
        barcode.RightMargin = 0.0F
        barcode.TopMargin = 0.0F
        barcode.BottomMargin = 0.0F

        ' Resolution and barcode size are doubled, with AutoResize on, so the library draws finer
        ' bars into the fixed-size bitmap below.
        Dim Width_scale_factor = 2
        barcode.Resolution = 90 * Width_scale_factor
        barcode.BarcodeWidth = barcodeWidth * Width_scale_factor
        barcode.BarcodeHeight = barcodeHeight * Width_scale_factor * 2
        barcode.BarAlignment = AlignmentHori.CENTER
        barcode.AutoResize = True
        barcode.Rotate = Rotate.Rotate0
        barcode.ShowText = False


        barcode.TextFont = New Font("B Nazanin", 16, FontStyle.Regular)
        barcode.TextMargin = 6
        barcode.Format = Imaging.ImageFormat.Gif

        ' The temporary bitmap is cleared to white first, so any area the barcode does not cover
        ' stays white in the copied half.
        Dim temp As New Bitmap(barcodeWidth, barcodeHeight * 2)
        Dim graphic_temp As Graphics = Graphics.FromImage(temp)
        graphic_temp.Clear(Color.White)
        barcode.drawBarcode(graphic_temp)

        Dim final As New Bitmap(barcodeWidth, barcodeHeight)
        Dim graphic_final As Graphics = Graphics.FromImage(final)
        graphic_final.DrawImage(temp, New Rectangle(0, 0, barcodeWidth, barcodeHeight), New Rectangle(0, barcodeHeight, barcodeWidth, barcodeHeight), GraphicsUnit.Pixel)
        graphic_final.Dispose()
        graphic_temp.Dispose()
        temp.Dispose()

        Return final
    End Function

    Private Shared Function GetBarcodeImage(ByVal barcodeData As String, ByVal barcodeHeight As Integer)

        ' Same lower-half crop, but the library draws at its own default size into a stream and
        ' the result keeps the decoded image's width. Y is twice the requested height so the kept
        ' half is fully barcode.
        Dim barcode As New Linear()
        barcode.Data = barcodeData
        barcode.X = 1.0F
        barcode.Y = barcodeHeight * 2
        barcode.ShowText = False


        Dim strm As MemoryStream = New MemoryStream()
        barcode.drawBarcode(strm)
        ' Rewind before decoding, since drawBarcode leaves the position at the end of the written
        ' data.
        strm.Position = 0
        Dim temp_Image As System.Drawing.Image = System.Drawing.Image.FromStream(strm)

        Dim final As New Bitmap(temp_Image.Width, barcodeHeight)
        Dim graphic_final As Graphics = Graphics.FromImage(final)
        graphic_final.DrawImage(temp_Image, New Rectangle(0, 0, temp_Image.Width, barcodeHeight), New Rectangle(0, barcodeHeight, temp_Image.Width, barcodeHeight), GraphicsUnit.Pixel)
        graphic_final.Dispose()
        temp_Image.Dispose()
        strm.Dispose()

        Return final
    End Function


    ''' <summary>
    ''' Thresholds each pixel on the mean of R, G and B and writes the result into the passed
    ''' bitmap, which is also returned. Example: (200, 100, 90) averages 130 and turns white; (120,
    ''' 130, 100) averages 116.67, rounds to 117 and turns black.
    ''' </summary>
    Private Shared Function ConvertToBlackAndWhite(ByVal img As Bitmap) As Bitmap
        For i As Integer = 0 To img.Width - 1
            For j As Integer = 0 To img.Height - 1
                Dim keepPixel As Color = img.GetPixel(i, j)
                Dim redfilter As Integer = keepPixel.R
                Dim greenfilter As Integer = keepPixel.G
                Dim bluefilter As Integer = keepPixel.B
                Dim gray As Integer = CInt((redfilter + greenfilter + bluefilter) / CDbl(3))
                'In below if you change 128 to other values you get different shades
                If gray > 128 Then
                    img.SetPixel(i, j, Color.White)
                Else
                    img.SetPixel(i, j, Color.Black)
                End If
            Next
        Next
        Return img
    End Function

#End Region

#Region "Global Variables"
    ''' <summary>
    ''' Shared paging state. RowIndex is the 1-based index of the next DataTable row to print and
    ''' carries over between PrintPage calls, so each new page resumes where the last one stopped.
    ''' </summary>
    Private Shared CurrentCell As DataGridViewCell
    Private Shared tb As TextBox
    Private Shared TotalWidth As Short
    Private Shared RowIndex As Short
    Private Shared ColumnIndex As Short
    Private Shared First As Boolean
    Private Shared MsgPrint As Collections.ArrayList = New Collections.ArrayList
    Private Shared PageCounter_Per_Page As Collections.ArrayList = New Collections.ArrayList
    Private Shared PrintRows As Collections.ArrayList = New Collections.ArrayList
    Private Shared ColCounter As Short = 0
    Private Shared NextPrintPageCounter As Short = 0

    Private Shared sfLeftMid As StringFormat
    Private Shared sfCenterMid As StringFormat
    Private Shared sfoLeftMid As StringFormat
    Private Shared sfoCenterMid As StringFormat
    Private Shared sf As StringFormat
    Private Shared sf_rowText As StringFormat
    Private Shared sf_HeaderDGV As StringFormat
    Private Shared sf_HeaderDGV1 As StringFormat

#End Region

#Region "Print"

    Public Shared Sub Print_DataGridView()
        ' Only the Small scale changes fonts and sizes; with Large the values already in the
        ' fields are used.
        If PrintDGV.theScale = Scale.Small Then


            NewFontHeader = New System.Drawing.Font("B Mitra", 9, FontStyle.Regular)
            NewFontRows = New System.Drawing.Font("B Mitra", 10, FontStyle.Regular)
            NewFontFooter1 = New System.Drawing.Font("B Mitra", 9, FontStyle.Regular)


            HeaderFontSize = 11
            DGVFontSize = 10
            AgancyNameFontSize = 9
            TrackingCodeFontSize = 11
            DestinationFontSize = 12

            SenderFontSize = 9
            SenderWidth = 22
            RecieverFontSize = 10
            RecieverWidth = 22
            DestinationCityFontSize = 10
            GivableCostFontSize = 7
            SenderMobileFontSize = 10
            RecieverMobileFontSize = 9
            GivableCostTitleFontSize = 6
            TicketHeadFontSize = 8
            TicketFooterFontSize = 9
        End If

        Dim printdialog As PrintPreviewDialog = Nothing
        Try
            ' Sets the on-screen grid to right to left as well; the printed layout handles
            ' direction on its own.
            datagrid.RightToLeft = Windows.Forms.RightToLeft.Yes


            HeadText.Clear()

            For Each c As DataGridViewColumn In datagrid.Columns


                If (Not c.Visible) Then Continue For
                HeadText.Add(c.HeaderText)
            Next


            FirstPage = True


            Dim r As Integer
            ' Copies the visible headers into DoNotPrintHead; BeginPrint and PrintPage print only
            ' columns found there.
            For r = 0 To HeadText.Count - 1
                DoNotPrintHead.Add(HeadText(HeadText.Count - 1 - r))
            Next

            ' Also reset in BeginPrint; doing it here keeps the state consistent before the dialog
            ' or the printer starts the job.
            RowIndex = 1
            First = True
            ColumnIndex = 0

            PrintRows.Clear()
            PageCounter_Per_Page.Clear()
            MsgPrint.Clear()
            ColCounter = 0
            NextPrintPageCounter = 0


            printdialog = New PrintPreviewDialog()
            printdialog.Document = PrintDoc
            PrintDoc.DefaultPageSettings.Margins = margins

            ' An unknown or unavailable printer name leaves PaperSizes empty, which the check
            ' below catches before indexing into it.
            PrintDoc.PrinterSettings.PrinterName = App.DatabaseHelper.PrinterName
            If PrintDoc.PrinterSettings.PaperSizes.Count = 0 Then
                MsgBox("تنظیمات چاپگر صحیح نیست!", vbMsgBoxRtlReading + vbMsgBoxRight + vbExclamation, "خطا")
                Return
            End If


            RemoveHandler PrintDoc.PrintPage, AddressOf PrintDoc_PrintPage
            AddHandler PrintDoc.PrintPage, AddressOf PrintDoc_PrintPage



            ' This sets a fallback paper size in case no A5 is listed. It uses the second paper
            ' size, or the only one when just one is listed.
            PrintDoc.DefaultPageSettings.PaperSize = PrintDoc.PrinterSettings.PaperSizes(Math.Min(1, PrintDoc.PrinterSettings.PaperSizes.Count - 1))

            Dim int As Integer
            ' Matches the paper name exactly "A5"; the first match wins and gets margins of 50
            ' hundredths of an inch on each side.
            For int = 0 To PrintDoc.PrinterSettings.PaperSizes.Count - 1
                If PrintDoc.PrinterSettings.PaperSizes(int).PaperName = "A5" Then
                    margins = New Printing.Margins(50, 50, 50, 50)
                    PrintDoc.DefaultPageSettings.Margins = margins
                    PrintDoc.DefaultPageSettings.PaperSize = PrintDoc.PrinterSettings.PaperSizes(int)
                    Exit For
                End If
            Next

            If (FastPrint = False) Then

                ' The preview dialog renders the document itself, which raises BeginPrint and
                ' PrintPage; printing from its toolbar runs the job again.
                If printdialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    Return
                End If

            Else
                ' Print raises BeginPrint and then PrintPage once per page before returning.
                PrintDoc.Print()
            End If


        Catch myException As Exception
            MessageBox.Show(myException.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally also runs on the early Return paths, so the dialog is disposed whichever way
            ' the method leaves.
            If printdialog IsNot Nothing Then printdialog.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the receipt: logo and name, header messages, number/date/time, visit time, seller
    ''' and customer, the grid (right to left, the last TitleRowCount rows as summary rows), the
    ''' barcode with its digits (and a QR of it on large paper), then the footer. Rows that do not
    ''' fit go on the next page from RowIndex.
    ''' </summary>
    Private Shared Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Try
            ' One drawing unit becomes 0.72 points, a hundredth of an inch, matching MarginBounds.
            ' Example: A5 is 583 hundredths wide, so with margins of 50 each b.Width is 483 units,
            ' 4.83 inches.
            Dim g As Graphics = e.Graphics
            ' The page is drawn in points scaled to hundredths of an inch, the unit of MarginBounds,
            ' with the fonts enlarged by the same factor (OnPage): text and shapes then share one
            ' scale, also on Mono's print surface, which places text in points.
            g.PageUnit = GraphicsUnit.Point
            g.ScaleTransform(PageScale, PageScale)
            Dim b As Rectangle = e.MarginBounds
            Dim HeaderFont As Font = OnPage(NewFontHeader), RowFont As Font = OnPage(NewFontRows), FooterFont As Font = OnPage(NewFontFooter1)
            Dim y As Single = b.Top
            ' A DataSource that is not a DataTable throws here; the Catch at the end logs it and
            ' the page prints empty.
            Dim table As DataTable = CType(datagrid.DataSource, DataTable)
            lstTexts = New List(Of PrintTex)
            If FirstPage Then
                Dim TitleFont As Font = OnPage(New Font(NewFontHeader.FontFamily, HeaderFontSize + 3, FontStyle.Bold))
                If Logo IsNot Nothing Then
                    g.DrawImage(ConvertToBlackAndWhite(New Bitmap(Logo)), b.Right - 60, y, 60, 60)
                End If
                ' The title rectangle stops 70 units short of the right edge, leaving room for the
                ' 60-unit logo and a gap.
                lstTexts.Add(New PrintTex With {.Text = MyName, .Font = TitleFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y + 10, b.Width - 70, LineHeight(TitleFont) * 2), .TextFormat = sf_HeaderDGV})
                y += If(Logo IsNot Nothing, 65, LineHeight(TitleFont) * 2 + 10)
                If HeaderMessage <> "" Then
                    Dim HeadFont As Font = OnPage(New Font(NewFontRows.FontFamily, TicketHeadFontSize))
                    lstTexts.Add(New PrintTex With {.Text = HeaderMessage, .Font = HeadFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y, b.Width, LineHeight(HeadFont) * 2), .TextFormat = sf_HeaderDGV})
                    y += LineHeight(HeadFont) * 2
                End If
                If HeaderText <> "" Then
                    ' Height is one line per line-feed-separated line plus 6; the box starts a
                    ' quarter of the width in, so it sits centred.
                    Dim Box As New RectangleF(b.Left + b.Width / 4, y, b.Width / 2, LineHeight(HeaderFont) * HeaderText.Split(vbLf).Length + 6)
                    If FillBlack Then g.FillPath(Brushes.Black, DrawRoundedCorners(Box.X, Box.Y, Box.Width, Box.Height, 6)) Else g.DrawPath(Pens.Black, DrawRoundedCorners(Box.X, Box.Y, Box.Width, Box.Height, 6))
                    lstTexts.Add(New PrintTex With {.Text = HeaderText, .Font = HeaderFont, .Brushes = If(FillBlack, Brushes.White, Brushes.Black), .rect = New RectangleF(Box.X, Box.Y + 3, Box.Width, Box.Height - 3), .TextFormat = sf_HeaderDGV})
                    y += Box.Height + 6
                End If
                Dim InfoFont As Font = OnPage(New Font(NewFontRows.FontFamily, TrackingCodeFontSize, FontStyle.Bold))
                Dim InfoHeight As Single = LineHeight(InfoFont) + 4
                ' The number takes the right third and the date and time the left two thirds of
                ' the same row, sharing one height.
                lstTexts.Add(New PrintTex With {.Text = "شماره: " & PrintNumber, .Font = InfoFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left + b.Width * 2 / 3, y, b.Width / 3, InfoHeight), .TextFormat = sfoLeftMid})
                lstTexts.Add(New PrintTex With {.Text = PrintDate & "  ساعت " & PrintTime, .Font = RowFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y, b.Width * 2 / 3, InfoHeight), .TextFormat = sfoCenterMid})
                y += InfoHeight
                ' The DeliveryTime line becomes empty when DeliveryTime is empty, so it is skipped
                ' like a missing seller or customer.
                For Each Line As String In {If(DeliveryTime <> "", "مدت بازدید: " & DeliveryTime, ""), Seller, CustomerName}
                    If Line Is Nothing OrElse Line = "" Then Continue For
                    lstTexts.Add(New PrintTex With {.Text = Line, .Font = RowFont, .Brushes = Brushes.Black, .rect = New RectangleF(b.Left, y, b.Width, LineHeight(RowFont) + 2), .TextFormat = sfoLeftMid})
                    y += LineHeight(RowFont) + 2
                Next
                y += 4
            End If
            ' The queued texts are drawn after the logo and the header box fill, so white text on
            ' a black box stays visible.
            For Each t As PrintTex In lstTexts
                g.DrawString(t.Text, t.Font, t.Brushes, t.rect, t.TextFormat)
            Next

            ' Columns run right to left: the grid's last visible column (the topic) sits at the right
            ' edge. Widths keep the grid's proportions over the page width.
            Dim Lefts As New Dictionary(Of String, Single)
            Dim Widths As New Dictionary(Of String, Single)
            Dim x As Single = b.Right
            For i As Integer = datagrid.Columns.Count - 1 To 0 Step -1
                Dim c As DataGridViewColumn = datagrid.Columns(i)
                If Not c.Visible OrElse Not DoNotPrintHead.Contains(c.HeaderText) Then Continue For
                Widths(c.Name) = CSng(c.Width * b.Width / TotalWidth)
                x -= Widths(c.Name)
                Lefts(c.Name) = x
            Next
            Dim RowHeight As Single = LineHeight(RowFont) + 6
            Dim HeadHeight As Single = LineHeight(HeaderFont) + 6
            Dim GridTop As Single = y
            ' The grey header band is drawn before the header texts so they sit on top of it; the
            ' grid header repeats on every page.
            g.FillPath(Brushes.LightGray, DrawRoundedCorners(b.Left, y, b.Width, HeadHeight, 4))
            For Each name As String In Lefts.Keys
                g.DrawString(datagrid.Columns(name).HeaderText, HeaderFont, Brushes.Black, New RectangleF(Lefts(name), y, Widths(name), HeadHeight), sfLeftMid)
            Next
            y += HeadHeight
            ' The footer block (barcode, QR, footer text) must fit under the last row.
            Dim FooterHeight As Single = 110 + If(theScale = Scale.Large, 90, 0) + LineHeight(FooterFont) * (PrintFooter.Split(vbLf).Length + 1)
            ' Row indexes at or past SummaryStart are drawn as summary rows; with TitleRowCount 0
            ' no row is.
            Dim SummaryStart As Integer = table.Rows.Count - TitleRowCount
            While RowIndex <= table.Rows.Count
                ' When the next row does not fit, the grid outline is closed around the rows drawn
                ' so far and the page ends; RowIndex still points at that row, so the next page
                ' starts with it.
                If y + RowHeight > b.Bottom - If(RowIndex = table.Rows.Count, FooterHeight, 0) Then
                    g.DrawPath(Pens.Black, DrawRoundedCorners(b.Left, GridTop, b.Width, y - GridTop, 4))
                    FirstPage = False
                    e.HasMorePages = True
                    Exit Sub
                End If
                Dim Row As DataRow = table.Rows(RowIndex - 1)
                ' Summary rows read "Topic" and "TPrice" directly and need "TPrice" among the
                ' printed columns; a missing key throws and is logged by the Catch below.
                If RowIndex - 1 >= SummaryStart Then
                    ' A summary row: the amount (with its unit) over the amount column and the one
                    ' beside it, the title over the rest.
                    g.DrawLine(Pens.Black, b.Left, y, b.Right, y)
                    ' Example: TPrice at left 100 with width 80 puts the amount over 104 to 260
                    ' and the title over 260 to b.Right - 4.
                    g.DrawString(CStr(Row("Topic")), HeaderFont, Brushes.Black, New RectangleF(Lefts("TPrice") + 2 * Widths("TPrice"), y, b.Right - Lefts("TPrice") - 2 * Widths("TPrice") - 4, RowHeight), sfoLeftMid)
                    g.DrawString(CStr(Row("TPrice")), HeaderFont, Brushes.Black, New RectangleF(Lefts("TPrice") + 4, y, 2 * Widths("TPrice") - 4, RowHeight), sfoCenterMid)
                Else
                    For Each name As String In Lefts.Keys
                        ' DBNull prints as an empty cell; any other value goes through CStr.
                        g.DrawString(If(Row(name) Is DBNull.Value, "", CStr(Row(name))), RowFont, Brushes.Black, New RectangleF(Lefts(name), y, Widths(name), RowHeight), sfLeftMid)
                    Next
                End If
                y += RowHeight
                RowIndex += 1S
            End While
            g.DrawPath(Pens.Black, DrawRoundedCorners(b.Left, GridTop, b.Width, y - GridTop, 4))

            ' The footer block is drawn only after every row is printed, under the closed grid
            ' outline.
            y = DrawTicketBarcode(g, PrintBarcode, RowFont, b, y, sfCenterMid)
            If theScale = Scale.Large Then
                Dim QR As Image = App.ReceiptUtilities.CreateQrCode(PrintBarcode, "Numeric", 0, "M", 3)
                If QR IsNot Nothing Then g.DrawImage(QR, New RectangleF(b.Left + (b.Width - 80) / 2, y, 80, 80))
                ' The QR space is skipped even when CreateQrCode returns Nothing, so the footer
                ' lands at the same place.
                y += 86
            End If
            If PrintFooter.Trim() <> "" Then
                g.DrawImage(HandImage, b.Right - 24, y, 24, 24)
                g.DrawString(PrintFooter, FooterFont, Brushes.Black, New RectangleF(b.Left, y, b.Width - 28, b.Bottom - y), sf_HeaderDGV)
            End If
            ' Setting FirstPage back lets the next job start with the header block again.
            e.HasMorePages = False
            FirstPage = True
        Catch ex As Exception
            ' Errors here are logged, not shown; HasMorePages keeps its default of False unless
            ' already set, so the job ends.
            ex.Source = "PrintDGV.PrintPage"
            App.ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' 0.72 points is one hundredth of an inch, the unit of PrintPageEventArgs margins and bounds.
    ''' </summary>
    Friend Const PageScale As Single = 0.72F

    ''' <summary>
    ''' Draws the barcode the gate and the booth read back (date, time and number digits) under y,
    ''' with its digits below it; returns the y under them.
    ''' </summary>
    Friend Shared Function DrawTicketBarcode(ByVal g As Graphics, ByVal code As String, ByVal f As Font, ByVal b As Rectangle, ByVal y As Single, ByVal sf As StringFormat) As Single
        ' Example: y 500 places the barcode over 510 to 560 and the digits from 562, and the
        ' function returns 562 plus one line height plus 4.
        y += 10
        Dim Barcode As Bitmap = CType(GetBarcodeImage(code, 300, 50), Bitmap)
        ' Nearest-neighbour keeps bar edges sharp when the bitmap is stretched to the page scale.
        g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        g.DrawImage(Barcode, New RectangleF(b.Left + (b.Width - 300) / 2, y, 300, 50))
        y += 52
        g.DrawString(code, f, Brushes.Black, New RectangleF(b.Left, y, b.Width, LineHeight(f) * 2), sf)
        Return y + LineHeight(f) + 4
    End Function

    ''' <summary>The font that prints at f's size on the page PrintDoc_PrintPage scales by PageScale.</summary>
    Friend Shared Function OnPage(ByVal f As Font) As Font
        ' Example: a 10-point font becomes 13.89 points, which the 0.72 page scale prints at 10
        ' points.
        Return New Font(f.FontFamily, f.SizeInPoints / PageScale, f.Style, GraphicsUnit.Point)
    End Function

    ''' <summary>
    ''' Room for one line of an OnPage font, in hundredths of an inch: its height at the enlarged
    ''' size, the height a line-limited layout asks for.
    ''' </summary>
    Friend Shared Function LineHeight(ByVal f As Font) As Single
        ' GetHeight at 100 dots per inch gives the line spacing in hundredths of an inch; a font
        ' with 0.2 inch spacing returns 20.
        Return f.GetHeight(100)
    End Function

#End Region

End Class
