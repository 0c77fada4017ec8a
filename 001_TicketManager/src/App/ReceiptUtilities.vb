Imports TicketManager
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.DataVisualization.Charting
Imports ThoughtWorks.QRCode.Codec

Namespace Global.App
Module ReceiptUtilities
    Public WorkerThread As System.Threading.Thread
    Private internalIndex As Integer
    Private internalText As String
    Public Categories() As Category
    Public Services() As ServiceInfo
    Public CurrentPermissions As Permissions
    Public Features As FeatureFlags
    Public CurrentService As ServiceInfo
    Public CurrentInvoice As Invoice
    Public IsReady As Boolean
    Public HeaderHeight As Integer = 80
    Public Items() As ItemRecord
    Public DiscountRules() As DiscountRule
    Public CurrentDiscount As DiscountRule
    Public CurrentDate As New DateInfo
    Public Company As CompanyProfile
    Public Products() As Product
    Public SelectedLine As OrderLine
    Public OrderLines As New List(Of OrderLine)
    Public CurrentCustomer As Customer
    Public ReceiptCopies As Integer = 1
    Public RandomSource As New Random
    Public ScreenWidth As Integer
    Public ScreenHeight As Integer
#Region "Public Function And Sub From Project 'Ticket'"

    Private DayNames() As String = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}
    Private ShortDayNames() As String = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
    Private MonthNames() As String = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}
    Private ShortMonthNames() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
    Public IsPrinting As Boolean
    Public ActionButtons As New List(Of Button)

    ''' <summary>
    ''' Failures, such as a missing file or no right to change its ACL, are logged, not thrown.
    ''' </summary>
    Sub GrantEveryoneAccess(ByVal filename As String)
        'Gives the Everyone account modify rights on the file, so it can be changed or deleted whatever windows account the program runs under
        Try
            ' Initialize variables
            Dim UserAccount As String = "Everyone"
            Dim FileInfo As IO.FileInfo
            Dim FileSecurity As System.Security.AccessControl.FileSecurity

            ' Load file information
            FileInfo = New System.IO.FileInfo(filename)
            ' Create a file security object
            FileSecurity = New System.Security.AccessControl.FileSecurity()

            ' Add (allows access) a new file system access rule to the security settings
            FileSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(UserAccount, System.Security.AccessControl.FileSystemRights.Modify, System.Security.AccessControl.InheritanceFlags.None, System.Security.AccessControl.PropagationFlags.None, System.Security.AccessControl.AccessControlType.Allow))

            ' Save the security setting information to the file
            FileInfo.SetAccessControl(FileSecurity)
        Catch ex As Exception
            ex.Source = "SetSecurityAccess"
            LogException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A missing source file does nothing. Any other failure is logged and not thrown.
    ''' </summary>
    Sub CopyWithHeader(ByVal sourceFile As String, ByVal destinationFile As String)
        Try
            If FileIO.FileSystem.FileExists(sourceFile) Then
                Dim fs As IO.FileStream
                fs = New System.IO.FileStream(sourceFile, System.IO.FileMode.Open)
                Dim fd As IO.FileStream
                fd = New System.IO.FileStream(destinationFile, System.IO.FileMode.Create)

                Dim br(CInt(fs.Length + 1)) As Byte
                br(0) = &H47
                br(1) = &H55

                fs.Read(br, 1, CInt(fs.Length))
                fs.Close()
                fd.Write(br, 0, br.Length)
                fd.Flush()
                fd.Close()
            End If
        Catch ex As Exception
            ex.Source = "BuildTelsarexFormatFile"
            LogException(ex)
        End Try
    End Sub
    Sub CopyWithoutHeader(ByVal sourceFile As String, ByVal destinationFile As String)
        Try
            If FileIO.FileSystem.FileExists(sourceFile) Then
                Dim fs As IO.FileStream
                fs = New System.IO.FileStream(sourceFile, System.IO.FileMode.Open)
                Dim fd As IO.FileStream
                fd = New System.IO.FileStream(destinationFile, System.IO.FileMode.Create)

                ' The whole source is read into memory. Bytes 1 through Length-2 are written,
                ' which drops the first and last byte: a 10-byte file gives 8 bytes.
                Dim br(CInt(fs.Length - 1)) As Byte
                fs.Read(br, 0, CInt(fs.Length))
                fs.Close()
                fd.Write(br, 1, br.Length - 2)
                fd.Flush()
                fd.Close()
            End If
        Catch ex As Exception
            ex.Source = "ReverseFile"
            LogException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Bypasses the Recycle Bin. If the user cancels an error dialog, it returns quietly instead of
    ''' throwing.
    ''' </summary>
    Sub DeleteFilePermanently(ByVal sourceFile As String)
        Try
            If FileIO.FileSystem.FileExists(sourceFile) Then
                FileIO.FileSystem.DeleteFile(sourceFile, FileIO.UIOption.OnlyErrorDialogs, _
                                             FileIO.RecycleOption.DeletePermanently, _
                                             FileIO.UICancelOption.DoNothing)
            End If
        Catch ex As Exception
            ex.Source = "DeleteOriginalFile"
            LogException(ex)
        End Try
    End Sub
    'Set Keyboard Language To English
    Sub SelectEnglishInput()
        ' The loop does not stop at the first match, so the last installed layout whose name
        ' contains "US" wins. If none matches, the input language is left unchanged.
        For i As Integer = 0 To InputLanguage.InstalledInputLanguages.Count - 1
            If InputLanguage.InstalledInputLanguages(i).LayoutName.Contains("US") Then
                InputLanguage.CurrentInputLanguage = InputLanguage.InstalledInputLanguages(i)
            End If
        Next
    End Sub
    'Set Keyboard Language To Farsi
    Sub SelectPersianInput()
        ' As above, the last layout named Farsi or Persian wins. With none installed, nothing
        ' changes.
        For i As Integer = 0 To InputLanguage.InstalledInputLanguages.Count - 1
            If InputLanguage.InstalledInputLanguages(i).LayoutName.Contains("Farsi") Then
                InputLanguage.CurrentInputLanguage = InputLanguage.InstalledInputLanguages(i)
            ElseIf InputLanguage.InstalledInputLanguages(i).LayoutName.Contains("Persian") Then
                InputLanguage.CurrentInputLanguage = InputLanguage.InstalledInputLanguages(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Solar Hijri leap years on a 33-year cycle: a year is leap when year Mod 33 is one of these
    ''' remainders. Example: 1399 Mod 33 = 13, so 1399 is leap. A negative year gives a negative
    ''' remainder and returns False.
    ''' </summary>
    Function IsLeapYear(ByVal year As Integer)
        Dim remainder As Integer = year Mod 33

        Dim leapRemainders As Integer() = New Integer() {1, 5, 9, 13, 17, 22, 26, 30}
        Dim list As List(Of Integer) = leapRemainders.ToList()
        Dim index As Integer = list.FindIndex(Function(x) x = remainder)
        If (index > -1) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    Public Function GetSmsSendErrorMessage(ByVal code As String) As String
        ' Codes are compared as exact strings, so "-01" or " -1" return Nothing.
        If code = "-1" Then
            Return "محدودیت سیستمی- ارسال پیامك توسط تنظیمات سیستم محدودشده است. تنظیمات را بررسی نمائید."
        ElseIf code = "-2" Then
            Return "خطای اعتبار سنجی (نام كاربری، كلمه عبور یا كداشتراك اشتباه است)، مجددا بررسی كنید."
        ElseIf code = "-3" Then
            Return "وب سرویس فعال نیست – وب سرویس خریداری نشده است و یاغیر فعال می‌باشد."
        ElseIf code = "-4" Then
            Return "اطلاعات هویتی موجود نیست با شركت تماس بگیرید و پیگیری کنید."
        ElseIf code = "-5" Then
            Return " خطای حین اجراء، مجددا سعی كنید و درصورت تكرار با شركت تماس بگیرید."
        ElseIf code = "-6" Then
            Return "محدودیت در ارسال – تنظیمات سیستم چك شود و یا باشرکت تماس بگیرید."
        Else
            Return Nothing
        End If
    End Function

    Public Function GetSmsStatusMessage(ByVal code As String) As String
        If code = "0" Then
            Return "نام کاربری یا رمز عبور اشتباه می‌باشد."
        ElseIf code = "1" Then
            Return "درخواست با موفقیت انجام شد."
        ElseIf code = "2" Then
            Return "اعتبار کافی نمی‌باشد."
        ElseIf code = "3" Then
            Return "محدودیت در ارسال روزانه."
        ElseIf code = "4" Then
            Return "محدودیت در حجم ارسال."
        ElseIf code = "5" Then
            Return "شماره فرستنده معتبر نمی‌باشد."
        ElseIf code = "6" Then
            Return "سامانه در حال بروزرسانی می‌باشد."
        ElseIf code = "7" Then
            Return "متن حاوی کلمه فیلتر شده می‌باشد."
        ElseIf code = "8" Then
            Return "ارسال از خطوط عمومی از طریق وب سرویس امکان پذیر نمی‌باشد."
        ElseIf code = "9" Then
            ' Code "9" returns Nothing, the same as an unknown code, so callers cannot tell them
            ' apart.
            Return Nothing
        ElseIf code = "10" Then
            Return "کاربر مورد نظر فعال نمی‌باشد."
        ElseIf code = "11" Then
            Return "ارسال نشده."
        ElseIf code = "12" Then
            Return "مدارک کاربر کامل نمی‌باشد."
        Else
            Return Nothing
        End If
    End Function

    Public Function IsCategoryAllowed(ByVal topic As String) As Boolean
        ' A topic not found in Categories is checked as id 0. Categories must be set, because
        ' ToList on a Nothing array throws.
        Dim index As Integer = Categories.ToList().FindIndex(Function(c) c.Name = topic)
        ' Unless it is "Full", AllowedIds must have commas on both sides of every id, as in
        ' ",3,7,". Otherwise the first and last ids never match. AllowedIds must not be Nothing
        ' here, because Contains would throw.
        If CurrentService.AllowedIds = "Full" OrElse CurrentService.AllowedIds.Contains("," & If(index = -1, 0, Categories(index).Id) & ",") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function BuildChart(ByVal table As DataTable, ByVal width As Integer, ByVal height As Integer, ByVal backColorName As String, ByVal chartType As Integer, ByVal legendTitle As String, ByVal axisXTitle As String, ByVal axisYTitle As String, ByVal enable3D As Boolean) As Chart
        Dim chart As New Chart With {.Width = width, .Height = height}
        Try
            chart.Legends.Add(legendTitle)
            chart.Legends(0).Font = New Font("B Nazanin", 10, FontStyle.Regular, GraphicsUnit.Point, 0)
            chart.Legends(0).Title = legendTitle
            chart.Legends(0).Alignment = StringAlignment.Center
            chart.Legends(0).Docking = Docking.Top
            chart.Legends(0).TitleFont = New Font("B Nazanin", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
            Dim area As New ChartArea With {.Name = "ChartArea"}
            area.AxisX.LabelStyle.Font = New Font("B Nazanin", 10, FontStyle.Regular)
            area.AxisY.LabelStyle.Font = New Font("B Nazanin", 8, FontStyle.Regular)
            area.AxisY.Title = axisYTitle
            area.AxisX.Title = axisXTitle
            area.AxisX.TitleFont = New Font("B Nazanin", 10, FontStyle.Bold)
            area.AxisY.TitleFont = New Font("B Nazanin", 10, FontStyle.Bold)
            area.AxisX.LabelStyle.Angle = -60
            area.AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount
            area.AxisX.IsLabelAutoFit = False
            area.AxisX.MajorGrid.LineWidth = 0
            area.AxisY.MajorGrid.LineWidth = 0
            area.BackColor = Color.FromName(backColorName)
            chart.ChartAreas.Add(area)
            chart.Palette = ChartColorPalette.BrightPastel
            If table IsNot Nothing Then
                For Each column As DataColumn In table.Columns
                    ' Only columns named "Val:key:series" become series. The point label is read
                    ' from the matching "Title:key" column. A Val column with fewer than three
                    ' parts throws, and the error is logged.
                    If chart.Series.FindByName(column.ColumnName) Is Nothing AndAlso column.ColumnName.Split(":"c)(0) = "Val" Then
                        Dim seriesName As String = column.ColumnName.Split(":"c)(2)
                        chart.Series.Add(seriesName)
                        chart.Series(seriesName).ChartType = CType(chartType, SeriesChartType)
                        chart.Series(seriesName).Font = New Font("B Nazanin", 20, FontStyle.Regular)
                        chart.Series(seriesName).SmartLabelStyle.Enabled = False
                        Dim counter As Integer = 0
                        For Each row As DataRow In table.Rows
                            Dim value As Double = 0
                            Double.TryParse(row(column.ColumnName).ToString(), value)
                            chart.Series(seriesName).Points.Add(value)
                            Dim pointCount As Integer = chart.Series(seriesName).Points.Count
                            ' Value labels are drawn only when there are fewer than 20 rows, to
                            ' keep dense charts readable.
                            If table.Rows.Count < 20 Then chart.Series(seriesName).Points(pointCount - 1).Label = value.ToString("###,##0")
                            Try
                                ' A numeric title below 10000 is shown as two digits. Larger ones
                                ' are treated as yyyymmdd: 14000215 shows as "1400-02-15".
                                ' Non-numeric titles drop to the catch and are shown as they are,
                                ' with DBNull as empty.
                                Dim label As Integer = CInt(row("Title:" & column.ColumnName.Split(":"c)(1)))
                                If label < 10000 Then
                                    chart.Series(seriesName).Points(pointCount - 1).AxisLabel = label.ToString("00")
                                Else
                                    chart.Series(seriesName).Points(pointCount - 1).AxisLabel = label.ToString("0000-00-00")
                                End If
                            Catch labelError As Exception
                                chart.Series(seriesName).Points(pointCount - 1).AxisLabel = CStr(If(row("Title:" & column.ColumnName.Split(":"c)(1)) IsNot DBNull.Value, row("Title:" & column.ColumnName.Split(":"c)(1)), ""))
                            End Try
                            chart.Series(seriesName).Points(pointCount - 1).Font = New Font("B Titr", 12, FontStyle.Bold, GraphicsUnit.Point, 0)
                            chart.Series(seriesName).Points(pointCount - 1).LabelForeColor = Color.Black
                            chart.Series(seriesName).Points(pointCount - 1).MarkerStyle = MarkerStyle.Circle
                            chart.Series(seriesName).Points(pointCount - 1).LegendText = CStr(row("Title:" & column.ColumnName.Split(":"c)(1)))
                            counter += 1
                        Next
                    End If
                Next
            End If
            ' Errors anywhere above are logged, and the chart built so far is still returned.
            chart.ChartAreas(0).Area3DStyle.Enable3D = enable3D
        Catch ex As Exception
            ex.Source = "GenerateChart"
            LogException(ex)
        End Try
        Return chart
    End Function

    Public Function PrintPersianInvoice(ByVal Facture As Invoice, ByVal OrderA() As OrderLine, ByVal isReprint As Boolean _
     , ByVal isOwnCopy As Boolean, ByVal scale As PaperScale, ByVal seller As String)
        Try
            ' With no printer configured, nothing is built and False is returned.
            If DatabaseHelper.PrinterName = "" Then Return False
            Dim hasDiscount As Boolean
            Dim totalPrice As ULong = 0
            ' totalDiscount is an Integer. An order whose discounts pass Integer.MaxValue throws
            ' OverflowException, and the method logs it and returns False.
            Dim totalDiscount As Integer = 0
            For Each line As OrderLine In OrderA
                If line.Discount <> 0 Then
                    hasDiscount = True
                    Exit For
                End If
            Next

            Dim table As New DataTable
            table.Clear()
            table.Columns.Clear()
            ' Columns are added in the reverse order of the English receipt. The Discount column
            ' exists only when at least one line has a nonzero discount.
            table.Columns.Add("TPrice")
            If hasDiscount Then
                table.Columns.Add("Discount")
            End If
            table.Columns.Add("Price")
            table.Columns.Add("Quantity")
            table.Columns.Add("Topic")
            Dim index = 0
            For Each Order As OrderLine In OrderA
                Dim crow As DataRow
                crow = table.NewRow
                crow("Topic") = Order.Topic
                ' Every amount is divided by DatabaseHelper.ReservedCount and rounded to a whole
                ' number with thousands separators. Example: 50000 with ReservedCount 10 prints
                ' "5,000".
                crow("Price") = ((Order.UnitPrice / DatabaseHelper.ReservedCount)).ToString("###,##0")
                crow("Quantity") = Order.Quantity
                If hasDiscount Then
                    crow("Discount") = (Order.Quantity * Order.Discount / DatabaseHelper.ReservedCount).ToString("###,##0")
                End If
                crow("TPrice") = ((Order.Quantity * (Order.UnitPrice - Order.Discount)) / DatabaseHelper.ReservedCount).ToString("###,##0")
                totalPrice += Order.UnitPrice * Order.Quantity
                totalDiscount += Order.Discount * Order.Quantity
                table.Rows.Add(crow)
                index += 1
            Next
            ' Invoice is a structure passed ByVal, so this assignment changes only the local copy.
            ' The caller's invoice keeps its own TotalDiscount, while the summary rows below read
            ' this value.
            Facture.TotalDiscount = totalDiscount
            Dim isKnownPayment As Boolean
            ' An empty order prints nothing but still returns True.
            If table.Rows.Count > 0 Then

                Dim header As String = ""
                If Facture.IsEdit Then
                    header &= "اصلاح سفارش"
                ElseIf isReprint Then
                    header &= "چاپ مجدد"
                End If
                ' Payment labels are added only when CurrentPermissions.CanPayOnline is set. The
                ' order of the ElseIf tests matters: the Online and Kiosk combinations must be
                ' checked before the plain method codes 1 and 2.
                If CurrentPermissions.CanPayOnline Then
                    isKnownPayment = True
                    If Facture.Payment.MethodCode = 3 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "پرداخت اینترنتی"
                    ElseIf Facture.Payment.MethodCode = 1 And Facture.Method = PaymentMethod.Online Then
                        If header <> "" Then header &= vbNewLine
                        header &= "اینترنتی، پرداخت نقدی"
                    ElseIf Facture.Payment.MethodCode = 2 And Facture.Method = PaymentMethod.Kiosk Then
                        If header <> "" Then header &= vbNewLine
                        header &= "کیوسک، پرداخت کارتی"
                    ElseIf Facture.Payment.MethodCode = 2 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "پرداخت با کارت"
                    ElseIf Facture.Payment.MethodCode = 1 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "پرداخت نقدی"
                    ElseIf Facture.Method = PaymentMethod.Online Then
                        If header <> "" Then header &= vbNewLine
                        header &= "سفارش اینتر نتی"
                    Else
                        isKnownPayment = False
                    End If
                End If

                PrintDGV.NewFontHeader = New Font("B Mitra", 12, FontStyle.Bold)
                PrintDGV.NewFontRows = New Font("B Mitra", 12, FontStyle.Regular)
                Dim MyDataGrid As New DataGridView
                Dim f As New Form
                ' The grid is placed on a form so it gets a binding context. Without one, setting
                ' DataSource generates no columns, and the Contains checks below would all be
                ' false.
                f.Controls.Add(MyDataGrid)
                MyDataGrid.DataSource = table
                If MyDataGrid.Columns.Contains("Topic") Then
                    MyDataGrid.Columns("Topic").HeaderText = "نام " & If(Company.MuseumName Is Nothing, "موزه", Company.MuseumName)
                    MyDataGrid.Columns("Topic").Width = 100
                End If
                If MyDataGrid.Columns.Contains("Quantity") Then
                    MyDataGrid.Columns("Quantity").HeaderText = "تعداد"
                    MyDataGrid.Columns("Quantity").Width = 50
                End If
                If MyDataGrid.Columns.Contains("Price") Then
                    MyDataGrid.Columns("Price").HeaderText = "فی"
                    MyDataGrid.Columns("Price").Width = 60
                End If
                If MyDataGrid.Columns.Contains("Discount") Then
                    MyDataGrid.Columns("Discount").HeaderText = "تخفیف"
                    MyDataGrid.Columns("Discount").Width = 60
                End If
                If MyDataGrid.Columns.Contains("TPrice") Then
                    MyDataGrid.Columns("TPrice").HeaderText = "مبلغ"
                    MyDataGrid.Columns("TPrice").Width = 70
                End If
                If Not Company.OwnerName Is Nothing Then PrintDGV.MyName = Company.OwnerName
                Dim d As Integer = 0
                For i As Integer = 0 To OrderA.Count - 1
                    d += OrderA(i).PersonCount
                Next

                Dim invoiceDate As DateInfo
                ' DateCode must be an 8-digit yyyymmdd value. A shorter code makes Substring
                ' throw, and the receipt is not printed.
                invoiceDate.Year = Facture.DateCode.ToString.Substring(0, 4)
                invoiceDate.Month = Facture.DateCode.ToString.Substring(4, 2)
                invoiceDate.Day = Facture.DateCode.ToString.Substring(6, 2)


                invoiceDate.MonthName = DatabaseHelper.PersianMonthNames(CDbl(invoiceDate.Month) - 1)
                invoiceDate.BarcodeText = CStr(Facture.DateCode) & Facture.TimeCode.ToString("0000")
                ' PersonCount totals are treated as minutes and shown as hour:minute without
                ' padding. Example: d = 125 gives "2:5", and a total of 0 prints no time.
                Dim sec As Integer = d Mod 60
                Dim hour As Integer = (Math.Floor(d / 60)) Mod 24
                If d = 0 Then
                    PrintDGV.DeliveryTime = ""
                Else
                    PrintDGV.DeliveryTime = hour & ":" & sec
                End If
                PrintDGV.ColumnCount = table.Columns.Count - 1
                PrintDGV._PrinterName = DatabaseHelper.PrinterName
                Dim topMargin As Integer = DatabaseHelper.PrinterNumber
                PrintDGV.margins = New System.Drawing.Printing.Margins(0, topMargin, 0, 0)
                PrintDGV.PrintNumber = Facture.Number
                PrintDGV.PrintDate = invoiceDate.DayName & " " & invoiceDate.Day & " " & invoiceDate.MonthName
                ' TimeCode is hhmm: 930 prints "9:30", 1405 prints "14:05".
                PrintDGV.PrintTime = Facture.TimeCode.ToString("#0:00")
                PrintDGV.FastPrint = DatabaseHelper.FastPrint
                PrintDGV.HeaderText = header
                PrintDGV.HeaderMessage = Company.HeaderMessage
                If isOwnCopy = True Then
                    ' Barcode is DateCode, the four-digit TimeCode and the five-digit Number, the 17
                    ' digits the readers take. Example: 14000215, 930 and 12 give
                    ' "14000215093000012". When isOwnCopy is False, a leading "0" is added and
                    ' Number has four digits.
                    PrintDGV.PrintBarcode = CStr(Facture.DateCode) & Facture.TimeCode.ToString("0000") & Facture.Number.ToString("00000")
                Else
                    PrintDGV.PrintBarcode = "0" & CStr(Facture.DateCode) & Facture.TimeCode.ToString("0000") & Facture.Number.ToString("0000")
                End If
                PrintDGV.Logo = Company.LogoImage
                PrintDGV.PrintFooter = ""
                PrintDGV.PrintFooter &= Company.FooterMessage & vbNewLine
                ' The footer keeps FooterMessage without a trailing newline. An empty
                ' FooterMessage leaves a lone vbNewLine, since its length is not above 2.
                If PrintDGV.PrintFooter.Length > 2 AndAlso PrintDGV.PrintFooter.Substring(PrintDGV.PrintFooter.Length - 2) = vbNewLine Then
                    PrintDGV.PrintFooter = PrintDGV.PrintFooter.Substring(0, PrintDGV.PrintFooter.Length - 2)
                End If
                Dim crow2 As DataRow
                crow2 = table.NewRow
                ' TitleRowCount counts the summary rows appended below. It is 1 for the final
                ' total, plus 2 with a discount, plus 1 more when the discount has a non-blank
                ' name.
                PrintDGV.TitleRowCount = 1
                If Facture.TotalDiscount > 0 Then
                    PrintDGV.TitleRowCount += 1
                    crow2 = table.NewRow
                    crow2("Topic") = "جمع مبلغ "
                    crow2("TPrice") = ((totalPrice) / DatabaseHelper.ReservedCount).ToString("###,##0")
                    table.Rows.Add(crow2)


                    PrintDGV.TitleRowCount += 1
                    crow2 = table.NewRow
                    crow2("Topic") = "تخفیف"
                    crow2("TPrice") = ((Facture.TotalDiscount) / DatabaseHelper.ReservedCount).ToString("###,##0")
                    table.Rows.Add(crow2)

                    If Facture.Discount.Name IsNot Nothing AndAlso Facture.Discount.Name.Replace(" ", "") <> "" Then
                        PrintDGV.TitleRowCount += 1
                        crow2 = table.NewRow
                        crow2("Topic") = "نوع تخفیف"
                        crow2("TPrice") = Facture.Discount.Name
                        table.Rows.Add(crow2)
                    End If

                End If
                crow2 = table.NewRow
                crow2("Topic") = "مبلغ کل "
                ' The final total is the gross total minus the discount, followed by
                ' ReservedLabel.
                crow2("TPrice") = ((totalPrice - Facture.TotalDiscount) / DatabaseHelper.ReservedCount).ToString("###,##0") & " " & DatabaseHelper.ReservedLabel
                table.Rows.Add(crow2)

                MyDataGrid.DataSource = table
                PrintDGV.datagrid = MyDataGrid
                If scale = PaperScale.Small Then
                    PrintDGV.theScale = PrintDGV.Scale.Small
                Else
                    PrintDGV.theScale = PrintDGV.Scale.Large
                End If
                If Company.HasSeller AndAlso seller IsNot Nothing Then
                    PrintDGV.Seller = "فروشنده: " & seller
                Else
                    PrintDGV.Seller = ""
                End If
                If Facture.Buyer IsNot Nothing AndAlso Facture.Buyer.Name IsNot Nothing Then
                    PrintDGV.CustomerName = "مشترک: " & Facture.Buyer.Name
                Else
                    PrintDGV.CustomerName = ""
                End If

                PrintDGV.Print_DataGridView()
            End If
            Return True
        Catch ex As Exception
            ex.Source = "PrintFish"
            LogException(ex)
            Return False
        End Try
    End Function
    Public Function PrintEnglishInvoice(ByVal number As Integer, ByVal orderMethod As Integer, ByVal invoiceDate As DateInfo, ByVal printTime As Integer, ByVal payment As PaymentInfo, _
                           ByVal OrderA() As OrderLine, ByVal discountAmount As Integer, ByVal isReprint As Boolean, ByVal isEdited As Boolean, ByVal discountName As String, ByVal isOwnCopy As Boolean) As Object


        Try
            If DatabaseHelper.PrinterName = "" Then Return False
            Dim hasDiscount As Boolean
            Dim totalPrice As ULong = 0
            Dim table As New System.Data.DataTable
            For Each line As OrderLine In OrderA
                If line.Discount <> 0 Then
                    hasDiscount = True
                    Exit For
                End If
            Next

            Dim row As DataRow
            table.Clear()
            table.Columns.Clear()
            table.Columns.Add("Topic")
            table.Columns.Add("Quantity")
            table.Columns.Add("Price")
            If hasDiscount Then
                table.Columns.Add("Discount")
            End If
            table.Columns.Add("TPrice")

            Dim index = 0
            For Each Order As OrderLine In OrderA
                row = table.NewRow
                row("Topic") = Order.Topic
                row("Price") = ((Order.UnitPrice / DatabaseHelper.ReservedCount)).ToString("###,##0")
                row("Quantity") = Order.Quantity
                If hasDiscount Then
                    row("Discount") = (Order.Quantity * Order.Discount / DatabaseHelper.ReservedCount).ToString("###,##0")
                End If
                row("TPrice") = ((Order.Quantity * (Order.UnitPrice - Order.Discount)) / DatabaseHelper.ReservedCount).ToString("###,##0")
                totalPrice += Order.UnitPrice * Order.Quantity
                table.Rows.Add(row)
                index += 1

            Next

            If table.Rows.Count > 0 Then

                Dim header As String = ""
                If isEdited Then
                    header &= "Edited Facture"
                ElseIf isReprint Then
                    header &= "Reprinted Facture"
                End If
                Dim isKnownPayment As Boolean
                If CurrentPermissions.CanPayOnline Then
                    isKnownPayment = True
                    If payment.MethodCode = 3 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "پرداخت اینترنتی"
                    ElseIf payment.MethodCode = 1 And orderMethod = PaymentMethod.Online Then
                        If header <> "" Then header &= vbNewLine
                        header &= "اینترنتی، پرداخت نقدی"
                    ElseIf payment.MethodCode = 2 And orderMethod = PaymentMethod.Kiosk Then
                        If header <> "" Then header &= vbNewLine
                        header &= "Kiosk, Payed By Card"
                    ElseIf payment.MethodCode = 2 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "Payed By Card"
                    ElseIf payment.MethodCode = 1 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "Payed By Cash"
                    ElseIf orderMethod = 3 Then
                        If header <> "" Then header &= vbNewLine
                        header &= "سفارش اینتر نتی"
                    Else
                        isKnownPayment = False
                    End If
                End If

                PrintDGVEn.NewFontHeader = New Font("Myriad Pro", 12, FontStyle.Bold)
                PrintDGVEn.NewFontRows = New Font("Myriad Pro", 10, FontStyle.Regular)

                Dim MyDataGrid As New DataGridView
                Dim host As New Form
                host.Controls.Add(MyDataGrid)
                MyDataGrid.DataSource = table
                If MyDataGrid.Columns.Contains("Topic") Then
                    MyDataGrid.Columns("Topic").HeaderText = (If(Company.EnglishMuseumName Is Nothing, "موزه", Company.EnglishMuseumName)) & " Name"
                    MyDataGrid.Columns("Topic").Width = 100
                End If
                If MyDataGrid.Columns.Contains("Quantity") Then
                    MyDataGrid.Columns("Quantity").HeaderText = "Number"
                    MyDataGrid.Columns("Quantity").Width = 50
                End If
                If MyDataGrid.Columns.Contains("Price") Then
                    MyDataGrid.Columns("Price").HeaderText = "Fee"
                    MyDataGrid.Columns("Price").Width = 60
                End If
                If MyDataGrid.Columns.Contains("Discount") Then
                    MyDataGrid.Columns("Discount").HeaderText = "Discount"
                    MyDataGrid.Columns("Discount").Width = 60
                End If
                If MyDataGrid.Columns.Contains("TPrice") Then
                    MyDataGrid.Columns("TPrice").HeaderText = "Price"
                    MyDataGrid.Columns("TPrice").Width = 70
                End If
                If Not Company.EnglishOwnerName Is Nothing Then PrintDGVEn.MyName = Company.EnglishOwnerName
                Dim totalMinutes As Integer = 0
                For i As Integer = 0 To OrderA.Count - 1
                    totalMinutes += OrderA(i).PersonCount
                Next

                Dim sec As Integer = totalMinutes Mod 60
                Dim hour As Integer = (Math.Floor(totalMinutes / 60)) Mod 24
                If totalMinutes = 0 Then
                    PrintDGVEn.DeliveryTime = ""
                Else
                    PrintDGVEn.DeliveryTime = hour & ":" & sec
                End If
                PrintDGVEn.ColumnCount = table.Columns.Count - 1
                PrintDGVEn._PrinterName = DatabaseHelper.PrinterName
                Dim topMargin As Integer = DatabaseHelper.PrinterNumber
                PrintDGVEn.margins = New System.Drawing.Printing.Margins(0, topMargin, 0, 0)
                PrintDGVEn.PrintNumber = number
                ' ShortDayNames is indexed by DayOfWeek, which starts at Sunday = 0, so the array
                ' order must stay Sunday first. The date comes from invoiceDate.Date, not from the
                ' yyyymmdd fields.
                PrintDGVEn.PrintDate = ShortDayNames(invoiceDate.Date.DayOfWeek) & ", " & ShortMonthNames(invoiceDate.Date.Month - 1) & " " & invoiceDate.Date.Day
                ' printTime is hhmm. Adding 100 before dropping the first digit pads the minutes,
                ' so 905 prints "9:05".
                PrintDGVEn.PrintTime = Math.Floor(printTime / 100) & ":" & (printTime Mod 100 + 100).ToString.Substring(1)
                PrintDGVEn.FastPrint = DatabaseHelper.FastPrint
                PrintDGVEn.HeaderText = header
                PrintDGVEn.HeaderMessage = Company.EnglishHeaderMessage
                If isOwnCopy = True Then
                    ' The barcode text comes ready-made from the caller's invoiceDate.BarcodeText.
                    ' When isOwnCopy is False, a leading "0" is added, as on the Persian receipt.
                    PrintDGVEn.PrintBarcode = invoiceDate.BarcodeText & number.ToString("00000")

                Else
                    PrintDGVEn.PrintBarcode = "0" & invoiceDate.BarcodeText & number.ToString("0000")

                End If
                PrintDGVEn.Logo = Company.LogoImage
                PrintDGVEn.PrintFooter = ""
                PrintDGVEn.PrintFooter &= Company.EnglishFooterMessage & vbNewLine
                If PrintDGVEn.PrintFooter.Length > 2 AndAlso PrintDGVEn.PrintFooter.Substring(PrintDGVEn.PrintFooter.Length - 2) = vbNewLine Then
                    PrintDGVEn.PrintFooter = PrintDGVEn.PrintFooter.Substring(0, PrintDGVEn.PrintFooter.Length - 2)
                End If
                Dim newRow As DataRow
                newRow = table.NewRow
                PrintDGVEn.TitleRowCount = 1
                If discountAmount > 0 Then
                    PrintDGVEn.TitleRowCount += 1
                    newRow = table.NewRow
                    newRow("Topic") = "Total Price"
                    newRow("TPrice") = ((totalPrice) / DatabaseHelper.ReservedCount).ToString("###,##0")
                    table.Rows.Add(newRow)


                    PrintDGVEn.TitleRowCount += 1
                    newRow = table.NewRow
                    newRow("Topic") = "Discount"
                    newRow("TPrice") = ((discountAmount) / DatabaseHelper.ReservedCount).ToString("###,##0")
                    table.Rows.Add(newRow)
                    ' Unlike the Persian receipt, the Discount Type row is always added when there
                    ' is a discount, even when discountName is blank.
                    PrintDGVEn.TitleRowCount += 1
                    newRow = table.NewRow
                    newRow("Topic") = "Discount Type"
                    newRow("TPrice") = discountName
                    table.Rows.Add(newRow)
                End If
                newRow = table.NewRow
                newRow("Topic") = "Total Price"
                ' The final total is followed by ReservedValue, where the Persian receipt uses
                ' ReservedLabel.
                newRow("TPrice") = ((totalPrice - discountAmount) / DatabaseHelper.ReservedCount).ToString("###,##0") & " " & DatabaseHelper.ReservedValue
                table.Rows.Add(newRow)
                MyDataGrid.DataSource = table
                PrintDGVEn.datagrid = MyDataGrid


                PrintDGVEn.Print_DataGridView()
            End If

            Return True
        Catch ex As Exception
            ex.Source = "PrintFishEn"
            LogException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the payable amount for the whole order. totalPrice and totalDiscount are added to,
    ''' not reset, so pass them in as zero to get this order's totals alone. Example: quantity 2,
    ''' price 50000, unit discount 10000 gives payable 80000, totalPrice +100000, totalDiscount
    ''' +20000.
    ''' </summary>
    Public Function ApplyDiscounts(ByVal lines() As OrderLine, ByVal quantity As Integer, ByVal mode As MatchMode, ByVal rule As DiscountRule, ByRef result As List(Of OrderLine), Optional ByRef totalPrice As Long = 0, Optional ByRef totalDiscount As Long = 0) As Long
        result = New List(Of OrderLine)
        Dim payable As Integer = 0
        Dim index As Integer = 0
        For Each line As OrderLine In lines
            ' Every line Id must exist in Products. An index of -1 makes Products(productIndex)
            ' throw, and nothing here catches it.
            Dim productIndex As Integer = Products.ToList().FindIndex(Function(p) p.Id = line.Id)
            ' Each line is written back through lines(index), because the For Each variable is a
            ' copy of the structure. The caller's array elements are therefore changed in place,
            ' and every line gets the same quantity.
            lines(index).Quantity = quantity
            lines(index).PersonCount = Products(productIndex).Capacity
            Dim ruleIndex As Integer = -1
            ' With no ProductIds in the rule, ruleIndex stays -1 and every line keeps the discount
            ' it already has.
            If rule.ProductIds IsNot Nothing AndAlso rule.ProductIds.Length <> 0 Then ruleIndex = rule.ProductIds.ToList().FindIndex(Function(id) id = line.Id)
            Dim lineDiscount As Decimal
            If mode = MatchMode.Exact Then
                If ruleIndex = -1 Then
                    lineDiscount = line.Discount
                Else
                    ' Amounts is read at the same index as the matching ProductIds entry, so the
                    ' two arrays must stay in step.
                    lineDiscount = rule.Amounts(ruleIndex)
                End If
                payable += quantity * (Products(productIndex).Price - lineDiscount)
                totalPrice += quantity * Products(productIndex).Price
                totalDiscount += quantity * lineDiscount
                lines(index).UnitPrice = Products(productIndex).Price
                lines(index).Topic = Products(productIndex).Name
                lines(index).Discount = lineDiscount
            Else
                ' In every mode other than Exact, prices come from SalePrice and names from
                ' EnglishName. FinalPrice carries the per-unit discount here instead of Discount.
                If ruleIndex = -1 Then
                    lineDiscount = line.FinalPrice
                Else
                    ' A listed product gets the larger of the rule amount and the discount it
                    ' already had.
                    lineDiscount = If(rule.Amounts(ruleIndex) > line.FinalPrice, rule.Amounts(ruleIndex), line.FinalPrice)
                End If
                payable += quantity * (Products(productIndex).SalePrice - lineDiscount)
                totalPrice += quantity * Products(productIndex).SalePrice
                totalDiscount += quantity * lineDiscount
                lines(index).UnitPrice = Products(productIndex).SalePrice
                lines(index).Topic = Products(productIndex).EnglishName
                lines(index).FinalPrice = lineDiscount
            End If
            result.Add(lines(index))
            index += 1
        Next
        Return payable
    End Function

    Public Function IsWithinDateRange(ByVal startDate As Integer, ByVal days As Integer) As Boolean
        ' Both ends are inclusive. With startDate at day 100 and days = 7, FactureDate from day
        ' 100 through 107 returns True.
        If DayNumber(DatabaseHelper.FactureDate) > DayNumber(startDate) + days Or DayNumber(DatabaseHelper.FactureDate) < DayNumber(startDate) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Turns a yyyymmdd code into a day count from the start of 1395. Months 1 to 6 count 31 days,
    ''' later months 30, and every year counts as 365 days.
    ''' </summary>
    Private Function DayNumber(ByVal dateCode As Integer) As Integer
        Dim years As Integer = dateCode \ 10000 - 1395
        Dim month As Integer = (dateCode Mod 10000) \ 100
        Dim monthDay As Integer = dateCode Mod 1000000
        ' Example: 14000215 gives years 5, month 2, day 15, so 5*365 + 31 + 15 = 1871. For
        ' 13960801: 365 + 216 + 1 = 582.
        Return years * 365 + If(month > 7, 186 + (month Mod 7) * 30, (month - 1) * 31) + monthDay Mod 100
    End Function

    Public Function CreateQrCode(ByVal data As String, ByVal encoding As String, ByVal version As Integer, ByVal errorCorrection As String, ByVal scale As Integer) As Image
        Dim encoder As New QRCodeEncoder
        ' Any other encoding value leaves the library's default mode.
        If encoding = "Byte" Then
            encoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        ElseIf encoding = "AlphaNumeric" Then
            encoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.ALPHA_NUMERIC
        ElseIf encoding = "Numeric" Then
            encoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.NUMERIC
        End If
        ' An out-of-range scale or version is reported in a message box and returns Nothing
        ' instead of throwing.
        Try
            encoder.QRCodeScale = scale
        Catch ex As Exception
            MessageBox.Show("Invalid size!")
            Return Nothing
        End Try
        Try
            encoder.QRCodeVersion = version
        Catch ex As Exception
            MessageBox.Show("Invalid version !")
            Return Nothing
        End Try
        If errorCorrection = "L" Then
            encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.L
        ElseIf errorCorrection = "M" Then
            encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.M
        ElseIf errorCorrection = "Q" Then
            encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
        ElseIf errorCorrection = "H" Then
            encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.H
        End If
        Return encoder.Encode(data)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Sub LogException(ByVal ex As Exception, Optional ByVal showMessage As Boolean = False)
        Dim lineNumber As Integer
        ' Timeout and connection failures get a fixed Persian message from ServiceError. Every
        ' other error keeps its own text. The style and text are stored in DatabaseHelper for
        ' display.
        If ex.Message.Contains("Timeout expired") Then
            DatabaseHelper.MessageStyle = MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading
            DatabaseHelper.MessageText = ServiceError.Timeout.ToString()
        ElseIf ex.Message.Contains("server was not found") Or ex.Message.Contains("transport-level") Then
            DatabaseHelper.MessageStyle = MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRtlReading
            DatabaseHelper.MessageText = ServiceError.ConnectionFailed.ToString()
        Else
            DatabaseHelper.MessageStyle = MsgBoxStyle.Exclamation
            DatabaseHelper.MessageText = ex.Message
        End If
        ' Only the last frame's line survives the loop, which is the frame nearest the catch. It
        ' is 0 when no debug symbols are available.
        Dim trace As New StackTrace(ex, True)
        For i As Integer = 0 To trace.FrameCount - 1
            lineNumber = trace.GetFrame(i).GetFileLineNumber()
        Next
        Try
            Dim logPath As String = My.Application.Info.DirectoryPath & "\Application Exceptions Log.txt"
            ' A log above 10,000,000 bytes is renamed with FactureDate and ItemCount appended. If
            ' a file with that name already exists, Rename throws, and the error is shown in the
            ' message box below.
            If IO.File.Exists(logPath) AndAlso IO.File.ReadAllBytes(logPath).Length > 10000000 Then
                Rename(logPath, logPath & "_" & DatabaseHelper.FactureDate & "_" & DatabaseHelper.ItemCount & ".txt")
            End If
            Using stream As New IO.FileStream(logPath, IO.FileMode.Append)
                Using writer As New IO.StreamWriter(stream, System.Text.Encoding.UTF8)
                    ' Tab-separated fields: date, item count, message, Source tag, line number.
                    ' logLine already ends in vbNewLine, so WriteLine leaves an empty line after
                    ' each entry.
                    Dim logLine As String = DatabaseHelper.FactureDate & vbTab & DatabaseHelper.ItemCount & vbTab & ex.Message & vbTab & ex.Source & vbTab & lineNumber & vbNewLine
                    writer.WriteLine(logLine)
                End Using
            End Using
            If showMessage Then MsgBox(DatabaseHelper.MessageText, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
        Catch logError As Exception
            ' A failure while writing the log is always shown, whatever showMessage says.
            MsgBox(logError.Message, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
        End Try
    End Sub

    Public Sub LoadCustomer(ByVal customerRow As DataRow, Optional ByVal searchPhone As String = "")
        Dim numbers() As String
        Try
            ' CLng turns CustomerCode into a number before it goes into the query text. A
            ' non-numeric code throws, and the error is logged with a message.
            Dim table As DataTable = DatabaseHelper.ExecuteQuery("SELECT * FROM Customers WHERE CustomerCode=" & CLng(customerRow("CustomerCode")), True, 30, True, True)
            ' An unknown CustomerCode leaves no rows, so Rows(0) throws. The form is left partly
            ' unfilled, and the error is shown.
            Dim customer As DataRow = table.Rows(0)
            My.Forms.AddCustomer.CustomerCodeTextBox.Text = CStr(customer("CustomerCode"))
            My.Forms.AddCustomer.AgeTextBox.Text = CStr(If(customer("MelliCode") Is DBNull.Value, "", customer("MelliCode")))
            My.Forms.AddCustomer.FirstNameTextBox.Text = CStr(If(customer("FullName") Is DBNull.Value, "", customer("FullName")))
            ' A 10-digit mobile number gets a leading zero: 9121234567 becomes 09121234567.
            My.Forms.AddCustomer.MobileTextBox.Text = CStr(If(customer("Mobile") Is DBNull.Value, "", If(customer("Mobile").ToString().Length = 10, "0", "") & customer("Mobile")))
            My.Forms.AddCustomer.PhoneTextBox.Text = CStr(If(customer("Phone") Is DBNull.Value, "", customer("Phone")))
            My.Forms.AddCustomer.DiscountPercentTextBox2.Text = CStr(If(customer("PostalCode") Is DBNull.Value, "", customer("PostalCode")))
            My.Forms.AddCustomer.AddressTextBox.Text = CStr(If(customer("Address") Is DBNull.Value, "", customer("Address")))
            My.Forms.AddCustomer.NoteTextBox.Text = CStr(If(customer("Description") Is DBNull.Value, "", customer("Description")))
            My.Forms.AddCustomer.CityTextBox.Text = CStr(If(customer("CharacterType") Is DBNull.Value, "", customer("CharacterType")))
            My.Forms.AddCustomer.CountryTextBox.Text = CStr(If(customer("EconomicBrigade") Is DBNull.Value, "", customer("EconomicBrigade")))
            My.Forms.AddCustomer.StateTextBox.Text = CStr(If(customer("CulturalBrigade") Is DBNull.Value, "", customer("CulturalBrigade")))
            My.Forms.AddCustomer.ActiveCheckBox.Checked = CBool(If(customer("Sex") Is DBNull.Value, False, customer("Sex")))
            My.Forms.AddCustomer.OptionOneCheckBox.Checked = CBool(If(customer("Married") Is DBNull.Value, False, customer("Married")))
            My.Forms.AddCustomer.OptionThreeCheckBox.Checked = CBool(If(customer("Infant") Is DBNull.Value, False, customer("Infant")))
            My.Forms.AddCustomer.ConsentCheckBox.Checked = CBool(If(customer("Child") Is DBNull.Value, False, customer("Child")))
            ' BirthDate and MarriageDate hold month*100 + day. Example: 215 selects month index 1
            ' and day index 14. DBNull clears the selection with -1.
            My.Forms.AddCustomer.FirstIndexComboBox.SelectedIndex = CInt(If(customer("BirthDate") Is DBNull.Value, -1, customer("BirthDate") \ 100 - 1))
            My.Forms.AddCustomer.FirstItemComboBox.SelectedIndex = CInt(If(customer("BirthDate") Is DBNull.Value, -1, customer("BirthDate") Mod 100 - 1))
            My.Forms.AddCustomer.GenderComboBox.SelectedIndex = CInt(If(customer("MarriageDate") Is DBNull.Value, -1, customer("MarriageDate") \ 100 - 1))
            My.Forms.AddCustomer.SecondItemComboBox.SelectedIndex = CInt(If(customer("MarriageDate") Is DBNull.Value, -1, customer("MarriageDate") Mod 100 - 1))
            My.Forms.AddCustomer.DiscountNumeric.Value = CDec(If(customer("DiscountPercent") Is DBNull.Value, -1, customer("DiscountPercent")))
            My.Forms.AddCustomer.DiscountUpDown.Value = CDec(If(customer("Age") Is DBNull.Value, 63, customer("Age")))
            My.Forms.AddCustomer.FirstNumberTextBox.Text = CStr(If(customer("BirthCertificateNo") Is DBNull.Value, "", customer("BirthCertificateNo")))
            My.Forms.AddCustomer.DiscountPercentTextBox.Text = CStr(If(customer("BirthCertificateSerial") Is DBNull.Value, "", customer("BirthCertificateSerial")))
            My.Forms.AddCustomer.CommentTextBox.Text = CStr(If(customer("FatherName") Is DBNull.Value, "", customer("FatherName")))
            My.Forms.AddCustomer.DescriptionTextBox.Text = CStr(If(customer("BirthCertificateIssuePlace") Is DBNull.Value, "", customer("BirthCertificateIssuePlace")))
            My.Forms.AddCustomer.RankNumeric.Value = CDec(If(customer("ValidityTime") Is DBNull.Value, 0, customer("ValidityTime")))
            My.Forms.AddCustomer.CustomerCategoryComboBox.SelectedValue = customer("CustomerCategoryID")
            My.Forms.AddCustomer.PurchaseCeilingTextBox.Text = CStr(If(customer("PurchaseCeiling") Is DBNull.Value, "", customer("PurchaseCeiling")))
            ' A searched phone that is neither the main phone nor the mobile is appended to
            ' ElseTels, comma-separated. Only the in-memory row changes; nothing here writes it
            ' back.
            If searchPhone <> "" AndAlso My.Forms.AddCustomer.PhoneTextBox.Text <> searchPhone AndAlso My.Forms.AddCustomer.MobileTextBox.Text <> searchPhone Then
                customer("ElseTels") &= If(customer("ElseTels") Is DBNull.Value Or customer("ElseTels") = "", searchPhone, "," & searchPhone)
            End If
            My.Forms.AddCustomer.ElseTels = CStr(If(customer("ElseTels") Is DBNull.Value, Nothing, customer("ElseTels")))
            Dim phones As New DataTable
            phones.Columns.Add("TelNumber")
            If customer("ElseTels") IsNot Nothing AndAlso customer("ElseTels") IsNot DBNull.Value AndAlso customer("ElseTels").Replace(" ", "") <> "" Then
                ' Numbers are split on commas, and blank entries are skipped. Each entry is kept
                ' as written, spaces included.
                numbers = customer("ElseTels").Split(",")
                For i As Integer = 0 To numbers.Length - 1
                    If numbers(i).Replace(" ", "") <> "" Then
                        Dim phoneRow As DataRow = phones.NewRow()
                        phoneRow("TelNumber") = numbers(i)
                        phones.Rows.Add(phoneRow)
                    End If
                Next
            End If
            My.Forms.AddCustomer.TelNumbersGrid.DataSource = phones
        Catch ex As Exception
            ex.Source = "LoadCustomer"
            LogException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only these two instances exist, since the constructor is private. ToString returns the
    ''' Persian text that LogException stores.
    ''' </summary>
    Public Class ServiceError
        Private text As String
        Public Shared ReadOnly Timeout As New ServiceError("زمان موردنظر به پایان رسید")
        Public Shared ReadOnly ConnectionFailed As New ServiceError("خطا در برقراری ارتباط با سرور")
        Private Sub New(ByVal message As String)
            text = message
        End Sub
        Public Overrides Function ToString() As String
            Return text
        End Function
    End Class

    Public Class Customer
        Public SearchPhone As String
        Public Name As String
        Public NationalId As String
        Public IsActive As Boolean
        Public Age As Integer
        Public Points As Integer
        Public Mobile As String
        Public Address As String
        Public PostalCode As String
        Public Rank As Integer
        Public Description As String
    End Class

    Public Structure ServiceInfo
        Public Id As Integer
        Public Title As String
        Public AllowedIds As String
        Public Code As String
        Public Status As ServiceStatus
        Public Payload As Byte()
    End Structure

    Public Structure ItemRecord
        Public Id As Integer
        Public Width As UShort
        Public Height As UShort
        Public Code As String
        Public Name As String
        Public IsSelected As Boolean
        Public IsHidden As Boolean
    End Structure

    Public Structure CompanyProfile
        Public OwnerName As String
        Public EnglishOwnerName As String
        Public LogoImage As Image
        Public SecondaryLogo As Image
        Public POSType As String
        Public LastUpdate As String
        Public HasPOS As Boolean
        Public ShowBarcode As Boolean
        Public PageLimit As Integer
        Public HeaderMessage As String
        Public EnglishHeaderMessage As String
        Public FooterMessage As String
        Public EnglishFooterMessage As String
        Public MuseumName As String
        Public EnglishMuseumName As String
        Public Website As String
        Public Email As String
        Public Fax As String
        Public Province As String
        Public PriceUnit As SaleChannel
        Public CompanyCode As String
        Public ShowEnTopic As Boolean
        Public ShowHeader As Boolean
        Public ShowTotal As Boolean
        Public Debug_Mode As Boolean
        Public FontSize As Short
        Public HeaderFontSize As Short
        Public ShowDate As Boolean
        Public LineSpacing As Integer
        Public ShowLogo As Boolean
        Public LogoBytes As Byte()
        Public PaperWidth As Integer
        Public PaperHeight As Integer
        Public PrinterMode As ReceiptUtilities.PrinterMode
        Public Copies As Integer
        Public Margin As Short
        Public GroupTicket As Boolean
        Public SingleReceipt As Boolean
        Public PaperScale As ReceiptUtilities.PaperScale
        Public HasSeller As Boolean
        Public ValidityTime As UShort
        Public ReprintLimit As UShort
        Public StoreID As UShort
        Public UseCustomFont As Boolean
        Public IsDefaultPrinter As Boolean
        Public SignatureBytes As Byte()
        Public StampBytes As Byte()
        Public ShowStamp As Boolean
        Public MaxAmount As ULong
        Public MinAmount As ULong
        Public CustomerPassword As Boolean
        Public SortOrder As ReceiptUtilities.SortOrder
        Public Sequence As Integer
        Public IsActive As Boolean
        Public ThermalPrintAllowed As Boolean
        Public AllowMultipleInstances As Boolean
        Public IsConnected As Boolean
        Public IsTicketBoothStarted As Boolean
        Public MuseumIDs As Byte()
        Public CustomerCategoryIDs As Byte()
        Public UsePartnersCategories As Boolean
    End Structure

    Public Structure DateInfo
        Public Year As String
        Public Month As String
        Public Day As String
        Public Hour As String
        Public DayName As String
        Public MonthName As String
        Public Minute As String
        Public Sequence As String
        Public Code As String
        Public [Date] As DateTime
        Public WeekNumber As Integer
        Public BarcodeText As String
        Public Checksum As Integer
    End Structure

    Public Enum RepeatKind As Integer
        None = 0
        Once = 1
        Twice = 2
        Quadruple = 4
        Thrice = 3
    End Enum

    ''' <summary>
    ''' Discount and FinalPrice hold per-unit amounts. Totals multiply them by Quantity.
    ''' </summary>
    Public Structure OrderLine
        Public Id As Integer
        Public Topic As String
        Public UnitPrice As ULong
        Public BasePrice As Decimal
        Public Quantity As Decimal
        Public PersonCount As Integer
        Public Position As Integer
        Public Discount As Decimal
        Public FinalPrice As Decimal
        Public IsFree As Boolean
    End Structure

    Public Enum SaleChannel As Integer
        Unknown = 0
        Counter = 1
        Online = 2
        Kiosk = 3
    End Enum

    Public Structure Amount2
        Public Total As Long
        Public Count As Integer
    End Structure

    ''' <summary>
    ''' Amounts(i) is the amount for ProductIds(i).
    ''' </summary>
    Public Structure DiscountRule
        Public Id As Short
        Public Name As String
        Public Code As String
        Public IsPercent As Boolean
        Public Amounts As Integer()
        Public ProductIds As Integer()
        Public IsActive As Boolean
    End Structure

    ''' <summary>
    ''' Online = 3 matches the literal 3 tested in PrintEnglishInvoice.
    ''' </summary>
    Public Enum PaymentMethod As Integer
        Counter = 1
        Kiosk = 2
        Online = 3
    End Enum

    ''' <summary>
    ''' DateCode is yyyymmdd and TimeCode is hhmm, as the receipt code parses them.
    ''' </summary>
    Public Structure Invoice
        Public Number As Integer
        Public Method As PaymentMethod
        Public Payment As PaymentInfo
        Public TimeCode As Integer
        Public DateCode As Integer
        Public Title As String
        Public Index As Integer
        Public TotalDiscount As Integer
        Public Token As Guid
        Public IsPaid As Boolean
        Public [Step] As Integer
        Public Amount As Decimal
        Public Reference As String
        Public Width As UShort
        Public Height As UShort
        Public Tax As Integer
        Public IsEdited As Boolean
        Public IsReprint As Boolean
        Public Lines() As OrderLine
        Public Note As String
        Public IsEdit As Boolean
        Public IsCash As Boolean
        Public IsOnline As Boolean
        Public Discount As DiscountRule
        Public Buyer As Customer
        Public Rank As Integer
        Public TotalAmount As Long
        Public OptionId As Integer
        Public Credit As Integer
        Public IsForeign As Boolean
        Public IsDeliveryInside As Boolean
        Public IsTakeAway As Boolean
        Public UseSCard As Boolean
        Public UseBCard As Boolean
        Public UseECard As Boolean
        Public UseCredit As Boolean
    End Structure

    Public Enum ServiceStatus As Integer
        Active = 1
        Suspended = 2
        Pending = 3
        Expired = 4
        Blocked = 5
        Closed = 6
    End Enum

    Public Structure Permissions
        Public CanView As Boolean
        Public CanEdit As Boolean
        Public CanDelete As Boolean
        Public CanExport As Boolean
        Public CanSell As Boolean
        Public CanRefund As Boolean
        Public CanPrint As Boolean
        Public CanPayOnline As Boolean
        Public CanManage As Boolean
        Public CanReprint As Boolean
        Public CanDiscount As Boolean
        Public CanAdmin As Boolean
        Public CanCreateQr As Boolean
        Public CashEnabled As Boolean
        Public CardEnabled As Boolean
        Public SettingsLoaded As Boolean
        Public IsLocked As Boolean
    End Structure

    Public Structure Category
        Public Id As Integer
        Public Name As String
        Public IsActive As Boolean
    End Structure

    Public Structure FeatureFlags
        Public Discounts As Boolean
        Public Barcodes As Boolean
        Public Reports As Boolean
        Public Exports As Boolean
        Public Sms As Boolean
        Public Qr As Boolean
        Public Charts As Boolean
        Public Backups As Boolean
        Public Logs As Boolean
        Public Sales As Boolean
        Public Customers As Boolean
        Public Invoices As Boolean
        Public Printing As Boolean
        Public Search As Boolean
        Public Tickets As Boolean
        Public Refunds As Boolean
        Public Dashboard As Boolean
    End Structure

    Public Enum PrinterMode As Integer
        Off = 0
        [On] = 1
    End Enum

    Public Enum Priority As Integer
        Lowest = 1
        Low = 2
        Normal = 3
        High = 4
        Highest = 5
    End Enum

    Public Structure PaymentInfo
        Public MethodCode As Integer
        Public Serial As ULong
        Public Description As String
        Public Timestamp As Long
    End Structure

    Public Enum SortOrder As Integer
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Structure Product
        Public Id As Integer
        Public Name As String
        Public EnglishName As String
        Public Description As String
        Public Price As ULong
        Public SalePrice As ULong
        Public Capacity As Integer
        Public IsAvailable As Boolean
        Public IsVisible As Boolean
        Public Code As String
        Public ImageName As String
        Public Unit As String
        Public Position As Integer
        Public Picture As Image
        Public MinQuantity As Integer
        Public MaxQuantity As Integer
        Public IsFree As Boolean
        Public Rank As Integer
        Public Weight As Integer
    End Structure

    Public Enum PaperScale As Integer
        Small = 0
        Large = 1
    End Enum

    Public Enum MatchMode As Integer
        Exact = 0
        Prefix = 1
        [Partial] = 2
    End Enum
End Module
End Namespace
