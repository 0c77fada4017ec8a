' Provides a small dialog form that closes on Escape and returns OK from its button, together with
' shared routines that print a text page through one shared PrintDocument. Print_DataGridView
' resets the shared layout state, runs the printer and page-setup dialogs, then previews or prints
' directly depending on FastPrint. The BeginPrint handler rebuilds the string formats and resets
' the counters at the start of every print run. The PrintPage handler lays out title, company
' logo, body text and footer from top to bottom. Shared flags carry state between PrintPage calls,
' so when ImageCenter is set a second page holding only that image follows.
Imports System.Drawing.Printing
Imports App

Public Class PrintText

    Public NumberOnly, EnterActive As Boolean

    'Constructor
    Public Sub New()
        InitializeComponent()
    End Sub
    ' ------------------------------------------------------------------------------------------

    'KeyDown Method Event
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is turned on at load, so Escape reaches the form even when a child control
        ' has focus. Closing a modal form this way leaves ShowDialog returning Cancel.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ' ------------------------------------------------------------------------------------------

    'Form Load Method Event
    Private Sub PrintText_Load() Handles MyBase.Load
        Try
            KeyPreview = True
            ReceiptUtilities.SelectPersianInput()

        Catch ex As Exception

            ' A failure while switching the input language is logged instead of rethrown, so the
            ' form still opens.
            ReceiptUtilities.LogException(ex, True)
        End Try

    End Sub
    ' ------------------------------------------------------------------------------------------

    'Submit button click event for closing form
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' When the form is shown with ShowDialog, setting DialogResult hides it and hands OK back
        ' to the caller, so no explicit Close is needed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ' ------------------------------------------------------------------------------------------
    Public Structure PrintTex
        ''' <summary>
        ''' One piece of text queued by PrintPage. The text is drawn only after the whole page
        ''' layout has been measured.
        ''' </summary>
        Public Text As String
        Public Font As Font
        Public Brushes As Brush
        Public rect As RectangleF
        Public TextFormat As StringFormat
    End Structure

#Region "Print DataGridView"

    ''' <summary>
    ''' These formats are rebuilt in the BeginPrint handler, so they stay Nothing until a print run
    ''' starts, and PrintPage relies on them being set.
    ''' </summary>
    Private Shared fmtCenter As StringFormat
    Private Shared fmtLeft As StringFormat
    Private Shared fmtCenterCenter As StringFormat
    Private Shared fmtCenterLeft As StringFormat
    Private Shared fmtRightTop As StringFormat
    Private Shared GridCell As DataGridViewCell
    Private Shared TextBoxComboBox_new As TextBox
    Private Shared CheckColumnNumber_new As Button
    Private Shared cbx_new As CheckBox
    Private Shared ComboBoxColumn_new As ComboBox
    Private Shared KeyGvComboBox As Int16
    Private Shared CounterSumLength As Int16
    Private Shared CheckPrintPages As Boolean
    Private Shared CounterInputFile As Int16
    ''' <summary>
    ''' These lists are cleared both in Print_DataGridView and at every BeginPrint.
    ''' </summary>
    Private Shared ListInputFile As New ArrayList
    Private Shared ListHeight As New ArrayList
    Private Shared ListNumberDGVcolumn As New ArrayList
    Private Shared SumLengthgv As Int16
    Private Shared Scalling_Number As Int16
    '' ------------------------------------------------------------------------------------------

    Public Shared PrintTitle As String = ""
    ''' <summary>
    ''' Together with PrintTitle, these hold the page text that callers set before printing. Title
    ''' and content made only of spaces are skipped, but the footer is always queued, even when
    ''' empty.
    ''' </summary>
    Public Shared PrintContent As String = ""
    Public Shared PrintFooter As String = ""
    '' ------------------------------------------------------------------------------------------
    Private Shared NamePage As New List(Of String)
    Private Shared SamePage As New List(Of String)
    Private Shared FirstPage As Boolean = True
    Private Shared NewPrint As Boolean = True
    ''' <summary>
    ''' CheckDraw gates the company logo, and Print_DataGridView sets it to True before each print.
    ''' </summary>
    Private Shared CheckDraw As Boolean
    Private Shared Counter As Int16 = 0

    ''' <summary>
    ''' These fonts are public and shared, so a change affects every later print. Because PrintPage
    ''' measures with the same fonts it draws with, the vertical layout follows any change.
    ''' </summary>
    Public Shared NewFontTitle As New Font("B Mitra", 12, FontStyle.Bold)
    Public Shared NewFontText As New Font("B Mitra", 14, FontStyle.Regular)
    Public Shared NewFontHeader As New Font("B Mitra", 11, FontStyle.Bold)
    Public Shared NewFontRows As New Font("B Mitra", 11, FontStyle.Regular)
    Public Shared NewFontFooter As New Font("B Mitra", 11, FontStyle.Regular)
    '' ------------------------------------------------------------------------------------------
    Private Shared ImageCenter As Image
    Public Shared _PrinterName As String
    ''' <summary>
    ''' CHeaderBolean means an image page is still due, and CheckPrintHeaders means the current page
    ''' is that image page. Both are set from ImageCenter at the start of a run and flipped by
    ''' PrintPage after page one.
    ''' </summary>
    Private Shared CHeaderBolean As Boolean
    Private Shared CheckPrintHeaders As Boolean
    '' ------------------------------------------------------------------------------------------
    Private Shared PPrintTex As List(Of PrintTex)
    ''' <summary>
    ''' When True, Print_DataGridView sends the document straight to the printer and skips the
    ''' preview window.
    ''' </summary>
    Public Shared FastPrint As Boolean
    ''' <summary>
    ''' Loaded in the shared field initializer, so a missing or unreadable file makes the first use
    ''' of the class fail with a type initialization error.
    ''' </summary>
    Private Shared HandImage As Image = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Image/Hand.png"))
    '' ------------------------------------------------------------------------------------------
    Public Shared WithEvents PrintDoc As New PrintDocument

    ''' <summary>
    ''' Runs modally. The printer dialog comes first, then page setup, then the preview or a direct
    ''' print. Cancelling either dialog returns early, and Finally still disposes every dialog that
    ''' was created.
    ''' </summary>
    Public Shared Sub Print_DataGridView()
        Dim preview As PrintPreviewDialog = Nothing
        Dim pageSettings As System.Windows.Forms.PageSetupDialog = Nothing
        Dim PrintDial As System.Windows.Forms.PrintDialog = Nothing
        Try

            SamePage.Clear()
            CheckDraw = True
            FirstPage = True
            NewPrint = True
            For i As Integer = 0 To SamePage.Count - 1
                NamePage.Add(SamePage(SamePage.Count - 1 - i))
            Next

            ' A counter of 1 tells PrintPage to draw the title and logo on the next page it
            ' renders.
            CounterInputFile = 1
            CheckPrintPages = True

            CounterSumLength = 0
            ' A non-null ImageCenter schedules a second page. The first page always starts with
            ' CheckPrintHeaders False, so text is drawn first.
            If Not ImageCenter Is Nothing Then
                CHeaderBolean = True
                CheckPrintHeaders = False
            Else
                CHeaderBolean = False
                CheckPrintHeaders = False
            End If

            ListInputFile.Clear()
            ListHeight.Clear()
            ListNumberDGVcolumn.Clear()

            SumLengthgv = 0
            Scalling_Number = 0

            ' The preview renders by running PrintDoc itself, which raises BeginPrint and
            ' PrintPage just as a real print does.
            preview = New PrintPreviewDialog
            preview.Document = PrintDoc

            ' ------------------------------------------------------------------------------------------

            Dim OldMargin As New Margins

            pageSettings = New System.Windows.Forms.PageSetupDialog
            ' The page-setup dialog is handed the document's own settings objects, so its edits
            ' apply to PrintDoc.
            pageSettings.PageSettings = PrintDoc.DefaultPageSettings
            pageSettings.PrinterSettings = PrintDoc.PrinterSettings

            PrintDial = New System.Windows.Forms.PrintDialog
            PrintDial.PrinterSettings = PrintDoc.PrinterSettings

            ' Only the printer name is copied back. The rest of the printer settings were edited
            ' in place through the shared PrinterSettings object.
            If PrintDial.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDoc.PrinterSettings.PrinterName = PrintDial.PrinterSettings.PrinterName
            Else
                Exit Sub
            End If

            pageSettings.ShowNetwork = True
            If pageSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Margins, paper size and orientation are copied from the dialog onto the
                ' document's default page settings, which PrintPage reads through e.MarginBounds.
                PrintDoc.DefaultPageSettings.Margins = pageSettings.PageSettings.Margins
                PrintDoc.DefaultPageSettings.PaperSize = pageSettings.PageSettings.PaperSize
                PrintDoc.DefaultPageSettings.Landscape = pageSettings.PageSettings.Landscape
                PrintDoc.PrinterSettings.PrinterName = pageSettings.PrinterSettings.PrinterName
            Else
                Exit Sub
            End If

            ' ------------------------------------------------------------------------------------------
            If Not FastPrint Then
                ' These calls bring the preview window to the front before it is shown modally.
                preview.TopLevel = True
                preview.Focus()
                preview.Select()
                preview.Refresh()
                preview.Activate()
                If preview.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            Else
                ' Printing raises BeginPrint and then PrintPage once per page, ending when
                ' HasMorePages is False.
                PrintDoc.Print()
            End If

        Catch ex As Exception
            ' Any failure in the dialogs or in printing is shown to the user rather than rethrown.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If preview IsNot Nothing Then preview.Dispose()
            If pageSettings IsNot Nothing Then pageSettings.Dispose()
            If PrintDial IsNot Nothing Then PrintDial.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------------------------------
    ' ------------------------------------------------------------------------------------------
    Private Shared Sub Printing(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDoc.BeginPrint
        ' BeginPrint fires at the start of every run, including preview rendering and printing
        ' from the preview window. Resetting the counters here restarts pagination at page one
        ' each time.
        Try

            Dim headerStyle As New DataGridViewCellStyle
            headerStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            headerStyle.ForeColor = Color.IndianRed
            headerStyle.BackColor = Color.Ivory

            fmtCenter = New StringFormat
            fmtLeft = New StringFormat(StringFormatFlags.MeasureTrailingSpaces)

            fmtCenter.Alignment = StringAlignment.Center
            fmtCenter.LineAlignment = StringAlignment.Center
            fmtCenter.Trimming = StringTrimming.EllipsisCharacter
            ' With DirectionRightToLeft, text is laid out right to left for Persian text.
            fmtCenter.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' LineLimit shows only lines that fit completely. The text is centred horizontally and
            ' anchored at the top, and this format is used for the title.
            fmtLeft = New StringFormat(StringFormatFlags.LineLimit)
            fmtLeft.Alignment = StringAlignment.Center
            fmtLeft.LineAlignment = StringAlignment.Near
            fmtLeft.Trimming = StringTrimming.EllipsisCharacter

            fmtCenterCenter = New StringFormat(StringFormatFlags.LineLimit)
            ' Under DirectionRightToLeft, Near means the right edge, so body text starts at the
            ' right margin.
            fmtCenterCenter.Alignment = StringAlignment.Near
            fmtCenterCenter.LineAlignment = StringAlignment.Near
            fmtCenterCenter.Trimming = StringTrimming.EllipsisCharacter
            fmtCenterCenter.FormatFlags = StringFormatFlags.DirectionRightToLeft

            fmtCenterLeft = New StringFormat
            fmtCenterLeft.LineAlignment = StringAlignment.Center
            fmtCenterLeft.FormatFlags = StringFormatFlags.NoWrap
            fmtCenterLeft.Trimming = StringTrimming.EllipsisCharacter

            fmtRightTop = New StringFormat
            fmtRightTop.LineAlignment = StringAlignment.Near
            ' Under DirectionRightToLeft, Far means the left edge, so the footer is aligned to the
            ' left margin.
            fmtRightTop.Alignment = StringAlignment.Far
            fmtRightTop.FormatFlags = StringFormatFlags.DirectionRightToLeft
            fmtRightTop.Trimming = StringTrimming.EllipsisCharacter

            ListInputFile.Clear()
            ListHeight.Clear()
            ListNumberDGVcolumn.Clear()

            SumLengthgv = 0
            Scalling_Number = 0

            'Initialize new objects
            TextBoxComboBox_new = New TextBox()
            CheckColumnNumber_new = New Button()
            cbx_new = New CheckBox()
            ComboBoxColumn_new = New ComboBox()
            KeyGvComboBox = 0
            CounterInputFile = 1

            CheckPrintPages = True
            CounterSumLength = 0

            ' Same rule as in Print_DataGridView, so each run, such as a preview followed by a
            ' print, plans its image page again.
            If Not ImageCenter Is Nothing Then
                CHeaderBolean = True
                CheckPrintHeaders = False
            Else
                CHeaderBolean = False
                CheckPrintHeaders = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Builds one page. EndY is a running vertical cursor that starts at the top margin and
    ''' advances by each measured block. Text items are queued and drawn together at the end, while
    ''' images are drawn as soon as they are placed.
    ''' </summary>
    Private Shared Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDoc.PrintPage
        ' EndY is Int16, so each CShort conversion throws OverflowException past 32767. The Catch
        ' below reports that in a message box.
        Dim EndY As Int16 = CShort(e.MarginBounds.Top) 'End PositionY
        Dim shiftX As Integer
        Dim Counteritem As Int16
        PPrintTex = New List(Of PrintTex)

        Dim Pr As PrintTex
        Dim PrFooter As PrintTex
        Dim _bitmap As System.Drawing.Bitmap = Nothing
        Dim ss As String
        Dim SizeScale As Integer

        Dim PositionX As Int16

        If NewPrint Then
            PositionX = CShort(e.MarginBounds.Left)
        Else
            PositionX = CShort((-shiftX + e.MarginBounds.Width + 2 * e.MarginBounds.Left) / 2)
        End If

        Try
            ' Hundredths of an inch as points scaled by 0.72: Mono's printer graphics places text in
            ' its default unit (Display) as if in points, away from the lines and boxes.
            e.Graphics.PageUnit = GraphicsUnit.Point : e.Graphics.ScaleTransform(0.72F, 0.72F)

            ss = ""
            SizeScale = 0

            '' -------------------------------------------------------------------------------------------------------
            _bitmap = New System.Drawing.Bitmap(e.MarginBounds.Width, e.MarginBounds.Height)
            '' -------------------------------------------------------------------------------------------------------

            Dim Rx As Single = Convert.ToSingle(e.MarginBounds.Right)

            '==========================================================================================
            If CounterInputFile = 1 Then
                '' -------------------------------------------------------------------------------------------------------
                '' -------------------------------------------------------------------------------------------------------
                If (PrintTitle.Replace(" ", "") <> "") Then
                    ' The title may use the whole margin box. EndY then advances by its wrapped
                    ' height, measured at the margin width, so the logo sits just below it.
                    Dim rect As RectangleF = New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
                    Pr.Text = PrintTitle
                    Pr.Font = NewFontTitle
                    Pr.Brushes = Brushes.Black
                    Pr.rect = rect
                    Pr.TextFormat = fmtLeft
                    PPrintTex.Add(Pr)
                    EndY = CShort(EndY + e.Graphics.MeasureString(PrintTitle, NewFontTitle, e.MarginBounds.Width).Height)
                End If

                If Not ReceiptUtilities.Company.LogoImage Is Nothing And CheckDraw Then

                    ' Centres a 150-unit-wide logo within the margins. For example, Left 100 and
                    ' Right 750 give (750 + 100 - 150) / 2 = 350.
                    Dim ImageLeft As Int32 = CInt((e.MarginBounds.Right + e.MarginBounds.Left - 150) / 2)
                    Dim RectStringImage As Rectangle = New Rectangle(ImageLeft, EndY, 150, 100)
                    Dim altura_original As Size = ReceiptUtilities.Company.LogoImage.Size
                    e.Graphics.DrawImage(ReceiptUtilities.Company.LogoImage, RectStringImage)
                    EndY = CShort(EndY + RectStringImage.Height)
                End If
            End If

            If CheckPrintHeaders Then
                If Not ImageCenter Is Nothing Then
                    ' The image page draws ImageCenter at the top margin, as wide as the margins
                    ' and half as tall. A width of 650 gives 650 × 325.
                    Dim rectHS As RectangleF = New RectangleF(e.MarginBounds.Left, EndY, e.MarginBounds.Width, e.MarginBounds.Width / 2)
                    Dim altura_originalHS As Size = ImageCenter.Size
                    e.Graphics.DrawImage(ImageCenter, rectHS)
                End If

            Else
                If (PrintContent.Replace(" ", "") <> "") Then

                    Dim rectH As RectangleF = New RectangleF(e.MarginBounds.Left, EndY, e.MarginBounds.Width, e.MarginBounds.Height)
                    Pr.Text = PrintContent
                    Pr.Font = NewFontText

                    Pr.Brushes = Brushes.Black
                    Pr.rect = rectH
                    Pr.TextFormat = fmtCenterCenter
                    ' PrintTex is a structure, so Add stores a copy, and reusing Pr for the
                    ' content leaves the queued title intact.
                    PPrintTex.Add(Pr)

                    EndY = CShort(EndY + e.Graphics.MeasureString(PrintContent, NewFontText, e.MarginBounds.Width).Height)
                End If

                ' The 10-unit gap plus the 20 added to the rectangle's top puts the footer 30
                ' units below the body text.
                EndY = EndY + 10
                Dim Rect2 As RectangleF = New RectangleF(e.MarginBounds.Left, EndY + 20, e.MarginBounds.Width, e.Graphics.MeasureString(PrintFooter, NewFontFooter, e.MarginBounds.Width).Height)
                PrFooter.Text = PrintFooter
                PrFooter.Font = NewFontFooter
                PrFooter.Brushes = Brushes.Black
                PrFooter.rect = Rect2
                PrFooter.TextFormat = fmtRightTop
                PPrintTex.Add(PrFooter)

                EndY = CShort(EndY + (20 + e.Graphics.MeasureString(PrFooter.Text, PrFooter.Font, CInt(PrFooter.rect.Width)).Height))

                ' Draws the queued items in order: title if present, then content if present, then
                ' footer. On the image page nothing is queued or drawn here.
                For Counteritem = CShort(0) To CShort(PPrintTex.Count - 1)
                    e.Graphics.DrawString(PPrintTex(Counteritem).Text, PPrintTex(Counteritem).Font, PPrintTex(Counteritem).Brushes, PPrintTex(Counteritem).rect, PPrintTex(Counteritem).TextFormat)
                Next
            End If

            ' At most two pages result. After page one, if an image page is due, the flags switch
            ' to image mode and request one more page; that page clears CHeaderBolean, so printing
            ' stops.
            e.HasMorePages = False
            If CHeaderBolean Then
                CounterInputFile = CShort(CounterInputFile + 1)
                CHeaderBolean = False
                CheckPrintHeaders = True
                e.HasMorePages = True
            End If
        Catch ex As Exception
            ' ToString includes the stack trace, unlike the dialog in Print_DataGridView, which
            ' shows only the message.
            MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposed in Finally, so it is released even when layout fails.
            If _bitmap IsNot Nothing Then _bitmap.Dispose()
        End Try
    End Sub
    '' -----------------------------------------------------------------------------------------------------
    '' -----------------------------------------------------------------------------------------------------


#End Region

End Class
