' Acts as the program's MDI parent window. On load it reads settings from a temporary database
' copy, keeps a last-update stamp in a file, applies single-instance and screen-resolution rules,
' and lays out a header bar positioned from ScreenWidth. OpenForm shows child screens one at a
' time. LoadFirstPage loads the shared catalogs, sets the price unit and picks the starting screen
' from the current service status. Every tenth timer tick refreshes the date and time; when the
' hour changes, SetHeaderRGB redraws the header gradient and tints each header control to match
' its slice of it. Dragging the header rectangle moves the window, and closing saves the stamp and
' restores the original resolution.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports App
Public Class Main
    ''' <summary>
    ''' Hour for which the header gradient was last drawn, so CheckUp redraws only when the hour
    ''' changes.
    ''' </summary>
    Dim RefNow As Decimal
    Public RefTim As Integer
    ''' <summary>
    ''' Set while the date-error message box is open, so ticks that arrive during the modal box do
    ''' not open another one.
    ''' </summary>
    Dim Loading As Boolean
    Dim Moving As Boolean
    ''' <summary>
    ''' Cursor offset from the window's top-left corner, captured on mouse-down and kept constant
    ''' while dragging.
    ''' </summary>
    Dim StartPoint As Point
    Public toolTip1 As New ToolTip()
    Public Sub New()
        InitializeComponent()
        ' The header shape is wired with AddHandler rather than a Handles clause. SetHeaderRGB
        ' must repeat this on every shape it creates, or dragging stops working after the first
        ' redraw.
        AddHandler RectangleShape1.MouseDown, AddressOf StartMoveForm
    End Sub
    Private Sub Main_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the current date's BarcodeText so the next start can read it back as
        ' Company.LastUpdate.
        File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "\" & "LastUD.Valtetec", ReceiptUtilities.CurrentDate.BarcodeText)
        ' ResolutionChanges and ChangeFailures hold the width and height captured at load. If the
        ' width now differs, the screen is set back to them.
        If Not Screen.PrimaryScreen.Bounds.Width = DisplayInterop.ResolutionChanges Then DisplayInterop.ChangeResolution(DisplayInterop.ResolutionChanges, DisplayInterop.ChangeFailures)
    End Sub
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Points the Jet OLEDB provider at AppSett.mdb in the data directory. The file exists
            ' only between the copy and the delete that follow.
            DatabaseHelper.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\AppSett.mdb;Persist Security Info=True;Jet OLEDB:Database Password='<database-password>'"
            ' The database is produced from Appett.ASI, read once by LoadSettings, and deleted at
            ' once, whatever the load result. LoadSettings must run between the copy and the
            ' delete.
            ReceiptUtilities.CopyWithoutHeader(My.Application.Info.DirectoryPath & "\" & "Appett.ASI", My.Application.Info.DirectoryPath & "\" & "AppSett.mdb")
            Dim SettingsLoaded As Boolean = DatabaseHelper.LoadSettings()
            ReceiptUtilities.DeleteFilePermanently(My.Application.Info.DirectoryPath & "\" & "AppSett.mdb")
            If Not SettingsLoaded Then
                ' A failed settings load shows DatabaseHelper's message and ends the process
                ' immediately; nothing after this runs.
                MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, DatabaseHelper.MessageTitle)
                End
            End If
            ' OpenOrCreate followed by Close makes sure the stamp file exists, so ReadAllText does
            ' not throw on the first run.
            Dim FS As New FileStream(AppDomain.CurrentDomain.BaseDirectory & "\" & "LastUD.Valtetec", FileMode.OpenOrCreate, FileAccess.ReadWrite)
            FS.Close()
            ReceiptUtilities.Company.LastUpdate = File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "\" & "LastUD.Valtetec")
            ' A missing or empty stamp is stored as "0".
            If ReceiptUtilities.Company.LastUpdate = "" Then ReceiptUtilities.Company.LastUpdate = CStr(0)
            File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "\" & "LastUD.Valtetec", ReceiptUtilities.CurrentDate.BarcodeText)
            ' Because And is not short-circuiting, LoadAppSettings always runs. The program ends
            ' only when it fails and also leaves a non-empty MessageText.
            If Not DatabaseHelper.LoadAppSettings() And DatabaseHelper.MessageText <> "" Then
                MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                End
            End If
            ' GetProcessesByName includes this process, so a count above 1 means another copy is
            ' running.
            If Not ReceiptUtilities.Company.AllowMultipleInstances AndAlso Process.GetProcessesByName(My.Application.Info.AssemblyName).Length > 1 Then
                MsgBox("نرم افزار در حال حاضر در حال اجراست!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                End
            End If
            If Not Control.IsKeyLocked(Keys.NumLock) Then KeyboardHelper.PressKey("NumLock")
            ' The original screen height and width are saved before any resolution change so
            ' FormClosing can restore them.
            DisplayInterop.ChangeFailures = Screen.PrimaryScreen.Bounds.Height
            DisplayInterop.ResolutionChanges = Screen.PrimaryScreen.Bounds.Width
            ' ScreenWidth and ScreenHeight hold the width and height used for layout, whether or
            ' not the change succeeded.
            If ReceiptUtilities.Company.PageLimit = ReceiptUtilities.PrinterMode.On AndAlso Not DisplayInterop.ResolutionChanges = 1024 Then
                ' When PageLimit is On and the width is not 1024, the screen is switched to
                ' 1024x768. If the switch fails, layout uses the actual screen size.
                If DisplayInterop.ChangeResolution(1024, 768) Then
                    ReceiptUtilities.ScreenWidth = 1024
                    ReceiptUtilities.ScreenHeight = 768
                Else
                    ReceiptUtilities.ScreenWidth = Screen.PrimaryScreen.Bounds.Width
                    ReceiptUtilities.ScreenHeight = Screen.PrimaryScreen.Bounds.Height
                End If
            Else
                ReceiptUtilities.ScreenWidth = Screen.PrimaryScreen.Bounds.Width
                ReceiptUtilities.ScreenHeight = Screen.PrimaryScreen.Bounds.Height
            End If
            Me.Location = New Point(0, 0)
            Me.WindowState = FormWindowState.Maximized

            ' These controls are placed from the right edge. With ScreenWidth 1366, Minimize lands
            ' at x 1286 and ExitButton at x 1326.
            Minimize.Location = New Point(ReceiptUtilities.ScreenWidth - 80, Minimize.Location.Y)
            ExitButton.Location = New Point(ReceiptUtilities.ScreenWidth - 40, ExitButton.Location.Y)
            DateLab.Location = New Point(ReceiptUtilities.ScreenWidth - 530, DateLab.Location.Y)
            TimeLab.Location = New Point(ReceiptUtilities.ScreenWidth - 280, TimeLab.Location.Y)

            RectangleShape1.Location = New Point(0, 0)
            RectangleShape1.Size = New Size(ReceiptUtilities.ScreenWidth, ReceiptUtilities.HeaderHeight)

            ' GetDate must run before SetHeaderRGB because it fills ItemCount with HHMM. At 14:35,
            ' ItemCount is 1435 and Floor(1435/100) gives hour 14.
            GetDate()
            SetHeaderRGB(Math.Floor(DatabaseHelper.ItemCount / 100))
            OpenForm(Main2)
            Main2.TabFormControl1.Visible = False
            Main2.BackgroundImage = Image.FromFile(AppDomain.CurrentDomain.BaseDirectory & "Image/Background.jpg")

            Try
                ' The exception is thrown only so LogException records the working day and time at
                ' startup under the source "Start"; it is caught at once.
                Throw New Exception("روز کاری: " & DatabaseHelper.FactureDate & ", " & DatabaseHelper.ItemCount)
            Catch ex As Exception
                ex.Source = "Start"
                ReceiptUtilities.LogException(ex, False)
            End Try


        Catch ex As Exception
            ex.Source = "PlatForm_Load"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' Loads customer categories, museums, items and users, then exports museum images and
    ''' refreshes statistics on the facture tables. It sets the price unit, opens the screen for the
    ''' current service status and starts the tick timer, so CheckUp runs only after this method has
    ''' been called.
    ''' </summary>
    Public Sub LoadFirstPage()
        DatabaseHelper.LoadCustomerCategories()
        DatabaseHelper.LoadMuseums()
        DatabaseHelper.LoadItems()
        DatabaseHelper.LoadUsers()
        DatabaseHelper.ExportMuseumImages()
        DatabaseHelper.ExecuteQuery("UPDATE STATISTICS Factures;UPDATE STATISTICS Facture_Item;", False, 30, True, True)
        ReceiptUtilities.Company.LastUpdate = ReceiptUtilities.CurrentDate.BarcodeText
        UserNameLabel.Text = "نام کاربر: " & ReceiptUtilities.CurrentService.Title
        
        ' PriceUnit selects the currency label, its value and the ReservedCount multiplier: 1, 10,
        ' 1000 or 10000. A PriceUnit matching none of these leaves the three Reserved fields
        ' unchanged.
        If ReceiptUtilities.Company.PriceUnit = ReceiptUtilities.SaleChannel.Unknown Then
            DatabaseHelper.ReservedLabel = "ریال"
            DatabaseHelper.ReservedValue = "Rial"
            DatabaseHelper.ReservedCount = 1
        ElseIf ReceiptUtilities.Company.PriceUnit = ReceiptUtilities.SaleChannel.Counter Then
            DatabaseHelper.ReservedLabel = "تومان"
            DatabaseHelper.ReservedValue = "Toman"
            DatabaseHelper.ReservedCount = 10
        ElseIf ReceiptUtilities.Company.PriceUnit = ReceiptUtilities.SaleChannel.Online Then
            DatabaseHelper.ReservedLabel = "هزارریال"
            DatabaseHelper.ReservedValue = "kRial"
            DatabaseHelper.ReservedCount = 1000
        ElseIf ReceiptUtilities.Company.PriceUnit = ReceiptUtilities.SaleChannel.Kiosk Then
            DatabaseHelper.ReservedLabel = "هزارتومان"
            DatabaseHelper.ReservedValue = "kToman"
            DatabaseHelper.ReservedCount = 10000
        End If
        ' Active opens ConductorForm, Suspended or Blocked opens TicketOfficeForm, and Pending,
        ' Expired or Closed opens ManagerForm. Any other status opens no child screen.
        If ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Active Then
            OpenForm(ConductorForm)
        ElseIf ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Suspended Or ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Blocked Then
            OpenForm(TicketOfficeForm)
        ElseIf ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Pending Or ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Expired Or ReceiptUtilities.CurrentService.Status = ReceiptUtilities.ServiceStatus.Closed Then
            OpenForm(ManagerForm)
        End If
        TickTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Closing every open MDI child first keeps exactly one child screen shown. Position and size
    ''' are set after Show, and the header is redrawn and NumLock re-enabled on each open.
    ''' </summary>
    Public Sub OpenForm(ByVal _form As Form)
        Try
            For Each Frm As Form In Me.MdiChildren
                If Frm.IsMdiChild Then
                    Frm.Close()
                End If
            Next
            _form.MdiParent = Me
            _form.Show()
            ' Children sit below the header, whose height is HeaderHeight, with 5 and 4 pixel
            ' margins.
            _form.Location = New Point(0, ReceiptUtilities.HeaderHeight)
            _form.Height = Me.Height - ReceiptUtilities.HeaderHeight - 5
            _form.Width = ReceiptUtilities.ScreenWidth - 4
            _form.AutoScroll = True
            _form.BringToFront()
            SetHeaderRGB(Math.Floor(DatabaseHelper.ItemCount / 100))
            If Not Control.IsKeyLocked(Keys.NumLock) Then KeyboardHelper.PressKey("NumLock")
        Catch ex As Exception
            ex.Source = "OpenForm"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    Public Sub Exit_But_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub
    Private Sub Minimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' Reads the current date and time from the database into CurrentDate and fills the header
    ''' labels and the DatabaseHelper date fields. Returns False when Hour is Nothing. After an
    ''' exception it also returns False, the function's default value.
    ''' </summary>
    Function GetDate() As Boolean
        Try
            ReceiptUtilities.CurrentDate = DatabaseHelper.GetPersianDate()
            If Not ReceiptUtilities.CurrentDate.Hour Is Nothing Then
                ' Sequence is split on ":" and only its hour and minute parts are used, so
                ' "09:05:..." shows as "09:05".
                TimeLab.Text = ReceiptUtilities.CurrentDate.Sequence.Split(":"c)(0) & ":" & ReceiptUtilities.CurrentDate.Sequence.Split(":"c)(1)
                DateLab.Text = ReceiptUtilities.CurrentDate.DayName & " " & ReceiptUtilities.CurrentDate.Day & " " & ReceiptUtilities.CurrentDate.MonthName
                ' Hour is a slash-separated value; with the slashes removed it becomes the integer
                ' FactureDate.
                DatabaseHelper.FactureDate = CInt(ReceiptUtilities.CurrentDate.Hour.Replace("/", ""))
                DatabaseHelper.ItemCount = CInt(ReceiptUtilities.CurrentDate.Sequence.Split(":"c)(0) & ReceiptUtilities.CurrentDate.Sequence.Split(":"c)(1))
                ' Adding 100 and dropping the first character pads to two digits: minute 5 becomes
                ' 105, then "05". The stamp is the Hour digits followed by HHMM.
                DatabaseHelper.LastUpdateStamp = ReceiptUtilities.CurrentDate.Hour.Replace("/", "") & (CDbl(ReceiptUtilities.CurrentDate.Sequence.Split(":"c)(0)) + 100).ToString.Substring(1) & (CDbl(ReceiptUtilities.CurrentDate.Sequence.Split(":"c)(1)) + 100).ToString.Substring(1)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ex.Source = "GetDate"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' H is an hour from 0 to 23. It picks the label text colour and a pair of gradient colours for
    ''' the header. The header shape and its container are then rebuilt with the new bitmap, and
    ''' each header control gets a matching gradient image.
    ''' </summary>
    Private Sub SetHeaderRGB(ByVal H As Integer)
        Dim textColor As System.Drawing.Color
        Try
            If H >= 16 Or H < 6 Then 'حالت تاریکی
                textColor = System.Drawing.Color.White
            Else                      'حالت روشنایی
                textColor = System.Drawing.Color.Teal
            End If
            TimeLab.ForeColor = textColor
            DateLab.ForeColor = textColor
            UserNameLabel.ForeColor = textColor
            Dim StPoint As New Point(0, 0)
            Dim EnPoint As New Point(0, RectangleShape1.Height)
            Dim StColor As Color = Color.FromArgb(255, 148, 190, 228)
            Dim EnColor As Color = Color.FromArgb(255, 204, 248, 255)
            ' H = 6 is caught by this first branch, so the sunrise branch below only applies when
            ' H is 7.
            If H >= 6 And H < 7 Then 'فجر
                StColor = Color.FromArgb(255, 148, 190, 228)  'ابر الف
                EnColor = Color.FromArgb(255, 204, 248, 255)  'ابر ب
            ElseIf H >= 6 And H < 8 Then 'طلوع آفتاب
                StColor = Color.FromArgb(255, 110, 174, 233)  'ابر الف
                EnColor = Color.FromArgb(255, 235, 249, 255)  'ابر ب
            ElseIf H >= 8 And H < 10 Then 'صبح
                StColor = Color.FromArgb(255, 177, 217, 238)  'ابر الف
                EnColor = Color.FromArgb(255, 255, 255, 255)  'ابر ب
            ElseIf H >= 10 And H < 16 Then 'ظهر
                StColor = Color.FromArgb(255, 162, 195, 239)  'ابر الف
                EnColor = Color.FromArgb(255, 255, 254, 206)  'ابر ب
            ElseIf H >= 16 And H < 18 Then 'عصر
                StColor = Color.FromArgb(255, 134, 144, 224)  'ابر الف
                EnColor = Color.FromArgb(255, 255, 201, 188)  'ابر ب
            ElseIf H >= 18 And H < 20 Then 'غروب
                StColor = Color.FromArgb(255, 58, 86, 177)   'ابر الف
                EnColor = Color.FromArgb(255, 167, 152, 222)  'ابر ب
            ElseIf H >= 20 Or H < 6 Then 'شب
                StColor = Color.FromArgb(255, 0, 3, 43)       'ابر الف
                EnColor = Color.FromArgb(255, 106, 114, 181)  'ابر ب
            End If
            ' Colour change per pixel down the header height. With red going from 148 to 204 over
            ' an 80-pixel header, deltaR is 0.7.
            Dim deltaR As Double = CDbl(CInt(EnColor.R) - StColor.R) / CDbl(EnPoint.Y - StPoint.Y)
            Dim deltaG As Double = CDbl(CInt(EnColor.G) - StColor.G) / CDbl(EnPoint.Y - StPoint.Y)
            Dim deltaB As Double = CDbl(CInt(EnColor.B) - StColor.B) / CDbl(EnPoint.Y - StPoint.Y)
            Dim objBitMap As New Bitmap(RectangleShape1.Width, RectangleShape1.Height)
            Dim objBrush As New LinearGradientBrush(StPoint, EnPoint, StColor, EnColor)
            Dim objGraphics As Graphics = Graphics.FromImage(objBitMap)
            objGraphics.FillRectangle(objBrush, New RectangleF(0, 0, objBitMap.Width, objBitMap.Height))
            objGraphics.Dispose()
            objBrush.Dispose()
            ' The old bitmap, container and shape are disposed before being replaced so their GDI
            ' resources are released on every redraw.
            If RectangleShape1.BackgroundImage IsNot Nothing Then RectangleShape1.BackgroundImage.Dispose()
            ShapeContainer1.Dispose()
            RectangleShape1.Dispose()

            RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
            ' A newly assigned shape picks up the Handles clauses for MouseMove and MouseUp
            ' automatically, but the AddHandler for MouseDown has to be added again.
            AddHandler RectangleShape1.MouseDown, AddressOf StartMoveForm
            Me.RectangleShape1.BackColor = System.Drawing.Color.Black
            Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
            Me.RectangleShape1.FillGradientColor = System.Drawing.Color.Black
            Me.RectangleShape1.Location = New System.Drawing.Point(0, 0)
            Me.RectangleShape1.Size = New System.Drawing.Size(ReceiptUtilities.ScreenWidth, ReceiptUtilities.HeaderHeight)
            Me.RectangleShape1.Name = "RectangleShape1"
            RectangleShape1.BackgroundImage = objBitMap
            ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()

            Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
            Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
            Me.ShapeContainer1.Name = "ShapeContainer1"
            Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
            Me.ShapeContainer1.Size = New System.Drawing.Size(1600, 835)
            Me.ShapeContainer1.TabIndex = 3
            Me.ShapeContainer1.TabStop = False
            Me.Controls.Add(ShapeContainer1)
            RectangleShape1.Refresh()

            ' The old images are captured before reassignment and disposed only afterwards, so no
            ' control ever shows an image that has already been disposed.
            Dim OldImages As Image() = {ExitButton.BackgroundImage, Minimize.BackgroundImage, DateLab.Image, TimeLab.Image, UserNameLabel.Image, LogoPictureBox.BackgroundImage}
            ExitButton.BackgroundImage = SetColorTone(ExitButton, StColor, deltaR, deltaG, deltaB, ExitButton.Width, ExitButton.Height)
            Minimize.BackgroundImage = SetColorTone(ExitButton, StColor, deltaR, deltaG, deltaB, Minimize.Width, Minimize.Height)
            DateLab.Image = SetColorTone(DateLab, StColor, deltaR, deltaG, deltaB, DateLab.Width, DateLab.Height)
            TimeLab.Image = SetColorTone(TimeLab, StColor, deltaR, deltaG, deltaB, TimeLab.Width, TimeLab.Height)
            UserNameLabel.Image = SetColorTone(UserNameLabel, StColor, deltaR, deltaG, deltaB, UserNameLabel.Width, UserNameLabel.Height)
            LogoPictureBox.BackgroundImage = SetColorTone(LogoPictureBox, StColor, deltaR, deltaG, deltaB, LogoPictureBox.Width, LogoPictureBox.Height)
            For Each OldImage As Image In OldImages
                If OldImage IsNot Nothing Then OldImage.Dispose()
            Next
        Catch ex As Exception
            ex.Source = "SetHeaderRGB"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a vertical gradient covering the slice of the header gradient behind Obj, from its
    ''' top to its bottom. With start red 148, deltaR 0.7 and a control at Y 10 with height 20, red
    ''' runs from 155 to 169. Obj is late-bound, so it needs Location and Height at run time.
    ''' </summary>
    Private Function SetColorTone(ByVal Obj As Object, ByVal SColor As Color, ByVal deltaR As Double, ByVal deltaG As Double, ByVal deltaB As Double, ByVal width As Integer, ByVal height As Integer) As Image
        Dim R, G, B, ER, EG, EB As Integer
        R = SColor.R + (deltaR * Obj.Location.Y)
        G = SColor.G + (deltaG * Obj.Location.Y)
        B = SColor.B + (deltaB * Obj.Location.Y)
        ER = SColor.R + (deltaR * (Obj.Location.Y + Obj.Height))
        EG = SColor.G + (deltaG * (Obj.Location.Y + Obj.Height))
        EB = SColor.B + (deltaB * (Obj.Location.Y + Obj.Height))

        Dim sC As Color = Color.FromArgb(255, R, G, B)
        Dim EC As Color = Color.FromArgb(255, ER, EG, EB)
        ' The bitmap is returned undisposed; the caller keeps it as the control's image and
        ' disposes it on the next redraw.
        Dim bmp As Image = New Bitmap(width, height)
        Dim Grp As Graphics = Graphics.FromImage(bmp)
        Dim br As Brush = New LinearGradientBrush(New PointF(0, 0), New PointF(0, bmp.Height), sC, EC)
        Grp.FillRectangle(br, New RectangleF(0, 0, bmp.Width, bmp.Height))
        Grp.Dispose()
        br.Dispose()
        Return bmp
    End Function
    Dim secLast As Short
    Dim HotUPDate As Short
    ''' <summary>
    ''' Runs on every TickTimer tick. Each tick raises IsReady and advances RefTim through 0 to 9.
    ''' </summary>
    Private Sub CheckUp() Handles TickTimer.Tick
        Try
            ' secLast is reset and set to 1 when a check runs, then increments on later ticks
            ' until it reaches 10. While connected, the check therefore runs every tenth tick.
            If ReceiptUtilities.Company.IsConnected AndAlso secLast Mod 10 = 0 Then
                secLast = 0
                secLast = secLast + 1
                If ReceiptUtilities.Company.ShowLogo Then
                    Dim _dt As ReceiptUtilities.DateInfo = DatabaseHelper.GetPersianDate()
                    ' Works out (Year - 1395) * 365 + Checksum minus the number stored as text in
                    ' LogoBytes. If the result exceeds LineSpacing, only MessageText is set here,
                    ' so it shows the next time a message box displays it.
                    If ((CDbl(_dt.Year) - 1395) * 365 + _dt.Checksum - CDbl(System.Text.Encoding.UTF8.GetString(ReceiptUtilities.Company.LogoBytes))) > ReceiptUtilities.Company.LineSpacing Then
                        DatabaseHelper.MessageText = "نرم افزار غیر فعال شده است."
                    End If
                Else
                    HotUPDate = 0
                End If
            ElseIf ReceiptUtilities.Company.IsConnected Then
                secLast = secLast + 1
            End If
            ' The date and time are refreshed only on ticks where RefTim is 0, which is once every
            ' ten ticks.
            If RefTim = 0 Then
                If Not Loading AndAlso Not GetDate() Then Loading = True : MsgBox(DatabaseHelper.MessageText, DatabaseHelper.MessageStyle, DatabaseHelper.MessageTitle) : Loading = False
                ' An ItemCount of 0 skips the redraw. Otherwise the header is redrawn only when
                ' the hour part of ItemCount differs from RefNow.
                If DatabaseHelper.ItemCount <> 0 Then
                    If Convert.ToDouble(RefNow) <> Math.Floor(DatabaseHelper.ItemCount / 100) Then
                        RefNow = Math.Floor(DatabaseHelper.ItemCount / 100)
                        SetHeaderRGB(Math.Floor(DatabaseHelper.ItemCount / 100))
                    End If
                End If
            End If
            ReceiptUtilities.IsReady = True
            RefTim += 1
            RefTim = RefTim Mod 10
        Catch ex As Exception
            ex.Source = "Tim_Tick"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' MousePosition is in screen coordinates, so subtracting the window location gives the grab
    ''' offset that MoveForm keeps while the button is held.
    ''' </summary>
    Private Sub StartMoveForm(ByVal sender As Object, ByVal e As MouseEventArgs)
        Moving = True
        StartPoint = New Point(MousePosition.X - Me.Location.X, MousePosition.Y - Me.Location.Y)
    End Sub
    Private Sub MoveForm(ByVal sender As Object, ByVal e As EventArgs) Handles RectangleShape1.MouseMove
        If Moving Then
            Me.Location = New Point(MousePosition.X - StartPoint.X, MousePosition.Y - StartPoint.Y)
        End If
    End Sub
    ''' <summary>
    ''' Ends the drag started by StartMoveForm; mouse moves after this do not move the window.
    ''' </summary>
    Private Sub StopMoveForm(ByVal sender As Object, ByVal e As EventArgs) Handles RectangleShape1.MouseUp
        Moving = False
    End Sub
End Class
