' The ticket booth (TicketOfficeForm) reached the program's way: Main starts, the booth clerk logs
' in (role 2, password 2222) and LoadFirstPage opens the booth. Rows are checked in PostgreSQL.
Imports System.IO
Imports System.Reflection
Imports TicketManager
Imports App

Public Class BoothTests
    ' Booth 1 sells the entrance museum 2 (Primary) and museums 1 and 3; booth 2 sells 1 and 2.
    ' Category 1 (domestic) gives 50000 off museum 3; category 2 is foreign. Open 00:00-23:59,
    ' tickets valid 30 days, 3 reprints (the SQL Settings blob).
    Private Const Fixture As String = "
INSERT INTO ""Museums"" (""MuseumID"",""Topic"",""Topic_En"",""Price"",""Price_Foreign"",""Active"",""Primary"",""Discount"",""DiscountForeign"",""LayOutIndex"",""Interval_Time"") VALUES
 (2,'ورودیه','Entrance',100000,400000,1,1,0,0,2,0), (3,'گنجینه','Treasury',200000,800000,1,0,20000,50000,3,0);
UPDATE ""Ticketbooths"" SET ""MuseumIDs""='\x010203'::bytea, ""CustomerCategoryIDs""='\x0102'::bytea;
INSERT INTO ""Ticketbooths"" (""TicketboothID"",""Topic"",""Active"",""MuseumIDs"",""CustomerCategoryIDs"") VALUES (2,'باجه ۲',1,'\x0102'::bytea,'\x01'::bytea);
INSERT INTO ""CustomerCategories"" (""CustomerCategoryID"",""Topic"",""Active"",""Foreign"") VALUES (2,'Foreign student',1,1);
INSERT INTO ""CustomerCategory_PlaceDiscount"" VALUES (1,3,50000);
INSERT INTO ""Provinces"" VALUES (1,'تهران',1); INSERT INTO ""Countries"" (""CountryID"",""Topic"",""Active"") VALUES (1,'Germany',1);
UPDATE ""Settings"" SET ""Settings""='\x011e03059f0000'::bytea;
UPDATE ""Museums"" SET ""Image""=decode('iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNk+M9QDwADhgGAWjR9awAAAABJRU5ErkJggg==','base64') , ""LastUpdate""='999912312359' WHERE ""MuseumID""=3;"

    Public Sub New()
        ResetAll()
        Sql(Fixture)
    End Sub

    Private Shared Function Sql(text As String) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, text)
        Return Shell("PGPASSWORD=ticket psql -q -tA -v ON_ERROR_STOP=1 -h localhost -U ticket -d TicketManager -f " & file).Trim()
    End Function

    ''' <summary>A sold ticket (3 visitors, category 1) holding the given museums; returns its 17-digit code.</summary>
    Private Function Sell(museums As String, Optional foreign As Integer = 0, Optional category As Integer = 1, Optional extra As String = "") As String
        Dim n = CInt(Sql("SELECT count(*) FROM ""Factures""")) + 42
        Sql("INSERT INTO ""Factures"" (""FactureID"",""FactureNumber"",""FactureDate"",""FactureTime"",""FactureTypeID"",""CashierID_KioskID"",""CustomerCategoryID"",""PayBillTypeID"",""Payment"",""Foreign"",""Number"") " &
            "VALUES ('00000000-0000-0000-0000-0000000000" & n & "'," & n & "," & DatabaseHelper.FactureDate & ",930,1,2," & category & ",1,600000," & foreign & ",3);" &
            String.Join("", museums.Split(","c).Select(Function(m) "INSERT INTO ""Facture_Item"" (""FactureID"",""MuseumID"",""Price"",""Discount"",""Number"") VALUES ('00000000-0000-0000-0000-0000000000" & n & "'," & m & ",100000,0,3);")) &
            If(extra = "", "", "UPDATE ""Factures"" SET " & extra & " WHERE ""FactureNumber""=" & n & ";"))
        Return DatabaseHelper.FactureDate & "0930" & n.ToString("00000")
    End Function

    ''' <summary>On the UI thread: the clerk's login opens the booth, the body gets it, then the program closes.</summary>
    Private Sub OnBooth(body As Action(Of TicketOfficeForm))
        OnUi(Sub()
                 ' Under the runner My.Application.Info describes the runner: point it at the program.
                 GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(TicketManager.My.MyProject.Application, New ApplicationServices.AssemblyInfo(Assembly.LoadFile(Path.Combine(BinDir, "TicketManager.exe"))))
                 ReceiptUtilities.Company.AllowMultipleInstances = True
                 StartAs(2, "2222")
                 Try
                     body(Forms.TicketOfficeForm)
                 Finally
                     Forms.Main.Close()
                     Forms.Login.Dispose()
                 End Try
             End Sub)
    End Sub

    Private Shared Function Buttons(f As TicketOfficeForm) As List(Of Button)
        Return f.ContentPanel2.Controls.OfType(Of Button)().Where(Function(b) b.Name.StartsWith("Ice_")).ToList()
    End Function

    Private Shared Sub PressMuseum(b As Button)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    ''' <summary>Clicks a booth button that asks for a ticket code; the input box gets the code, then the queued answers follow.</summary>
    Private Function WithCode(button As Button, code As String, ParamArray more() As Action(Of Form)) As List(Of String)
        Dim answers As New List(Of Action(Of Form)) From {
            Sub(f)
                DirectCast(f, theInputBox).InputTextBox.Text = code
                DirectCast(f, theInputBox).OkButton.PerformClick()
            End Sub}
        answers.AddRange(more)
        Using d As New Dialogs(answers.ToArray())
            button.PerformClick()
            Return d.Shown
        End Using
    End Function

    ''' <summary>Waits for the receipts printed after the files listed in before; returns their files.</summary>
    Private Shared Function NewReceipts(before As String(), count As Integer) As String()
        Dim found As String() = {}
        Dim deadline = Now.AddSeconds(30)
        Do
            Threading.Thread.Sleep(300)
            found = Pdfs().Except(before).ToArray()
        Loop While found.Length < count AndAlso Now < deadline
        Assert.Equal(count, found.Length)
        Threading.Thread.Sleep(500)
        Return found
    End Function

    <Fact>
    Public Sub BoothScreenOpensWithItsMuseumsCategoriesAndTheEntranceMuseumPriced()
        OnBooth(Sub(f)
                    Assert.True(f.Visible)
                    Assert.Equal({"1", "3"}, Buttons(f).Select(Function(b) CStr(b.Tag)).OrderBy(Function(t) t).ToArray())
                    Dim treasury = Buttons(f).First(Function(b) CInt(b.Tag) = 3)
                    Assert.StartsWith("گنجینه (", treasury.Text)
                    Assert.NotNull(treasury.Image)                            ' from Museums.Image
                    Assert.Equal({2}, ReceiptUtilities.OrderLines.Select(Function(l) l.Id).ToArray())
                    Assert.Equal("100,000", f.EntryTextBox3.Text)
                    Assert.Equal("100,000", f.EntryTextBox2.Text)
                    ' Domestic categories the booth allows, plus "normal"; provinces with the blank row.
                    Assert.Equal({"دانشجو", "عادی"}, f.CategoryComboBox.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Topic"))).ToArray())
                    Assert.Equal({"تهران", "خالی"}, f.DiscountCombo.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Topic"))).ToArray())
                    Assert.Equal(2, f.OptionComboBox2.Items.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub TogglingMuseumsQuantityCategoryAndForeignRecomputesTheTotal()
        OnBooth(Sub(f)
                    Dim treasury = Buttons(f).First(Function(b) CInt(b.Tag) = 3)
                    PressMuseum(treasury)
                    Assert.Equal("280,000", f.EntryTextBox2.Text)          ' 100000 + 200000 - 20000
                    f.QuantityBox.Value = 3
                    Assert.Equal("840,000", f.EntryTextBox2.Text)
                    f.CategoryComboBox.SelectedIndex = 0                     ' category 1: 50000 off museum 3
                    Assert.Equal("750,000", f.EntryTextBox2.Text)
                    PressMuseum(treasury)
                    Assert.Equal("300,000", f.EntryTextBox2.Text)
                    ' Foreign: foreign prices and the museum's foreign discount.
                    f.AmountRadio.Checked = True
                    Assert.Equal({"Foreign student"}, f.CategoryComboBox.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Topic"))).Take(1).ToArray())
                    Assert.Equal("400,000", f.EntryTextBox3.Text)
                    PressMuseum(Buttons(f).First(Function(b) CInt(b.Tag) = 3))
                    Assert.Equal("1,150,000", f.EntryTextBox2.Text)         ' 400000 + 800000 - 50000
                End Sub)
    End Sub

    <Fact>
    Public Sub ResetDropsTheChosenMuseums()
        OnBooth(Sub(f)
                    PressMuseum(Buttons(f).First(Function(b) CInt(b.Tag) = 3))
                    f.QuantityBox.Value = 2
                    f.CommandButton6.PerformClick()
                    Assert.Equal("100,000", f.EntryTextBox2.Text)
                    Assert.Equal(1D, f.QuantityBox.Value)
                    Assert.Equal({2}, ReceiptUtilities.OrderLines.Select(Function(l) l.Id).ToArray())
                    Assert.All(Buttons(f), Sub(b) Assert.Equal(Color.FromArgb(200, 215, 215, 215), b.BackColor))
                End Sub)
    End Sub

    <Fact>
    Public Sub ChangedBoothIsSavedInTheSettingsFileAndReadBackOnRestart()
        OnBooth(Sub(f)
                    f.OptionComboBox2.SelectedIndex = f.OptionComboBox2.Items.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CInt(r("TicketboothID")) = 2)
                    Using d As New Dialogs()
                        f.CommandButton7.PerformClick()
                        Assert.Equal({"با موفقیت ثبت شد. "}, d.Shown)
                    End Using
                End Sub)
        OnUi(Sub()
                 ' The next start reads the booth from the settings file.
                 ReceiptUtilities.Company.StoreID = 0
                 Using New Dialogs()
                     Forms.Main.Show()
                 End Using
                 Assert.Equal(2US, ReceiptUtilities.Company.StoreID)
                 Forms.Main.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ReloadingATicketHidesItsMuseumsAndCopiesCountAndCategory()
        OnBooth(Sub(f)
                    Dim shown = WithCode(f.CommandButton3, Sell("2,3"))
                    Assert.Empty(shown.Where(Function(s) s <> "theInputBox"))
                    Assert.Equal({"1"}, Buttons(f).Select(Function(b) CStr(b.Tag)).ToArray())
                    Assert.Equal(3D, f.QuantityBox.Maximum)
                    Assert.Equal(1, CInt(f.CategoryComboBox.SelectedValue))
                    Assert.False(f.CategoryComboBox.Enabled)
                    Assert.False(f.AmountRadio.Enabled)
                    Assert.Empty(ReceiptUtilities.OrderLines)
                End Sub)
    End Sub

    <Fact>
    Public Sub ReloadingAForeignTicketSwitchesToForeignAndKeepsItsCategory()
        OnBooth(Sub(f)
                    Dim shown = WithCode(f.CommandButton3, Sell("2", foreign:=1, category:=2))
                    Assert.Empty(shown.Where(Function(s) s <> "theInputBox"))
                    Assert.True(f.AmountRadio.Checked)
                    Assert.Equal(2, CInt(f.CategoryComboBox.SelectedValue))
                End Sub)
    End Sub

    <Fact>
    Public Sub ReloadRefusesUnknownCancelledEntranceLessAndExpiredTickets()
        OnBooth(Sub(f)
                    Assert.Contains("بلیطی با این مشخصات ثبت نشده است!", WithCode(f.CommandButton3, "14000101093099999"))
                    Assert.Contains("این بلیط لغو شده است!", WithCode(f.CommandButton3, Sell("2", extra:="""Cancel""=1")))
                    Assert.Contains("برای این بلیط ورودیه ثبت نشده است!", WithCode(f.CommandButton3, Sell("3")))
                    Dim old = Sell("2", extra:="""ValidityTime""=1")
                    Sql("UPDATE ""Factures"" SET ""FactureDate""=" & (DatabaseHelper.FactureDate - 100) & " WHERE ""ValidityTime""=1")
                    Assert.Contains("بلیط منقضی شده است!", WithCode(f.CommandButton3, (DatabaseHelper.FactureDate - 100) & old.Substring(8)))
                End Sub)
    End Sub

    <Fact>
    Public Sub ReprintCountsTheReprintAndPrintsTheTicketAgain()
        OnBooth(Sub(f)
                    Dim before = Pdfs()
                    Dim code = Sell("2,3")
                    Assert.Empty(WithCode(f.CommandButton4, code).Where(Function(s) s <> "theInputBox"))
                    Assert.Equal("1", Sql("SELECT ""ReprintTimes"" FROM ""Factures"""))
                    ' GroupTicket without SingleReceipt: one Persian receipt per museum, with the code.
                    Assert.All(NewReceipts(before, 2), Sub(p) Assert.Equal(code, Barcode(p)))
                    before = Pdfs()
                    Assert.Empty(WithCode(f.CommandButton4, Sell("2", foreign:=1, category:=2)).Where(Function(s) s <> "theInputBox"))
                    Assert.Contains("Entrance", PdfText(NewReceipts(before, 1).Single()))      ' foreign ticket: English receipt
                    ' Without GroupTicket (the booth's option), one receipt per visitor of each museum:
                    ' 3 visitors of the entrance and 1 of the treasury give 4.
                    ReceiptUtilities.Company.GroupTicket = False
                    Dim mixed = Sell("2,3", foreign:=1, category:=2)
                    Sql("UPDATE ""Facture_Item"" SET ""Number""=1 WHERE ""MuseumID""=3 AND ""FactureID""=(SELECT ""FactureID"" FROM ""Factures"" WHERE ""FactureNumber""=" & CInt(mixed.Substring(12)) & ")")
                    before = Pdfs()
                    Assert.Empty(WithCode(f.CommandButton4, mixed).Where(Function(s) s <> "theInputBox"))
                    Dim texts = NewReceipts(before, 4).Select(AddressOf PdfText).ToArray()
                    Threading.Thread.Sleep(3000)
                    Assert.Equal(4, Pdfs().Except(before).Count())
                    Assert.Equal({3, 1}, {texts.Count(Function(t) t.Contains("Entrance")), texts.Count(Function(t) t.Contains("Treasury"))})
                End Sub)
    End Sub

    <Fact>
    Public Sub ReprintRefusesOverLimitRefundedUsedAndUnpaidTickets()
        OnBooth(Sub(f)
                    Assert.Contains("تعداد چاپهای مجدد از حد مجاز گذشته است!", WithCode(f.CommandButton4, Sell("2", extra:="""ReprintTimes""=3")))
                    Assert.Contains("این بلیط مسترد شده است!", WithCode(f.CommandButton4, Sell("2", extra:="""Refunded""=1")))
                    Dim used = Sell("2", extra:="""ReprintTimes""=0")
                    Dim unpaid = Sell("2", extra:="""PayBillTypeID""=0,""ReprintTimes""=1")
                    Sql("UPDATE ""Facture_Item"" SET ""Used""=1")
                    Assert.Contains("این بلیط باطل شده است!", WithCode(f.CommandButton4, used))
                    Assert.Contains("این بلیط پرداخت نشده است!", WithCode(f.CommandButton4, unpaid))
                    ' Only the used ticket's refusal counts: the query that finds it raises ReprintTimes.
                    Assert.Equal("3,0,1,1", Sql("SELECT string_agg(COALESCE(""ReprintTimes"",0)::text, ',' ORDER BY ""FactureNumber"") FROM ""Factures"""))
                    Assert.Contains("بلیطی با این مشخصات ثبت نشده است!", WithCode(f.CommandButton4, "14000101093099999"))
                End Sub)
    End Sub

    <Fact>
    Public Sub CancelRequestMarksTheTicketOnceAndRefusesUnknownCodes()
        OnBooth(Sub(f)
                    Dim code = Sell("2,3")
                    Assert.Contains("با موفقیت ثبت شد. ", WithCode(f.CancelTicketButton, code))
                    Assert.Equal("1", Sql("SELECT ""CancelRequest"" FROM ""Factures"""))
                    Assert.Contains("درخواست لغو این بلیط قبلاً ثبت شده است!", WithCode(f.CancelTicketButton, code))
                    Assert.Contains("بلیطی با این مشخصات ثبت نشده است!", WithCode(f.CancelTicketButton, "14000101093099999"))
                    ' A visitor card number, as the prompt invites, finds the ticket paid with that card.
                    Dim card = Sell("2", extra:="""CustomerPan""='6037991234561234'")
                    Assert.Contains("با موفقیت ثبت شد. ", WithCode(f.CancelTicketButton, "6037-9912-3456-1234"))
                    Assert.Equal("1", Sql("SELECT ""CancelRequest"" FROM ""Factures"" WHERE ""FactureNumber""=" & CInt(card.Substring(12))))
                End Sub)
    End Sub

    <Fact>
    Public Sub RefundRequestStoresTheVisitorDetailsAndCancellingClearsTheRequest()
        Dim details As Action(Of Form) = Sub(d)
                                             Dim s = DirectCast(d, AddSpecialCaseAdd)
                                             s.FullNameTextBox.Text = "علی رضایی" : s.FatherNameTextBox.Text = "حسن"
                                             s.MobileNumberTextBox.Text = "09121234567" : s.PhoneNumberTextBox.Text = "02188776655"
                                             s.NationalCodeTextBox.Text = "0012345678" : s.VisitorIdTextBox.Text = "1234"
                                             s.CardNumberTextBox.Text = "6037991234567890"
                                             s.SaveButton.PerformClick()
                                         End Sub
        OnBooth(Sub(f)
                    Dim code = Sell("2,3")
                    Assert.Contains("با موفقیت ثبت شد. ", WithCode(f.CommandButton8, code, details))
                    Assert.Equal("1|2|علی رضایی|0012345678|6037991234567890", Sql("SELECT F.""RefundRequest"" || '|' || S.""RequestTypeID"" || '|' || S.""VisitorFullName"" || '|' || S.""VisitorMelliCode"" || '|' || S.""CardNumber"" FROM ""Factures"" F JOIN ""Facture_SpecialCase"" S USING (""FactureID"")"))
                    Assert.Contains("درخواست استرداد این بلیط قبلاً ثبت شده است!", WithCode(f.CommandButton8, code))
                    Dim other = Sell("2")
                    WithCode(f.CommandButton8, other, Sub(d) d.Close())
                    Assert.Equal("0|1", Sql("SELECT ""RefundRequest"" || '|' || (SELECT count(*) FROM ""Facture_SpecialCase"") FROM ""Factures"" WHERE ""FactureNumber""=" & CInt(other.Substring(12))))
                End Sub)
    End Sub
    <Fact>
    Public Sub CashBalanceSumsTheSellersLiveCashSalesOfTheWorkDay()
        OnBooth(Sub(f)
                    Assert.Equal("", f.EntryTextBox1.Text)
                    f.CommandButton2.PerformClick()
                    Assert.Equal("0", f.EntryTextBox1.Text)
                    ' Two cash sales of the entrance museum (100,000) through the booth: 1 and 2 visitors.
                    For Each visitors In {1, 2}
                        f.QuantityBox.Value = visitors
                        Using d As New Dialogs(Sub(b) DirectCast(b, SetPayBill).SaveButton.PerformClick())
                            f.CommandButton5.PerformClick()
                        End Using
                    Next
                    ' Not counted: a card sale, another seller's cash sale, a cash sale of another work day.
                    Dim today = DatabaseHelper.FactureDate
                    For Each extra In {"""PayBillTypeID""=2,""WorkDate""=" & today, """CashierID_KioskID""=3,""WorkDate""=" & today, """WorkDate""=" & (today - 1)}
                        Sell("2", extra:=extra)
                    Next
                    f.CommandButton2.PerformClick()
                    Assert.Equal("300,000", f.EntryTextBox1.Text)
                    ' The manager's approved cancel of the 100,000 sale takes it out.
                    Sql("UPDATE ""Factures"" SET ""Cancel""=1 WHERE ""Payment""=100000")
                    f.CommandButton2.PerformClick()
                    Assert.Equal("200,000", f.EntryTextBox1.Text)
                End Sub)
    End Sub
End Class
