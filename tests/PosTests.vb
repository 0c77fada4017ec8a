' Card payment: the booth clerk (2222) sells the entrance museum and pays in SetPayBill
' with the card button; POS.POS/SamanPOS talk over TCP to the terminal stand-in (stubs/Terminal,
' built and started here on the POSIP port 17000), which approves or declines from the amount.
Imports System.IO
Imports App
Imports TicketManager

Public Class PosTests
    Private Shared ReadOnly TerminalExe As String = Path.Combine(RepoRoot, "stubs/Terminal/bin/Debug/net48/Terminal.exe")

    ''' <summary>
    ''' Sells one visitor of the entrance museum priced <paramref name="price"/> with the terminal
    ''' running: the booth's save opens SetPayBill, its card button is pressed, and any message box
    ''' is answered (a declined card leaves the dialog open; the clerk then closes it). Returns the
    ''' message boxes shown.
    ''' </summary>
    Private Shared Function SellByCard(price As Integer) As List(Of String)
        ResetAll()
        ' The booth is open all day (Settings bytes 3-6: closing 1439, opening 0 minutes).
        Psql("UPDATE ""Museums"" SET ""Primary""=1, ""Price""=" & price & "; UPDATE ""Settings"" SET ""Settings""='\x011e03059f0000'::bytea")
        If Not File.Exists(TerminalExe) Then Shell("dotnet build stubs/Terminal/Terminal.vbproj -nologo -v q")
        Dim terminal = Process.Start(New ProcessStartInfo("mono", """" & TerminalExe & """ 17000") With {.UseShellExecute = False})
        Try
            Threading.Thread.Sleep(1000)
            Dim shown As List(Of String) = Nothing
            OnUi(Sub()
                     StartAs(2, "2222")
                     Try
                         Using d As New Dialogs(Sub(f) DirectCast(f, SetPayBill).PayCardButton.PerformClick(),
                                                Sub(f)
                                                    Press("OK")(f)
                                                    Forms.SetPayBill.Close()
                                                End Sub)
                             Forms.TicketOfficeForm.CommandButton5.PerformClick()
                             shown = d.Shown
                         End Using
                     Finally
                         Forms.Main.Close()
                         Forms.Login.Dispose()
                     End Try
                 End Sub)
            Return shown
        Finally
            terminal.Kill()
        End Try
    End Function

    <Fact>
    Public Sub ApprovedCardSaleSavesTheFactureWithTheCardPaymentAndPrints()
        Dim before = Pdfs().Length
        Dim shown = SellByCard(120000)
        Assert.Equal({"SetPayBill"}, shown)
        Dim row = Psql("SELECT ""PayBillTypeID"" || '|' || ""Payment"" || '|' || ""CustomerPan"" || '|' || length(""RRN"") FROM ""Factures""")
        Assert.Equal("2|120000|6037991234|12", row)
        Dim deadline = Now.AddSeconds(20)
        Do While Pdfs().Length = before AndAlso Now < deadline
            Threading.Thread.Sleep(200)
        Loop
        Assert.True(Pdfs().Length > before, "no receipt printed")
    End Sub

    <Fact>
    Public Sub DeclinedCardLeavesNoFactureAndShowsTheTerminalsReason()
        Dim shown = SellByCard(100999)
        Assert.Equal({"SetPayBill", "موجودی کافی نمی‌باشد"}, shown)
        Assert.Equal("0", Psql("SELECT count(*) FROM ""Factures"""))
    End Sub
End Class
