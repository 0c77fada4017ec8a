' Stand-in for the Saman card terminal on the LAN (SamanPOS.vb talks to it): listens on 127.0.0.1 at the
' port given on the command line (default 17000), reads each payment request, and answers from the
' amount in it: an amount ending in 999 is declined with code 51 (insufficient funds), any other is
' approved with the test card 603799####1234; after the app's acknowledgement (00 00 04) it sends the
' final "17" frame. Frames are laid out as SamanPOS builds and parses them (BCD numbers, ASCII text,
' DES-CBC MAC over the frame in the last 8 bytes); each goes in its own write, half a second apart.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Threading

Module Terminal
    Private ReadOnly MacKey As Byte() = {&H1, &H23, &H45, &H67, &H89, &HAB, &HCD, &HEF}
    Private TraceNumber As Integer

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 17000)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("terminal listening on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream())
                Catch ex As IOException
                    Console.WriteLine("connection lost: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(ByVal stream As NetworkStream)
        Dim request As Byte() = ReadFrame(stream, 10000)
        ' Request: 03 00, bitmap (8), processing code (3), amount (6 BCD), time hhmm 00 (3), date mmdd (2), ...
        If request Is Nothing OrElse request.Length < 24 OrElse request(0) <> 3 OrElse request(1) <> 0 Then Return
        Dim amount As Long = CLng(HexOf(request, 13, 6))
        Dim timeDate As String = HexOf(request, 19, 5)
        TraceNumber += 1
        Thread.Sleep(500)
        If amount Mod 1000 = 999 Then
            Send(stream, "0300" & "2018000002200000" & "000000" & timeDate & Ascii("51") & Ascii("T0000001"))
            Console.WriteLine("amount " & amount & ": declined 51")
            Return
        End If
        Dim rrn As String = Now.ToString("yyMMddHHmmss")
        Dim amountBcd As String = amount.ToString("000000000000")
        Send(stream, "0300" & "343800000A300000" & "000000" & amountBcd & amountBcd & TraceNumber.ToString("000000") & timeDate &
             Ascii(rrn) & Ascii("00") & Ascii("T0000001") & "0014" & Ascii("603799####1234"))
        Console.WriteLine("amount " & amount & ": approved, RRN " & rrn)
        ' The app answers 00 00 04 (saved, acknowledge) or 00 00 01 (not saved) at bytes 10 to 12.
        Dim answer As Byte() = ReadFrame(stream, 30000)
        If answer IsNot Nothing AndAlso answer.Length > 12 AndAlso HexOf(answer, 10, 3) = "000004" Then
            Thread.Sleep(500)
            Send(stream, "0300" & "2000000002000000" & "000000" & Ascii("17"))
            Console.WriteLine("acknowledged, sent 17")
        Else
            Console.WriteLine("not acknowledged")
        End If
    End Sub

    Private Function ReadFrame(ByVal stream As NetworkStream, ByVal timeoutMs As Integer) As Byte()
        Dim buffer(4095) As Byte
        stream.ReadTimeout = timeoutMs
        Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
        If count = 0 Then Return Nothing
        ReDim Preserve buffer(count - 1)
        Return buffer
    End Function

    Private Sub Send(ByVal stream As NetworkStream, ByVal frameHex As String)
        Dim data As Byte() = Enumerable.Range(0, frameHex.Length \ 2).Select(Function(i) Convert.ToByte(frameHex.Substring(i * 2, 2), 16)).ToArray()
        Using des As New DESCryptoServiceProvider With {.Mode = CipherMode.CBC, .Padding = PaddingMode.Zeros}
            Dim encrypted As Byte() = des.CreateEncryptor(MacKey, New Byte(7) {}).TransformFinalBlock(data, 0, data.Length)
            Dim frame As Byte() = data.Concat(encrypted.Skip(encrypted.Length - 8)).ToArray()
            stream.Write(frame, 0, frame.Length)
        End Using
        Thread.Sleep(500)
    End Sub

    Private Function HexOf(ByVal data As Byte(), ByVal start As Integer, ByVal count As Integer) As String
        Return BitConverter.ToString(data, start, count).Replace("-", "")
    End Function

    Private Function Ascii(ByVal value As String) As String
        Return BitConverter.ToString(System.Text.Encoding.ASCII.GetBytes(value)).Replace("-", "")
    End Function
End Module
