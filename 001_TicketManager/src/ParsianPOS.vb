' Drives a card-payment terminal over a serial port and reports every outcome through the
' POSResponse event. The three-argument constructor must run before PayAmount, because the empty
' one leaves SamanPort unset. That constructor builds the code-to-title table, the print line and
' the port, but does not open the port. PayAmount builds a nested BTLV request with a four-digit
' length prefix, then opens the port, writes the request and waits for a one-byte acknowledgement.
' Its failures close and dispose the port and raise POSResponse with code 100. DataReceivedHandler
' is a separate waiting loop that reads length-prefixed replies and raises POSResponse from the
' shared ParseResponse fields.
Imports System.IO.Ports
Imports App

Public Class ParsianPOS

    Private WithEvents SamanPort As SerialPort
    Private ParseResponse As TransactionResponse
    Private LastCommand As String = ""
    Private TitleData As List(Of CodeEntry)
    Private PrintData As List(Of PrintLine) = New List(Of PrintLine)()

    ''' <summary>
    ''' Codes, FaTitle and EnTitle are parallel by index, and the constructor pairs Codes(i) with
    ''' the i-th title of each. For example, Codes(3) = 51 gets the "No Sufficient Funds" titles.
    ''' </summary>
    Public Codes() As Integer = {0, 12, 50, 51, 54, 55, 56, 58, 61, 65, 99}
    Public FaTitle() As String = {"تراکنش با موفقیت انجام پذیرفت", "تراکنش نامعتبر است", "عدم برقراری ارتباط", _
                                "موجودی کافی نمی باشد", _
                                "تاریخ انقضای کارت سپری شده است", _
                                "رمز کارت اشتباه است", _
                                "کارت نامعتبر است", _
                                "پایانه غیرمجاز است", _
                                "مبلغ تراکنش بیش از حد مجاز است", _
                                "تعداد دفعات ورود رمز غلط بیش از حدمجاز می باشد", _
                            "لغو درخواست", "خطای نامشخص"}

    Public EnTitle() As String = {"Transaction is successful", _
                                  "Invalid transaction", _
                                    "No server Connection", _
                                    "No Sufficient Funds", _
                                    "Deactivated(Card)", _
                                    "Incorrect PIN", _
                                    "Card is not Valid", _
                                    "Terminal is not Valid", _
                                    "Exceeds Withdrawal Amount Limit", _
                                    "Allowable PIN Tries Exceeded Pick Up", "Customer Cancellation", "Unknown Error"}

    ''' <summary>
    ''' DataReceivedHandler waits on this monitor object, and each pulse from another thread
    ''' releases one pass of its read loop.
    ''' </summary>
    Private SyncPoint As Object = New Object()

    Public Sub New()
    End Sub

    Public Sub New(ByVal _COMName As String, ByVal _PrintTitle As String, ByVal _PrintText As String)
        TitleData = New List(Of CodeEntry)()

        Dim PItem As CodeEntry
        For iCode As Integer = 0 To Codes.Length - 1
            PItem = New CodeEntry
            PItem.Code = Codes(iCode)
            PItem.PersianTitle = FaTitle(iCode)
            PItem.EnglishTitle = EnTitle(iCode)
            TitleData.Add(PItem)
        Next

        PrintData = New List(Of PrintLine)()
        Dim PrintItem As PrintLine
        ' PrintLine is a structure, so PrintItem exists without New, and Add stores a copy of it.
        PrintItem.Title = _PrintTitle
        PrintItem.Text = _PrintText
        PrintData.Add(PrintItem)

        If SamanPort IsNot Nothing AndAlso SamanPort.IsOpen Then
            SamanPort.Close()
        End If

        ' The port settings are fixed at 19200 baud, no parity, eight data bits and one stop bit.
        ' PayAmount later replaces the two-second read timeout.
        SamanPort = New SerialPort(_COMName, 19200, Parity.None, 8, StopBits.One)
        SamanPort.WriteTimeout = 1000
        SamanPort.ReadTimeout = 2000
        SamanPort.Handshake = Handshake.None

        ParseResponse = New TransactionResponse
    End Sub

    ''' <summary>
    ''' This event is the single channel for every outcome. Local failures use Code 100, which is
    ''' not in Codes, and pass back the requested amount with an empty RRN and PAN.
    ''' </summary>
    Public Event POSResponse(ByVal Code As Integer, ByVal Message As String, ByVal Message_En As String, ByVal RRN As String, ByVal Amount As Integer, ByVal CustomerPan As String)

    Public Delegate Sub SetTextCallbackRaw(ByVal [text] As String)
    Public Delegate Sub SetTextCallbackRespParsed(ByVal [text] As String)

#Region "Serial Port"

#Region "Pay Amount"

    Public Sub PayAmount(ByVal __Amount As Integer)
        Dim RequestBytes() As Byte

        Dim A As New BTLV

        ' This inner field set is serialised first and then nested whole under the RQ tag, which
        ' gives a two-level BTLV message.
        A.AddEntry("PR", "000000")
        A.AddEntry("AM", __Amount)
        A.AddEntry("CU", 364)
        A.AddEntry("R1", "میراث")
        A.AddEntry("R2", "نیکو")
        A.AddEntry("T1", "میراث 1")
        A.AddEntry("T2", "نیکو 1")
        A.AddEntry("SV", "")
        A.AddEntry("SG", "")
        A.AddEntry("AD", "")
        A.AddEntry("BI", ReceiptUtilities.Company.MaxAmount)
        A.AddEntry("PI", ReceiptUtilities.Company.MinAmount)
        A.AddEntry("PD", "1")

        Dim _Cmd As String = A.ToString

        Dim WithLen As String

        A = New BTLV
        A.AddEntry("RQ", _Cmd)

        WithLen = A.ToString

        ' The frame is the character count of WithLen, padded to four digits, followed by WithLen
        ' and encoded in code page 1256. For example, an 85-character body is sent as "0085" plus
        ' the body. The count is of characters, so it equals the byte count only while each
        ' character encodes to one byte.
        RequestBytes = System.Text.Encoding.GetEncoding(1256).GetBytes(WithLen.Length.ToString.PadLeft(4, "0") & WithLen)

        SamanPort.RtsEnable = False 'False
        SamanPort.DtrEnable = False 'False

        RequestBytes = System.Text.Encoding.GetEncoding(1256).GetBytes(WithLen.Length.ToString.PadLeft(4, "0") & WithLen)

        ' -- Set read timeout to two minutes
        SamanPort.ReadTimeout = 120000

        ' The three nested Try blocks tell failures apart. A failure to open reports the terminal
        ' as not connected, a write failure reports "Check POS", and a read failure or timeout
        ' reports "Check terminals".
        Try
            ' -- Open the port
            If Not SamanPort.IsOpen Then
                SamanPort.Open()
            End If

            ' Dropping stale bytes first keeps a leftover byte from being read as the
            ' acknowledgement.
            SamanPort.DiscardInBuffer()
            SamanPort.DiscardOutBuffer()

            Try
                ' -- Write the request
                SamanPort.Write(RequestBytes, 0, RequestBytes.Length)

                Try
                    ' ReadByte blocks for up to the two-minute timeout set above. Only byte 6, the
                    ' ASCII ACK, ends the call quietly. Any other byte closes the port and raises
                    ' an event.
                    Dim _readByte As Byte = SamanPort.ReadByte()
                    If _readByte = 6 Then
                        ' On ACK the port stays open and no event is raised here, so any
                        ' transaction result has to come through another path.
                        Exit Sub
                    Else
                        PortClose()
                        RaiseEvent POSResponse(100, "دستگاه کارتخوان را بررسی کنید", "Check terminals", "", __Amount, "")
                    End If
                Catch ex As Exception
                    PortClose()
                    RaiseEvent POSResponse(100, "دستگاه کارتخوان را بررسی کنید", "Check terminals", "", __Amount, "")
                End Try

            Catch ex As Exception
                PortClose()
                RaiseEvent POSResponse(100, "دستگاه کارتخوان را بررسی کنید", "Check POS", "", __Amount, "")

            End Try

        Catch ex As Exception
            PortClose()
            RaiseEvent POSResponse(100, "دستگاه کارتخوان متصل نمی" & ChrW(&H200C) & "باشد", "POS is not connected", "", __Amount, "")
        End Try
    End Sub

#End Region

    Private Sub SamanPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) Handles SamanPort.DataReceived

    End Sub

    Private Sub DataReceivedHandler(ByVal state As Object)

        Dim readThreaded As Integer = CType(state, Integer)

        While True

            Lock(CType(SyncPoint, Integer))
            ' Monitor.Wait releases SyncPoint and blocks until it is pulsed, and the caller must
            ' hold the SyncPoint lock when calling it.
            System.Threading.Monitor.Wait(SyncPoint)

            Dim LenBuf(3) As Byte
            Dim data(499) As Byte
            Dim i, j As Integer
            Dim str As String
            Dim res As Integer

            Try
                ' A threshold of 4 matches the length prefix, and it is raised to the body length
                ' once that length is known.
                SamanPort.ReceivedBytesThreshold = 4

                i = 0
                While True
                    ' Read can return fewer bytes than requested, so the loop asks for the
                    ' remainder until all four prefix bytes are in. A silent line ends in a
                    ' TimeoutException that goes to the catch.
                    j = Me.SamanPort.Read(LenBuf, i, 4 - i)
                    i += j

                    If i = 4 Then
                        Exit While
                    End If
                End While
                ' The prefix is ASCII decimal, so "0120" gives res = 120 and data is resized to
                ' exactly 120 bytes. A non-numeric prefix throws here, and "0000" throws at the
                ' threshold assignment because the threshold must be positive; both go to the
                ' catch.
                res = Integer.Parse(System.Text.Encoding.ASCII.GetString(LenBuf))
                SamanPort.ReceivedBytesThreshold = res

                ReDim data(res - 1)
                i = 0

                ' -- read in loop until we get it all
                While True
                    ' -- read in data from serial buffer
                    j = Me.SamanPort.Read(data, i, res - i)

                    ' -- update bytes read this loop
                    i += j

                    If i = res Then
                        Exit While
                    End If
                End While

                ' The decoded text is kept in str, while the event reports the fields of
                ' ParseResponse.
                str = System.Text.Encoding.GetEncoding(1256).GetString(data)

                RaiseEvent POSResponse(ParseResponse.Code, ParseResponse.Message, ParseResponse.MessageEn, ParseResponse.RRN, ParseResponse.Amount, ParseResponse.CustomerPan)
                ' Closing and reopening starts the next pass on a freshly opened port.
                SamanPort.Close()
                SamanPort.Open()

            Catch ex As Exception

                ' Each error is shown in a message box, and the outer While True loop goes on to
                ' the next wait; nothing exits that loop.
                MessageBox.Show("Err : " & ex.Message)
            End Try

        End While
    End Sub

    Private Sub SetCOMTextRaw(ByVal [text] As String)

    End Sub

    Private Sub SetCOMTextResponsParsed(ByVal [text] As String)
    End Sub

    ''' <summary>
    ''' Reports a port error as code 100, with the event-args text in both message slots and an
    ''' amount of 0.
    ''' </summary>
    Private Sub SamanPort_ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs)
        PortClose()
        RaiseEvent POSResponse(100, e.ToString, e.ToString, "", 0, "")
    End Sub

    ''' <summary>
    ''' Every failure branch calls this. Afterwards the port object is disposed, and only the
    ''' constructor creates a new one.
    ''' </summary>
    Sub PortClose()
        Try
            If SamanPort IsNot Nothing AndAlso SamanPort.IsOpen Then
                SamanPort.Close()
            End If
            ' Dispose runs even when the port is already closed. If SamanPort is Nothing, the call
            ' throws a NullReferenceException, which is logged with Source set to
            ' PortClose_Parsian.
            SamanPort.Dispose()
        Catch ex As Exception
            ex.Source = "PortClose_Parsian"
            ReceiptUtilities.LogException(ex, False)
        End Try
    End Sub

    Private Structure TextPair
        Public Key As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' Its Code, Message, MessageEn, RRN, Amount and CustomerPan fields supply the POSResponse
    ''' arguments in DataReceivedHandler.
    ''' </summary>
    Private Structure TransactionResponse
        Public IsApproved As Boolean
        Public CustomerPan As String
        Public Status As Integer
        Public Amount As Integer
        Public TerminalId As String
        Public TransactionDate As String
        Public RRN As String
        Public TraceNumber As String
        Public Code As Integer
        Public Message As String
        Public MessageEn As String
        Public Extra As String
    End Structure

#End Region

#Region "POS Title"

    ''' <summary>
    ''' One row of TitleData, linking a response code to its Persian and English text.
    ''' </summary>
    Private Structure CodeEntry
        Public Code As Integer
        Public PersianTitle As String
        Public EnglishTitle As String
    End Structure

    Private Structure PrintLine
        Public Title As String
        Public Text As String
    End Structure

#End Region

End Class
