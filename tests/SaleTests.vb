' Booth sales paid in cash: the booth clerk (2222) chooses museums and confirms;
' SetPayBill settles in cash, DatabaseHelper.SaveOrder saves through SaveFacture and prints the
' receipts (PrintDGV in Persian, PrintDGVEn for a foreign sale) to the CUPS PDF queue. Receipts are
' read back with pdftotext and pdftoppm, their barcodes with ZXing.
Imports System.IO
Imports System.Reflection
Imports App
Imports TicketManager

Public Class SaleTests
    ''' <summary>
    ''' Booth 1 with museums 1 (500,000; foreign 2,000,000) and 2 (300,000); open all day, tickets
    ''' valid 10 days; receipt flags (bit 0 GroupTicket, bit 1 SingleReceipt) as given. The clerk
    ''' logs in, the museums are pressed for that many visitors (foreign sale when asked), the sale is
    ''' confirmed and paid in cash, for partner company 1 when asked (the settings row
    ''' UsePartnersCategories shows the partner list). Returns the dialogs shown.
    ''' </summary>
    Private Shared Function Sell(flags As Integer, visitors As Integer, foreign As Boolean, partner As Boolean, ParamArray museums As Integer()) As List(Of String)
        ResetAll("UsePartnersCategories=" & partner)
        Psql("INSERT INTO ""Museums"" (""MuseumID"",""Topic"",""Topic_En"",""Price"",""Price_Foreign"",""Active"",""Primary"",""LayOutIndex"",""Interval_Time"") VALUES (2,'کاخ','Palace',300000,900000,1,0,2,0);" &
             "UPDATE ""Ticketbooths"" SET ""MuseumIDs""='\x0102'::bytea; UPDATE ""Settings"" SET ""Settings""='\x" & flags.ToString("x2") & "0a00059f0000'::bytea;INSERT INTO ""PartnerCompanies"" (""Topic"") VALUES ('همکار')")
        Dim shown As List(Of String) = Nothing
        OnUi(Sub()
                 StartAs(2, "2222")
                 Try
                     Dim booth = Forms.TicketOfficeForm
                     If foreign Then booth.AmountRadio.Checked = True
                     Assert.Equal(partner, booth.OptionComboBox4.Visible)
                     If partner Then booth.OptionComboBox4.SelectedValue = CByte(1)
                     For Each m In museums
                         Dim b = booth.ContentPanel2.Controls.OfType(Of Button)().First(Function(x) CInt(x.Tag) = m)
                         GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                     Next
                     booth.QuantityBox.Value = visitors
                     Dim total = booth.EntryTextBox2.Text, payAmount As String = Nothing
                     Dim pay As Action(Of Form) = Sub(f)
                                                      Dim bill = DirectCast(f, SetPayBill)
                                                      payAmount = bill.TotalPriceTextBox.Text & " " & bill.TotalPriceLabel.Text
                                                      bill.SaveButton.PerformClick()
                                                  End Sub
                     Using d As New Dialogs(If(museums.Length = 0, {}, {pay}))
                         booth.CommandButton5.PerformClick()
                         shown = d.Shown
                     End Using
                     ' SetPayBill showed the booth's total in the price unit (Rial here).
                     If museums.Length > 0 Then Assert.Equal(total & " مبلغ کل(ریال):", payAmount)
                 Finally
                     Forms.Main.Close()
                     Forms.Login.Dispose()
                 End Try
             End Sub)
        Return shown
    End Function

    ''' <summary>The ticket code the gate reads: date, time and number of the one facture; the per-visitor copy has a leading 0.</summary>
    Private Shared Function TicketCode(ownCopy As Boolean) As String
        Dim f = Psql("SELECT ""FactureDate"" || '|' || ""FactureTime"" || '|' || ""FactureNumber"" FROM ""Factures""").Split("|"c)
        Return If(ownCopy, "", "0") & f(0) & CInt(f(1)).ToString("0000") & CInt(f(2)).ToString(If(ownCopy, "00000", "0000"))
    End Function

    ''' <summary>
    ''' The receipts printed since <paramref name="before"/> whose barcode holds the code, once CUPS
    ''' has written them.
    ''' </summary>
    Private Shared Function Receipts(before As String(), code As String, count As Integer) As List(Of String)
        Dim found As New List(Of String)
        Dim deadline = Now.AddSeconds(40)
        Do
            Threading.Thread.Sleep(500)
            found = Pdfs().Except(before).Where(Function(p) Barcode(p) = code).ToList()
        Loop Until found.Count >= count OrElse Now > deadline
        Assert.Equal(count, found.Count)
        Return found
    End Function

    <Fact>
    Public Sub CashSaleOfTwoMuseumsForThreeVisitorsSavesTheFactureAndPrintsAReceiptPerMuseum()
        Dim before = Pdfs()
        Assert.Equal({"SetPayBill"}, Sell(1, 3, False, True, 1, 2))
        ' Cash (1), 3 x (500,000 + 300,000), domestic, by the clerk (user 2), valid 10 days, partner 1.
        Assert.Equal("1|1|2400000|0|2|10|6|1", Psql("SELECT ""FactureTypeID"" || '|' || ""PayBillTypeID"" || '|' || ""Payment"" || '|' || ""Foreign"" || '|' || ""CashierID_KioskID"" || '|' || ""ValidityTime"" || '|' || ""Number"" || '|' || ""PartnerCompanyID"" FROM ""Factures"""))
        Assert.Equal("1|500000|3|0,2|300000|3|0", Psql("SELECT string_agg(""MuseumID"" || '|' || ""Price"" || '|' || ""Number"" || '|' || ""Discount"", ',' ORDER BY ""MuseumID"") FROM ""Facture_Item"""))
        ' GroupTicket without SingleReceipt: one receipt per museum, each with the own-copy code.
        Dim code = TicketCode(True)
        Dim printed = Receipts(before, code, 2)
        Dim texts = printed.Select(AddressOf PdfText).ToList()
        Assert.Contains(texts, Function(t) Shows(t, "500,000") AndAlso Shows(t, "1,500,000"))
        Assert.Contains(texts, Function(t) Shows(t, "300,000") AndAlso Shows(t, "900,000"))
    End Sub

    <Fact>
    Public Sub ForeignSaleIsSavedAtTheForeignPriceAndPrintsTheEnglishReceipt()
        Dim before = Pdfs()
        Sell(1, 1, True, False, 1)
        Assert.Equal("1|2000000", Psql("SELECT ""Foreign"" || '|' || ""Payment"" FROM ""Factures"""))
        Assert.Equal("1|2000000|1", Psql("SELECT ""MuseumID"" || '|' || ""Price"" || '|' || ""Number"" FROM ""Facture_Item"""))
        Dim code = TicketCode(True)
        Dim receipt = Receipts(before, code, 1).Single()
        Assert.Contains("National Museum", PdfText(receipt))
        Assert.True(Shows(PdfText(receipt), "2,000,000"))
    End Sub

    <Fact>
    Public Sub SaleWithNothingChosenIsRefused()
        Assert.Equal({"هیچ موردی انتخاب نشده است!"}, Sell(1, 3, False, False))
        Assert.Equal("0", Psql("SELECT count(*) FROM ""Factures"""))
    End Sub

    ''' <summary>Without GroupTicket each visitor gets receipts with the copy code (leading 0); SingleReceipt puts all museums on one.</summary>
    <Theory>
    <InlineData(3, True, 1)>
    <InlineData(2, False, 3)>
    <InlineData(0, False, 6)>
    Public Sub ReceiptsFollowTheGroupAndSingleReceiptSettings(flags As Integer, ownCopy As Boolean, receiptCount As Integer)
        Dim before = Pdfs()
        Sell(flags, 3, False, False, 1, 2)
        Receipts(before, TicketCode(ownCopy), receiptCount)
    End Sub
End Class
