Imports TicketManager
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Global.App
''' <summary>
''' Holds the application's shared state in module-level fields together with every data-access
''' routine. It talks to two stores: a local Access settings file through OLE DB, and the main SQL
''' Server database through SqlClient. Most methods report failure by returning False or Nothing and
''' leave the text to show in MessageText, MessageTitle and MessageStyle.
''' </summary>
Module DatabaseHelper
    ''' <summary>
    ''' Serves two databases in turn. LoadSettings opens it as an OLE DB string to the settings
    ''' file, then overwrites it with the SQL Server string it builds, which every SqlClient method
    ''' here uses. That built string ends in a semicolon, so callers can append "Timeout=n" directly
    ''' to set the connect timeout.
    ''' </summary>
    Public ConnectionString As String
    ''' <summary>
    ''' Filled from the settings file by LoadSettings and joined into ConnectionString. ServerName
    ''' and InstanceName are concatenated with nothing between them, so any separator has to be part
    ''' of the stored values.
    ''' </summary>
    Public ServerName, InstanceName, ServerUsername, ServerPassword, DatabaseName As String
    ''' <summary>
    ''' Shared error channel: most methods set MessageText to empty on entry and fill these fields
    ''' on failure. A caller must read them right after a False or Nothing result, before the next
    ''' call clears them.
    ''' </summary>
    Public MessageTitle, MessageText As String
    Public LastUpdateStamp As String
    ''' <summary>
    ''' FactureDate is concatenated into the sales-count queries of LoadMuseums and stored as
    ''' RegistrationDate for new customers, so it must hold the numeric date form that the Factures
    ''' table uses.
    ''' </summary>
    Public FactureDate, ItemCount As Integer
    ''' <summary>
    ''' Set from the FastPrint setting only when that row's value is not null; otherwise it keeps
    ''' its earlier value.
    ''' </summary>
    Public FastPrint As Boolean
    Public MessageStyle As MsgBoxStyle

#Region "Persian variables"
    ''' <summary>
    ''' Indexed by the weekday number that GetPersianDate derives as DATEPART(DW) Mod 7, so entry 0
    ''' is the day SQL Server numbers 7.
    ''' </summary>
    Public PersianWeekDayNames() As String = {"شنبه", "یکشنبه", "دوشنبه", "سه شنبه", "چهارشنبه", "پنجشنبه", "جمعه"}
    ''' <summary>
    ''' Indexed by the Persian month number minus one, so months 1 to 12 map to indexes 0 to 11.
    ''' </summary>
    Public PersianMonthNames() As String = {"فروردین", "اردیبهشت", "خرداد", "تیر", "مرداد", "شهریور", "مهر", "آبان", "آذر", "دی", "بهمن", "اسفند"}
    ''' <summary>
    ''' Indexed by the Persian day of month minus one, so the 31 entries cover days 1 to 31.
    ''' </summary>
    Public PersianDayOrdinals() As String = {"اول", "دوم", "سوم", "چهارم", "پنجم", "ششم", "هفتم", "هشتم", "نهم", "دهم", "یازدهم", "دوازدهم", "سیزدهم", "چهاردهم", "پانزدهم", "شانزدهم", "هفدهم", "هجدهم", "نوزدهم", "بیستم", "بیست و یکم", "بیست و دوم", "بیست و سوم", "بیست و چهارم", "بیست و پنجم", "بیست و ششم", "بیست و هفتم", "بیست و هشتم", "بیست و نهم", "سی ام ", "سی و یکم"}
#End Region

    ''' <summary>
    ''' PrinterName and PrinterNumber both come from one "PrinterName" setting written as
    ''' "name,number". PrinterNumber stays 0 when the number part is absent.
    ''' </summary>
    Public PrinterName As String = ""
    Public PrinterNumber As Integer = 0
    Public ReservedText, ReservedValue As String
    Public ReservedCount As Integer
    Public ReservedLabel As String
    Public ReservedFlag As Boolean
    Public ReservedIndex As Integer
    Private Sha1Hasher As Object = SHA1.Create()

    ''' <summary>
    ''' Reads every row of the settings file's Settings table through the current ConnectionString
    ''' and copies each known setting into module fields and ReceiptUtilities.Company. It then
    ''' replaces ConnectionString with the SQL Server string. Returns False when the file cannot be
    ''' opened, when a conversion throws, or when the SecurityLevel row is missing or null; in that
    ''' last case loading still runs to the end.
    ''' </summary>
    Public Function LoadSettings() As Boolean
        Try
            MessageText = ""
            ' CreateNew records a missing or null SecurityLevel row. It changes only the return
            ' value, and only after all settings have been read.
            Dim CreateNew As Boolean = False
            Dim Connect As New OleDbConnection(ConnectionString)
            Try
                Dim Combo As New DataTable
                Dim Msg As New DataTable
                Dim com As New OleDbCommand
                Dim adp As OleDbDataAdapter
                com.Connection = Connect
                com.CommandType = CommandType.Text
                adp = New OleDbDataAdapter(com)
                Try
                    ' If opening fails, the method returns False at once; the Finally below still
                    ' disposes the connection.
                    Connect.Open()
                Catch ex As Exception
                    MessageTitle = "خطا"
                    MessageText = "اطلاعات اولیه موجود نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.MsgBoxRtlReading
                    CreateNew = True
                    Return False
                End Try
                'مجوز
                com.CommandText = "SELECT SettingValue FROM Settings WHERE SettingName='SecurityLevel'"
                ' This first query only checks that a SecurityLevel row exists with a non-null
                ' value.
                Combo = New DataTable
                adp.Fill(Combo)
                MessageText = "نرم افزار شما نا معتبر است!"
                MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                MessageTitle = "خطا"
                If Combo.Rows.Count > 0 Then
                    If Not Combo.Rows(0).Item(0) Is Nothing AndAlso Combo.Rows(0).Item(0) IsNot DBNull.Value Then
                        If Combo.Rows(0).Item(0) <> 51 Then
                        End If
                    Else
                        CreateNew = True
                    End If
                Else
                    CreateNew = True
                End If

                'تنظيمات
                com.CommandText = "SELECT SettingValue,SettingName FROM Settings"
                Combo = New DataTable
                adp.Fill(Combo)
                ' PriceUnit is reset before the loop, so a settings file without a PriceUnit row
                ' leaves it Unknown rather than keeping a value from an earlier call.
                ReceiptUtilities.Company.PriceUnit = SaleChannel.Unknown
                ' Each row is a (SettingValue, SettingName) pair, and names not listed below are
                ' ignored. The "IsNot DBNull" guards skip null values, but CStr and CInt on a null
                ' value in the unguarded branches throw, and the outer Catch turns that into a
                ' False result.
                For Each Row As DataRow In Combo.Rows
                    If Row(1) = "SecurityLevel" Then
                        ' The SecurityLevel value becomes Company.LineSpacing, which
                        ' LoadAppSettings later compares with an elapsed day count. LoadSettings
                        ' must therefore run before LoadAppSettings.
                        ReceiptUtilities.Company.LineSpacing = CInt(Row(0))
                    ElseIf Row(1) = "SQLServerComputerName" Then
                        ServerName = CStr(Row(0))
                    ElseIf Row(1) = "SQLServerInstanceName" Then
                        InstanceName = CStr(Row(0))
                    ElseIf Row(1) = "SQLServerUsername" Then
                        ServerUsername = CStr(Row(0))
                    ElseIf Row(1) = "SQLServerPassword" Then
                        ServerPassword = CStr(Row(0))
                    ElseIf Row(1) = "DatabaseName" Then
                        DatabaseName = CStr(Row(0))
                    ElseIf Row(1) = "FastPrint" AndAlso Row(0) IsNot DBNull.Value Then
                        FastPrint = CBool(Row(0))
                    ElseIf Row(1) = "POSIP" Then
                        ' A null POSIP is stored as the text "0". That has one field, so it yields
                        ' SortOrder 2 below.
                        If Row(0) IsNot DBNull.Value Then
                            ReceiptUtilities.Company.POSType = CStr(Row(0))
                        Else
                            ReceiptUtilities.Company.POSType = CStr(0)
                        End If
                        ' POSType is a comma-separated list. With six or more fields, the sixth
                        ' picks SortOrder: "QR" gives 0, "Line" gives 1, anything else 2. Fewer
                        ' than six fields also give 2. For example, "a,b,c,d,e,QR" yields 0.
                        ReceiptUtilities.Company.SortOrder = If(ReceiptUtilities.Company.POSType.Split(",").Length >= 6, If(ReceiptUtilities.Company.POSType.Split(",")(5) = "QR", 0, If(ReceiptUtilities.Company.POSType.Split(",")(5) = "Line", 1, 2)), 2)
                    ElseIf Row(1) = "POSEnabled" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.HasPOS = CBool(Row(0))
                    ElseIf Row(1) = "GetLog" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.ShowTotal = CBool(Row(0))
                    ElseIf Row(1) = "Phone" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.IsActive = CBool(Row(0))
                    ElseIf Row(1) = "POSTest" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.Debug_Mode = CBool(Row(0))
                    ElseIf Row(1) = "StoreID" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.StoreID = CUShort(Row(0))
                    ElseIf Row(1) = "DisplayType" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.PageLimit = CInt(Row(0))
                    ElseIf Row(1) = "UsePartnersCategories" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.UsePartnersCategories = CBool(Row(0))
                    ElseIf Row(1) = "Language" AndAlso Row(0) IsNot DBNull.Value Then
                        ReceiptUtilities.Company.ShowEnTopic = CBool(Row(0))
                    ElseIf Row(1) = "NewVerification" Then
                        If Row(0) IsNot DBNull.Value Then
                            ReceiptUtilities.Company.CustomerPassword = CBool(Row(0))
                        End If
                    ElseIf Row(1) = "PriceUnit" Then
                        ' Only 1, 2 and 3 map to Counter, Online and Kiosk; null or any other
                        ' number gives Unknown.
                        If Row(0) IsNot DBNull.Value AndAlso Row(0) = 1 Then
                            ReceiptUtilities.Company.PriceUnit = SaleChannel.Counter
                        ElseIf Row(0) IsNot DBNull.Value AndAlso Row(0) = 2 Then
                            ReceiptUtilities.Company.PriceUnit = SaleChannel.Online
                        ElseIf Row(0) IsNot DBNull.Value AndAlso Row(0) = 3 Then
                            ReceiptUtilities.Company.PriceUnit = SaleChannel.Kiosk
                        Else
                            ReceiptUtilities.Company.PriceUnit = SaleChannel.Unknown
                        End If
                    ElseIf Row(1) = "NaghdEnabled" AndAlso Row(0) IsNot DBNull.Value Then
                        Try
                            ' The value works as two bits, bit 0 for cash and bit 1 for card: 3
                            ' enables both, 2 card only, 1 cash only, 0 neither. Any other number
                            ' leaves both flags as they were.
                            If Row(0) = 3 Then
                                ReceiptUtilities.CurrentPermissions.CashEnabled = True
                                ReceiptUtilities.CurrentPermissions.CardEnabled = True
                            ElseIf Row(0) = 2 Then
                                ReceiptUtilities.CurrentPermissions.CashEnabled = False
                                ReceiptUtilities.CurrentPermissions.CardEnabled = True
                            ElseIf Row(0) = 1 Then
                                ReceiptUtilities.CurrentPermissions.CashEnabled = True
                                ReceiptUtilities.CurrentPermissions.CardEnabled = False
                            ElseIf Row(0) = 0 Then
                                ReceiptUtilities.CurrentPermissions.CashEnabled = False
                                ReceiptUtilities.CurrentPermissions.CardEnabled = False
                            End If
                        Catch ex As Exception
                            ' When the value cannot be compared as a number, both payment methods
                            ' are enabled.
                            ReceiptUtilities.CurrentPermissions.CashEnabled = True
                            ReceiptUtilities.CurrentPermissions.CardEnabled = True
                        End Try
                    End If

                    'چاپگر
                    If Row(1) = "PrinterName" AndAlso Row(0) IsNot DBNull.Value Then
                        ' Checked outside the ElseIf chain. "POS80,2" gives PrinterName "POS80"
                        ' and PrinterNumber 2; a non-numeric second part makes CInt throw and the
                        ' whole load return False.
                        PrinterName = Row(0).ToString().Split(",")(0)
                        If Row(0).ToString().Split(",").Length > 1 Then
                            PrinterNumber = CInt(Row(0).ToString().Split(",")(1))
                        End If
                    End If
                Next

                ' ShowStamp is forced off on every load, whatever the stored settings say.
                ReceiptUtilities.Company.ShowStamp = False
                Connect.Close()
                ' The settings-file connection is closed before ConnectionString is replaced,
                ' because from here on the field names the SQL Server database. A null server
                ' field would already have thrown in its CStr above.
                ConnectionString = "Data Source = " + ServerName + InstanceName + "; Initial Catalog = " + DatabaseName + ";uid = " + ServerUsername + "; password = " + ServerPassword + ";"
                If ConnectionString = "" Then
                    MessageTitle = "خطا"
                    MessageText = "خطای تنظیمات!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                End If
            Finally
                If Connect IsNot Nothing Then
                    Connect.Dispose()
                End If
            End Try
            ' Reached only after all rows were read; a missing or null SecurityLevel row still
            ' makes the result False.
            If CreateNew Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each name/value pair into the Settings table of AppSett.mdb in the application data
    ''' directory, inserting missing rows and updating existing ones. names and values are parallel
    ''' arrays, and values must be at least as long as names. A null entry in either is written as
    ''' an empty string. Only an open failure returns False; there is no Catch, so a query failure
    ''' propagates to the caller after the Finally disposes the connection.
    ''' </summary>
    Public Function SaveSettings(ByVal names As String(), ByVal values As String()) As Object
        MessageText = ""
        ReceiptUtilities.GrantEveryoneAccess(AppDomain.CurrentDomain.BaseDirectory & "AppSett.mdb")
        Dim SettingsConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\AppSett.mdb;Persist Security Info=True;Jet OLEDB:Database Password='DB_PASSWORD'"
        Dim Connect As New OleDbConnection(SettingsConnection)
        Try
            Dim Order As New DataTable
            Dim Msg As New DataTable
            Dim com As New OleDbCommand
            Dim adp As OleDbDataAdapter
            com.Connection = Connect
            com.CommandType = CommandType.Text
            adp = New OleDbDataAdapter(com)
            Try
                Connect.Open()
            Catch ex As Exception
                MessageTitle = "خطا"
                MessageText = "اطلاعات اوليه موجود نمي باشد!"
                MessageStyle = MsgBoxStyle.MsgBoxRtlReading
                Return False
            End Try
            ' Each pair costs one lookup and one write on the same command, so the parameters are
            ' cleared before each of the two.
            For i As Integer = 0 To names.Length - 1
                Dim tbl As New DataTable
                com.Parameters.Clear()
                ' OLE DB binds "?" placeholders by position, not by the names given to
                ' AddWithValue. Each parameter list must therefore be added in the order its
                ' placeholders appear.
                com.CommandText = "SELECT * FROM Settings WHERE SettingName=?"
                com.Parameters.AddWithValue("@SettingName", If(names(i), ""))
                adp.Fill(tbl)
                If tbl.Rows.Count = 0 Then
                    ' Both statements take SettingValue first and SettingName second, so the same
                    ' two parameters added below fit either one.
                    com.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,?)"
                Else
                    com.CommandText = "UPDATE Settings SET SettingValue =? WHERE SettingName=?"
                End If
                com.Parameters.Clear()
                com.Parameters.AddWithValue("@SettingValue", If(values(i), ""))
                com.Parameters.AddWithValue("@SettingName", If(names(i), ""))
                com.ExecuteNonQuery()
            Next
            Connect.Close()
            Return True
        Finally
            If Connect IsNot Nothing Then
                Connect.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True when source is a prefix of target and either there is no byte after the prefix,
    ''' or the first such byte is zero or sits at index 20. Only that one extra byte is examined,
    ''' since both branches of the second loop leave it. Equal arrays give True; a 16-byte source
    ''' against a 20-byte target gives True when target(16) = 0 and False when it is 5.
    ''' </summary>
    Private Function CompareBytes(ByVal source() As Byte, ByVal target() As Byte) As Boolean

        ' A source longer than target cannot be its prefix, and this check also keeps target(i) in
        ' range below.
        If source.Length > target.Length Then Return False

        For i As Integer = 0 To source.Length - 1
            If source(i) <> target(i) Then Return False
        Next

        For i As Integer = source.Length To target.Length - 1
            If target(i) = 0 Or i = 20 Then Exit For
            Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Asks SQL Server in one query for its current time, its Persian date (through the database
    ''' function dbo.CalculatePersianDate), its Gregorian date and its weekday. It then splits the
    ''' Persian date into the fields of a DateInfo, so the result follows the server clock rather
    ''' than the local one. Returns Nothing when the query fails, with MessageText set.
    ''' </summary>
    Public Function GetPersianDate() As DateInfo
        MessageText = ""
        Dim Result As New DateInfo
        Dim t As Integer
        Dim TimeText As String = "0:0", PersianDateText As String = "", EnglishDateText As String = ""
        ' Appending "Timeout=5" limits the wait for a connection to five seconds.
        Using Con As New SqlConnection(ConnectionString + "Timeout=5")
            Dim Com2 As New SqlCommand
            Com2.Connection = Con
            Com2.CommandType = CommandType.Text
            Dim Adp2 As New SqlDataAdapter(Com2)
            Dim Tbl2 As DataTable
            Try
                Tbl2 = New DataTable
                ' Style 108 gives "hh:mm:ss" and style 111 gives "yyyy/mm/dd". The DATEPART(DW)
                ' number depends on the server's DATEFIRST setting.
                Com2.CommandText = "SELECT LTRIM(RIGHT(CONVERT(VARCHAR(20), GETDATE(), 108), 8)) AS TimeOnly,dbo.CalculatePersianDate(GETDATE()) AS DateFa,CONVERT(VARCHAR(12),GETDATE(),111) AS DateEn,DATEPART(DW,GETDATE()) AS DayofWeek"
                Adp2.Fill(Tbl2)
                For Each y As DataRow In Tbl2.Rows
                    EnglishDateText = CStr(y("DateEn"))
                    PersianDateText = CStr(y("DateFa"))
                    TimeText = CStr(y("TimeOnly"))
                    ' The query returns one row. Mod 7 turns the weekday number 1 to 7 into an
                    ' index 0 to 6, with 7 becoming 0.
                    t = CInt(y("DayofWeek") Mod 7)
                Next
            Catch ex As Exception
                MessageTitle = "خطا"
                MessageText = "به سرور وصل نمی‌باشد!"
                MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                Return Nothing
            End Try

        End Using

        ' The Persian date is read as yyyyMMdd from fixed positions: "14000810" gives Year "1400",
        ' Month "08" and Day "10". A shorter or empty result makes Substring throw, and nothing
        ' here catches it.
        Result.Year = PersianDateText.Substring(0, 4)
        Result.Month = PersianDateText.Substring(4, 2)
        Result.Day = PersianDateText.Substring(6, 2)
        ' Hour receives the date as "yyyy/MM/dd". Below, Minute receives the day's ordinal name
        ' and Sequence the time text, so callers must read these fields as stored.
        Result.Hour = PersianDateText.Substring(0, 4) + "/" + PersianDateText.Substring(4, 2) + "/" + PersianDateText.Substring(6, 2)
        Result.DayName = PersianWeekDayNames(t)
        ' Month "08" converts implicitly to 8, which selects index 7 of the month names; day "10"
        ' selects ordinal index 9.
        Result.MonthName = PersianMonthNames(PersianDateText.Substring(4, 2) - 1)
        Result.Minute = PersianDayOrdinals(PersianDateText.Substring(6, 2) - 1)
        Result.Sequence = TimeText
        ' The "yyyy/mm/dd" text converts implicitly into the Date field, and WeekNumber then takes
        ' that Gregorian date's day of month.
        Result.Date = EnglishDateText
        Result.WeekNumber = Result.Date.Day
        Dim DateDigits = PersianDateText.Replace("/", "")
        ' Only hours and minutes are kept: "14:05:33" becomes 140533, and integer division by 100
        ' gives 1405. "09:07:12" gives 907, padded to "0907". BarcodeText is thus the date digits
        ' followed by four time digits, for example "140008101405".
        Dim TimeDigits = CLng(TimeText.Replace(":", "")) \ 100
        Result.BarcodeText = DateDigits + TimeDigits.ToString("0000")
        ' t becomes the day of the Persian year, with months 1 to 6 of 31 days and 7 to 12 of 30.
        ' Month 8, day 10 gives 186 + (7 Mod 6) * 30 + 10 = 226. Month 3, day 5 gives 2 * 31 + 5 =
        ' 67. Month 7 takes the second branch: 6 * 31 + day.
        If Result.Month > 7 Then
            t = 186 + ((Result.Month - 1) Mod 6) * 30 + Result.Day
        Else
            t = (Result.Month - 1) * 31 + Result.Day
        End If

        ' Checksum is (year − 1395) × 365 plus the day of year, so 1400/08/10 gives 5 * 365 + 226
        ' = 2051.
        Result.Checksum = (PersianDateText.Substring(0, 4) - 1395) * 365 + t

        Return Result
    End Function

    ''' <summary>
    ''' Runs one SQL text on a new connection with the given connect timeout. With isSelect it
    ''' returns the filled DataTable; otherwise it runs the statement and returns True. Failures
    ''' return Nothing, with MessageText set either to a connection message or by ShowError. When
    ''' OpenConnection is False only the select path works: SqlDataAdapter.Fill opens and closes a
    ''' closed connection itself, but ExecuteNonQuery needs an open one.
    ''' </summary>
    Public Function ExecuteQuery(ByVal query As String, _
                                ByVal isSelect As Boolean, _
                                Optional ByVal timeout As Integer = 30, _
                                Optional OpenConnection As Boolean = True, _
                                Optional IsBlocking As Boolean = True) As Object
        Try
            MessageText = ""
            Dim Result As New DataTable
            ' The timeout is appended after the connection string's final semicolon, so 30 adds
            ' "Timeout=30". It limits only the wait for a connection; the command keeps
            ' SqlCommand's default timeout.
            Using Con As New SqlConnection(ConnectionString + "Timeout=" & timeout)
                Dim com As New SqlCommand
                com.Connection = Con
                Dim adp As New SqlDataAdapter(com)
                com.CommandType = CommandType.Text
                Try
                    If OpenConnection Then Con.Open()
                Catch ex As Exception
                    MessageText = "به سرور متصل نمی باشد."
                    Return Nothing
                End Try
                com.CommandText = query
                If Not isSelect Then
                    com.ExecuteNonQuery()
                    Return True
                End If
                Result = New DataTable
                adp.Fill(Result)
                Return Result
            End Using
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the CancelOrder stored procedure for one order ID and returns the rows it selects, or
    ''' an empty table if it selects none. ReceiptUtilities.IsPrinting is set False when the server
    ''' cannot be reached and True once the connection is open, as in the other write methods here.
    ''' </summary>
    Public Function CancelOrder(ByVal orderId As Guid) As DataTable
        Try
            MessageText = ""
            Dim Result As New DataTable
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.StoredProcedure
                Dim Adp As New SqlDataAdapter(Com)
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return Nothing
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier)
                Com.Parameters("@OrderID").Value = orderId
                Com.CommandText = "CancelOrder"
                Adp.Fill(Result)
                Con.Close()
                Return Result
            End Using
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a whole facture to the SaveFacture stored procedure in one call and returns the rows
    ''' it selects; SaveInvoice reads FactureNumber, FactureDate and FactureTime from them. Line
    ''' data travels as four comma-separated strings (numbers, ids, prices, discounts) that must
    ''' list items in the same order. Both the connect and command timeouts are 60 seconds.
    ''' </summary>
    Public Function SaveFacture(ByVal factureId As Guid, ByVal numbers As String, _
                                      ByVal ids As String, _
                                      ByVal prices As String, _
                                      ByVal discounts As String, _
                                      ByVal payment As PaymentInfo, _
                                      ByVal reserved As Integer, _
                                      ByVal factureTypeId As Integer, _
                                      ByVal discount As Decimal, _
                                      ByVal personalId As Integer, _
                                      ByVal customerCategoryId As Short, _
                                      ByVal isForeign As Boolean, _
                                      ByVal provinceId As UShort, _
                                      ByVal countryId As UShort, _
                                      ByVal partnerCompanyId As Integer, _
                                      ByVal customerCode As Integer, _
                                      ByVal mobile As Long, _
                                      ByVal validityTime As Integer) As DataTable
        Try
            MessageText = ""
            Dim Result As DataTable
            Dim PaymentText As String = ""
            ' The payment is flattened to "MethodCode:Serial:Description:Timestamp" in this fixed
            ' order, so an empty part leaves two adjacent colons.
            PaymentText &= payment.MethodCode
            PaymentText &= ":" & payment.Serial
            PaymentText &= ":" & payment.Description
            PaymentText &= ":" & payment.Timestamp
            Result = New DataTable
            Using Con As New SqlConnection(ConnectionString + "Timeout=60")
                Dim Com As New SqlCommand
                Com.Connection = Con
                Dim Adp As New SqlDataAdapter(Com)
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return Nothing
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.CommandType = CommandType.StoredProcedure
                Com.Parameters.Clear()
                Com.Parameters.Add("@FactureID", SqlDbType.UniqueIdentifier)
                Com.Parameters("@FactureID").Value = factureId
                Com.Parameters.Add("@IDs", SqlDbType.VarChar)
                Com.Parameters("@IDs").Value = ids
                Com.Parameters.Add("@Prices", SqlDbType.VarChar)
                Com.Parameters("@Prices").Value = prices
                Com.Parameters.Add("@Numbers", SqlDbType.VarChar)
                Com.Parameters("@Numbers").Value = numbers
                Com.Parameters.Add("@Discounts", SqlDbType.VarChar)
                Com.Parameters("@Discounts").Value = discounts
                Com.Parameters.Add("@FactureTypeID", SqlDbType.Int)
                Com.Parameters("@FactureTypeID").Value = factureTypeId
                Com.Parameters.Add("@Discount", SqlDbType.Decimal)
                Com.Parameters("@Discount").Value = discount
                Com.Parameters.Add("@PersonalID", SqlDbType.Int)
                Com.Parameters("@PersonalID").Value = personalId
                Com.Parameters.Add("@CustomerCategoryID", SqlDbType.TinyInt)
                Com.Parameters("@CustomerCategoryID").Value = customerCategoryId
                Com.Parameters.Add("@CustomerCode", SqlDbType.Int)
                ' A zero argument is sent as DBNull, so the procedure receives NULL rather than 0.
                ' The same rule applies below to mobile, province, country, partner company and
                ' validity time.
                Com.Parameters("@CustomerCode").Value = IIf(customerCode = 0, DBNull.Value, customerCode)
                Com.Parameters.Add("@Mobile", SqlDbType.Char, 10)
                ' The mobile number goes into a 10-character Char parameter, so the Long is sent
                ' as its text.
                Com.Parameters("@Mobile").Value = IIf(mobile = 0, DBNull.Value, mobile)
                Com.Parameters.Add("@ProvinceID", SqlDbType.TinyInt)
                Com.Parameters("@ProvinceID").Value = IIf(provinceId = 0, DBNull.Value, provinceId)
                Com.Parameters.Add("@CountryID", SqlDbType.TinyInt)
                Com.Parameters("@CountryID").Value = IIf(countryId = 0, DBNull.Value, countryId)
                Com.Parameters.Add("@Payments", SqlDbType.VarChar)
                Com.Parameters("@Payments").Value = PaymentText
                Com.Parameters.Add("@Foreign", SqlDbType.Bit)
                Com.Parameters("@Foreign").Value = isForeign
                Com.Parameters.Add("@PartnerCompanyID", SqlDbType.Int)
                Com.Parameters("@PartnerCompanyID").Value = IIf(partnerCompanyId = 0, DBNull.Value, partnerCompanyId)
                Com.Parameters.Add("@ValidityTime", SqlDbType.Int)
                Com.Parameters("@ValidityTime").Value = IIf(validityTime = 0, DBNull.Value, validityTime)
                Com.CommandTimeout = 60
                Com.CommandText = "SaveFacture"
                Adp.Fill(Result)
                Con.Close()
            End Using
            Return Result
        Catch ex As Exception
            ' Source is overwritten so any logged error names this method; ShowError itself reads
            ' only the exception text.
            ex.Source = "SaveFacture"
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the users whose stored password equals the MD5 hash of the given password's UTF-16
    ''' (Encoding.Unicode) bytes and whose role matches rollId, joined with that role's ItemIDs. No
    ''' match gives an empty table. A null password makes GetBytes throw, and the Catch returns
    ''' Nothing.
    ''' </summary>
    Public Function GetUserByPassword(ByVal password As String, ByVal rollId As Integer) As DataTable
        Try
            MessageText = ""
            Dim Result As New DataTable
            Dim PasswordBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(password)
            Dim Hasher As New MD5CryptoServiceProvider
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Dim Adp As New SqlDataAdapter(Com)
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return Nothing
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.CommandType = CommandType.Text
                Com.Parameters.Clear()
                ' The hash is compared as raw bytes, so UpdateUserPassword must produce it with
                ' the same encoding and algorithm or no stored password will match.
                Com.Parameters.Add("@PassWord", SqlDbType.VarBinary)
                Com.Parameters("@PassWord").Value = Hasher.ComputeHash(PasswordBytes)
                Com.CommandText = "SELECT Users.*,Rolls.ItemIDs FROM (Users INNER JOIN Rolls ON Rolls.RollID=Users.RollID) WHERE Users.PassWord=@PassWord AND Users.RollID=" & rollId
                Adp.Fill(Result)
                Con.Close()
            End Using
            Return Result
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stores the MD5 hash of the UTF-16 password bytes, the same value GetUserByPassword compares,
    ''' and sets the user's role in the same statement. An unknown userId updates no row but still
    ''' returns True.
    ''' </summary>
    Public Function UpdateUserPassword(ByVal password As String, ByVal userId As Integer, ByVal rollId As Integer) As Object
        Try
            MessageText = ""
            Dim PasswordBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(password)
            Dim Hasher As New MD5CryptoServiceProvider
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.Text
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return False
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@PassWord", SqlDbType.VarBinary)
                Com.Parameters("@PassWord").Value = Hasher.ComputeHash(PasswordBytes)
                Com.CommandText = "UPDATE Users SET PassWord=@PassWord,RollID=" & rollId & " WHERE UserID=" & userId
                Com.ExecuteNonQuery()
                Con.Close()
            End Using
            Return True
        Catch ex As Exception
            ShowError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the UTF-8 bytes of text. A null text makes GetBytes throw, and nothing here catches
    ''' it.
    ''' </summary>
    Public Function GetUtf8Bytes(ByVal text As String) As Byte()
        Dim Result As New UTF8Encoding()
        Return Result.GetBytes(text)
    End Function

    ''' <summary>
    ''' Inserts a new Kiosks row when kioskId is 0 (the default) and otherwise updates the row with
    ''' that ID, writing all six columns either way. Null strings are stored as empty strings.
    ''' Returns False when the server cannot be reached or the statement fails.
    ''' </summary>
    Public Function SaveKiosk(ByVal instanceName As String, _
                                      ByVal pcName As String, _
                                      ByVal place As String, _
                                      ByVal ip As String, _
                                      ByVal active As Boolean, _
                                      ByVal settings As Byte(), _
                                      Optional ByVal kioskId As Integer = 0) As Boolean
        Try
            MessageText = ""
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.Text
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return False
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@Active", SqlDbType.Bit)
                Com.Parameters("@Active").Value = active
                Com.Parameters.Add("@Settings", SqlDbType.VarBinary)
                Com.Parameters("@Settings").Value = settings
                Com.Parameters.Add("@InstanceName", SqlDbType.NVarChar)
                Com.Parameters("@InstanceName").Value = If(instanceName, "")
                Com.Parameters.Add("@PCName", SqlDbType.VarChar)
                Com.Parameters("@PCName").Value = If(pcName, "")
                Com.Parameters.Add("@Place", SqlDbType.NVarChar)
                Com.Parameters("@Place").Value = If(place, "")
                Com.Parameters.Add("@IP", SqlDbType.VarChar)
                Com.Parameters("@IP").Value = If(ip, "")
                If kioskId = 0 Then
                    Com.CommandText = "INSERT INTO Kiosks (InstanceName,PC_Name,Place,IP,Active,Settings)VALUES(@InstanceName,@PCName,@Place,@IP,@Active,@Settings)"
                Else
                    Com.CommandText = "UPDATE Kiosks SET InstanceName=@InstanceName,PC_Name=@PCName,Place=@Place,IP=@IP,Active=@Active,Settings=@Settings WHERE KioskID=" & kioskId
                End If
                Com.ExecuteNonQuery()
                Con.Close()
            End Using
            Return True
        Catch ex As Exception
            ShowError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a Museums row when museumId is 0 and otherwise updates that row, returning True or
    ''' False. The insert sets LayOutIndex from layoutIndex but not Interval_Time. The update sets
    ''' Interval_Time and leaves LayOutIndex unchanged.
    ''' </summary>
    Public Function SaveMuseum(ByVal topic As String, _
                                      ByVal topicEn As String, _
                                      ByVal topicAr As String, _
                                      ByVal price As ULong, _
                                      ByVal priceForeign As ULong, _
                                      ByVal picture As Image, _
                                      ByVal active As Boolean, _
                                      ByVal activeKiosk As Boolean, _
                                      ByVal bestSelling As Boolean, _
                                      ByVal proposed As Boolean, _
                                      ByVal lastUpdate As ULong, _
                                      ByVal layoutIndex As Object, _
                                      ByVal description As String, _
                                      ByVal descriptionEn As String, _
                                      ByVal descriptionAr As String, _
                                      ByVal selectable As Boolean, _
                                      ByVal discountPercent As Decimal, _
                                      ByVal intervalTime As Integer, _
                                      ByVal museumId As Integer, _
                                      ByVal discount As Integer, _
                                      ByVal discountForeign As Integer) As Object
        Try
            MessageText = ""
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.Text
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return False
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@Ima", SqlDbType.VarBinary)
                If picture IsNot Nothing Then
                    ' Drawing the picture into a new Bitmap of the same size lets it be saved as
                    ' PNG whatever its source format; no picture stores NULL.
                    Dim bmp As New Bitmap(picture, picture.Width, picture.Height)
                    Dim Stream As New MemoryStream()
                    bmp.Save(Stream, Imaging.ImageFormat.Png)

                    Com.Parameters("@Ima").Value = Stream.ToArray
                Else
                    Com.Parameters("@Ima").Value = DBNull.Value
                End If
                Com.Parameters.Add("@Active", SqlDbType.Bit)
                Com.Parameters("@Active").Value = active
                Com.Parameters.Add("@ActiveKiosk", SqlDbType.Bit)
                Com.Parameters("@ActiveKiosk").Value = activeKiosk
                Com.Parameters.Add("@BestSelling", SqlDbType.Bit)
                Com.Parameters("@BestSelling").Value = bestSelling
                Com.Parameters.Add("@Proposed", SqlDbType.Bit)
                Com.Parameters("@Proposed").Value = proposed
                Com.Parameters.Add("@Selectable", SqlDbType.Bit)
                Com.Parameters("@Selectable").Value = selectable
                Com.Parameters.Add("@LastUpdate", SqlDbType.Char)
                ' lastUpdate is a number sent through a Char parameter, so the column holds its
                ' decimal text. ExportMuseumImages converts that text back to bigint when
                ' comparing.
                Com.Parameters("@LastUpdate").Value = lastUpdate
                Com.Parameters.Add("@Interval_Time", SqlDbType.Int)
                Com.Parameters("@Interval_Time").Value = intervalTime
                Com.Parameters.Add("@Des", SqlDbType.NVarChar)
                Com.Parameters("@Des").Value = IIf(description Is Nothing, DBNull.Value, description)
                Com.Parameters.Add("@Des_En", SqlDbType.VarChar)
                Com.Parameters("@Des_En").Value = IIf(descriptionEn Is Nothing, DBNull.Value, descriptionEn)
                Com.Parameters.Add("@Des_Ar", SqlDbType.NVarChar)
                Com.Parameters("@Des_Ar").Value = IIf(descriptionAr Is Nothing, DBNull.Value, descriptionAr)
                Com.Parameters.Add("@Price", SqlDbType.BigInt)
                Com.Parameters("@Price").Value = price
                Com.Parameters.Add("@PriceForeign", SqlDbType.BigInt)
                Com.Parameters("@PriceForeign").Value = priceForeign
                Com.Parameters.Add("@DiscountPer", SqlDbType.Decimal)
                ' A negative percent is stored as NULL, while zero is stored as 0. Discount and
                ' DiscountForeign, by contrast, store NULL for 0.
                Com.Parameters("@DiscountPer").Value = IIf(discountPercent < 0, DBNull.Value, discountPercent)
                Com.Parameters.Add("@Discount", SqlDbType.Int)
                Com.Parameters("@Discount").Value = IIf(discount = 0, DBNull.Value, discount)
                Com.Parameters.Add("@DiscountForeign", SqlDbType.Int)
                Com.Parameters("@DiscountForeign").Value = IIf(discountForeign = 0, DBNull.Value, discountForeign)
                Com.Parameters.Add("@Topic", SqlDbType.NVarChar)
                Com.Parameters("@Topic").Value = If(topic, "")
                Com.Parameters.Add("@TopicEn", SqlDbType.VarChar)
                Com.Parameters("@TopicEn").Value = If(topicEn, "")
                Com.Parameters.Add("@TopicAr", SqlDbType.NVarChar)
                Com.Parameters("@TopicAr").Value = If(topicAr, "")

                If museumId = 0 Then
                    Com.Parameters.Add("@LayOutIndex", SqlDbType.Int)
                    Com.Parameters("@LayOutIndex").Value = layoutIndex
                    Com.CommandText = "INSERT INTO Museums (Topic,Topic_En,Topic_Ar,Price,Price_Foreign,Image,Active,ActiveKiosk,BestSelling,Proposed,LastUpdate,LayOutIndex,Description,Description_En,Description_Ar,Selectable,DiscountPer,Discount,DiscountForeign)" & _
                                      "VALUES(@Topic,@TopicEn,@TopicAr,@Price,@PriceForeign,@Ima,@Active,@ActiveKiosk,@BestSelling,@Proposed,@LastUpdate,@LayOutIndex,@Des,@Des_En,@Des_Ar,@Selectable,@DiscountPer,@Discount,@DiscountForeign)"
                Else
                    Com.CommandText = "UPDATE Museums SET Topic=@Topic,Topic_En=@TopicEn,Topic_Ar=@TopicAr,Price=@Price,Price_Foreign=@PriceForeign,Image=@Ima,Active=@Active,ActiveKiosk=@ActiveKiosk,BestSelling=@BestSelling,Proposed=@Proposed,Selectable=@Selectable,LastUpdate=@LastUpdate,Description=@Des,Description_En=@Des_En,Description_Ar=@Des_Ar,Interval_Time=@Interval_Time,DiscountPer=@DiscountPer,Discount=@Discount,DiscountForeign=@DiscountForeign WHERE MuseumID=" & museumId
                End If
                Com.ExecuteNonQuery()
                Con.Close()
            End Using
            Return True
        Catch ex As Exception
            ShowError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the ReportSell stored procedure with the date and time bounds, facture type, person and
    ''' dateSeverance, waiting up to 60 seconds for the command, and returns its rows. personalId is
    ''' passed through unchanged, so a DBNull value reaches the procedure as NULL.
    ''' </summary>
    Public Function GetSalesReport(ByVal startDate As Integer, ByVal endDate As Integer, ByVal startTime As Integer, ByVal endTime As Integer, ByVal factureTypeId As Integer, ByVal personalId As Object, ByVal dateSeverance As Integer, _
Optional ByVal reserved As Integer = -1) As DataTable
        Try
            MessageText = ""
            Dim Result As New DataTable
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.StoredProcedure
                Dim Adp As New SqlDataAdapter(Com)
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return Nothing
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@SDate", SqlDbType.Int)
                Com.Parameters("@SDate").Value = startDate
                Com.Parameters.Add("@DDate", SqlDbType.Int)
                Com.Parameters("@DDate").Value = endDate
                Com.Parameters.Add("@STime", SqlDbType.Int)
                Com.Parameters("@STime").Value = startTime
                Com.Parameters.Add("@DTime", SqlDbType.Int)
                Com.Parameters("@DTime").Value = endTime
                Com.Parameters.Add("@FactureTypeID", SqlDbType.Int)
                Com.Parameters("@FactureTypeID").Value = factureTypeId
                Com.Parameters.Add("@PersonalID", SqlDbType.Int)
                Com.Parameters("@PersonalID").Value = personalId
                Com.Parameters.Add("@DateSeverance", SqlDbType.Int)
                Com.Parameters("@DateSeverance").Value = dateSeverance
                Com.CommandTimeout = 60
                Com.CommandText = "ReportSell"
                Adp.Fill(Result)
                Con.Close()
            End Using
            Return Result
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the SQL Server Settings table and copies its images, texts and packed option bytes
    ''' into ReceiptUtilities.Company, then grants sell and print permissions. When Company.ShowLogo
    ''' is set, it also checks StartVal against the server date and returns False if StartVal is
    ''' missing or the elapsed count reaches Company.LineSpacing, so LoadSettings must run first.
    ''' Any exception, such as a missing column, returns False with MessageText set to the exception
    ''' message.
    ''' </summary>
    Public Function LoadAppSettings() As Boolean
        Try
            MessageText = ""
            Dim tbl As DataTable = ExecuteQuery("SELECT * FROM Settings", True, 30, True, True)
            If tbl Is Nothing Then
                ' A failed query is shown here in a message box, unlike the other failure paths in
                ' this method, which only set MessageText.
                MsgBox(MessageText, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
                Return False
            End If
            For Each y As DataRow In tbl.Rows
                ' Image.FromStream needs its stream to stay open for the image's lifetime, so
                ' these MemoryStreams must not be disposed while the images are in use.
                If y("Ima1") IsNot DBNull.Value Then
                    Dim ImageBytes() As Byte = CType(y("Ima1"), Byte())
                    Dim ImageStream As New IO.MemoryStream(ImageBytes)
                    ReceiptUtilities.Company.LogoImage = Image.FromStream(ImageStream)
                End If
                If y("Ima2") IsNot DBNull.Value Then
                    Dim ImageBytes() As Byte = CType(y("Ima2"), Byte())
                    Dim ImageStream As New IO.MemoryStream(ImageBytes)
                    ReceiptUtilities.Company.SecondaryLogo = Image.FromStream(ImageStream)
                End If
                If y("HeritageName") IsNot DBNull.Value Then
                    ' The column holds up to three tab-separated parts, written by SaveAppSettings
                    ' in this order: owner name, museum name, website. A value "A<tab>B" sets the
                    ' first two and leaves Website unchanged.
                    ReceiptUtilities.Company.OwnerName = CStr(y("HeritageName")).Split(vbTab)(0)
                    If CStr(y("HeritageName")).Split(vbTab).Length > 1 Then
                        ReceiptUtilities.Company.MuseumName = CStr(y("HeritageName")).Split(vbTab)(1)
                        If CStr(y("HeritageName")).Split(vbTab).Length > 2 Then
                            ReceiptUtilities.Company.Website = CStr(y("HeritageName")).Split(vbTab)(2)
                        End If
                    End If
                End If
                If y("HeritageName_En") IsNot DBNull.Value Then
                    ' Same layout for the English texts, with Email as the third part.
                    ReceiptUtilities.Company.EnglishOwnerName = CStr(y("HeritageName_En")).Split(vbTab)(0)
                    If CStr(y("HeritageName_En")).Split(vbTab).Length > 1 Then
                        ReceiptUtilities.Company.EnglishMuseumName = CStr(y("HeritageName_En")).Split(vbTab)(1)
                        If CStr(y("HeritageName_En")).Split(vbTab).Length > 2 Then
                            ReceiptUtilities.Company.Email = CStr(y("HeritageName_En")).Split(vbTab)(2)
                        End If
                    End If
                End If
                If y("HeaderTxt") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.HeaderMessage = CStr(y("HeaderTxt"))
                End If
                If y("HeaderTxt_En") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.EnglishHeaderMessage = CStr(y("HeaderTxt_En"))
                End If
                If y("FooterTxt") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.FooterMessage = CStr(y("FooterTxt"))
                End If
                If y("FooterTxt_En") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.EnglishFooterMessage = CStr(y("FooterTxt_En"))
                End If
                If y("AddedTime") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.Sequence = CInt(y("AddedTime"))
                End If
                If y("Settings") IsNot DBNull.Value Then
                    ' Settings is a byte array whose byte 0 holds flags: bit 0 GroupTicket, bit 1
                    ' SingleReceipt, bit 2 HasSeller, bit 6 PaperScale. For 69: 69 Mod 2 = 1 sets
                    ' GroupTicket; 69 Mod 4 = 1 and −1 \ 2 = 0 clears SingleReceipt; 69 Mod 8 = 5
                    ' and −5 \ 4 = −1 sets HasSeller; (69 Mod 128) \ 64 = 1 picks PaperScale 1.
                    Dim Flags As UShort = CType(y("Settings"), Object)(0)
                    ReceiptUtilities.Company.GroupTicket = (-(Flags Mod 2)) <> 0
                    ReceiptUtilities.Company.SingleReceipt = ((-(Flags Mod 4)) \ 2) <> 0
                    ReceiptUtilities.Company.HasSeller = ((-(Flags Mod 8)) \ 4) <> 0
                    ReceiptUtilities.Company.PaperScale = CType(If((Flags Mod 128) \ 64 = 0, 0, 1), PaperScale)
                    ' Bytes 1 and 2 are single values from 0 to 255. Bytes 3–4 and 5–6 are
                    ' big-endian 16-bit numbers, so bytes 1 and 44 give Margin 1 * 256 + 44 = 300.
                    ' SaveAppSettings writes the same layout; an array shorter than seven bytes
                    ' makes this indexing throw.
                    ReceiptUtilities.Company.ValidityTime = CType(y("Settings"), Object)(1)
                    ReceiptUtilities.Company.ReprintLimit = CType(y("Settings"), Object)(2)
                    ReceiptUtilities.Company.Margin = CShort(CType(y("Settings"), Object)(3) * 256 + CType(y("Settings"), Object)(4))
                    ReceiptUtilities.Company.Copies = CInt(CType(y("Settings"), Object)(5) * 256 + CType(y("Settings"), Object)(6))
                End If
                If y("ID1") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.MaxAmount = CULng(y("ID1"))
                End If
                If y("ID2") IsNot DBNull.Value Then
                    ReceiptUtilities.Company.MinAmount = CULng(y("ID2"))
                End If

                ' These permissions are granted for each row read, before the check below can
                ' return False.
                ReceiptUtilities.CurrentPermissions.SettingsLoaded = True
                ReceiptUtilities.CurrentPermissions.CanSell = True
                ReceiptUtilities.CurrentPermissions.CanPrint = True
                ReceiptUtilities.CurrentPermissions.IsLocked = False
                If ReceiptUtilities.Company.ShowLogo Then
                    Dim PersianDate As DateInfo = GetPersianDate()
                    If y("StartVal") Is DBNull.Value Then
                        MessageText = "نرم افزار نامعتبر است."
                        Return False
                    ElseIf (PersianDate.Year - 1397) * 365 + PersianDate.Checksum - CDbl(System.Text.Encoding.UTF8.GetString(CType(y("StartVal"), Byte()))) >= ReceiptUtilities.Company.LineSpacing Then
                        MessageText = "نرم افزار غیرفعال شده است."
                        Return False
                    End If
                    ReceiptUtilities.Company.LogoBytes = CType(y("StartVal"), Byte())
                ElseIf ReceiptUtilities.Company.ShowDate Then
                    MessageText = "قفل وصل نیست!"
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            MessageText = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds ReceiptUtilities.Products from the Museums table, one entry per museum in
    ''' LayoutIndex order. Each entry also gets how many items were sold on FactureDate (Rank) and
    ''' how many of those are not yet used (Weight). All three queries pass OpenConnection False,
    ''' which works because Fill opens the connection itself. Products is left as it was when the
    ''' museum query fails or returns no rows.
    ''' </summary>
    Public Sub LoadMuseums()
        Dim MuseumTbl As DataTable = ExecuteQuery("SELECT M.MuseumID,M.Topic,M.Topic_En,M.Topic_Ar,M.[Primary],M.Interval_Time,M.Price,M.Price_Foreign,M.Active,M.ActiveKiosk,M.Description,M.Description_En,M.Description_Ar,M.Selectable,M.LayOutIndex,M.Discount,M.DiscountForeign,M.DiscountPer FROM Museums AS M ORDER BY M.LayoutIndex", True, 30, False, False)

        ' The LEFT OUTER JOIN keeps museums with no sales on FactureDate, and ISNULL turns their
        ' missing sum into 0. Both count tables therefore have one row per museum, in the same
        ' LayoutIndex order as MuseumTbl.
        Dim Tbl1 As DataTable = ExecuteQuery("SELECT ISNULL(SUM(Facture_Item.Number),0) AS Number,M.MuseumID FROM (Museums AS M LEFT OUTER JOIN (Factures INNER JOIN Facture_Item ON Factures.FactureID=Facture_Item.FactureID AND Factures.FactureDate=" & FactureDate & ") ON Facture_Item.MuseumID=M.MuseumID) GROUP BY M.MuseumID,M.LayoutIndex ORDER BY M.LayoutIndex", True, 30, False, False)

        Dim Tbl2 As DataTable = ExecuteQuery("SELECT ISNULL(SUM(Facture_Item.Number),0) AS Number,M.MuseumID FROM (Museums AS M LEFT OUTER JOIN (Factures INNER JOIN Facture_Item ON Factures.FactureID=Facture_Item.FactureID AND Factures.FactureDate=" & FactureDate & " AND (Facture_Item.Used=0 OR Facture_Item.Used IS NULL)) ON Facture_Item.MuseumID=M.MuseumID) GROUP BY M.MuseumID,M.LayoutIndex ORDER BY M.LayoutIndex", True, 30, False, False)
        If MuseumTbl Is Nothing OrElse MuseumTbl.Rows.Count = 0 Then Exit Sub
        ReDim ReceiptUtilities.Products(MuseumTbl.Rows.Count - 1)
        Dim i As Integer = 0
        For Each R As DataRow In MuseumTbl.Rows
            Try
                ' Rows are paired by position and used only when the MuseumIDs match; a mismatch
                ' leaves that count at its default. If a count query failed, its table is Nothing
                ' and the exception skips the rest of this entry; the error is logged and the loop
                ' goes on.
                If Tbl1.Rows(i)("MuseumID") = R("MuseumID") Then
                    ReceiptUtilities.Products(i).Rank = CInt(Tbl1.Rows(i)("Number"))
                End If
                If Tbl2.Rows(i)("MuseumID") = R("MuseumID") Then
                    ReceiptUtilities.Products(i).Weight = CInt(Tbl2.Rows(i)("Number"))
                End If
                ReceiptUtilities.Products(i).Id = CInt(R("MuseumID"))
                ReceiptUtilities.Products(i).Name = CStr(R("Topic"))
                ReceiptUtilities.Products(i).IsAvailable = CBool(If(R("Active") Is DBNull.Value, False, R("Active")))
                If R("Topic_En") IsNot DBNull.Value Then ReceiptUtilities.Products(i).EnglishName = CStr(R("Topic_En"))
                If R("Topic_Ar") IsNot DBNull.Value Then ReceiptUtilities.Products(i).Description = CStr(R("Topic_Ar"))
                If R("ActiveKiosk") IsNot DBNull.Value Then ReceiptUtilities.Products(i).IsVisible = CBool(R("ActiveKiosk"))
                If R("Primary") IsNot DBNull.Value Then ReceiptUtilities.Products(i).IsFree = CBool(R("Primary"))
                If R("Price") IsNot DBNull.Value Then ReceiptUtilities.Products(i).Price = CULng(R("Price"))
                If R("Price_Foreign") IsNot DBNull.Value Then ReceiptUtilities.Products(i).SalePrice = CULng(R("Price_Foreign"))
                If R("Interval_Time") IsNot DBNull.Value Then ReceiptUtilities.Products(i).Capacity = CInt(R("Interval_Time"))
                If R("Description") IsNot DBNull.Value Then ReceiptUtilities.Products(i).Code = CStr(R("Description"))
                If R("Description_En") IsNot DBNull.Value Then ReceiptUtilities.Products(i).ImageName = CStr(R("Description_En"))
                If R("Description_Ar") IsNot DBNull.Value Then ReceiptUtilities.Products(i).Unit = CStr(R("Description_Ar"))
                If R("LayOutIndex") IsNot DBNull.Value Then ReceiptUtilities.Products(i).Position = CInt(R("LayOutIndex"))
                ReceiptUtilities.Products(i).MinQuantity = CInt(If(R("Discount") Is DBNull.Value, 0, R("Discount")))
                ReceiptUtilities.Products(i).MaxQuantity = CInt(If(R("DiscountForeign") Is DBNull.Value, 0, R("DiscountForeign")))

                ' A percentage discount fills a missing fixed discount, rounded to a multiple of
                ' 250. Price 120000 at 15 percent gives 18000 / 250 = 72, so 18000. Price 10000 at
                ' 7 percent gives 700 / 250 = 2.8, which CInt rounds to 3, so 750. CInt rounds
                ' halves to even, so 2.5 becomes 2.
                If ReceiptUtilities.Products(i).MinQuantity = 0 AndAlso R("DiscountPer") IsNot DBNull.Value AndAlso R("DiscountPer") <> 0 Then
                    ReceiptUtilities.Products(i).MinQuantity = 250 * CInt(ReceiptUtilities.Products(i).Price * R("DiscountPer") / 100 / 250)
                End If

                ' The same rule, applied to SalePrice, fills MaxQuantity when DiscountForeign is
                ' missing.
                If R("DiscountPer") IsNot DBNull.Value AndAlso R("DiscountPer") <> 0 AndAlso ReceiptUtilities.Products(i).MaxQuantity = 0 Then
                    ReceiptUtilities.Products(i).MaxQuantity = 250 * CInt(ReceiptUtilities.Products(i).SalePrice * R("DiscountPer") / 100 / 250)
                End If
            Catch ex As Exception
                ex.Source = "ReadMuseum"
                ReceiptUtilities.LogException(ex, False)
            End Try
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Writes the image of every museum changed since Company.LastUpdate to
    ''' Pics/pic-&lt;MuseumID&gt;.png under the application folder, overwriting older files. A
    ''' failure on one row shows a message box and moves on to the next row; any other failure is
    ''' logged. Nothing is written when no row qualifies.
    ''' </summary>
    Public Sub ExportMuseumImages()
        Try
            If Not Directory.Exists(AppDomain.CurrentDomain.BaseDirectory & "Pics") Then Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "Pics")
            Dim LastUpdate As ULong = Convert.ToInt64(ReceiptUtilities.Company.LastUpdate)
            ' LastUpdate is stored as text, so it is converted to bigint before the numeric
            ' comparison. The >= also picks up rows stamped exactly at the last update.
            Dim Tbl As DataTable = ExecuteQuery("SELECT MuseumID,Image FROM Museums WHERE CONVERT(bigint, LastUpdate)>=" & LastUpdate, True, 30, True, True)
            If Tbl Is Nothing OrElse Tbl.Rows.Count <= 0 Then Exit Sub
            Dim File As String
            ReceiptUtilities.GrantEveryoneAccess(AppDomain.CurrentDomain.BaseDirectory)
            For Each Y As DataRow In Tbl.Rows
                Try
                    If Y("Image") IsNot DBNull.Value Then
                        File = AppDomain.CurrentDomain.BaseDirectory() & "Pics/pic-" & Y("MuseumID") & ".png"
                        'یعنی عکس از دیتابیس خونده شد و تو مسیر کپی شده
                        FileIO.FileSystem.WriteAllBytes(File, CType(Y("Image"), Byte()), False)
                    End If
                Catch ex As Exception
                    MsgBox(ReceiptUtilities.Company.LastUpdate & "," & Y("MuseumID") & " :" & ex.ToString)
                End Try
            Next
        Catch ex As Exception
            ex.Source = "UpdateImage"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ReceiptUtilities.Categories from the Items table. An item is active when the current
    ''' service has no AllowedIds, or its AllowedIds contains the ID wrapped in commas. The list
    ''' must therefore begin and end with a comma: ",3,7," matches items 3 and 7 but not 37. Errors
    ''' are logged, keeping what was filled so far.
    ''' </summary>
    Public Sub LoadItems()
        Try
            Dim tbl As DataTable = ExecuteQuery("SELECT * FROM Items", True, 30, True, True)
            ' Rows.Count is used as a Boolean, so any nonzero count passes.
            If tbl IsNot Nothing AndAlso tbl.Rows.Count Then
                ReDim ReceiptUtilities.Categories(tbl.Rows.Count - 1)
                Dim i As Integer = 0
                For Each R As DataRow In tbl.Rows
                    ReceiptUtilities.Categories(i).Id = CInt(R("ItemID"))
                    ReceiptUtilities.Categories(i).Name = CStr(R("Name"))
                    If ReceiptUtilities.CurrentService.AllowedIds Is Nothing OrElse ReceiptUtilities.CurrentService.AllowedIds.Contains(CStr("," & R("ItemID") & ",")) Then
                        ReceiptUtilities.Categories(i).IsActive = True
                    End If
                    i += 1
                Next
            End If
        Catch ex As Exception
            ex.Source = "ReadItems"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ReceiptUtilities.Services with the ID and FullName of every user. There is no Try
    ''' here, so a null FullName makes CStr throw to the caller. An empty or failed query leaves
    ''' Services unchanged.
    ''' </summary>
    Public Sub LoadUsers()
        Dim tbl As DataTable = ExecuteQuery("SELECT * FROM Users", True, 30, True, True)
        If tbl Is Nothing OrElse tbl.Rows.Count = 0 Then Exit Sub
        ReDim ReceiptUtilities.Services(tbl.Rows.Count - 1)
        Dim i As Integer = 0
        For Each R As DataRow In tbl.Rows
            ReceiptUtilities.Services(i).Id = CInt(R("UserID"))
            ReceiptUtilities.Services(i).Title = CStr(R("FullName"))
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Fills ReceiptUtilities.DiscountRules, one entry per customer category. Each entry gets
    ''' parallel arrays: ProductIds takes the PlaceID and Amounts the Discount of every
    ''' CustomerCategory_PlaceDiscount row of that category, in table order. Null texts become ""
    ''' and a null Active becomes False. If the second query fails, tbl2 is Nothing and the inner
    ''' loop throws to the caller.
    ''' </summary>
    Public Sub LoadCustomerCategories()
        Dim tbl As DataTable = ExecuteQuery("SELECT * FROM CustomerCategories", True, 30, True, True)
        Dim tbl2 As DataTable = ExecuteQuery("SELECT * FROM CustomerCategory_PlaceDiscount", True, 30, True, True)
        If tbl IsNot Nothing AndAlso tbl.Rows.Count Then
            ReDim ReceiptUtilities.DiscountRules(tbl.Rows.Count - 1)
            Dim i As Integer = 0
            For Each R As DataRow In tbl.Rows
                Dim Pl2 As New List(Of Integer)
                Dim Perc2 As New List(Of Integer)
                ReceiptUtilities.DiscountRules(i).Id = CShort(R("CustomerCategoryID"))
                ReceiptUtilities.DiscountRules(i).Name = CStr(If(R("Topic") Is DBNull.Value, "", R("Topic")))
                ReceiptUtilities.DiscountRules(i).Code = CStr(If(R("Description") Is DBNull.Value, "", R("Description")))
                ReceiptUtilities.DiscountRules(i).IsPercent = CBool(If(R("Active") Is DBNull.Value, False, R("Active")))
                ' The whole discount table is scanned once per category, so the work grows with
                ' categories times discount rows.
                For Each R2 As DataRow In tbl2.Rows
                    If R2("CustomerCategoryID") = R("CustomerCategoryID") Then
                        Pl2.Add(CInt(R2("PlaceID")))
                        Perc2.Add(CInt(R2("Discount")))
                    End If
                Next
                ReceiptUtilities.DiscountRules(i).ProductIds = Pl2.ToArray
                ReceiptUtilities.DiscountRules(i).Amounts = Perc2.ToArray
                i += 1
            Next
        End If
        If tbl IsNot Nothing AndAlso tbl.Rows.Count Then
            For Each R As DataRow In tbl.Rows
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the pending changes of table back to SQL Server, applying each row according to its
    ''' RowState. SqlCommandBuilder derives the insert, update and delete commands from the select
    ''' in query, so that select must return the table's key columns for updates and deletes to be
    ''' generated. Returns True when Update finishes without an exception; any failure goes to
    ''' ShowError and returns False.
    ''' </summary>
    Public Function UpdateTable(ByVal table As DataTable, ByVal query As String) As Object
        Try
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.Text
                ' The select is wrapped between SET ANSI_WARNINGS OFF and ON, and the command
                ' builder reads its schema from this command text.
                Dim Adp As New SqlDataAdapter("SET ANSI_WARNINGS OFF; " & query & "; SET ANSI_WARNINGS ON;", Com.Connection)
                Com.CommandType = CommandType.Text
                Dim SCB As New SqlCommandBuilder
                SCB = New SqlCommandBuilder(Adp)
                Con.Open()
                Adp.Update(table)
                Con.Close()
            End Using
            Return True
        Catch ex As Exception
            ShowError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Packs the option flags and numbers from ReceiptUtilities.Company into the seven-byte layout
    ''' that LoadAppSettings unpacks, re-encodes both logos as PNG, and writes them with the header,
    ''' footer and name texts. The UPDATE has no WHERE clause, so it rewrites every row of Settings.
    ''' A value that does not fit its byte makes CByte throw, and the method returns False through
    ''' ShowError.
    ''' </summary>
    Public Function SaveAppSettings() As Object
        Try
            MessageText = ""
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand
                Com.Connection = Con
                Com.CommandType = CommandType.Text
                Try
                    Con.Open()
                Catch ex As Exception
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return False
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@Settings", SqlDbType.VarBinary)
                Dim Flags As UShort = 0
                ' CInt(True) is −1 in Visual Basic, so negating it gives 1 for each set flag.
                ' GroupTicket and HasSeller set with PaperScale 1 give 1 + 4 + 64 = 69.
                Flags += (-(CInt(ReceiptUtilities.Company.GroupTicket))) * 1
                Flags += (-(CInt(ReceiptUtilities.Company.SingleReceipt))) * 2
                Flags += (-(CInt(ReceiptUtilities.Company.HasSeller))) * 4
                Flags += CInt(ReceiptUtilities.Company.PaperScale) * 64
                ' Margin and Copies are split big-endian: Margin 300 becomes 300 \ 256 = 1 and 300
                ' Mod 256 = 44. ValidityTime and ReprintLimit must be 0 to 255; a ValidityTime of
                ' 300 throws an OverflowException.
                Com.Parameters("@Settings").Value = New Byte() {CByte(Flags), CByte(ReceiptUtilities.Company.ValidityTime), CByte(ReceiptUtilities.Company.ReprintLimit), CByte(ReceiptUtilities.Company.Margin \ 256), CByte(ReceiptUtilities.Company.Margin Mod 256), CByte(ReceiptUtilities.Company.Copies \ 256), CByte(ReceiptUtilities.Company.Copies Mod 256)}
                Com.Parameters.Add("@ImageFile", SqlDbType.VarBinary)
                If ReceiptUtilities.Company.LogoImage IsNot Nothing Then
                    ' Both logos are scaled to a fixed 500 by 400, whatever the source's aspect
                    ' ratio.
                    Dim bmp As New Bitmap(ReceiptUtilities.Company.LogoImage, New Size(500, 400))
                    Dim Stream As New MemoryStream()
                    bmp.Save(Stream, Imaging.ImageFormat.Png)
                    Com.Parameters("@ImageFile").Value = Stream.ToArray
                Else
                    Com.Parameters("@ImageFile").Value = DBNull.Value
                End If
                Com.Parameters.Add("@ImageFile2", SqlDbType.VarBinary)
                If ReceiptUtilities.Company.SecondaryLogo IsNot Nothing Then
                    Dim bmp As New Bitmap(ReceiptUtilities.Company.SecondaryLogo, New Size(500, 400))
                    Dim Stream As New MemoryStream()
                    bmp.Save(Stream, Imaging.ImageFormat.Png)
                    Com.Parameters("@ImageFile2").Value = Stream.ToArray
                Else
                    Com.Parameters("@ImageFile2").Value = DBNull.Value
                End If
                Com.Parameters.Add("@HeritageName", SqlDbType.NVarChar)
                ' The parts are joined with tabs in the order LoadAppSettings splits them, so a
                ' tab inside any part would shift the parts after it on reload.
                Com.Parameters("@HeritageName").Value = ReceiptUtilities.Company.OwnerName & vbTab & ReceiptUtilities.Company.MuseumName & vbTab & ReceiptUtilities.Company.Website
                Com.Parameters.Add("@HeritageNameEn", SqlDbType.NVarChar)
                Com.Parameters("@HeritageNameEn").Value = ReceiptUtilities.Company.EnglishOwnerName & vbTab & ReceiptUtilities.Company.EnglishMuseumName & vbTab & ReceiptUtilities.Company.Email
                Com.Parameters.Add("@HeaderTxt", SqlDbType.NVarChar)
                Com.Parameters("@HeaderTxt").Value = If(ReceiptUtilities.Company.HeaderMessage, "")
                Com.Parameters.Add("@HeaderTxtEn", SqlDbType.NVarChar)
                Com.Parameters("@HeaderTxtEn").Value = If(ReceiptUtilities.Company.EnglishHeaderMessage, "")
                Com.Parameters.Add("@FooterTxt", SqlDbType.NVarChar)
                Com.Parameters("@FooterTxt").Value = If(ReceiptUtilities.Company.FooterMessage, "")
                Com.Parameters.Add("@FooterTxtEn", SqlDbType.NVarChar)
                Com.Parameters("@FooterTxtEn").Value = If(ReceiptUtilities.Company.EnglishFooterMessage, "")
                ' AddedTime takes Company.Sequence, the field LoadAppSettings fills from that
                ' column.
                Com.CommandText = "UPDATE Settings SET HeritageName=@HeritageName,HeritageName_En=@HeritageNameEn,HeaderTxt=@HeaderTxt,HeaderTxt_En=@HeaderTxtEn,FooterTxt=@FooterTxt,FooterTxt_En=@FooterTxtEn,AddedTime=" & ReceiptUtilities.Company.Sequence & ",Ima1=@ImageFile,Ima2=@ImageFile2,Settings=@Settings"
                Com.ExecuteNonQuery()
                Con.Close()
            End Using
            Return True
        Catch ex As Exception
            ShowError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns an exception into the shared message fields. A message containing "Timeout expired"
    ''' becomes the name of ServiceError.Timeout with a critical style; anything else becomes the
    ''' full exception text with an exclamation style. MessageTitle is left as it was.
    ''' </summary>
    Public Sub ShowError(ByVal ex As Exception)
        If ex.Message.Contains("Timeout expired") Then
            MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
            MessageText = ServiceError.Timeout.ToString
        Else
            MessageStyle = MsgBoxStyle.Exclamation
            MessageText = ex.ToString
        End If
    End Sub

    ''' <summary>
    ''' Inserts a customer when customerCode is −1, and otherwise updates the customer with that
    ''' code. It then selects a short summary of that customer (code, name, address, discount,
    ''' description, phones, postal code, validity) and returns the DataTable. On any error it logs
    ''' the exception with the flag True and returns False, so callers must check the result's type.
    ''' </summary>
    Public Function InsertCustomer(ByVal fullName As String, ByVal phone As String, _
                             ByVal mobile As ULong, _
                             ByVal address As String, _
                             ByVal otherPhones As String, _
                             ByVal nationalCode As String, _
                             ByVal description As String, _
                             ByVal reservedText As String, _
                             ByVal characterType As String, _
                             ByVal culturalBrigade As String, _
                             ByVal economicBrigade As String, _
                             ByVal discountPercent As Object, _
                             ByVal reservedValue As Object, _
                             ByVal sex As Boolean, _
                             ByVal married As Boolean, _
                             ByVal infant As Boolean, _
                             ByVal child As Boolean, _
                             ByVal birthDate As Object, _
                             ByVal marriageDate As Object, _
                             ByVal companyCode As Object, _
                             ByVal neighbourhoodId As Object, _
                             ByVal customerCode As Integer, _
                             ByVal age As Short, _
                             ByVal postalCode As String, _
                             ByVal fatherName As String, _
                             ByVal birthCertificateNo As Integer, _
                             ByVal birthCertificateSerial As Integer, _
                             ByVal birthCertificateIssuePlace As String, _
                             ByVal fullBirthDate As Integer, _
                             ByVal email As String, _
                             ByVal customerCategoryId As Integer, _
                             ByVal validityTime As Integer, _
                             ByVal purchaseCeiling As Integer) As Object
        Try
            Using Con As New SqlConnection(ConnectionString)
                Dim Com As New SqlCommand, adp As SqlDataAdapter
                Com.Connection = Con
                Com.CommandType = CommandType.Text
                adp = New SqlDataAdapter(Com)
                Try
                    Con.Open()
                Catch ex As Exception
                    ex.Source = "InsertCustomer1"
                    ReceiptUtilities.LogException(ex, False)
                    ReceiptUtilities.IsPrinting = False
                    MessageTitle = "خطا"
                    MessageText = "به سرور وصل نمی‌باشد!"
                    MessageStyle = MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRtlReading
                    Return False
                End Try
                ReceiptUtilities.IsPrinting = True
                Com.Parameters.Clear()
                Com.Parameters.Add("@FullName", SqlDbType.NVarChar)
                Com.Parameters("@FullName").Value = fullName
                Com.Parameters.Add("@Address", SqlDbType.NVarChar)
                Com.Parameters("@Address").Value = address
                Com.Parameters.Add("@CharacterType", SqlDbType.NVarChar)
                Com.Parameters("@CharacterType").Value = characterType
                Com.Parameters.Add("@CulturalBrigade", SqlDbType.NVarChar)
                Com.Parameters("@CulturalBrigade").Value = culturalBrigade
                Com.Parameters.Add("@EconomicBrigade", SqlDbType.NVarChar)
                Com.Parameters("@EconomicBrigade").Value = economicBrigade
                Com.Parameters.Add("@Description", SqlDbType.NVarChar)
                Com.Parameters("@Description").Value = description
                Com.Parameters.Add("@Phone", SqlDbType.VarChar)
                Com.Parameters("@Phone").Value = phone
                Com.Parameters.Add("@Mobile", SqlDbType.VarChar, 10)
                ' A zero mobile is stored as NULL; any other number is sent as its text in a
                ' 10-character VarChar.
                Com.Parameters("@Mobile").Value = IIf(mobile = 0, DBNull.Value, mobile)
                Com.Parameters.Add("@ElseTels", SqlDbType.VarChar)
                Com.Parameters("@ElseTels").Value = otherPhones
                Com.Parameters.Add("@MelliCode", SqlDbType.VarChar)
                ' A national code that is null or only spaces is stored as NULL.
                Com.Parameters("@MelliCode").Value = IIf(nationalCode Is Nothing OrElse nationalCode.Replace(" ", "") = "", DBNull.Value, nationalCode)
                Com.Parameters.Add("@Sex", SqlDbType.Bit)
                Com.Parameters("@Sex").Value = sex
                Com.Parameters.Add("@Married", SqlDbType.Bit)
                Com.Parameters("@Married").Value = married
                Com.Parameters.Add("@Infant", SqlDbType.Bit)
                Com.Parameters("@Infant").Value = infant
                Com.Parameters.Add("@Child", SqlDbType.Bit)
                Com.Parameters("@Child").Value = child
                Com.Parameters.Add("@DiscountPercent", SqlDbType.SmallInt)
                ' These Object arguments are passed through unchanged, so a caller passes
                ' DBNull.Value to store NULL.
                Com.Parameters("@DiscountPercent").Value = discountPercent
                Com.Parameters.Add("@NeighbourhoodID", SqlDbType.Int)
                Com.Parameters("@NeighbourhoodID").Value = neighbourhoodId
                Com.Parameters.Add("@CompanyCode", SqlDbType.Int)
                Com.Parameters("@CompanyCode").Value = companyCode
                Com.Parameters.Add("@BirthDate", SqlDbType.Int)
                Com.Parameters("@BirthDate").Value = birthDate
                Com.Parameters.Add("@MarriageDate", SqlDbType.Int)
                Com.Parameters("@MarriageDate").Value = marriageDate
                Com.Parameters.Add("@Age", SqlDbType.SmallInt)
                Com.Parameters("@Age").Value = age
                Com.Parameters.Add("@PostalCode", SqlDbType.VarChar)
                Com.Parameters("@PostalCode").Value = postalCode
                Com.Parameters.Add("@FatherName", SqlDbType.NVarChar, 250)
                Com.Parameters("@FatherName").Value = fatherName
                Com.Parameters.Add("@BirthCertificateNo", SqlDbType.Int)
                Com.Parameters("@BirthCertificateNo").Value = IIf(birthCertificateNo = 0, DBNull.Value, birthCertificateNo)
                Com.Parameters.Add("@BirthCertificateSerial", SqlDbType.Int)
                Com.Parameters("@BirthCertificateSerial").Value = IIf(birthCertificateSerial = 0, DBNull.Value, birthCertificateSerial)
                Com.Parameters.Add("@BirthCertificateIssuePlace", SqlDbType.NVarChar, 250)
                Com.Parameters("@BirthCertificateIssuePlace").Value = birthCertificateIssuePlace
                Com.Parameters.Add("@FullBirthDate", SqlDbType.Int)
                Com.Parameters("@FullBirthDate").Value = IIf(fullBirthDate = 0, DBNull.Value, fullBirthDate)
                Com.Parameters.Add("@Email", SqlDbType.NVarChar, 250)
                Com.Parameters("@Email").Value = email
                Com.Parameters.Add("@CustomerCategoryID", SqlDbType.Int)
                Com.Parameters("@CustomerCategoryID").Value = IIf(customerCategoryId = 0, DBNull.Value, customerCategoryId)
                Com.Parameters.Add("@ValidityTime", SqlDbType.Int)
                Com.Parameters("@ValidityTime").Value = IIf(validityTime = 0, DBNull.Value, validityTime)
                Com.Parameters.Add("@PurchaseCeiling", SqlDbType.Int)
                Com.Parameters("@PurchaseCeiling").Value = IIf(purchaseCeiling = 0, DBNull.Value, purchaseCeiling)
                If customerCode = -1 Then
                    ' OUTPUT INSERTED.* returns the new row, including the generated CustomerCode,
                    ' so the same Fill both inserts and reads the code back. RegistrationDate
                    ' takes the current FactureDate.
                    Com.CommandText = "INSERT INTO Customers (FullName,Phone,Mobile,Address,ElseTels,MelliCode,DiscountPercent,Description,CharacterType,CulturalBrigade,EconomicBrigade,CompanyCode,NeighbourhoodID,Sex,Married,Child,Infant,BirthDate,MarriageDate,Age,RegistrationDate,PostalCode,FatherName,BirthCertificateNo,BirthCertificateSerial,BirthCertificateIssuePlace,FullBirthDate,Email,CustomerCategoryID,ValidityTime,PurchaseCeiling) OUTPUT INSERTED.* VALUES(@FullName,@Phone,@Mobile,@Address,@ElseTels,@MelliCode,@DiscountPercent,@Description,@CharacterType,@CulturalBrigade,@EconomicBrigade,@CompanyCode,@NeighbourhoodID,@Sex,@Married,@Child,@Infant,@BirthDate,@MarriageDate,@Age," & FactureDate & ",@PostalCode,@FatherName,@BirthCertificateNo,@BirthCertificateSerial,@BirthCertificateIssuePlace,@FullBirthDate,@Email,@CustomerCategoryID,@ValidityTime,@PurchaseCeiling) "
                Else
                    Com.CommandText = "UPDATE Customers SET FullName=@FullName,Phone=@Phone,Mobile=@Mobile," & _
                                      "Address=@Address,ElseTels=@ElseTels,MelliCode=@MelliCode," & _
                                      "DiscountPercent=@DiscountPercent,Description=@Description," & _
                                      "CharacterType=@CharacterType,CulturalBrigade=@CulturalBrigade," & _
                                      "EconomicBrigade=@EconomicBrigade,CompanyCode=@CompanyCode," & _
                                      "NeighbourhoodID=@NeighbourhoodID,Sex=@Sex,Married=@Married," & _
                                      "Child=@Child,Infant=@Infant,BirthDate=@BirthDate," & _
                                      "MarriageDate=@MarriageDate,Age=@Age," & _
                                      "PostalCode=@PostalCode,FatherName=@FatherName," & _
                                      "BirthCertificateNo=@BirthCertificateNo,BirthCertificateSerial=@BirthCertificateSerial,BirthCertificateIssuePlace=@BirthCertificateIssuePlace" & _
                                      ",FullBirthDate=@FullBirthDate,Email=@Email" & _
                                      ",CustomerCategoryID=@CustomerCategoryID,ValidityTime=@ValidityTime" & _
                                      ",PurchaseCeiling=@PurchaseCeiling" & _
                                      " WHERE CustomerCode=" & customerCode
                End If
                Dim x As New DataTable
                adp.Fill(x)
                If customerCode = -1 Then
                    ' Only the insert path needs this, because the new code feeds the summary
                    ' query below; after an update the given code is used as is.
                    customerCode = CInt(x.Rows(0)("CustomerCode"))
                End If
                Com.CommandText = "SELECT C.CustomerCode,C.FullName,C.Address,C.DiscountPercent,C.Description,C.Mobile,C.Phone" & _
                                ",C.PostalCode,C.ValidityTime" & _
                                        " FROM Customers AS C" & _
                                        " WHERE C.CustomerCode=" & customerCode
                adp.Fill(x)
                Con.Close()
                Return x
            End Using
        Catch ex As Exception
            ex.Source = "InsertCustomer"
            ReceiptUtilities.LogException(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the invoice through SaveFacture under its Token (a new one on the first save; a later
    ''' save under the same Token replaces that facture) and fills Number, DateCode and TimeCode
    ''' from the saved row. Returns Nothing when saved, else the error text.
    ''' </summary>
    Public Function SaveInvoice(ByRef inv As Invoice) As Object
        ' A new Token is made only when none is set, so a second save of the same invoice reaches
        ' SaveFacture with the same FactureID.
        If inv.Token = Guid.Empty Then inv.Token = Guid.NewGuid()
        Dim IsForeign As Boolean = inv.IsForeign
        ' A null Lines array is treated as empty, which sends four empty lists. CLng rounds
        ' quantities to whole numbers, so quantities 2 and 1 give "2,1". The call below maps
        ' inv.Width to province, inv.Height to country, inv.OptionId to partner company, the
        ' buyer's Age to customer code and inv.Credit to validity time. A missing buyer or
        ' non-numeric mobile sends 0, which SaveFacture stores as NULL.
        Dim Lines As OrderLine() = If(inv.Lines, New OrderLine() {})
        ' The four lists run in parallel, one Facture_Item per line. A foreign line carries its
        ' per-unit discount in FinalPrice (ApplyDiscounts), a domestic one in Discount.
        Dim Saved As DataTable = SaveFacture(inv.Token, String.Join(",", Lines.Select(Function(l) CLng(l.Quantity))),
                                             String.Join(",", Lines.Select(Function(l) l.Id)),
                                             String.Join(",", Lines.Select(Function(l) l.UnitPrice)),
                                             String.Join(",", Lines.Select(Function(l) CLng(If(IsForeign, l.FinalPrice, l.Discount)))),
                                             inv.Payment, ReservedCount, inv.Method, inv.Amount, CurrentService.Id, inv.Discount.Id, IsForeign,
                                             inv.Width, inv.Height, inv.OptionId, If(inv.Buyer Is Nothing, 0, inv.Buyer.Age),
                                             If(inv.Buyer IsNot Nothing AndAlso IsNumeric(inv.Buyer.Mobile), CLng(inv.Buyer.Mobile), 0), inv.Credit)
        ' An empty result counts as a failure. The shared message text is returned when the call
        ' set one; otherwise a fixed message is returned.
        If Saved Is Nothing OrElse Saved.Rows.Count = 0 Then Return If(MessageText <> "", MessageText, "فاکتور ثبت نشد!")
        ' The saved row supplies the facture number and the date and time codes that SaveOrder
        ' prints.
        inv.Number = CInt(Saved.Rows(0)("FactureNumber"))
        inv.DateCode = CInt(Saved.Rows(0)("FactureDate"))
        inv.TimeCode = CInt(Saved.Rows(0)("FactureTime"))
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves a paid sale (a facture SetPayBill saved before the card charge is saved again under
    ''' the same Token) and prints it as the reprint does: Persian, or English for a foreign sale;
    ''' with GroupTicket one receipt for all lines (SingleReceipt) or one per line, without it the
    ''' same once per visitor with each line counted once. Returns Nothing when saved, else the
    ''' error text.
    ''' </summary>
    Public Function SaveOrder(ByRef inv As Invoice) As String
        Try
            ' The facture is saved before anything is printed. If a print call then throws, the
            ' sale stays saved and the exception message is returned.
            Dim Err As Object = SaveInvoice(inv)
            If Err IsNot Nothing Then Return CStr(Err)
            Dim Sale As Invoice = inv
            Dim Lines As OrderLine() = CType(Sale.Lines.Clone(), OrderLine())
            ' For a foreign sale, Discount takes the per-unit FinalPrice, so the English receipt's
            ' total below, the sum of Quantity × Discount, is built from that price.
            If Sale.IsForeign Then
                For i As Integer = 0 To Lines.Length - 1
                    Lines(i).Discount = Lines(i).FinalPrice
                Next
            End If
            Dim Receipts As New List(Of OrderLine())
            ' With two lines and a first-line quantity of 3: GroupTicket with SingleReceipt gives
            ' one receipt holding both lines, and GroupTicket alone gives two. Without
            ' GroupTicket, SingleReceipt gives three receipts, each with both lines at quantity 1;
            ' with neither flag there are six single-line receipts.
            If Company.GroupTicket Then
                If Company.SingleReceipt Then Receipts.Add(Lines) Else Receipts.AddRange(Lines.Select(Function(l) New OrderLine() {l}))
            Else
                ' The number of copies comes from the first line's quantity alone. An invoice with
                ' no lines throws here after it has already been saved, and the Catch returns the
                ' message.
                For CopyIndex As Decimal = 0 To Lines(0).Quantity - 1
                    Dim PerVisitor As OrderLine() = CType(Lines.Clone(), OrderLine())
                    For p As Integer = 0 To PerVisitor.Length - 1
                        PerVisitor(p).Quantity = 1
                    Next
                    If Company.SingleReceipt Then Receipts.Add(PerVisitor) Else Receipts.AddRange(PerVisitor.Select(Function(l) New OrderLine() {l}))
                Next
            End If
            Dim SaleDate As DateInfo
            ' BarcodeText is the saved date code followed by the time padded to four digits, the
            ' same form GetPersianDate builds: 14000810 and 907 give "140008100907".
            SaleDate.BarcodeText = Sale.DateCode & Sale.TimeCode.ToString("0000")
            ' The yyyyMMdd code is split arithmetically, and \ binds tighter than Mod. 14000810 \
            ' 10000 = 1400; 14000810 \ 100 = 140008, then Mod 100 = 8; 14000810 Mod 100 = 10.
            ' PersianCalendar turns these into a DateTime at midnight.
            SaleDate.Date = New Globalization.PersianCalendar().ToDateTime(Sale.DateCode \ 10000, Sale.DateCode \ 100 Mod 100, Sale.DateCode Mod 100, 0, 0, 0, 0)
            For Each Receipt As OrderLine() In Receipts
                If Sale.IsForeign Then
                    ' The total printed on the English receipt is the sum over this receipt's
                    ' lines only. The Persian receipt is passed the seller's title only when
                    ' Company.HasSeller is set.
                    PrintEnglishInvoice(Sale.Number, Sale.Method, SaleDate, Sale.TimeCode, Sale.Payment, Receipt, CInt(Receipt.Sum(Function(l) l.Quantity * l.Discount)), False, False, Sale.Discount.Name, Company.GroupTicket)
                Else
                    PrintPersianInvoice(Sale, Receipt, False, Company.GroupTicket, Company.PaperScale, If(Company.HasSeller, CurrentService.Title, Nothing))
                End If
            Next
            Return Nothing
        Catch ex As Exception
            ex.Source = "SaveOrder"
            ReceiptUtilities.LogException(ex, False)
            Return ex.Message
        End Try
    End Function

End Module
End Namespace
