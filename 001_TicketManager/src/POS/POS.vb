' Runs one card payment at a time on a bank terminal and reports the outcome on the thread that
' created the object. btbDoSyncPayment_Click stores the amounts and invoice rows, starts
' TryConnect on a worker thread to build a SamanPOS and send the request, and starts a watchdog
' timer. The payment ends when SamanPOS raises POSResponse or when the timer reaches its limit and
' calls PortClose. Both paths check the shared Raised flag, so OnDone fires at most once per
' payment, while WaiteforAck only forwards intermediate terminal messages.
Imports System
Imports System.Threading
Imports System.Windows.Forms
Imports App


Namespace POS


    Public Class POS

#Region "Variables"

        ''' <summary>
        ''' OnDone carries the final result: either the terminal's own response or one built by
        ''' PortClose with ResponseCode 100.
        ''' </summary>
        Public Delegate Sub OnDoneEventHandler(ByVal SamanData As SamanData)
        Public Event OnDone As OnDoneEventHandler

        Public Delegate Sub WaiteforAckEventHandler(ByVal POSResponse As SamanData)
        Public Event WaiteforAck As WaiteforAckEventHandler

        Dim _PortType As String
        Dim _PortName As String
        Dim _PortValorBoudrate As String
        Dim _BankName As String
        Dim _ProtocolType As String
        Dim th As Thread

        ''' <summary>
        ''' These are Shared, so every POS instance sees the same values, and a payment started on a
        ''' second instance overwrites what the first one's worker thread reads.
        ''' </summary>
        Private Shared PaymentAmount As ULong
        Private Shared InvoiceNumber() As String
        Private Shared TitleInvoiceNumber() As String
        Private Shared Barcode As String
        Private t As Integer

        Public ExitPayBill As Boolean
        Dim log_file As System.IO.FileStream
        Dim log_strem As System.IO.StreamWriter

        ''' <summary>
        ''' Elapses every 10,000 ms; tim_Elapsed counts these ticks in Count.
        ''' </summary>
        WithEvents tim As New System.Timers.Timer(10000)
        Public WithEvents theSamanPOS As SamanPOS
        Public Count As Integer
        Dim NewVerification As Boolean
        Private Line_QR_Flag As Boolean
        ''' <summary>
        ''' Set once OnDone has been raised for the current payment and reset at construction and at
        ''' each new payment, so whichever path finishes second raises nothing.
        ''' </summary>
        Public Raised As Boolean

        Dim PurchaseID As String
        ''' <summary>
        ''' The thread that created this object (the payment dialog's). The events are raised on it,
        ''' so the dialog's handlers run on its own thread.
        ''' </summary>
        Private ReadOnly UiContext As SynchronizationContext = SynchronizationContext.Current

#End Region


        ''' <summary>
        ''' The baud rate arrives as an Integer, is kept in a String field, and is passed to
        ''' SamanPOS only for LAN connections.
        ''' </summary>
        Public Sub New(ByVal _PortType As String, ByVal _IPValorCOMName As String, _
            ByVal _PortValorBoudrate As Integer, _
            ByVal _BankName As String, ByVal _ProtocolType As String, ByVal _NewVerification As Boolean, ByVal _Line_QR As Boolean, _
            ByVal _PurchaseID As String)
            Try
                Raised = False
                Count = 0
                Me.ExitPayBill = False

                Me._PortType = _PortType
                Me._PortName = _IPValorCOMName
                Me._PortValorBoudrate = _PortValorBoudrate
                Me._BankName = _BankName
                Me._ProtocolType = _ProtocolType
                NewVerification = _NewVerification
                Line_QR_Flag = _Line_QR
                PurchaseID = _PurchaseID
            Catch ex As Exception
                ex.Source = "New"
                ReceiptUtilities.LogException(ex, False)
            End Try
        End Sub


        ''' <summary>
        ''' Oprn COM port to send and Rceive  Packets
        ''' </summary>
        Public Sub btbDoSyncPayment_Click(ByVal PaymentAmount() As Long, ByVal InvoiceNumber() As String, ByVal TitleInvoiceNumber() As String, ByVal Barcode As String)
            Try
                Raised = False
                ' A previous payment thread that is still alive is aborted before the new one is
                ' created.
                If th Is Nothing OrElse Not th.IsAlive Then

                Else
                    th.Abort()
                End If

                ' Debug mode overwrites the caller's array in place, so [3000, 2000] becomes
                ' [1000, 500] with a total of 1500; any elements past the second are left
                ' unchanged.
                If ReceiptUtilities.Company.Debug_Mode Then
                    PaymentAmount(0) = 1000
                    If PaymentAmount.Length > 1 Then
                        PaymentAmount(1) = 500
                    End If
                End If

                ' The Long amounts are summed and converted to ULong; a negative total makes CULng
                ' throw, which is caught and logged below, so no payment starts.
                POS.PaymentAmount = CULng(PaymentAmount.Sum())
                POS.InvoiceNumber = InvoiceNumber
                POS.TitleInvoiceNumber = TitleInvoiceNumber
                POS.Barcode = Barcode

                ' Only these two bank names start the worker thread and the timer; with any other
                ' name the call only stores the values.
                If _BankName = "Saman" Or _BankName = "Mellat" Then
                    th = New Thread(AddressOf TryConnect)
                    th.Start(PaymentAmount)

                    ' Count restarts at zero, so the 18-tick limit in tim_Elapsed is measured from
                    ' this payment, about 180 seconds.
                    Count = 0
                    tim.Enabled = True
                    tim.Start()

                    ' ReservedText collects a trace of the payment, which tim_Elapsed writes to
                    ' POSLog.txt when the limit is reached.
                    DatabaseHelper.ReservedText += ",PaymentAmount: " & PaymentAmount.Sum()
                End If

            Catch ex As Exception
                ex.Source = "btbDoSyncPayment_Click"
                ReceiptUtilities.LogException(ex, False)
            End Try
        End Sub


        ''' <summary>
        ''' Do payment requst to saman pos
        ''' </summary>
        Private Sub TryConnect(ByVal PaymentAmount() As Long)
            ' Runs on the worker thread; its result does not come back as a return value but
            ' later, through the theSamanPOS event handlers below.
            Try
                If Me._BankName = "Saman" Then
                    ' The previous terminal object is closed and disposed, followed by a 400 ms
                    ' pause, before a new one is created for the port.
                    If Not theSamanPOS Is Nothing Then
                        theSamanPOS.Port_Dispose()
                        theSamanPOS.PortClose()
                        theSamanPOS.Port_Dispose()
                        Thread.Sleep(400)
                    End If

                    ' LAN passes the port name and baud value as given; any other port type
                    ' prefixes "COM" to the name, so a name of "3" becomes "COM3".
                    If Me._PortType = "LAN" Then
                        theSamanPOS = New SamanPOS(Me._PortName, Me._PortValorBoudrate, PurchaseID, NewVerification, Barcode, Line_QR_Flag)
                        theSamanPOS.PayAmount_SSP1126(PaymentAmount, TitleInvoiceNumber, InvoiceNumber) 'PaymentAmount + invoice information for per row

                    Else
                        theSamanPOS = New SamanPOS("COM" & Me._PortName, PurchaseID, NewVerification, Barcode, Line_QR_Flag)
                        theSamanPOS.PayAmount_SSP1126(PaymentAmount, TitleInvoiceNumber, InvoiceNumber) 'PaymentAmount + invoice information for per row

                    End If

                End If
            Catch ex As Exception
                ex.Source = "TryConnect"
                ReceiptUtilities.LogException(ex, False)
            End Try
        End Sub

        Private Sub tim_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tim.Elapsed
            Try
                Count += 1
                ' Acts only when Count equals 18. Count is set to zero when a payment starts.
                If Count = 18 Then
                    Try
                        ' Any writer left from an earlier timeout is closed before the log file is
                        ' reopened.
                        If Not log_strem Is Nothing Then
                            log_strem.Close()
                        End If
                        If Not log_file Is Nothing Then

                            log_file.Close()
                        End If
                        ' POSLog.txt sits in the application's base folder and is created if it is
                        ' missing, otherwise appended to.
                        If (System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory() + "\POSLog.txt") = False) Then
                            log_file = New System.IO.FileStream(AppDomain.CurrentDomain.BaseDirectory() + "\POSLog.txt", IO.FileMode.Create)

                            log_strem = New System.IO.StreamWriter(log_file)
                        Else
                            log_file = New System.IO.FileStream(AppDomain.CurrentDomain.BaseDirectory() + "\POSLog.txt", IO.FileMode.Append)
                            log_strem = New System.IO.StreamWriter(log_file)
                        End If
                        log_strem.WriteLine(DatabaseHelper.ReservedText)
                        log_strem.Flush()
                        log_strem.Close()
                        log_file.Close()
                    Catch ex1 As Exception
                        ex1.Source = "tim_Elapsed1"
                        ReceiptUtilities.LogException(ex1, False)
                    End Try

                    ' A fixed Persian message ends the payment through PortClose; if POSResponse
                    ' already raised OnDone, Raised blocks a second one.
                    PortClose("پایان زمان انتظار")

                End If
            Catch ex As Exception
                ex.Source = "tim_Elapsed"
                ReceiptUtilities.LogException(ex, False)
            End Try
        End Sub


#Region "POS Events"

        ''' <summary>
        ''' Acts only for Saman: it closes the terminal port, stops the timer and reports a result
        ''' with ResponseCode 100 and the given text as ResponseFa, while for other bank names it
        ''' does nothing.
        ''' </summary>
        Public Sub PortClose(ByVal _message As String)
            Try
                If Me._BankName = "Saman" Then
                    If Not theSamanPOS Is Nothing Then
                        theSamanPOS.PortClose()
                    End If
                    tim.Stop()
                    tim.Enabled = False

                    Dim SamanDate As New SamanData
                    SamanDate.ResponseFa = _message
                    SamanDate.ResponseCode = 100
                    If Not Raised Then
                        Raised = True
                        ' Send runs the handlers synchronously on the creating thread, so this
                        ' call waits for them to return; with no captured context, the event is
                        ' raised on the current timer or worker thread.
                        If UiContext Is Nothing Then RaiseEvent OnDone(SamanDate) Else UiContext.Send(Sub(o) RaiseEvent OnDone(SamanDate), Nothing)
                    End If
                End If
            Catch ex As Exception
                ex.Source = "PortClose"
                ReceiptUtilities.LogException(ex, False)
            End Try
        End Sub

        ''' <summary>
        ''' Records the response code and RRN (empty when RRN is Nothing) in the trace, closes the
        ''' port and raises OnDone once. The timer is not stopped here, so on the 18th tick
        ''' PortClose still runs but finds Raised set and raises nothing.
        ''' </summary>
        Private Sub theSamanPOS_POSResponse(ByVal SamanDate As SamanData) Handles theSamanPOS.POSResponse
            Try
                DatabaseHelper.ReservedText += ",POSResponse Code:" & SamanDate.ResponseCode & ",RRN:" & If(SamanDate.RRN Is Nothing, "", SamanDate.RRN)

                If Not theSamanPOS Is Nothing Then
                    theSamanPOS.PortClose()

                End If

                If Not Raised Then
                    Raised = True
                    If UiContext Is Nothing Then RaiseEvent OnDone(SamanDate) Else UiContext.Send(Sub(o) RaiseEvent OnDone(SamanDate), Nothing)
                End If
            Catch ex As Exception
                ex.Source = "theSamanPOS_POSResponse"
                ReceiptUtilities.LogException(ex, False)
            End Try
        End Sub

        ''' <summary>
        ''' Forwards every waiting-for-acknowledgement message unchanged and without a Raised check,
        ''' so it can fire several times per payment.
        ''' </summary>
        Private Sub theSamanPOS_POSWaitforAck(ByVal Response As SamanData) Handles theSamanPOS.POSWaitforAck
            If UiContext Is Nothing Then RaiseEvent WaiteforAck(Response) Else UiContext.Send(Sub(o) RaiseEvent WaiteforAck(Response), Nothing)

        End Sub

#End Region


#Region "Structs"

        ''' <summary>
        ''' Result record passed through OnDone and WaiteforAck; when PortClose builds one, only
        ''' ResponseFa and ResponseCode are filled and the other fields keep their defaults.
        ''' </summary>
        Public Structure SamanData
            Public Successful As Boolean
            Public CardNumber As String
            Public CardNumberFull As String
            Public AffectedAmount As Integer
            Public Amount As Integer
            Public SNumber As String
            Public TraceNumber As String
            Public RRN As String
            Public TerminalID As String
            Public ResponseCode As Integer
            Public ResponseFa As String
            Public ResponseEn As String
            Public DateAndTime As String
            Public Date_Fa As String
            Public [Date] As String
            Public Time As String
        End Structure

#End Region

    End Class

End Namespace
