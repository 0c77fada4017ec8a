Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Text
Imports System.Security.Cryptography
Imports TicketManager.POS.POS

Public Class SamanPOS
    Dim WithEvents SamanPort As SerialPort
    Private cmbConnectionType As _PortType
    Public WaitVal As Boolean
    Public Enum _PortType
        Serial = 0
        LAN = 1
    End Enum
    Private LastSamanData As POS.POS.SamanData
    Dim Payment_Response As String = ""
    Private ResponseCodeList As List(Of ResultMessage)
    Private PrintInfo As New List(Of PrintLine)
    Private c_8 As Encoding
    Private c_1256 As Encoding
    Private ResponseCodeIndex1() As Integer = {0, 1, 2, 3, 4, 5, 19, 30, 51, 54, 55, 57, 61, 63, 68, 75, 78, 84, 90, 94, 97}
    Private ResponseCodeFa1() As String = {"تراکنش با موفقیت انجام پذیرفت", "عدم دریافت پاسخ در زمان مناسب", "داده نامعتبر", "کنسل شدن عملیات توسط مشتری", "عدم ارتباط با مرکز", "عدم ارتباط با مرکز", "تراکنش را مجددا تکرار کنید", "قالب داده معتبر نیست", "موجودی کافی نیست", "کارت نامعتبر است", "رمز کارت اشتباه است", "دارنده کارت مجوز انجام چنین تراکنشی را ندارد", "سقف مبلغ تراکنش برداشت وجه رعایت نشده است", "خطای امنیتی", "پاسخ در زمان مناسب از مرکز دریافت نشد", "دفعات ورود رمز اشتباه بیشتر از حد مجاز", "کارت غیر فعال شده است", "خطای صادر کننده", "در حال تغییر دوره مالی", "ارسال تکراری تراکنش بوجود آمده است", "کارتخوان متصل نیست"}
    Private ResponseCodeEn1() As String = {"Transaction is successful", "Response Received Too Late / Time out", "Invalid(transaction(Data))", "Customer(Cancellation)", "No server Connection", "No server Connection", "Retry(Transaction)", "Invalid Data Format", "No Sufficient Funds", "Card is not Valid", "Incorrect(PIN)", "Transaction Not Permitted To Card Holder", "Exceeds Withdrawal Amount Limit", "Security(Violation)", "Response Received Too Late / Time out", "Allowable PIN Tries Exceeded Pick Up", "Deactivated(Card)", "Issuer(Down)", "Cut Off Is in progress", "Duplicate(Transaction)", "No Connection to POS"}
    Private ResponseCodeIndex2() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 12, 13, 79, 14, 20, 26, 35, 27, 28, 30, 33, 34, 63, 43, 38, 51, 55, 57, 58, 61, 68, 69, 75, 78, 80, 84, 91, 92, 96, 97, 98, 99}
    Private ResponseCodeFa2() As String = {"تراکنش با موفقیت انجام پذیرفت", "کارت کشیده شد", "مبلغ تراکنش نمی‌تواند از حداقل مبلغ کوچکتر باشد", "عدم ارتباط با دستگاه", "اطلاعات نامعتبر", "صفر ریال بدهی", "خطا در دریافت اطلاعات", "عدم دسترسی به این عملیات", "تراکنش یافت نشد", "ترمینال نامعتبر", "خطا در پاسخ", "تراکنش نامعتبر", "مبلغ نامعتبر", "مبلغ نامعتبر", "خطا در مقداردهی", "پاسخ نامعتبر", "خطا در تراکنش", "کاغذ چاپگر را بررسی کنید", "این قبض قبلا پرداخت شده است", "غیرقابل پرداخت", "خطا در قالب اطلاعات", "تاریخ انقضای کارت سپری شده است", "اخطار امنیتی", "اخطار امنیتی", "اخطار امنیتی", "تعداد دفعات ورود رمز غلط بیش از حدمجاز است", "موجودی کافی نمی‌باشد", "رمز کارت نا معتبر است", "انجام تراکنش مربوطه توسط دارنده ی کارت مجاز نمی‌باشد", "انجام تراکنش مربوطه توسط پایانه ی انجام دهنده مجاز نمی‌باشد", "مبلغ تراکنش بیش از حد مجاز می‌باشد", "عدم دریافت پاسخ در زمان مناسب", "تعداد دفعات ورود رمزغلط بیش از حدمجاز است", "تعداد دفعات ورود رمزغلط بیش از حدمجاز است", "کارت غیرفعال می‌باشد", "عدم پاسخ از سوی صادرکننده ی کارت", "عدم پاسخ از سوی صادرکننده ی کارت", "عدم پاسخ از سوی صادرکننده ی کارت", "مبالغ متفاوت", "خطای نامشخص", "عدم ارتباط با مرکز", "لغو عملیات توسط کاربر", "عدم دریافت پاسخ در زمان مناسب در کارتخوان"}
    Private ResponseCodeEn2() As String = {"Transaction is successful", "Response Received Too Late / Time out", "Invalid(transaction(Data))", "Customer(Cancellation)", "No server Connection", "No server Connection", "Retry(Transaction)", "Invalid Data Format", "No Sufficient Funds", "Card is not Valid", "Incorrect(PIN)", "Transaction Not Permitted To Card Holder", "Exceeds Withdrawal Amount Limit", "Security(Violation)", "Response Received Too Late / Time out", "Allowable PIN Tries Exceeded Pick Up", "Deactivated(Card)", "Issuer(Down)", "Cut Off Is in progress", "Duplicate(Transaction)", "No Connection to POS"}
    Public Event POSResponse(ByVal theSamanData As POS.POS.SamanData)
    Public Event POSWaitforAck(ByVal theSamanData As POS.POS.SamanData)
    Private macByteString As String
    Private MPK As Byte() = New Byte() {&H1, &H23, &H45, &H67, &H89, &HAB, &HCD, &HEF}
    Private remoteEP As EndPoint
    Private s As Socket
    Private POSFailed As Boolean = False
    Private PurchaseID As String
    Public Ack As Boolean
    Public Ack_Result As String
    Public NewVerification As Boolean
    Public Barcode As String
    Public Line_QR As Boolean
    Private StartPayFlag As Boolean
    Private TotalAmount As Integer

    ''' <summary>
    ''' Serial-mode constructor. It builds the response-code lookup table and configures SamanPort
    ''' but does not open it. Each pay call opens the port itself, and PortClose closes and disposes
    ''' it when the call ends.
    ''' </summary>
    Public Sub New(ByVal _COMName As String, ByVal _PurchaseID As String, ByVal _NewVerification As Boolean, ByVal _Barcode As String, ByVal _Line_QR As Boolean)
        WaitVal = False
        c_8 = Encoding.GetEncoding(65001)
        c_1256 = Encoding.GetEncoding("windows-1256")
        ResponseCodeList = New List(Of ResultMessage)
        ' The three arrays are parallel: position i pairs ResponseCodeIndex2(i) with
        ' ResponseCodeFa2(i). The Persian array must be at least as long as the code array, or
        ' this loop throws and the constructor fails.
        For i As Integer = 0 To ResponseCodeIndex2.Length - 1
            Dim Item As New ResultMessage
            Item.ResultCode = ResponseCodeIndex2(i)
            Item.PersianText = ResponseCodeFa2(i)
            ' English texts are taken only for positions below ResponseCodeEn2.Length. Codes at
            ' later positions keep EnglishText as Nothing, and ConvertDatatoSamanData copies that
            ' Nothing into ResponseEn unchanged.
            If ResponseCodeEn2.Length > i Then Item.EnglishText = ResponseCodeEn2(i)
            ResponseCodeList.Add(Item)
        Next
        LastSamanData = New POS.POS.SamanData
        If SamanPort IsNot Nothing AndAlso SamanPort.IsOpen Then SamanPort.Close()
        ' The line settings are 19200 baud, 8 data bits, no parity and one stop bit, with
        ' handshaking off and RTS/DTR low. The device must use the same settings or frames arrive
        ' garbled and parse as code -1.
        SamanPort = New SerialPort(_COMName, 19200, Parity.None, 8, StopBits.One)
        SamanPort.WriteTimeout = 1000
        ' These timeouts govern blocking Read and Write calls. The pay loops read with
        ' ReadExisting, which returns whatever is already buffered without waiting, so for reads
        ' the polling sleeps set the pace instead.
        SamanPort.ReadTimeout = 2000
        SamanPort.ReadBufferSize = 1000
        SamanPort.RtsEnable = False
        SamanPort.DtrEnable = False
        SamanPort.Handshake = Handshake.None
        ' Latin-1 maps each byte to one character and back, so a frame read as text keeps its bytes.
        SamanPort.Encoding = Encoding.GetEncoding(28591)
        cmbConnectionType = _PortType.Serial
        PurchaseID = _PurchaseID
        NewVerification = _NewVerification
        Barcode = _Barcode
        Line_QR = _Line_QR
    End Sub

    ''' <summary>
    ''' LAN-mode constructor. It only turns the dotted address into an endpoint; no connection is
    ''' made here. Each pay call closes any connected socket from before and connects a new one.
    ''' </summary>
    Public Sub New(ByVal _IP As String, ByVal _Port As Integer, ByVal _PurchaseID As String, ByVal _NewVerification As Boolean, ByVal _Barcode As String, ByVal _Line_QR As Boolean)
        WaitVal = False
        c_8 = Encoding.GetEncoding(65001)
        c_1256 = Encoding.GetEncoding("windows-1256")
        ResponseCodeList = New List(Of ResultMessage)
        For i As Integer = 0 To ResponseCodeIndex2.Length - 1
            Dim Item As New ResultMessage
            Item.ResultCode = ResponseCodeIndex2(i)
            Item.PersianText = ResponseCodeFa2(i)
            If ResponseCodeEn2.Length > i Then Item.EnglishText = ResponseCodeEn2(i)
            ResponseCodeList.Add(Item)
        Next
        LastSamanData = New POS.POS.SamanData
        cmbConnectionType = _PortType.LAN
        Dim IPBytes(3) As Byte
        IPBytes(0) = CByte(_IP.Split("."c)(0))
        IPBytes(1) = CByte(_IP.Split("."c)(1))
        IPBytes(2) = CByte(_IP.Split("."c)(2))
        IPBytes(3) = CByte(_IP.Split("."c)(3))
        Barcode = _Barcode
        Line_QR = _Line_QR
        PurchaseID = _PurchaseID
        NewVerification = _NewVerification
        remoteEP = New IPEndPoint(New IPAddress(IPBytes), _Port)
    End Sub

    ''' <summary>
    ''' Sends one purchase request and blocks the calling thread until an outcome is known. It
    ''' builds a hex frame, signs it with CalculateMAC, sends it over serial or TCP, then polls
    ''' every 300 ms, parsing replies with ConvertDatatoSamanData and answering each final reply
    ''' with a confirmation frame. Every raise of POSResponse checks and sets POSFailed, so a
    ''' listener gets at most one result per call. Port_Dispose and PortClose always run at the end.
    ''' </summary>
    Public Sub PayAmount_SSP1126(ByVal __Amount() As Long, ByVal _PrintTitle() As String, ByVal _PrintText() As String)
        Try
            ' TotalAmount is the value ConvertDatatoSamanData falls back to when an amount field
            ' will not convert. A sum beyond Integer range makes CInt throw, and the outer catch
            ' then reports code 100 "Unknown Error".
            TotalAmount = CInt(__Amount.Sum())
            ' POSFailed is cleared so this call can report once. The ErrorReceived handler shares
            ' the flag, so a serial error raised on another thread can take that single report
            ' first.
            POSFailed = False
            Dim Message1 As String = String.Empty
            Dim PrintInfo As New List(Of PrintLine)
            ' With no titles, each text becomes a title-less line. Otherwise titles and texts are
            ' paired by index, so _PrintText must be at least as long as _PrintTitle; if it is
            ' shorter, the index throws into the outer catch.
            If _PrintTitle.Length = 0 Then
                For i As Integer = 0 To _PrintText.Length - 1
                    Dim PrintItem As New PrintLine
                    PrintItem.Title = Nothing
                    PrintItem.Text = _PrintText(i)
                    PrintInfo.Add(PrintItem)
                Next
            Else
                For i As Integer = 0 To _PrintTitle.Length - 1
                    Dim PrintItem As New PrintLine
                    PrintItem.Title = _PrintTitle(i)
                    PrintItem.Text = _PrintText(i)
                    PrintInfo.Add(PrintItem)
                Next
            End If

            Dim VersionData As String = System.BitConverter.ToString(c_1256.GetBytes("1.4.1.0")).Replace("-", "")
            VersionData = (VersionData.Length / 2).ToString("0000") & VersionData
            Dim FooterData As String = ""
            ' The footer opens with "3" followed by the line count, so two lines give "32". Each
            ' line then contributes a flag pair, "32" when its title or text is missing and "30"
            ' when both are present, followed by a fixed "32".
            FooterData = "3" & PrintInfo.Count
            For Each fp As PrintLine In PrintInfo
                If (fp.Title Is Nothing OrElse fp.Title = "") Or (fp.Text Is Nothing OrElse fp.Text = "") Then
                    FooterData &= "32"
                Else
                    FooterData &= "30"
                End If
                FooterData &= "32"
                Dim str1 As New EncodedField
                Dim str2 As New EncodedField
                If fp.Title IsNot Nothing AndAlso fp.Title <> "" Then
                    str1.Value = System.BitConverter.ToString(c_1256.GetBytes(fp.Title)).Replace("-", "")
                    ' The length field is the character count, formatted to three digits and then
                    ' hex-encoded. A title "Total" has 5 characters, giving "005", which encodes
                    ' to 303035, followed by the hex of the title itself.
                    str1.Length = System.BitConverter.ToString(c_1256.GetBytes(fp.Title.Length.ToString("000"))).Replace("-", "")
                    FooterData &= str1.Length & str1.Value
                End If
                If fp.Text IsNot Nothing AndAlso fp.Text <> "" Then
                    str2.Value = System.BitConverter.ToString(c_1256.GetBytes(fp.Text)).Replace("-", "")
                    str2.Length = System.BitConverter.ToString(c_1256.GetBytes(fp.Text.Length.ToString("000"))).Replace("-", "")
                    FooterData &= str2.Length & str2.Value
                End If
                ' When a line has only one of title and text, the single field written above is
                ' followed by the fixed pair-group 303030.
                If (fp.Title Is Nothing OrElse fp.Title = "") Or (fp.Text Is Nothing OrElse fp.Text = "") Then
                    FooterData &= "303030"
                End If
            Next
            ' The byte count is the number of hex digits divided by two, so FooterData gains the
            ' same four-digit prefix as the other variable-length fields.
            FooterData = (FooterData.Length / 2).ToString("0000") & FooterData
            ' MESSAGELENGTH holds the 16 hex digits sent right after 0300. This is the same
            ' position that ConvertDatatoSamanData reads as a 64-bit field bitmap. The value is
            ' chosen by case: several amounts, a single amount with an IR PurchaseID, a single
            ' amount with another PurchaseID, or the default. Each case has a separate value when
            ' a barcode is present.
            Dim MESSAGELENGTH As String = "3018008000058081"
            If Barcode IsNot Nothing AndAlso Barcode <> "" Then
                MESSAGELENGTH = "30180080000580c1"
            End If
            Dim RegistrationData As String = ""
            Dim additionalData As String = ""
            ' With several amounts, each amount is written followed by a comma and sent as
            ' RegistrationData. Example: {5000, 2500} becomes "5000,2500,", which is 10 bytes, so
            ' the field is 0010 followed by 20 hex digits. PurchaseID is not sent in this case.
            If __Amount.Length > 1 Then
                MESSAGELENGTH = "3018008000078081"
                If Barcode IsNot Nothing AndAlso Barcode <> "" Then
                    MESSAGELENGTH = "30180080000780c1"
                End If
                Dim strAmounts As String = ""
                For i = 0 To __Amount.Length - 1
                    strAmounts &= __Amount(i) & ","
                Next
                Dim hexvalueAmounts As String = System.BitConverter.ToString(c_1256.GetBytes(strAmounts)).Replace("-", "")
                RegistrationData = (hexvalueAmounts.Length / 2).ToString("0000") & hexvalueAmounts

            Else
                ' A Nothing PurchaseID adds no purchase field and keeps the default bitmap. An
                ' empty string takes the non-IR branch and sends a zero-length field, 0000, with
                ' no bytes after it.
                If PurchaseID IsNot Nothing Then
                    ' Contains is case-sensitive and matches "IR" anywhere in the text, not only
                    ' at the start.
                    If PurchaseID.Contains("IR") Then
                        MESSAGELENGTH = "3018018000078083"
                        If Barcode IsNot Nothing AndAlso Barcode <> "" Then
                            MESSAGELENGTH = "30180080000780c3"
                        End If
                        additionalData = System.BitConverter.ToString(c_1256.GetBytes(PurchaseID)).Replace("-", "")
                        additionalData = (additionalData.Length / 2).ToString("0000") & additionalData
                    Else
                        MESSAGELENGTH = "3018008000058083"
                        If Barcode IsNot Nothing AndAlso Barcode <> "" Then
                            MESSAGELENGTH = "30180080000580c3"
                        End If
                        additionalData = System.BitConverter.ToString(c_1256.GetBytes(PurchaseID)).Replace("-", "")
                        additionalData = (additionalData.Length / 2).ToString("0000") & additionalData
                    End If
                End If

            End If

            '////////////////////////////Line_QR
            Dim AdditionalData2 As String = ""
            If Barcode IsNot Nothing AndAlso Barcode <> "" Then
                ' The barcode is prefixed with "1" when Line_QR is set and "0" otherwise. Example:
                ' "AB12" with Line_QR True becomes "1AB12", which is 5 bytes, giving 0005 followed
                ' by 10 hex digits.
                Dim hexvalueBarcode As String = System.BitConverter.ToString(c_1256.GetBytes(If(Line_QR, "1", "0") & Barcode)).Replace("-", "")
                AdditionalData2 &= (hexvalueBarcode.Length / 2).ToString("0000") & hexvalueBarcode
            End If
            '///////////////////////////
            Dim TranInfo As String = App.DatabaseHelper.ItemCount.ToString("0000") & "00" & App.DatabaseHelper.FactureDate.ToString().Substring(4)
            ' The fields must follow the order of the bits set in MESSAGELENGTH. The amount is the
            ' total written as twelve zero-padded decimal digits: {5000, 2500} gives 000000007500.
            Message1 = "0300" & MESSAGELENGTH & "000000" & __Amount.Sum().ToString("000000000000") & TranInfo & "140003333030" & RegistrationData & FooterData & "333634" & VersionData & AdditionalData2 & additionalData
            ' dataWithMPK is Message1 plus eight more bytes. The loop below overwrites those last
            ' eight with the MAC of Message1 alone, so the frame on the wire is Message1 followed
            ' by its MAC.
            Dim dataWithMPK As Byte() = ConvertHexStringToByte(Message1 & "c8e8ecf4d4f3dd91")
            Dim DataHex As Byte() = ConvertHexStringToByte(Message1)
            'CalculateMAC
            Dim mac As Byte() = CalculateMAC(MPK, DataHex)
            '//////////////////////////////[AppendToData]
            For idx As Integer = dataWithMPK.Length - 8 To dataWithMPK.Length - 1
                dataWithMPK(idx) = mac(idx - dataWithMPK.Length + 8)
            Next idx
            ' The MAC is kept as hex. Later frames built in this call and in Port_Dispose append
            ' it only to get eight trailing bytes, which each frame's own MAC loop then
            ' overwrites.
            macByteString = GetHexStringFromByteArray(mac, 8)

            Dim success As Boolean
            Dim stateObjectBuffer As Byte() = Nothing
            ' A socket left connected by an earlier call is closed before a new one is made, so
            ' each call talks over a fresh TCP connection.
            If cmbConnectionType = _PortType.LAN Then
                If Not s Is Nothing Then
                    If s.Connected Then
                        s.Close()
                    End If
                End If
                s = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                s.ReceiveBufferSize = 1000
                Dim result2 As IAsyncResult = s.BeginConnect(remoteEP, Nothing, Nothing)
                ' success is False when the connect does not complete within 4 seconds. That sends
                ' the call to the "POS is not Connected" branch rather than to an exception.
                success = result2.AsyncWaitHandle.WaitOne(4000, True)
            Else
                SamanPort.Open()
                ' Bytes left over from an earlier transaction are discarded so the first
                ' ReadExisting sees only replies to this request.
                SamanPort.DiscardInBuffer()
                SamanPort.DiscardOutBuffer()
            End If
            ' AndAlso binds tighter than Or, so each side is tested as a mode check followed by a
            ' link check. Because each AndAlso stops at a failed mode check, SamanPort, which the
            ' LAN constructor never creates, is not touched in LAN mode, and s is not touched in
            ' serial mode.
            If cmbConnectionType = _PortType.Serial AndAlso SamanPort.IsOpen Or cmbConnectionType = _PortType.LAN AndAlso success AndAlso s.Connected Then
                If cmbConnectionType = _PortType.LAN Then
                    s.Send(dataWithMPK, dataWithMPK.Length, SocketFlags.None)
                    ' The receive buffer is allocated once per call at ReceiveBufferSize, 1000
                    ' bytes, and reused for every poll.
                    stateObjectBuffer = New Byte(s.ReceiveBufferSize - 1) {}
                Else
                    SamanPort.Write(dataWithMPK, 0, dataWithMPK.Length)
                    ' After a serial write, this pause gives the device time before the first
                    ' poll.
                    System.Threading.Thread.Sleep(200)
                End If
                ' The loop runs while StartPayFlag stays set. The loop's catch clears it, and so
                ' does Port_Dispose.
                StartPayFlag = True
                Dim waitms As Integer = 300
                ' Integer conversion rounds 10000 / 300 to 33. The loop therefore gives up after
                ' 34 polls with no usable frame, about 10 seconds. A code 15 reply raises the
                ' limit to 400 polls, about 120 seconds.
                Dim waitRetry As Integer = (10000 / waitms)
                Dim Time_out As Integer = 0
                ' aaaa keeps the last code 0 reply so that a later code 17 frame can report it.
                ' Codes 15 and 17 and non-zero results reset it.
                Dim aaaa As New SamanData
                While StartPayFlag
                    Try
                        Dim ReceiveData As String = ""
                        System.Threading.Thread.Sleep(waitms)
                        If cmbConnectionType = _PortType.Serial Then
                            ' When data arrives, a second read 300 ms later picks up the rest of a
                            ' frame that came in pieces. Both reads are joined before parsing.
                            ReceiveData = SamanPort.ReadExisting()
                            If ReceiveData <> "" Then
                                System.Threading.Thread.Sleep(waitms)
                                Dim ReceiveData2 As String = SamanPort.ReadExisting()
                                If ReceiveData2 <> "" Then
                                    ReceiveData &= ReceiveData2
                                End If
                            End If
                        End If
                        ' A port closed from elsewhere, or a dropped socket, ends the call with
                        ' code 100 "POS Disconnected" instead of waiting for the timeout.
                        If cmbConnectionType = _PortType.Serial AndAlso SamanPort.IsOpen = False Or cmbConnectionType = _PortType.LAN AndAlso s.Connected = False Then
                            StartPayFlag = False
                            Dim SamanData2 As New SamanData
                            SamanData2.ResponseCode = 100
                            SamanData2.ResponseFa = "ارتباط با دستگاه کارتخوان قطع شد"
                            SamanData2.ResponseEn = "POS Disconnected"
                            SamanData2.Amount = __Amount.Sum
                            If Not POSFailed Then
                                RaiseEvent POSResponse(SamanData2)
                                POSFailed = True
                            End If
                            Exit While
                        ElseIf cmbConnectionType = _PortType.Serial AndAlso ReceiveData.Length > 0 Or cmbConnectionType = _PortType.LAN AndAlso s.Available <> 0 Then
                            If cmbConnectionType = _PortType.LAN Then
                                ' The buffer is zeroed before each Receive. Otherwise bytes from a
                                ' longer earlier reply would survive past a shorter one, and the
                                ' trailing-zero trim below relies on the unused tail being zeros.
                                Array.Clear(stateObjectBuffer, 0, stateObjectBuffer.Length)
                                Dim SocketByte As Integer = s.Receive(stateObjectBuffer, stateObjectBuffer.Length, SocketFlags.None)
                            Else
                                ' Reusing the port's Latin-1 encoding turns the text read back
                                ' into the bytes the device sent.
                                stateObjectBuffer = SamanPort.Encoding.GetBytes(ReceiveData)
                            End If
                            Dim ReceiveDataHex As String = GetHexStringFromByteArray(stateObjectBuffer, stateObjectBuffer.Length)
                            Dim result3 As String = ""
                            Dim zeroind As Integer
                            ' Trailing "0" hex digits are cut so the unused tail of the 1000-byte
                            ' LAN buffer does not reach the parser. Example: "0300A1B2000000"
                            ' becomes "0300A1B2".
                            zeroind = ReceiveDataHex.Length - 1
                            While zeroind >= 0
                                If ReceiveDataHex(zeroind) = "0" Then
                                    result3 &= "0"
                                Else
                                    If result3 <> "" Then
                                        ReceiveDataHex = ReceiveDataHex.Substring(0, ReceiveDataHex.Length - result3.Length)
                                    End If
                                    Exit While
                                End If
                                zeroind -= 1
                            End While
                            Dim SamanData2 As SamanData = ConvertDatatoSamanData(ReceiveDataHex, stateObjectBuffer)
                            ' Code 15 resets the poll counter, clears aaaa and allows 400 polls,
                            ' about 120 seconds, for the next frame.
                            If SamanData2.ResponseCode = 15 Then
                                Time_out = 0
                                aaaa = New SamanData
                                waitRetry = 120000 / waitms
                            ElseIf SamanData2.ResponseCode = 17 Then
                                Time_out = 0
                                aaaa.ResponseCode = 0
                                aaaa.Date = SamanData2.Date
                                aaaa.Time = SamanData2.Time
                                If Not POSFailed Then
                                    RaiseEvent POSResponse(aaaa)
                                    POSFailed = True
                                End If
                                aaaa = New SamanData
                                Exit While
                            ElseIf SamanData2.ResponseCode = -1 Then
                                Time_out = 0
                            Else
                                Time_out = 0
                                If SamanData2.Time Is Nothing Then
                                    ' A missing Time is derived from the part of DateAndTime after
                                    ' the first dash, with spaces and colons removed and then
                                    ' divided by 100. Example: "x-12:34:56" gives 123456, then
                                    ' 1234. A missing DateAndTime or dash throws into the loop's
                                    ' catch.
                                    SamanData2.Time = CStr(CLng(SamanData2.DateAndTime.Split("-"c)(1).Replace(" ", "").Replace(":", "")) \ 100)
                                End If
                                Dim WaitAck As Boolean = True
                                ' With NewVerification on, a code 0 reply is handed to listeners
                                ' through POSWaitforAck. Code outside this class must then set Ack
                                ' to True, and may set Ack_Result to reject the transaction.
                                If SamanData2.ResponseCode = 0 AndAlso NewVerification Then
                                    Ack = False
                                    Ack_Result = Nothing
                                    Dim AckRepead As Integer = 0
                                    Dim AckTime As Integer = 100
                                    RaiseEvent POSWaitforAck(SamanData2)
                                    ' The loop checks the flag every 200 ms and gives up once
                                    ' AckRepead passes 100. That is 102 sleeps, about 20 seconds.
                                    While Ack = False
                                        System.Threading.Thread.Sleep(200)
                                        If AckRepead > AckTime Then
                                            Exit While
                                        End If
                                        AckRepead += 1
                                    End While
                                    ' WaitAck becomes False on timeout or when Ack_Result is set.
                                    ' That changes the confirmation frame below and leads to the
                                    ' code 105 report.
                                    If AckRepead > AckTime OrElse Ack_Result IsNot Nothing Then
                                        WaitAck = False
                                    End If
                                End If
                                Dim FixStartPay As String = "2018008000800001"
                                Try
                                    ' Time and Date are forced to exactly four characters for the
                                    ' confirmation frame. "934" becomes "0934" through CInt, and
                                    ' "123456" becomes "1234". Non-digit text makes CInt throw,
                                    ' and the catch then builds the fallback frame.
                                    If SamanData2.Time IsNot Nothing AndAlso SamanData2.Time.Length < 4 Then
                                        SamanData2.Time = CInt(SamanData2.Time).ToString("0000")
                                    Else

                                        If SamanData2.Time IsNot Nothing AndAlso SamanData2.Time.Length > 4 Then
                                            SamanData2.Time = SamanData2.Time.Substring(0, 4)
                                        End If
                                    End If
                                    If SamanData2.Date IsNot Nothing AndAlso SamanData2.Date.Length < 4 Then
                                        SamanData2.Date = CInt(SamanData2.Date).ToString("0000")
                                    Else

                                        If SamanData2.Date IsNot Nothing AndAlso SamanData2.Date.Length > 4 Then
                                            SamanData2.Date = SamanData2.Date.Substring(0, 4)
                                        End If
                                    End If

                                    ' The confirmation frame carries "000004" when the result
                                    ' stands and "000001" when it was not acknowledged. Time and
                                    ' date fall back to ItemCount and FactureDate as in TranInfo,
                                    ' followed by "14" and the hex of TerminalID.
                                    Message1 = "0300" & FixStartPay & If(WaitAck, "000004", "000001") & If(SamanData2.Time Is Nothing, App.DatabaseHelper.ItemCount.ToString("0000"), SamanData2.Time) & "00" & If(SamanData2.Date Is Nothing, App.DatabaseHelper.FactureDate.ToString().Substring(4), SamanData2.Date) & "14" & If(WaitAck Or Not WaitAck, System.BitConverter.ToString(c_1256.GetBytes(SamanData2.TerminalID)).Replace("-", ""), "")
                                Catch ex As Exception
                                    ' The fallback frame has the same layout, with fixed time and
                                    ' date digits in place of any missing value. The failure is
                                    ' logged together with the frame text.
                                    Message1 = "0300" & FixStartPay & If(WaitAck, "000004", "000001") & If(SamanData2.Time Is Nothing, "0000", SamanData2.Time) & "00" & If(SamanData2.Date Is Nothing, "1212", SamanData2.Date) & "14" & If(WaitAck Or Not WaitAck, System.BitConverter.ToString(c_1256.GetBytes(SamanData2.TerminalID)).Replace("-", ""), "")
                                    ex.Source = "PayAmount_SSP1126_2_1  " & Message1
                                    App.ReceiptUtilities.LogException(ex, False)
                                End Try
                                Try
                                    dataWithMPK = ConvertHexStringToByte(Message1 & macByteString)
                                Catch ex2 As Exception
                                    ex2.Source = "PayAmount_SSP1126_2_2"
                                    App.ReceiptUtilities.LogException(ex2, False)
                                End Try
                                Try
                                    DataHex = ConvertHexStringToByte(Message1)
                                Catch ex2 As Exception
                                    ex2.Source = "PayAmount_SSP1126_2_3"
                                    App.ReceiptUtilities.LogException(ex2, False)
                                End Try
                                Try
                                    mac = CalculateMAC(MPK, DataHex)
                                    '//////////////////////////////[AppendToData]
                                    For idx As Integer = dataWithMPK.Length - 8 To dataWithMPK.Length - 1
                                        dataWithMPK(idx) = mac(idx - dataWithMPK.Length + 8)
                                    Next idx
                                Catch ex As Exception
                                    ex.Source = "PayAmount_SSP1126_2_4"
                                    App.ReceiptUtilities.LogException(ex, False)
                                End Try

                                ' SentByteCount starts at the full length, so the serial path and
                                ' skipped sends always pass the sent-all check below.
                                Dim SentByteCount As Integer = dataWithMPK.Length
                                If cmbConnectionType = _PortType.LAN Then
                                    ' A reply with code 98 gets no confirmation frame on either
                                    ' link, and unlike other codes it is not logged.
                                    If SamanData2.ResponseCode <> 98 Then
                                        SentByteCount = s.Send(dataWithMPK, dataWithMPK.Length, SocketFlags.None)
                                    End If

                                Else
                                    If SamanData2.ResponseCode <> 98 Then SamanPort.Write(dataWithMPK, 0, dataWithMPK.Length)
                                    aaaa = SamanData2
                                End If
                                ' After a confirmed code 0 reply, the loop does not end. It waits
                                ' up to about 10 seconds more for the code 17 frame that reports
                                ' success, and times out with code 100 if that frame never comes.
                                ' WaitVal is set to True here and is reset only by a constructor.
                                If SamanData2.ResponseCode = 0 Then
                                    waitRetry = 10000 / waitms
                                    WaitVal = True
                                    If SentByteCount = dataWithMPK.Length Then
                                        aaaa = SamanData2
                                        ' An unacknowledged or rejected code 0 ends the call with
                                        ' code 105. Ack_Result becomes the message in both
                                        ' languages, or "Data not saved" when Ack_Result is empty.
                                        If NewVerification AndAlso Not WaitAck Then
                                            Dim __SamanData As New Exception(If(Ack_Result Is Nothing, "", Ack_Result))
                                            __SamanData.Source = "PayAmount_SSP1126_NewVerification_Ack_Nak"
                                            App.ReceiptUtilities.LogException(__SamanData, False)
                                            Dim SamanData3 As New SamanData
                                            SamanData3.ResponseCode = 105
                                            SamanData3.ResponseFa = If(Ack_Result Is Nothing OrElse Ack_Result = "", "اطلاعات ثبت نشد", Ack_Result)
                                            SamanData3.ResponseEn = If(Ack_Result Is Nothing OrElse Ack_Result = "", "Data not saved", Ack_Result)
                                            SamanData3.Amount = __Amount.Sum
                                            If Not POSFailed Then
                                                RaiseEvent POSResponse(SamanData3)
                                                POSFailed = True
                                            End If
                                            Exit While
                                        End If
                                    Else
                                        ' A partial socket send is reported as "No response was
                                        ' received" with code 100. The thrown-and-caught exception
                                        ' exists only to put the text in the log.
                                        Dim aa As New SamanData
                                        aa.ResponseCode = 100
                                        aa.ResponseFa = "پاسخی از دستگاه کارتخوان دریافت نشد"
                                        aa.ResponseEn = "No response was received from the POS"
                                        Try
                                            Throw New Exception("102,پاسخی از دستگاه کارتخوان دریافت نشد")
                                        Catch ex As Exception
                                            ex.Source = "PayAmount_SSP1126_1"
                                            App.ReceiptUtilities.LogException(ex, False)
                                        End Try
                                        If Not POSFailed Then
                                            RaiseEvent POSResponse(aa)
                                            POSFailed = True
                                        End If
                                        Exit While
                                    End If
                                Else
                                    ' Any other response code is logged, except 98, and is
                                    ' reported with the texts ConvertDatatoSamanData looked up for
                                    ' it.
                                    Try
                                        If SamanData2.ResponseCode <> 98 Then
                                            Throw New Exception("ResponseCode, " & SamanData2.ResponseCode.ToString)
                                        End If
                                    Catch ex As Exception
                                        App.ReceiptUtilities.LogException(ex, False)
                                    End Try
                                    aaaa = New SamanData
                                    If Not POSFailed Then
                                        RaiseEvent POSResponse(SamanData2)
                                        POSFailed = True
                                    End If
                                    Exit While
                                End If
                                '///////////////////////////
                            End If
                        End If
                        ' Time_out counts polls since the last recognised frame. Each branch that
                        ' reads a frame resets it to 0 before this increment.
                        Time_out += 1
                        If Time_out > waitRetry Then
                            Dim aa As New SamanData
                            aa.ResponseCode = 100
                            aa.ResponseFa = "پاسخی از دستگاه کارتخوان دریافت نشد"
                            aa.ResponseEn = "No response was received from the POS"
                            aa.Amount = __Amount.Sum
                            If Not POSFailed Then
                                RaiseEvent POSResponse(aa)
                                POSFailed = True
                            End If
                            Exit While
                        End If
                    Catch ex As Exception
                        ' Clearing StartPayFlag ends the loop even where Exit While is skipped. An
                        ' exception whose message matches the first text is neither logged nor
                        ' reported. "The port is closed." is reported as a disconnect without
                        ' logging. Both matches rely on the exact message text.
                        StartPayFlag = False
                        If ex.Message <> "Argument 'Prompt' cannot be converted to type 'String'." Then
                            If ex.Message <> "The port is closed." Then
                                ex.Source = "PayAmount_SSP1126_2"
                                App.ReceiptUtilities.LogException(ex, False)
                            End If
                            Dim SamanData2 As New SamanData
                            SamanData2.ResponseCode = 100
                            SamanData2.ResponseFa = "ارتباط با دستگاه کارتخوان قطع شد"
                            SamanData2.ResponseEn = "POS Disconnected"
                            SamanData2.Amount = __Amount.Sum
                            If Not POSFailed Then
                                RaiseEvent POSResponse(SamanData2)
                                POSFailed = True
                            End If
                            Exit While
                        End If
                    End Try
                End While
            Else
                Dim aa As New SamanData
                aa.ResponseCode = 100
                aa.ResponseFa = "دستگاه کارتخوان متصل نمی‌باشد"
                aa.ResponseEn = "POS is not Connected"
                aa.Amount = __Amount.Sum
                If Not POSFailed Then
                    RaiseEvent POSResponse(aa)
                    POSFailed = True
                End If
            End If
            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////
        Catch ex As Exception
            ex.Source = "PayAmount_SSP1126"
            App.ReceiptUtilities.LogException(ex, False)
            Dim aa As New SamanData
            aa.ResponseCode = 100
            aa.ResponseFa = "خطای ناشناخته2"
            aa.ResponseEn = "Unknown Error"
            aa.Amount = __Amount.Sum
            If Not POSFailed Then
                RaiseEvent POSResponse(aa)
                POSFailed = True
            End If
        End Try

        ' These always run, on every path, including after connect failures and exceptions, so the
        ' device gets a closing frame and the link is released.
        Port_Dispose()
        PortClose()
    End Sub
    ''' <summary>
    ''' Stops any running pay loop through StartPayFlag and waits 500 ms. It then sends a MAC-signed
    ''' closing frame built from ItemCount and FactureDate. It returns a Boolean boxed as Object:
    ''' True when the frame is fully sent, False on a partial socket send or any exception, such as
    ''' an unset socket.
    ''' </summary>
    Public Function Port_Dispose() As Object
        Try
            StartPayFlag = False
            System.Threading.Thread.Sleep(500)
            Dim SendingData As String = "03002018008000000001000001" & App.DatabaseHelper.ItemCount.ToString("0000") & "00" & App.DatabaseHelper.FactureDate.ToString().Substring(4) & "14"
            ' macByteString from the last pay call supplies eight trailing bytes, which the loop
            ' then overwrites with this frame's MAC. The method therefore depends on a pay call
            ' having run first on this instance.
            Dim dataWithMPK As Byte() = ConvertHexStringToByte(SendingData & macByteString)
            Dim DataHex As Byte() = ConvertHexStringToByte(SendingData)
            Dim mac As Byte() = CalculateMAC(MPK, DataHex)
            For idx As Integer = dataWithMPK.Length - 8 To dataWithMPK.Length - 1
                dataWithMPK(idx) = mac(idx - dataWithMPK.Length + 8)
            Next idx
            If cmbConnectionType = _PortType.LAN Then
                Dim SentByteCount As Integer = s.Send(dataWithMPK, dataWithMPK.Length, SocketFlags.None)
                If SentByteCount = dataWithMPK.Length Then
                    Return True
                End If
                Return False
            End If
            SamanPort.Write(dataWithMPK, 0, dataWithMPK.Length)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Converts pairs of hex digits to bytes, with upper or lower case accepted by Convert.ToByte.
    ''' The input must have an even number of digits: with an odd count, the last Substring runs
    ''' past the end and throws. Non-hex characters also throw.
    ''' </summary>
    Private Function ConvertHexStringToByte(ByVal str As String) As Byte()
        Dim len As Integer = str.Length
        Dim data(len / 2 - 1) As Byte
        For i As Integer = 0 To len - 1 Step 2
            data(i / 2) = System.Convert.ToByte(str.Substring(i, 2), 16)
        Next
        Return data
    End Function
    ''' <summary>
    ''' Turns a received hex string into SamanData by finding the first frame whose bitmap starts
    ''' with field 3 and walking the fields its bits name. It then fills Amount and AffectedAmount
    ''' from each other and attaches texts from ResponseCodeList. ResponseCode stays -1 when no
    ''' frame is found. Any exception yields code 100 and logs the input hex together with the raw
    ''' bytes.
    ''' </summary>
    Private Function ConvertDatatoSamanData(ByVal ReceiverHex As String, Optional StateObject_Value() As Byte = Nothing) As SamanData
        Dim SamanData2 As SamanData = New SamanData
        SamanData2.ResponseCode = -1
        Try
            ' The scan looks for "0300" at every hex position, even or odd. It stops 22 digits
            ' before the end so that the marker and its 16-digit bitmap fit.
            For e = 0 To ReceiverHex.Length - 22
                If ReceiverHex.Substring(e, 4) = "0300" Then

                    ' i starts at 20, just past the 4-digit marker and the 16-digit bitmap. Each
                    ' field read advances i by its width in hex digits.
                    Dim i As Integer = 20
                    Dim ResponseByte As String = ReceiverHex.Substring(e + 4, 16)
                    Dim binaryStr As New StringBuilder
                    For Each c As Char In ResponseByte
                        ' Each bitmap hex digit expands to four bits, and data collects the
                        ' 1-based positions of the set bits. Example: "3018" gives 0011 0000 0001
                        ' 1000, which is positions 3, 4, 12 and 13.
                        binaryStr.Append(Convert.ToString(Convert.ToInt32(c, 16), 2).PadLeft(4, "0"c))
                    Next
                    Dim data As New List(Of Integer)
                    Dim st As String = binaryStr.ToString
                    For j = 0 To st.Length - 1
                        If st(j) = "1" Then
                            data.Add(j + 1)
                        End If
                    Next j
                    ' A candidate whose first set bit is not 3 is treated as a false marker, and
                    ' the scan moves on to the next position.
                    If data(0) <> 3 Then
                        Continue For
                    End If
                    data.FindIndex(Function(p1) (p1 = 6))
                    For ib = 0 To data.Count - 1
                        Try
                            ' Field reading stops when 16 or fewer hex digits remain, so the final
                            ' eight bytes of the data are never parsed as a field.
                            If e + i >= ReceiverHex.Length - 16 Then Exit For
                            If data(ib) = 3 Then
                                ' In field 3, the value 000005 sets code 96 and ends parsing.
                                ' Three other values mark success with code 0, and anything else
                                ' leaves the code unchanged.
                                If ReceiverHex.Substring(e + i, 6) = "000005" Then
                                    SamanData2.ResponseCode = 96
                                    Exit For
                                ElseIf ReceiverHex.Substring(e + i, 6) = "400003" OrElse ReceiverHex.Substring(e + i, 6) = "180003" OrElse ReceiverHex.Substring(e + i, 6) = "170003" Then
                                    SamanData2.ResponseCode = 0
                                End If
                                i += 6
                            ElseIf data(ib) = 4 Then
                                Dim Amount As Integer
                                Try
                                    ' The twelve hex digits are converted to Integer as decimal
                                    ' text. Non-digits, or a value above Integer range, throw, and
                                    ' the catch then uses TotalAmount, so a failed read still
                                    ' yields the requested amount.
                                    Amount = ReceiverHex.Substring(e + i, 12)
                                Catch

                                    Amount = TotalAmount
                                End Try
                                SamanData2.Amount = Amount
                                i += 12
                            ElseIf data(ib) = 6 Then
                                Dim AffectAmount As Integer
                                Try
                                    AffectAmount = ReceiverHex.Substring(e + i, 12)
                                Catch

                                    AffectAmount = TotalAmount
                                End Try
                                SamanData2.AffectedAmount = AffectAmount
                                i += 12
                            ElseIf data(ib) = 11 Then
                                SamanData2.SNumber = ReceiverHex.Substring(e + i, 6)
                                i += 6
                            ElseIf data(ib) = 12 Then
                                ' Only four digits are kept as Time, but i advances by six,
                                ' skipping the rest of the field.
                                SamanData2.Time = ReceiverHex.Substring(e + i, 4)
                                i += 6
                            ElseIf data(ib) = 13 Then
                                SamanData2.Date = ReceiverHex.Substring(e + i, 4)
                                i += 4
                            ElseIf data(ib) = 25 Then
                                i += 4
                            ElseIf data(ib) = 37 Then
                                ' Fixed-width text fields are hex-decoded through windows-1256.
                                ' RRN is 12 bytes and TraceNumber is 6 bytes.
                                SamanData2.RRN = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i, 24)))
                                i += 24
                            ElseIf data(ib) = 38 Then
                                SamanData2.TraceNumber = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i, 12)))
                                i += 12
                            ElseIf data(ib) = 39 Then
                                ' The two bytes are decoded as text and converted to Integer. The
                                ' digits "15", for example, give code 15. Codes 15 and 17 stop
                                ' parsing here, since the pay loops act on the code alone.
                                SamanData2.ResponseCode = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i, 4)))
                                If SamanData2.ResponseCode = 15 Or SamanData2.ResponseCode = 17 Then
                                    Exit For
                                End If
                                i += 4
                            ElseIf data(ib) = 41 Then
                                SamanData2.TerminalID = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i, 16)))
                                i += 16
                            ElseIf data(ib) = 43 Then
                                SamanData2.TerminalID = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i, 16)))
                                i += 16
                            ElseIf data(ib) = 46 Or data(ib) = 44 Then
                                ' Length-prefixed fields begin with four digits read as a decimal
                                ' byte count and doubled to a count of hex digits. "0021" gives 42
                                ' hex digits, the date-time case; 28 hex digits means a card
                                ' number. i skips the prefix plus the body.
                                Dim DateLength As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                If DateLength = 42 Then

                                    ' Date_Fa joins the first 10 bytes, with 2F pairs dropped, to
                                    ' the first four characters of 8 bytes taken 30 digits into
                                    ' the body, with 3A pairs dropped.
                                    SamanData2.Date_Fa = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, 20).Replace("2F", ""))) & c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 24 + 6, 16).Replace("3A", ""))).Substring(0, 4)
                                    SamanData2.DateAndTime = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, DateLength)))
                                ElseIf DateLength = 28 Then
                                    SamanData2.CardNumber = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, DateLength)))
                                End If
                                i += DateLength + 4
                            ElseIf data(ib) = 47 Then
                                Dim LenghtCardNumberFull As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                ' The full card number is taken only when the field is exactly 64
                                ' bytes; other lengths are skipped unread.
                                If LenghtCardNumberFull = 128 Then

                                    SamanData2.CardNumberFull = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, LenghtCardNumberFull)))
                                End If
                                i += LenghtCardNumberFull + 4
                            ElseIf data(ib) = 48 Then
                                Dim LenghtDataExtra3 As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                i += LenghtDataExtra3 + 4
                            ElseIf data(ib) = 49 Then
                                Dim LenghtResCode As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                i += 4
                            ElseIf data(ib) = 54 Or data(ib) = 45 Then
                                Dim LenghtBalance As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                SamanData2.Amount = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, LenghtBalance)))
                                i += LenghtBalance + 4
                            ElseIf data(ib) = 60 Then
                                Dim Lenght60 As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                i += Lenght60 + 4
                            ElseIf data(ib) = 61 Then
                                Dim LenghtResCode As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                i += LenghtResCode + 4
                            ElseIf data(ib) = 62 Then
                                Dim LenghtCardNumber As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                SamanData2.CardNumber = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, LenghtCardNumber)))
                                i += LenghtCardNumber + 4
                            ElseIf data(ib) = 63 Then
                                Dim LenghtCardNumber As Integer = ReceiverHex.Substring(e + i, 4) * 2
                                SamanData2.CardNumberFull = c_1256.GetString(ConvertHexStringToByte(ReceiverHex.Substring(e + i + 4, LenghtCardNumber)))
                                i += LenghtCardNumber + 4
                            ElseIf data(ib) = 64 Then
                                ' Bit 64 ends parsing, since it is the last bitmap position.
                                Exit For
                            End If
                        Catch ex As Exception
                            ex.Source = "ConvertDatatoSamanData_For:" & ReceiverHex
                            App.ReceiptUtilities.LogException(ex, False)
                        End Try
                    Next
                    ' Only the first frame with a valid bitmap is parsed. Any later frame in the
                    ' same data is ignored.
                    Exit For
                End If
            Next
            ' When only one of the two amounts arrived, it is copied into the other, so callers
            ' can read either one.
            If SamanData2.Amount = 0 AndAlso SamanData2.AffectedAmount > 0 Then
                SamanData2.Amount = SamanData2.AffectedAmount
            ElseIf SamanData2.AffectedAmount = 0 AndAlso SamanData2.Amount > 0 Then
                SamanData2.AffectedAmount = SamanData2.Amount
            End If
            ' ResponseCodeList holds each code once, so FindIndex finds at most one row. Codes not
            ' in the table, including -1 and 100, get fixed "Unknown Error" texts instead.
            Dim itemIndex = ResponseCodeList.FindIndex(Function(p1) p1.ResultCode = SamanData2.ResponseCode)
            If itemIndex > -1 Then
                SamanData2.ResponseFa = ResponseCodeList(itemIndex).PersianText
                SamanData2.ResponseEn = ResponseCodeList(itemIndex).EnglishText
            Else
                If SamanData2.ResponseCode = -1 Then
                    SamanData2.ResponseFa = "داده دریافتی صحیح نیست"
                    SamanData2.ResponseEn = "Unknown Error"
                Else
                    SamanData2.ResponseFa = "خطای ناشناخته 3"
                    SamanData2.ResponseEn = "Unknown Error"
                End If
            End If
        Catch ex As Exception
            ' A parse failure is reported as code 100. The log entry includes the raw bytes as
            ' comma-separated decimals so the received frame can be rebuilt.
            SamanData2.ResponseCode = 100
            SamanData2.ResponseFa = "خطای ناشناخته1"
            SamanData2.ResponseEn = "Unknown Error"
            Dim hex As String = ""
            Try
                If StateObject_Value IsNot Nothing Then
                    For i As Integer = 0 To StateObject_Value.Length - 1
                        hex &= StateObject_Value(i) & ","
                    Next
                End If
            Catch ex1 As Exception

            End Try
            ex.Source = "ConvertDatatoSamanData:" & ReceiverHex & ";" & hex
            App.ReceiptUtilities.LogException(ex, False)
        End Try
        Return SamanData2
    End Function


    ''' <summary>
    ''' Bill-payment counterpart of PayAmount_SSP1126, with the same connect, poll, parse and
    ''' confirm loop. The request carries the two bill codes with a time from the local clock.
    ''' Confirmation frames always use "000004", and there is no Ack handshake. Titles and texts are
    ''' paired by index, so _PrintText must be at least as long as _PrintTitle.
    ''' </summary>
    Public Sub PayBill_SSP1126(ByVal BillCode As Long, ByVal PayBillCode As Long, ByVal _PrintTitle() As String, ByVal _PrintText() As String)
        Try

            POSFailed = False
            Dim SendingData As String = String.Empty
            Dim PrintInfo As New List(Of PrintLine)
            For i As Integer = 0 To _PrintTitle.Length - 1
                Dim PrintItem As New PrintLine
                PrintItem.Title = _PrintTitle(i)
                PrintItem.Text = _PrintText(i)
                PrintInfo.Add(PrintItem)
            Next

            Dim FooterData As String = ""

            ' Each bill code is sent as its decimal text with a byte-count prefix. 123456 is 6
            ' bytes, giving 0006 followed by 12 hex digits.
            Dim BillCodeS As String = System.BitConverter.ToString(c_1256.GetBytes(CStr(BillCode))).Replace("-", "")
            BillCodeS = (BillCodeS.Length / 2).ToString("0000") & BillCodeS

            Dim PayBillCodeS As String = System.BitConverter.ToString(c_1256.GetBytes(CStr(PayBillCode))).Replace("-", "")
            PayBillCodeS = (PayBillCodeS.Length / 2).ToString("0000") & PayBillCodeS

            FooterData = "3" & PrintInfo.Count
            For Each fp As PrintLine In PrintInfo
                If (fp.Title Is Nothing OrElse fp.Title = "") Or (fp.Text Is Nothing OrElse fp.Text = "") Then
                    FooterData &= "32"
                Else
                    FooterData &= "30"
                End If
                ' Unlike the purchase footer, the fixed pair after the flag here is "30", and no
                ' 303030 follows single-field lines.
                FooterData &= "30"
                Dim str1 As New EncodedField
                Dim str2 As New EncodedField
                If fp.Title IsNot Nothing AndAlso fp.Title <> "" Then
                    str1.Value = System.BitConverter.ToString(c_1256.GetBytes(fp.Title)).Replace("-", "")
                    str1.Length = System.BitConverter.ToString(c_1256.GetBytes(fp.Title.Length.ToString("000"))).Replace("-", "")
                    FooterData &= str1.Length & str1.Value
                End If
                If fp.Text IsNot Nothing AndAlso fp.Text <> "" Then
                    str2.Value = System.BitConverter.ToString(c_1256.GetBytes(fp.Text)).Replace("-", "")
                    str2.Length = System.BitConverter.ToString(c_1256.GetBytes(fp.Text.Length.ToString("000"))).Replace("-", "")
                    FooterData &= str2.Length & str2.Value
                End If
            Next
            Dim BodyLength As String = (FooterData.Length / 2).ToString("0000") & FooterData

            Dim MESSAGELENGTH As String = "2018008000058019"

            ' TranInfo is taken from the local clock as hour, minute, "00", month and day. At
            ' 14:05 on 9 March it is "1405000309".
            Dim temp As String() = {Date.Now.Hour.ToString("00"), Date.Now.Minute.ToString("00"), "00", Date.Now.Date.Month.ToString("00"), Date.Now.Date.Day.ToString("00")}
            Dim TranInfo As String = String.Join("", temp)
            If True Then
                MESSAGELENGTH = "2018008000048019"
                ' The request is the marker, the bitmap, 400000, the clock-based TranInfo, fixed
                ' hex, and then the two length-prefixed bill codes.
                SendingData = "0300" & MESSAGELENGTH & "400000" & TranInfo & "140003323030333634" & BillCodeS & PayBillCodeS
            Else

                SendingData = "0300" & MESSAGELENGTH & "400000" & TranInfo & "140003323030" & BodyLength & "333634" & BillCodeS & PayBillCodeS
            End If
            ' As in the purchase request, the loop below overwrites the last eight bytes with the
            ' MAC of SendingData, and macByteString keeps that MAC for later frames.
            Dim dataWithMPK As Byte() = ConvertHexStringToByte(SendingData & "8631982a72626b66")
            Dim DataHex As Byte() = ConvertHexStringToByte(SendingData)
            'CalculateMAC
            Dim mac As Byte() = CalculateMAC(MPK, DataHex)
            '//////////////////////////////[AppendToData]
            For idx As Integer = dataWithMPK.Length - 8 To dataWithMPK.Length - 1
                dataWithMPK(idx) = mac(idx - dataWithMPK.Length + 8)
            Next idx
            macByteString = GetHexStringFromByteArray(mac, 8)

            Dim success As Boolean
            Dim stateObjectBuffer As Byte() = Nothing
            If cmbConnectionType = _PortType.LAN Then
                If Not s Is Nothing Then
                    If s.Connected Then
                        s.Close()
                    End If
                End If
                s = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                s.ReceiveBufferSize = 1000
                Dim result2 As IAsyncResult = s.BeginConnect(remoteEP, Nothing, Nothing)
                success = result2.AsyncWaitHandle.WaitOne(4000, True)
            Else
                SamanPort.Open()
                SamanPort.DiscardInBuffer()
                SamanPort.DiscardOutBuffer()
            End If
            ' This uses the same mode-and-link test as the purchase path, so SamanPort is left
            ' alone in LAN mode and s in serial mode.
            If cmbConnectionType = _PortType.Serial AndAlso SamanPort.IsOpen Or cmbConnectionType = _PortType.LAN AndAlso success AndAlso s.Connected Then
                If cmbConnectionType = _PortType.LAN Then
                    s.Send(dataWithMPK, dataWithMPK.Length, SocketFlags.None)
                    stateObjectBuffer = New Byte(s.ReceiveBufferSize - 1) {}
                Else
                    SamanPort.Write(dataWithMPK, 0, dataWithMPK.Length)
                    System.Threading.Thread.Sleep(200)
                End If
                StartPayFlag = True
                Dim waitms As Integer = 300
                ' 10000 / 300 rounds to 33, so about 10 seconds pass without a recognised frame
                ' before the timeout report.
                Dim waitRetry As Integer = (10000 / waitms)
                Dim Time_out As Integer = 0
                Dim aaaa As New SamanData
                While StartPayFlag
                    Try
                        Dim ReceiveData As String = ""
                        System.Threading.Thread.Sleep(waitms)
                        If cmbConnectionType = _PortType.Serial Then
                            ReceiveData = SamanPort.ReadExisting()
                            If ReceiveData <> "" Then
                                System.Threading.Thread.Sleep(waitms)
                                Dim ReceiveData2 As String = SamanPort.ReadExisting()
                                If ReceiveData2 <> "" Then
                                    ReceiveData &= ReceiveData2
                                End If
                            End If
                        End If
                        If cmbConnectionType = _PortType.Serial AndAlso SamanPort.IsOpen = False Or cmbConnectionType = _PortType.LAN AndAlso s.Connected = False Then
                            StartPayFlag = False
                            Dim SamanData2 As New SamanData
                            SamanData2.ResponseCode = 100
                            SamanData2.ResponseFa = "ارتباط با دستگاه کارتخوان قطع شد"
                            SamanData2.ResponseEn = "POS Disconnected"
                            If Not POSFailed Then
                                RaiseEvent POSResponse(SamanData2)
                                POSFailed = True
                            End If
                            Exit While
                        ElseIf cmbConnectionType = _PortType.Serial AndAlso ReceiveData.Length > 0 Or cmbConnectionType = _PortType.LAN AndAlso s.Available <> 0 Then
                            If cmbConnectionType = _PortType.LAN Then
                                Array.Clear(stateObjectBuffer, 0, stateObjectBuffer.Length)
                                Dim SocketByte As Integer = s.Receive(stateObjectBuffer, stateObjectBuffer.Length, SocketFlags.None)
                            Else
                                stateObjectBuffer = SamanPort.Encoding.GetBytes(ReceiveData)
                            End If
                            Dim ReceiveDataHex As String = GetHexStringFromByteArray(stateObjectBuffer, stateObjectBuffer.Length)
                            Dim result3 As String = ""
                            ' This trims trailing "0" digits from the hex string, as the purchase
                            ' loop does. The zeroed buffer tail therefore does not reach the
                            ' parser.
                            For i As Integer = ReceiveDataHex.Length - 1 To 0 Step -1
                                If ReceiveDataHex(i) = "0" Then
                                    result3 &= "0"
                                Else
                                    If result3 <> "" Then
                                        ReceiveDataHex = ReceiveDataHex.Substring(0, ReceiveDataHex.Length - result3.Length)
                                    End If
                                    Exit For
                                End If
                            Next
                            Dim SamanData2 As SamanData = ConvertDatatoSamanData(ReceiveDataHex, stateObjectBuffer)
                            If SamanData2.ResponseCode = 15 Then
                                Time_out = 0
                                aaaa = New SamanData
                                waitRetry = 120000 / waitms
                            ElseIf SamanData2.ResponseCode = 17 Then
                                Time_out = 0
                                ' Unlike the purchase loop, Date and Time are copied only when the
                                ' code 17 frame carries them, so values from the earlier code 0
                                ' reply survive otherwise.
                                aaaa.ResponseCode = 0
                                If SamanData2.Date IsNot Nothing Then
                                    aaaa.Date = SamanData2.Date
                                End If
                                If SamanData2.Time IsNot Nothing Then
                                    aaaa.Time = SamanData2.Time
                                End If
                                If Not POSFailed Then
                                    RaiseEvent POSResponse(aaaa)
                                    POSFailed = True
                                End If
                                Exit While
                            ElseIf SamanData2.ResponseCode = -1 Then
                                Time_out = 0
                            Else
                                Time_out = 0

                                ' Time is used only when it has at least four characters;
                                ' otherwise ItemCount stands in. Date falls back to FactureDate
                                ' from its fifth character on.
                                Dim SendingTime As String = If(SamanData2.Time IsNot Nothing AndAlso SamanData2.Time.Length >= 4, SamanData2.Time, App.DatabaseHelper.ItemCount.ToString("0000")) & "00" & If(SamanData2.Date Is Nothing, App.DatabaseHelper.FactureDate.ToString().Substring(4), SamanData2.Date)
                                ' The confirmation always carries "000004". A missing TerminalID
                                ' throws in GetBytes, and the loop's catch then reports a
                                ' disconnect.
                                SendingData = "03002018008000800001000004" & SendingTime & "14" & System.BitConverter.ToString(c_1256.GetBytes(SamanData2.TerminalID)).Replace("-", "")
                                dataWithMPK = ConvertHexStringToByte(SendingData & macByteString)
                                DataHex = ConvertHexStringToByte(SendingData)
                                'CalculateMAC
                                mac = CalculateMAC(MPK, DataHex)
                                '//////////////////////////////[AppendToData]
                                For idx As Integer = dataWithMPK.Length - 8 To dataWithMPK.Length - 1
                                    dataWithMPK(idx) = mac(idx - dataWithMPK.Length + 8)
                                Next idx
                                Dim SentByteCount As Integer = dataWithMPK.Length
                                If cmbConnectionType = _PortType.LAN Then
                                    If SamanData2.ResponseCode <> 98 Then
                                        SentByteCount = s.Send(dataWithMPK, dataWithMPK.Length, SocketFlags.None)
                                    End If

                                Else
                                    If SamanData2.ResponseCode <> 98 Then SamanPort.Write(dataWithMPK, 0, dataWithMPK.Length)
                                    aaaa = SamanData2
                                End If
                                ' Code 0 keeps the loop waiting about 10 seconds for the code 17
                                ' frame, which reports the stored reply as success.
                                If SamanData2.ResponseCode = 0 Then
                                    waitRetry = 10000 / waitms
                                    WaitVal = True
                                    If SentByteCount = dataWithMPK.Length Then
                                        aaaa = SamanData2
                                    Else
                                        Dim aa As New SamanData
                                        aa.ResponseCode = 100
                                        aa.ResponseFa = "پاسخی از دستگاه کارتخوان دریافت نشد"
                                        aa.ResponseEn = "No response was received from the POS"
                                        Try
                                            Throw New Exception("102,پاسخی از دستگاه کارتخوان دریافت نشد")
                                        Catch ex As Exception
                                            ex.Source = "PayBill_SSP1126_1"
                                            App.ReceiptUtilities.LogException(ex, False)
                                        End Try
                                        If Not POSFailed Then
                                            RaiseEvent POSResponse(aa)
                                            POSFailed = True
                                        End If
                                        Exit While
                                    End If
                                Else
                                    Try
                                        If SamanData2.ResponseCode <> 98 Then
                                            Throw New Exception("ResponseCode, " & SamanData2.ResponseCode.ToString)
                                        End If
                                    Catch ex As Exception
                                        App.ReceiptUtilities.LogException(ex, False)
                                    End Try
                                    aaaa = New SamanData
                                    If Not POSFailed Then
                                        RaiseEvent POSResponse(SamanData2)
                                        POSFailed = True
                                    End If
                                    Exit While
                                End If
                                '///////////////////////////
                            End If
                        End If
                        Time_out += 1
                        If Time_out > waitRetry Then
                            Dim aa As New SamanData
                            aa.ResponseCode = 100
                            aa.ResponseFa = "پاسخی از دستگاه کارتخوان دریافت نشد"
                            aa.ResponseEn = "No response was received from the POS"
                            If Not POSFailed Then
                                RaiseEvent POSResponse(aa)
                                POSFailed = True
                            End If
                            Exit While

                        End If
                    Catch ex As Exception
                        ' There is no Exit While here. The loop still ends, because StartPayFlag
                        ' is cleared before the next test.
                        StartPayFlag = False
                        If ex.Message <> "Argument 'Prompt' cannot be converted to type 'String'." Then
                            If ex.Message <> "The port is closed." Then
                                ex.Source = "PayBill_SSP1126_2"
                                App.ReceiptUtilities.LogException(ex, False)
                            End If
                            Dim SamanData2 As New SamanData
                            SamanData2.ResponseCode = 100
                            SamanData2.ResponseFa = "ارتباط با دستگاه کارتخوان قطع شد"
                            SamanData2.ResponseEn = "POS Disconnected"
                            If Not POSFailed Then
                                RaiseEvent POSResponse(SamanData2)
                                POSFailed = True
                            End If
                        End If
                    End Try
                End While
            Else
                Dim aa As New SamanData
                aa.ResponseCode = 100
                aa.ResponseFa = "دستگاه کارتخوان متصل نمی‌باشد"
                aa.ResponseEn = "POS is not Connected"
                If Not POSFailed Then
                    RaiseEvent POSResponse(aa)
                    POSFailed = True
                End If
            End If
            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////
        Catch ex As Exception
            ex.Source = "PayBill_SSP1126"
            App.ReceiptUtilities.LogException(ex, False)
            Dim aa As New SamanData
            aa.ResponseCode = 100
            aa.ResponseFa = "خطای ناشناخته2"
            aa.ResponseEn = "Unknown Error"
            If Not POSFailed Then
                RaiseEvent POSResponse(aa)
                POSFailed = True
            End If
        End Try

        Port_Dispose()
        PortClose()
    End Sub

    ''' <summary>
    ''' Computes a DES CBC-MAC: the message is encrypted in CBC mode with a zero IV and zero
    ''' padding, and the last 8-byte block is kept. On any exception it logs the error and returns
    ''' Nothing, and callers indexing the result then throw.
    ''' </summary>
    Public Shared Function CalculateMAC(ByVal mpk As Byte(), ByVal message As Byte()) As Byte()
        Dim macBytes As Byte() = Nothing
        Try
            Dim des As New DESCryptoServiceProvider
            des.Padding = PaddingMode.Zeros
            des.Key = mpk
            des.IV = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
            des.Mode = CipherMode.CBC
            Dim encrypted As Byte() = des.CreateEncryptor(mpk, New Byte() {0, 0, 0, 0, 0, 0, 0, 0}).TransformFinalBlock(message, 0, message.Length)
            macBytes = New Byte(7) {}
            ' The ciphertext length is a multiple of 8, so the offset points at the last block. A
            ' 20-byte message pads to 24 bytes, and the MAC is bytes 16 to 23.
            Array.Copy(encrypted, CInt((encrypted.Length / 8 - 1) * 8), macBytes, 0, 8)
            Return macBytes
        Catch ex As Exception
            ex.Source = "CalculateMAC"
            App.ReceiptUtilities.LogException(ex, True)
            Return macBytes
        End Try
    End Function

    ''' <summary>
    ''' Writes the first length bytes as uppercase hex, two digits per byte; byte 10 gives "0A". If
    ''' length exceeds the array, the exception is logged and the digits built so far are returned.
    ''' </summary>
    Private Function GetHexStringFromByteArray(ByVal bytes As Byte(), ByVal length As Integer) As String
        Dim sb As New StringBuilder(bytes.Length * 2)
        Try
            For i As Integer = 0 To length - 1
                If Hex(bytes(i)).Length = 1 Then
                    sb.Append("0" & Hex(bytes(i)))
                Else
                    sb.Append(Hex(bytes(i)))
                End If
            Next
        Catch ex As Exception
            ex.Source = "Bytes_To_String"
            App.ReceiptUtilities.LogException(ex, True)
        End Try
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Polls Payment_Response up to six times at 200 ms, about 1.2 seconds. Whether or not it ends
    ''' early, it then reports code 100 "Unknown Error", unless a result was already reported.
    ''' </summary>
    Private Sub ThreadPayAmount()
        Dim resultValue As Integer = 0
        While resultValue <= 5
            System.Threading.Thread.Sleep(200)
            If Not Payment_Response = "" Then
                Exit While
            End If
            resultValue += 1
        End While
        Dim SamanData1 As New SamanData
        SamanData1.ResponseCode = 100
        SamanData1.ResponseFa = "خطای نامشخص"
        SamanData1.ResponseEn = "Unknown Error"
        If Not POSFailed Then
            RaiseEvent POSResponse(SamanData1)
            POSFailed = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on the serial port's event thread whenever SamanPort signals a line error. It reports
    ''' code 100 with the event-args text as ResponseFa and no English text. Setting POSFailed here
    ''' silences every later report from a pay loop still running.
    ''' </summary>
    Private Sub SerialPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles SamanPort.ErrorReceived
        Dim SamanData1 As New SamanData
        SamanData1.ResponseCode = 100
        SamanData1.ResponseFa = e.ToString
        If Not POSFailed Then
            RaiseEvent POSResponse(SamanData1)
            POSFailed = True
        End If
    End Sub
    ''' <summary>
    ''' Closes the socket in LAN mode, or closes and disposes the serial port. Failures, such as a
    ''' socket that was never created, are logged and not rethrown.
    ''' </summary>
    Public Sub PortClose()
        Try
            If cmbConnectionType = _PortType.LAN Then
                s.Close()
            Else
                SamanPort.Close()
                SamanPort.Dispose()
            End If
        Catch ex As Exception
            ex.Source = "Pay_SSP1126_PortClose"
            App.ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' One row of ResponseCodeList, pairing a numeric result code with its Persian and English
    ''' texts.
    ''' </summary>
    Private Structure ResultMessage
        Dim ResultCode As Integer
        Dim PersianText As String
        Dim EnglishText As String
    End Structure
    ''' <summary>
    ''' One print line for the footer. A missing Title or Text changes the flag pair and the
    ''' trailing bytes written for that line.
    ''' </summary>
    Private Structure PrintLine
        Dim Title As String
        Dim Text As String
    End Structure
    ''' <summary>
    ''' Holds a footer field as hex: Value is the encoded text, and Length is the encoded
    ''' three-digit character count.
    ''' </summary>
    Private Structure EncodedField
        Dim Value As String
        Dim Length As String
    End Structure

End Class
