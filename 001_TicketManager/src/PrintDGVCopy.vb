' Prints a DataGridView as a paged, right-to-left table with a title, header texts, footer texts,
' an optional logo and page numbers. PrintTheDataGridView builds an off-screen copy grid whose
' columns run in reverse order and fills it with the source's formatted values. It then passes the
' copy to Print_DataGridView, which records the visible header texts, resets the paging state,
' optionally runs the printer and page setup dialogs, and then previews or prints PrintDoc. Each
' print run raises BeginPrint, which builds the string formats and sums the printed column widths,
' and then PrintDoc_PrintPage once per page, which draws rows from row_ind onward and calls
' DrawPageFooter. The grid, row position, page counter and column lists are Shared fields, so
' every instance reads and writes the same single job state between these calls.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports system.Threading.Thread
Imports System.Data.OleDb
Imports App

Partial Public Class PrintDGVCopy
    ''' <summary>
    ''' One text waiting to be drawn, with its font, brush, target rectangle and format; PrintPage
    ''' queues these in lstPrintTex while laying out a page and draws them after the table.
    ''' </summary>
    Public Structure PrintTex
        Public Text As String
        Public Font As System.Drawing.Font
        Public Brushes As Brush
        Public rect As RectangleF
        Public TextFormat As StringFormat
    End Structure
    ''' <summary>
    ''' Declared WithEvents so that BeginPrint binds through its Handles clause; PrintPage has no
    ''' Handles clause and is bound by AddHandler in the constructor.
    ''' </summary>
    Public WithEvents PrintDoc As New System.Drawing.Printing.PrintDocument

    Public PrintTitle As String
    ''' <summary>
    ''' The Right/Center/Left texts form the first line under the title on page 1, and the
    ''' underscore variants form the second line.
    ''' </summary>
    Public PrintTextCenter As String
    Public PrintTextRight As String
    Public PrintTextLeft As String

    Public PrintTextCenter_ As String
    Public PrintTextRight_ As String
    Public PrintTextLeft_ As String
    ''' <summary>
    ''' PrintFooterRight/Center/Left share one line after the last row, and PrintFooter is a
    ''' full-width block below that line.
    ''' </summary>
    Public PrintFooter As String
    Public PrintFooterRight As String
    Public PrintFooterLeft As String
    Public PrintFooterCenter As String
    'Header
    Private Shared sfNormalLeft_H1 As System.Drawing.StringFormat
    ''' <summary>
    ''' sfNormalLeft_H1 and the formats below are rebuilt by BeginPrint at the start of each print
    ''' run, before any page uses them.
    ''' </summary>
    Private Shared sfNormalRight_H1 As System.Drawing.StringFormat
    'Detail
    Private Shared sfNormalLeft_D As System.Drawing.StringFormat
    Private Shared sfNormalRight_D As System.Drawing.StringFormat
    'Footer
    Private Shared sfNormal_F As System.Drawing.StringFormat

    Private Shared cellPage As DataGridViewCell
    Private Shared tbFindGrid As TextBox
    Private Shared btFindGrid As Button
    Private Shared cbHeader As CheckBox
    Private Shared cbLineSel As ComboBox
    ''' <summary>
    ''' The summed pixel width of the printed columns, set in BeginPrint; as a Short it holds at
    ''' most 32767, and a larger total throws OverflowException, which BeginPrint's handler logs.
    ''' </summary>
    Private Shared ct As Short
    ''' <summary>
    ''' Index of the next _DGV row to draw; it carries over from one PrintPage call to the next and
    ''' is what splits the rows into pages.
    ''' </summary>
    Private Shared row_ind As Short
    Private Shared _RowCounterplus As Boolean
    ''' <summary>
    ''' Page number, 1 on the first page, which is the only page that gets the logo, title and
    ''' header texts.
    ''' </summary>
    Private Shared CounterPage As Short
    Private Shared RowsOfCulomn As Short
    Private Shared RowsOfculomnplus As Short
    ''' <summary>
    ''' The mirrored copy grid handed to Print_DataGridView; PrintPage and DrawPageFooter read rows
    ''' and columns only from it.
    ''' </summary>
    Private Shared _DGV As DataGridView
    Private Shared IsHasNewColum As Boolean

    Public NewFontTitle As Font
    Public NewFontText As Font
    ''' <summary>
    ''' The header and row fonts are scaled down on every page when the table is wider than the
    ''' margins; the caller may replace any of these fonts before printing.
    ''' </summary>
    Public NewFontHeader As Font
    Public NewFontRows As Font
    Public NewFontFooter As Font
    ''' <summary>
    ''' Set only by PrintTheDataGridView and never cleared, so once a logo is given it prints on
    ''' every later job of this instance, because _Imag is derived from it.
    ''' </summary>
    Private _LogoPic As Image
    Public _PrinterName As String

    ''' <summary>
    ''' Starts the text fields as empty strings; empty texts measure to zero height, so AddLine
    ''' queues nothing for a line where all three are empty.
    ''' </summary>
    Public Sub New()
        PrintTitle = ""
        PrintTextCenter = ""
        PrintTextRight = ""
        PrintTextLeft = ""
        PrintTextRight_ = ""
        PrintTextLeft_ = ""
        PrintFooterRight = ""
        PrintFooterLeft = ""
        PrintFooterCenter = ""
        PrintFooter = ""

        NewFontTitle = New Font("B Mitra", 12, FontStyle.Bold)
        NewFontText = New Font("B Mitra", 14, FontStyle.Regular)
        NewFontHeader = New Font("B Mitra", 11, FontStyle.Bold)
        NewFontRows = New Font("B Mitra", 11, FontStyle.Regular)
        NewFontFooter = New Font("B Mitra", 10, FontStyle.Regular)
        ' This is the only binding of PrintDoc_PrintPage, so removing it leaves pages blank.
        AddHandler PrintDoc.PrintPage, AddressOf PrintDoc_PrintPage
    End Sub
    Dim _Imag As Boolean, _Huser As Boolean
    Public MainColumn As String = ""
    Dim _PrintMessage As String = ""
    Dim _SandoghNo As Integer = 0
    ''' <summary>
    ''' Rebuilt at the start of every page, so queued texts never carry over to the next page.
    ''' </summary>
    Private Shared lstPrintTex As List(Of PrintTex)
    ''' <summary>
    ''' True sends the job straight to the printer; False shows a modal preview first.
    ''' </summary>
    Public FastPrint As Boolean
    ''' <summary>
    ''' When set, HandImage is drawn at the bottom-left corner of the page that holds the footer.
    ''' </summary>
    Public ShowHand As Boolean
    ''' <summary>
    ''' Loaded when the instance is constructed, from Image/Hand.png under the application base
    ''' directory; Image.FromFile throws FileNotFoundException if the file is missing, so
    ''' construction fails.
    ''' </summary>
    Private HandImage As Image = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Image/Hand.png"))

    ''' <summary>
    ''' Takes the copy grid, resets the paging state, then asks whether to use advanced mode. Yes
    ''' runs the printer dialog and then page setup, and cancelling either one ends without
    ''' printing. No prints with the current settings. Either way the job goes to the preview or
    ''' straight to the printer, depending on FastPrint.
    ''' </summary>
    Public Sub Print_DataGridView(ByVal dgv1 As DataGridView)
        Try
            _DGV = dgv1

            Me._DGV.RightToLeft = RightToLeft.Yes
            Dim culomn As DataGridViewColumn
            isColumnsInvisible.Clear()
            ' Collects the header texts of the visible columns; BeginPrint and PrintPage pick the
            ' columns to print by testing membership of this text in isColumnsInvisibleReverse.
            For Each culomn In Me._DGV.Columns
                If culomn.Visible = False Then

                Else
                    isColumnsInvisible.Add(culomn.HeaderText)
                End If
            Next
            Me._DGV.ColumnHeadersDefaultCellStyle = dgv1.ColumnHeadersDefaultCellStyle
            IsHasNewColum = True
            IsHasNewRow = True
            IsHasNewColum_Title = True
            Dim I1 As Integer
            ' Only membership is read from the reversed list, so the columns are drawn in the copy
            ' grid's own order, not in this list's order.
            For I1 = 0 To isColumnsInvisible.Count - 1
                isColumnsInvisibleReverse.Add(isColumnsInvisible(isColumnsInvisible.Count - 1 - I1))
            Next

            ' BeginPrint repeats this reset; both are needed because the preview and a print
            ' started from the preview each begin a new run on the same document.
            CounterPage = 1
            _RowCounterplus = True
            row_ind = 0
            If _LogoPic Is Nothing Then
                _Imag = False
                _Huser = False
            Else
                _Imag = True
                _Huser = False
            End If
            lstRowalreadyprinted.Clear()
            lststr.Clear()
            lstColumnsPrinted.Clear()

            RowsOfCulomn = 0
            RowsOfculomnplus = 0
            Dim PageSetDialog As New System.Windows.Forms.PageSetupDialog
            PageSetDialog.PageSettings = PrintDoc.DefaultPageSettings
            PageSetDialog.PrinterSettings = PrintDoc.PrinterSettings
            Dim PrintDial As New System.Windows.Forms.PrintDialog
            PrintDial.PrinterSettings = PrintDoc.PrinterSettings
            ' A Yes/No box with right-to-left reading.
            Dim ADVANCE_MODE As DialogResult = MsgBox("حالت پیشرفته؟", vbQuestion + vbYesNo + vbMsgBoxRight + vbMsgBoxRtlReading, "هشدار")
            If ADVANCE_MODE = vbYes Then
                Dim result As System.Windows.Forms.DialogResult = PrintDial.ShowDialog()
                If result = System.Windows.Forms.DialogResult.OK Then
                    PrintDoc.PrinterSettings.PrinterName = PrintDial.PrinterSettings.PrinterName
                    PrintDial.Dispose()

                Else
                    PrintDial.Dispose()
                    Exit Sub
                End If

                ' Paper widths are in hundredths of an inch, so a first listed size narrower than
                ' 5 inches gets zero margins; a printer that lists no sizes throws here, and the
                ' exception is logged.
                If PrintDoc.PrinterSettings.PaperSizes(0).Width < 500 Then
                    PageSetDialog.PageSettings.Margins = New Printing.Margins(0, 0, 0, 0)

                End If
                result = PageSetDialog.ShowDialog()
                If result = DialogResult.OK Then
                    ' The margins, paper size, orientation and printer chosen in page setup are
                    ' copied into PrintDoc, so the preview and the print use them.
                    PrintDoc.DefaultPageSettings.Margins = PageSetDialog.PageSettings.Margins
                    PrintDoc.DefaultPageSettings.PaperSize = PageSetDialog.PageSettings.PaperSize
                    PrintDoc.DefaultPageSettings.Landscape = PageSetDialog.PageSettings.Landscape
                    PrintDoc.PrinterSettings.PrinterName = PageSetDialog.PrinterSettings.PrinterName
                    PageSetDialog.Dispose()
                    If FastPrint = False Then
                        ' The preview renders the pages itself, which raises BeginPrint and then
                        ' PrintPage for each page.
                        Dim dlgPreview As New PrintPreviewDialog()
                        dlgPreview.Document = PrintDoc
                        dlgPreview.ShowDialog()
                        dlgPreview.Dispose()
                    Else
                        PrintDoc.Print()
                    End If
                Else
                    PageSetDialog.Dispose()
                    Exit Sub
                End If
            Else
                If PrintDoc.PrinterSettings.PaperSizes(0).Width < 500 Then
                    PageSetDialog.PageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
                End If
                If FastPrint = False Then

                    Dim dlgPreview As New PrintPreviewDialog()
                    dlgPreview.Document = PrintDoc
                    dlgPreview.ShowDialog()
                    dlgPreview.Dispose()
                Else
                    PrintDoc.Print()
                End If

            End If

        Catch ex As Exception
            ReceiptUtilities.LogException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the first page of every print run. It builds the shared string formats, clears
    ''' the per-job lists, styles the header cells of the printed columns, sums their widths into ct
    ''' and resets the page counter and row index.
    ''' </summary>
    Private Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.BeginPrint
        Try

            Dim sstyle As DataGridViewCellStyle = New DataGridViewCellStyle
            ' The header style that PrintPage reads for the fill colour and text colour of each
            ' header cell.
            sstyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            sstyle.ForeColor = Color.IndianRed
            sstyle.BackColor = Color.Ivory

            sfNormalLeft_H1 = New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
            sfNormalLeft_H1 = New StringFormat
            sfNormalLeft_H1.FormatFlags = StringFormatFlags.NoWrap
            sfNormalLeft_H1.Alignment = StringAlignment.Center
            sfNormalLeft_H1.LineAlignment = StringAlignment.Center
            sfNormalLeft_H1.Trimming = StringTrimming.EllipsisCharacter
            ' Assigning FormatFlags replaces the NoWrap value set above, so this format is
            ' right-to-left, centred both ways and wraps; it is used for the title, the centre
            ' texts and every table cell.
            sfNormalLeft_H1.FormatFlags = StringFormatFlags.DirectionRightToLeft

            sfNormalRight_H1 = New StringFormat(StringFormatFlags.LineLimit)
            sfNormalRight_H1.Alignment = StringAlignment.Far
            sfNormalRight_H1.LineAlignment = StringAlignment.Near
            sfNormalRight_H1.Trimming = StringTrimming.EllipsisCharacter


            ' Near without right-to-left aligns text to the left edge; it is used for the left
            ' third of a text line.
            sfNormalLeft_D = New StringFormat(StringFormatFlags.LineLimit)
            sfNormalLeft_D.Alignment = StringAlignment.Near
            sfNormalLeft_D.LineAlignment = StringAlignment.Near
            sfNormalLeft_D.Trimming = StringTrimming.EllipsisCharacter

            sfNormalRight_D = New StringFormat(StringFormatFlags.LineLimit)
            sfNormalRight_D.Alignment = StringAlignment.Far
            sfNormalRight_D.LineAlignment = StringAlignment.Near
            sfNormalRight_D.Trimming = StringTrimming.EllipsisCharacter
            sfNormalRight_D.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' Near combined with DirectionRightToLeft aligns text to the right edge; it is used
            ' for the right third of a text line and for the full-width PrintFooter.
            sfNormal_F = New StringFormat(StringFormatFlags.LineLimit)
            sfNormal_F.Alignment = StringAlignment.Near
            sfNormal_F.LineAlignment = StringAlignment.Near
            sfNormal_F.Trimming = StringTrimming.EllipsisCharacter
            sfNormal_F.FormatFlags = StringFormatFlags.DirectionRightToLeft

            lstRowalreadyprinted.Clear()
            lststr.Clear()
            lstColumnsPrinted.Clear()

            RowsOfCulomn = 0
            RowsOfculomnplus = 0
            tbFindGrid = New TextBox() : btFindGrid = New Button() : cbHeader = New CheckBox() : cbLineSel = New ComboBox()
            ct = 0
            Dim Culmn As DataGridViewColumn
            ' Only visible columns whose header text is in the list are counted; for example,
            ' widths of 100, 250 and 300 give a ct of 650, which PrintPage compares with the
            ' margin width.
            For Each Culmn In Me._DGV.Columns
                If Culmn.Visible = False Then

                Else
                    If Not isColumnsInvisibleReverse.Contains(Culmn.HeaderText) Then
                        Continue For
                    End If

                    Culmn.HeaderCell.Style = sstyle
                    ct += Culmn.Width
                End If
            Next

            CounterPage = 1
            _RowCounterplus = True
            row_ind = 0
            If _LogoPic Is Nothing Then
                _Imag = False
                _Huser = False
            Else
                _Imag = True
                _Huser = False
            End If

        Catch ex As Exception
            ReceiptUtilities.LogException(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Draws one page. The first page starts with the logo, the title and the two lines of
    ''' right/centre/left texts. Then the header row and as many rows of the copy as fit, the columns
    ''' left to right as the mirrored copy holds them, shrunk to the margin width when wider. The
    ''' footer texts follow the last row; every page ends with DrawPageFooter's page line.
    ''' </summary>
    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim m As Rectangle = e.MarginBounds
            Dim g As Graphics = e.Graphics
            ' Hundredths of an inch as points scaled by 0.72: Mono's printer graphics places text in
            ' its default unit (Display) as if in points, away from the lines and boxes.
            g.PageUnit = GraphicsUnit.Point : g.ScaleTransform(0.72F, 0.72F)
            Dim y As Single = m.Top
            ' Text lines are split into three equal columns; for example, a margin width of 650
            ' gives thirds of about 216.7.
            Dim third As Single = m.Width / 3.0F
            lstPrintTex = New List(Of PrintTex)
            ' Queues three texts side by side (right, centre, left) and moves y below the tallest.
            Dim AddLine = Sub(tRight As String, tCenter As String, tLeft As String, fnt As Font)
                              Dim h As Single = 0
                              For Each t As String In {tRight, tCenter, tLeft}
                                  ' Each text is measured wrapped to a third of the width, and the
                                  ' line takes the height of the tallest of the three.
                                  h = Math.Max(h, g.MeasureString(t, fnt, CInt(third)).Height)
                              Next
                              If h = 0 Then Return
                              ' The right text gets the right third and the left text the left
                              ' third, whatever the reading direction.
                              lstPrintTex.Add(New PrintTex With {.Text = tRight, .Font = fnt, .Brushes = Brushes.Black, .rect = New RectangleF(m.Right - third, y, third, h), .TextFormat = sfNormal_F})
                              lstPrintTex.Add(New PrintTex With {.Text = tCenter, .Font = fnt, .Brushes = Brushes.Black, .rect = New RectangleF(m.Left + third, y, third, h), .TextFormat = sfNormalLeft_H1})
                              lstPrintTex.Add(New PrintTex With {.Text = tLeft, .Font = fnt, .Brushes = Brushes.Black, .rect = New RectangleF(m.Left, y, third, h), .TextFormat = sfNormalLeft_D})
                              y += h + 5
                          End Sub
            If CounterPage = 1 Then
                If _Imag Then
                    ' The logo box is a fixed 100 by 70 at the top-right margin corner, and the
                    ' title then starts 75 units lower.
                    g.DrawImage(_LogoPic, New Rectangle(m.Right - 100, m.Top, 100, 70))
                    y += 75
                End If
                If PrintTitle.Trim <> "" Then
                    Dim h As Single = g.MeasureString(PrintTitle, NewFontTitle, m.Width).Height
                    lstPrintTex.Add(New PrintTex With {.Text = PrintTitle, .Font = NewFontTitle, .Brushes = Brushes.Black, .rect = New RectangleF(m.Left, y, m.Width, h), .TextFormat = sfNormalLeft_H1})
                    y += h + 5
                End If
                AddLine(PrintTextRight, PrintTextCenter, PrintTextLeft, NewFontText)
                AddLine(PrintTextRight_, PrintTextCenter_, PrintTextLeft_, NewFontText)
            End If

            ' Only the columns BeginPrint counted into ct are drawn.
            Dim cols As New List(Of DataGridViewColumn)
            ' The copy grid holds the source columns reversed, so drawing it left to right puts
            ' the source's first column at the right edge; source columns A, B, C print as C, B,
            ' A.
            For Each c As DataGridViewColumn In _DGV.Columns
                If c.Visible AndAlso isColumnsInvisibleReverse.Contains(c.HeaderText) Then cols.Add(c)
            Next
            ' For example, a ct of 975 against a margin width of 650 gives a scale of about 0.667,
            ' while a ct of 500 keeps a scale of 1.
            Dim scale As Single = If(ct > m.Width, m.Width / CSng(ct), 1.0F)
            ' The header and row text shrink with the columns; at full size amounts and dates no
            ' longer fit their shrunk cells and end in an ellipsis.
            Dim headFont As New Font(NewFontHeader.FontFamily, NewFontHeader.Size * scale, NewFontHeader.Style)
            Dim rowFont As New Font(NewFontRows.FontFamily, NewFontRows.Size * scale, NewFontRows.Style)
            ' The table is aligned to the right margin. A ct of 500 with a right margin at 750
            ' starts at x 250, and a shrunk table starts exactly at the left margin.
            Dim x0 As Single = m.Right - Math.Min(ct, m.Width)
            ' Every row has the same height, the font height plus 6, whatever the cell contents.
            Dim rowH As Single = rowFont.GetHeight(g) + 6
            Dim lastRow As Integer = _DGV.Rows.Count - 1
            ' An unbound DataGridView keeps an empty new-row at the end; it is left out of
            ' printing and of the page count.
            If lastRow >= 0 AndAlso _DGV.Rows(lastRow).IsNewRow Then lastRow -= 1
            ' The header row repeats on every page that still has rows; a page that holds only the
            ' footer has no header.
            If row_ind <= lastRow Then
                Dim headH As Single = 0
                For Each c As DataGridViewColumn In cols
                    ' The header height is the tallest header text wrapped to its scaled column
                    ' width, plus 6.
                    headH = Math.Max(headH, g.MeasureString(c.HeaderText, headFont, CInt(c.Width * scale)).Height + 6)
                Next
                Dim x As Single = x0
                For Each c As DataGridViewColumn In cols
                    Dim r As New RectangleF(x, y, c.Width * scale, headH)
                    g.FillRectangle(New SolidBrush(c.HeaderCell.Style.BackColor), r)
                    g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                    g.DrawString(c.HeaderText, headFont, New SolidBrush(c.HeaderCell.Style.ForeColor), r, sfNormalLeft_H1)
                    x += r.Width
                Next
                y += headH
                ' Rows are drawn while any remain and the next one still fits above the bottom
                ' margin.
                Do While row_ind <= lastRow AndAlso y + rowH <= m.Bottom
                    x = x0
                    For Each c As DataGridViewColumn In cols
                        Dim r As New RectangleF(x, y, c.Width * scale, rowH)
                        ' The values are the formatted values copied in by PrintTheDataGridView,
                        ' so they print as the source grid displayed them.
                        Dim v As Object = _DGV(c.Index, row_ind).Value
                        If TypeOf v Is Image Then
                            ' An image is stretched to fill the whole cell rectangle.
                            g.DrawImage(CType(v, Image), r)
                        ElseIf TypeOf v Is Boolean Then
                            ' A check-box cell: a tick when ticked, nothing when not.
                            If v Then g.DrawString("✓", rowFont, Brushes.Black, r, sfNormalLeft_H1)
                        ElseIf v IsNot Nothing AndAlso v IsNot DBNull.Value Then
                            g.DrawString(v.ToString, rowFont, Brushes.Black, r, sfNormalLeft_H1)
                        End If
                        g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                        x += r.Width
                    Next
                    ' Records every printed row index.
                    lstRowalreadyprinted.Add(row_ind)
                    row_ind += 1S
                    y += rowH
                Loop
            End If

            ' The footer texts follow the last row; when they do not fit, they go on a page of their own.
            e.HasMorePages = row_ind <= lastRow
            If Not e.HasMorePages Then
                ' The three footer texts are measured stacked as three lines in a third of the
                ' width, plus the full-width PrintFooter and 15 spare, which is more than AddLine
                ' will use.
                Dim footerH As Single = g.MeasureString(PrintFooterRight & vbNewLine & PrintFooterCenter & vbNewLine & PrintFooterLeft, NewFontFooter, CInt(third)).Height + g.MeasureString(PrintFooter, NewFontFooter, m.Width).Height + 15
                ' On a page used less than 100 units past the top, the footer is drawn even if it
                ' overflows. A page of its own starts at the top, so this keeps the move from
                ' happening a second time.
                If y + footerH > m.Bottom AndAlso y > m.Top + 100 Then
                    ' With row_ind already past the last row, the next page draws no table, only
                    ' the footer.
                    e.HasMorePages = True
                Else
                    y += 10
                    AddLine(PrintFooterRight, PrintFooterCenter, PrintFooterLeft, NewFontFooter)
                    ' The PrintFooter block runs from the current y down to the bottom margin, and
                    ' text that does not fit is cut off by its format.
                    If PrintFooter.Trim <> "" Then lstPrintTex.Add(New PrintTex With {.Text = PrintFooter, .Font = NewFontFooter, .Brushes = Brushes.Black, .rect = New RectangleF(m.Left, y, m.Width, m.Bottom - y), .TextFormat = sfNormal_F})
                    ' The hand image is a fixed 60 by 60 square in the bottom-left corner inside
                    ' the margins.
                    If ShowHand Then g.DrawImage(HandImage, New Rectangle(m.Left, m.Bottom - 60, 60, 60))
                End If
            End If
            ' Queued texts are drawn only now, each in the rectangle fixed when it was queued.
            For Each p As PrintTex In lstPrintTex
                g.DrawString(p.Text, p.Font, p.Brushes, p.rect, p.TextFormat)
            Next
            DrawPageFooter(e, row_ind)
            ' The counter advances only after DrawPageFooter has printed this page's number, and
            ' only when another page follows.
            If e.HasMorePages Then CounterPage += 1S
        Catch ex As Exception
            ' A failure ends the job after this page.
            e.HasMorePages = False
            ReceiptUtilities.LogException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the page number centred below the bottom margin and a fixed label at the left margin
    ''' on the same line. It uses the Graphics that PrintPage has already scaled. It has no handler
    ''' of its own, so an exception here reaches PrintPage's Catch, which ends the job.
    ''' </summary>
    Private Sub DrawPageFooter(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal i3 As Integer)

        Dim Kk As String
        Dim LinesToDraw As Integer
        ' IsHasNewRow is only ever set True, so this first branch is the one that runs.
        If IsHasNewRow Then
            If Me._DGV.Rows(Me._DGV.Rows.Count - 1).IsNewRow Then
                LinesToDraw = Me._DGV.Rows.Count - 2

            Else
                LinesToDraw = Me._DGV.Rows.Count - 1

            End If

        Else
            LinesToDraw = Me._DGV.SelectedRows.Count

        End If

        If _Imag Or _Huser Then
            Kk = "صفحه " & CounterPage.ToString()
        Else
            Kk = "صفحه " & CounterPage.ToString()

        End If

        ' Centred across the margin width: with a left margin of 100, a width of 650 and a text
        ' width of 50, x is 400; y is 10 below the bottom margin.
        e.Graphics.DrawString(Kk, NewFontFooter, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(Kk, NewFontFooter, e.MarginBounds.Width).Width) / 2, e.MarginBounds.Top + e.MarginBounds.Height + 10)

        e.Graphics.DrawString("سامانه مدیریتی نمونه", NewFontFooter, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + e.MarginBounds.Height + 10)


    End Sub

    ''' <summary>
    ''' Builds a right-to-left copy of the source grid and prints it. Each source column appears at
    ''' the mirrored index with the same type, name, header, visibility and style. Each visible
    ''' column's formatted values and width are then copied across, and the copy is handed to
    ''' Print_DataGridView. An empty source grid throws at the row count check, and the exception is
    ''' logged with nothing printed.
    ''' </summary>
    Public Sub PrintTheDataGridView(ByVal Datagrid As DataGridView, Optional ByVal Ima As System.Drawing.Image = Nothing)
        Try
            CounterPage = 1
            _RowCounterplus = True
            row_ind = 0
            If Ima Is Nothing Then
                _Imag = False
                _Huser = False
            Else
                _LogoPic = Ima
                _Imag = True
                _Huser = False
            End If
            ' The copy is never shown; it only carries values, widths and styles for PrintPage.
            Dim dgv As New DataGridView
    For i = 0 To Datagrid.Columns.Count - 1
        ' Copy column i comes from source column Count-1-i, so for a three-column source, copy
        ' column 0 is source column 2.
        If TypeOf Datagrid.Columns((Datagrid.Columns.Count - 1) - i) Is DataGridViewImageColumn Then
            Dim plusimage As New DataGridViewImageColumn
            dgv.Columns.Add(plusimage)
            dgv.Columns(i).Name = Datagrid.Columns((Datagrid.Columns.Count - 1) - i).Name
            dgv.Columns(i).HeaderText = Datagrid.Columns((Datagrid.Columns.Count - 1) - i).HeaderText
            plusimage.ImageLayout = DataGridViewImageCellLayout.Zoom
        ElseIf TypeOf Datagrid.Columns((Datagrid.Columns.Count - 1) - i) Is DataGridViewCheckBoxColumn Then
            Dim plusBox As New DataGridViewCheckBoxColumn
            dgv.Columns.Add(plusBox)
            dgv.Columns(i).Name = Datagrid.Columns((Datagrid.Columns.Count - 1) - i).Name
            dgv.Columns(i).HeaderText = Datagrid.Columns((Datagrid.Columns.Count - 1) - i).HeaderText
        Else
            dgv.Columns.Add(Datagrid.Columns(Datagrid.Columns.Count - 1 - i).Name, Datagrid.Columns(Datagrid.Columns.Count - 1 - i).HeaderText)
            dgv.Columns(dgv.Columns.Count - 1).DefaultCellStyle = Datagrid.Columns(Datagrid.Columns.Count - 1 - i).DefaultCellStyle
        End If
        dgv.Columns(i).Visible = Datagrid.Columns((Datagrid.Columns.Count - 1) - i).Visible
        ' Source columns narrower than 6 pixels are hidden in the copy, so they are neither
        ' counted in ct nor printed.
        If Datagrid.Columns((Datagrid.Columns.Count - 1) - i).Width < 6 Then
            dgv.Columns(i).Visible = False
        End If

                dgv.Columns(i).DefaultCellStyle = Datagrid.Columns((Datagrid.Columns.Count - 1) - i).DefaultCellStyle
    Next
            dgv.ColumnHeadersDefaultCellStyle = Datagrid.ColumnHeadersDefaultCellStyle
            dgv.RowTemplate.Height = Datagrid.RowTemplate.Height
            dgv.DefaultCellStyle = Datagrid.DefaultCellStyle
            ' The source's trailing new-row is not counted; a source holding only that row adds no
            ' rows to the copy.
            If Datagrid.Rows(Datagrid.RowCount - 1).IsNewRow = True Then

                If Datagrid.RowCount > 1 Then dgv.Rows.Add(Datagrid.RowCount - 1)
            Else
                dgv.Rows.Add(Datagrid.RowCount)
            End If
            ' The values and width of each visible source column i go into copy column Count-1-i,
            ' matching the mirrored layout built above.
            For i = 0 To Datagrid.ColumnCount - 1
                If Datagrid.Columns(i).Visible = False Then
                Else
                    Dim indexreverse As Integer = Datagrid.ColumnCount - 1 - i
                    If TypeOf (Datagrid.Columns(i)) Is DataGridViewCheckBoxColumn Then
                        For j = 0 To Datagrid.RowCount - 1
                            ' Checked or unchecked cells become True or False by their displayed
                            ' text; any other text leaves the copy cell empty, and PrintPage draws
                            ' nothing for it.
                            If Datagrid.Item(i, j).FormattedValue.ToString() = "1" Or Datagrid.Item(i, j).FormattedValue.ToString() = "True" Then
                                dgv.Item(indexreverse, j).Value = True
                            ElseIf Datagrid.Item(i, j).FormattedValue.ToString() = "0" Or Datagrid.Item(i, j).FormattedValue.ToString() = "False" Then
                                dgv.Item(indexreverse, j).Value = False
                            End If
                        Next
                    ElseIf TypeOf (Datagrid.Columns(i)) Is DataGridViewImageColumn Then
                        For j = 0 To Datagrid.RowCount - 1
                            dgv.Item(indexreverse, j).Value = Datagrid.Item(i, j).Value
                        Next
                    ElseIf TypeOf (Datagrid.Columns(i)) Is DataGridViewComboBoxColumn Then
                        For j = 0 To Datagrid.RowCount - 1

                            ' The combo box's displayed text is copied, not its underlying value.
                            dgv.Item(indexreverse, j).Value = Datagrid.Item(i, j).FormattedValue
                        Next
                    Else
                        For j = 0 To Datagrid.RowCount - 1
                            dgv.Item(indexreverse, j).Value = Datagrid.Item(i, j).FormattedValue

                            Try
                                ' A cell whose formatted text is exactly "//" prints blank; a
                                ' failed comparison shows the exception text in a message box and
                                ' moves on to the next cell.
                                If dgv.Item(indexreverse, j).Value = "//" Then dgv.Item(indexreverse, j).Value = ""
                            Catch ex As Exception
                                MsgBox(ex.ToString())
                            End Try
                        Next
                    End If

                    ' The copy keeps the source's pixel widths, and these set ct and the printed
                    ' proportions.
                    dgv.Columns(indexreverse).Width = Datagrid.Columns(i).Width
                End If
            Next

            Print_DataGridView(dgv)
        Catch ex As Exception
            ReceiptUtilities.LogException(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' These per-job lists are shared by all instances and are cleared by both Print_DataGridView
    ''' and BeginPrint.
    ''' </summary>
    Private Shared lstRowalreadyprinted As New ArrayList
    Private Shared lststr As New ArrayList
    Private Shared lstColumnsPrinted As New ArrayList
    ''' <summary>
    ''' BeginPrint and PrintPage test membership in this list by header text to decide which visible
    ''' columns print.
    ''' </summary>
    Private Shared isColumnsInvisibleReverse As New List(Of String)
    ''' <summary>
    ''' Holds the header texts of the visible columns of the copy grid, in column order.
    ''' </summary>
    Private Shared isColumnsInvisible As New List(Of String)
    Private Shared IsHasNewRow As Boolean = True
    Private Shared IsHasNewColum_Title As Boolean = True
    Private Shared ColumnWidth As Short = 0
    Public TitleRowCount As Integer = 0
    Public ColumnCount As Integer
End Class
