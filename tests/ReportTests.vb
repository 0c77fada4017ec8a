' Manager screen reports: sales search and totals, ticket details and refund approval with
' its letter, charts, CSV export, the printed report, backup and restore. Each test starts the
' program as Main does, logs in as the sample manager (3333) and works over sales saved through the
' booth's own save path (DatabaseHelper.SaveFacture).
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports App
Imports TicketManager

Public Class ReportTests
    Implements IDisposable
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub() Forms.Main.Close())
    End Sub

    ''' <summary>
    ''' A sale saved as the booth saves it: items given as museum, price, count; pay type 1 cash, 2
    ''' card, 0 unpaid (Payment 0, as the booth saves a sale before the card charge).
    ''' </summary>
    Private Shared Function Sell(cashier As Integer, payType As Integer, foreign As Boolean, ParamArray items As Integer()) As Guid
        Dim id = Guid.NewGuid()
        Dim ids, prices, numbers, discounts As New List(Of String)
        Dim total As Long = 0
        For i = 0 To items.Length - 1 Step 3
            ids.Add(items(i)) : prices.Add(items(i + 1)) : numbers.Add(items(i + 2)) : discounts.Add("0")
            total += CLng(items(i + 1)) * items(i + 2)
        Next
        Dim pay As New ReceiptUtilities.PaymentInfo With {.MethodCode = payType, .Serial = If(payType = 0, 0UL, CULng(total))}
        Assert.NotNull(DatabaseHelper.SaveFacture(id, String.Join(",", numbers), String.Join(",", ids), String.Join(",", prices), String.Join(",", discounts),
                                                  pay, 0, 1, 0D, cashier, 0, foreign, 0, 0, 0, 0, 0, 0))
        Return id
    End Function

    ''' <summary>
    ''' Fresh database (plus a second museum), Main started and the manager logged in through Login,
    ''' the sales made, then the report tab opened in today mode over the whole day.
    ''' </summary>
    Private Shared Function StartAsManager(Optional sales As Action = Nothing, Optional setting As String = "") As ManagerForm
        ResetAll(setting)
        Psql("INSERT INTO ""Museums"" (""MuseumID"",""Topic"",""Price"",""Price_Foreign"",""Active"",""LayOutIndex"") VALUES (2,'کاخ',300000,900000,1,2)")
        Dim mf As ManagerForm = Nothing
        OnUi(Sub()
                 ' Under the runner My.Application.Info describes the runner: point it at the program,
                 ' and let Main start beside other running copies.
                 GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Hidden).SetValue(Global.TicketManager.My.MyProject.Application, New ApplicationServices.AssemblyInfo(Assembly.LoadFile(Path.Combine(BinDir, "TicketManager.exe"))))
                 ReceiptUtilities.Company.AllowMultipleInstances = True
                 Using New Dialogs()
                     Forms.Main.Show()
                     Forms.Login.CloseButton.Visible = False
                     Forms.Login.Show(Forms.Main)
                     Forms.Login.RollComboBox.SelectedValue = CByte(3)
                     Forms.Login.PasswordTextBox.Text = "3333"
                     Forms.Login.LoginButton.PerformClick()
                     Forms.Login.Close()
                     If sales IsNot Nothing Then sales()
                 End Using
                 mf = Forms.ManagerForm
                 mf.MainTabs.SelectedTab = mf.TabReport
                 mf.CBToday.Checked = False
             End Sub)
        Assert.True(mf.Visible, "manager screen not open")
        Return mf
    End Function

    ' Cash local 1,300,000 (two museums) and card foreign 2,000,000 by the seller (2); cash local
    ' 900,000 by the manager (3).
    Private Shared Sub ThreeSales()
        Sell(2, 1, False, 1, 500000, 2, 2, 300000, 1)
        Sell(2, 2, True, 1, 2000000, 1)
        Sell(3, 1, False, 2, 300000, 3)
    End Sub

    Private Shared Function Col(g As DataGridView, dataProperty As String) As String()
        Dim c = g.Columns.Cast(Of DataGridViewColumn).First(Function(x) x.DataPropertyName = dataProperty)
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(c.Index).Value)).ToArray()
    End Function

    ''' <summary>Text of the PDFs cups-pdf writes for what the body prints.</summary>
    Private Shared Function PrintedText(body As Action) As String
        Dim before = Pdfs()
        body()
        Dim added As String() = {}
        For i = 1 To 40
            Threading.Thread.Sleep(500)
            added = Pdfs().Except(before).ToArray()
            If added.Length > 0 AndAlso added.All(Function(a) New FileInfo(a).Length > 0) Then Exit For
        Next
        Threading.Thread.Sleep(1000)
        Return String.Join(vbLf, added.Select(AddressOf PdfText))
    End Function

    <Fact>
    Public Sub SalesSearchShowsCountsAndSumsForTheFilter()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        OnUi(Sub()
                 ' Text that names no customer filters nothing, here and in the totals below.
                 mf.CustomerComboBox.Text = "بی‌نام"
                 mf.SearchFacture.PerformClick()
                 Assert.Equal(3, mf.DGVFacture.Rows.Count)
                 Assert.Equal("3", mf.TFactureNumber.Text)
                 Assert.Equal("4,200,000", mf.TSell.Text)
                 mf.SearchFullFacture.PerformClick()
                 Assert.Equal(4, mf.DGVFacture.Rows.Count)
                 ' Cash only: two invoices.
                 mf.CBPay.Checked = True : mf.CashPaymentCheckBox.Checked = True
                 mf.SearchFacture.PerformClick()
                 Assert.Equal({"1300000", "900000"}, Col(mf.DGVFacture, "TPrice"))
                 Assert.Equal("2,200,000", mf.TCash.Text)
                 mf.CashPaymentCheckBox.Checked = False : mf.CBPay.Checked = False
                 ' Totals per museum, local and foreign, with each museum's share of the whole.
                 mf.MainTabs2.SelectedTab = mf.DateReportTab
                 mf.BreakdownCheckBox.Checked = True
                 mf.SearchDate.PerformClick()
                 Assert.Equal({"1000000", "1200000"}, Col(mf.DGVReport, "TPrice"))
                 Assert.Equal({"2000000", "0"}, Col(mf.DGVReport, "TPrice_Foreign"))
                 Assert.Equal({"71", "29"}, Col(mf.DGVReport, "Percent"))
                 ' Totals by cashier, then the grand total row.
                 mf.CBTotalReport.Checked = True
                 Assert.Equal({"900000", "3300000", "4200000"}, Col(mf.DGVTotalReport, "TotalPayment").OrderBy(Function(v) CLng(v)))
                 Assert.Equal("3", Col(mf.DGVTotalReport, "TFactureNumber").Last())
                 ' One museum: the invoices holding it, each amount rebuilt from that museum's items.
                 mf.CBTotalReport.Checked = False
                 mf.CBMuseum.SelectedValue = CByte(2)
                 mf.SearchFacture.PerformClick()
                 Assert.Equal({"300000", "900000"}, Col(mf.DGVFacture, "TPrice").OrderBy(Function(v) CLng(v)))
             End Sub)
    End Sub

    <Fact>
    Public Sub RefundRequestIsApprovedAndItsLetterPrinted()
        Dim id As Guid
        Dim mf = StartAsManager(Sub() id = Sell(2, 1, False, 1, 500000, 2))
        Psql("UPDATE ""Factures"" SET ""RefundRequest""=1 WHERE ""FactureID""='" & id.ToString & "'")
        Psql("INSERT INTO ""Facture_SpecialCase"" (""FactureID"",""RequestTypeID"",""ApplicantPersonalD"",""VisitorFullName"",""VisitorMelliCode"") VALUES ('" & id.ToString & "',2,2,'علی رضایی','0012345678')")
        Dim barcode = Psql("SELECT ""FactureDate""::text||""FactureTime""::text||""FactureNumber""::text FROM ""Factures""")
        OnUi(Sub()
                 mf.SearchFacture.PerformClick()
                 ' Reject, then No to its question: the request stays.
                 Using New Dialogs(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                      CType(f, SelectedFacture).RejectButt.PerformClick()
                                                                      f.Close()
                                                                  End Sub)), Press("No"))
                     DoubleClickCell(mf.DGVFacture, mf.FactureNumberColumn, 0)
                 End Using
                 Assert.Equal("1", Psql("SELECT ""RefundRequest"" FROM ""Factures"""))
                 Using d As New Dialogs(Sub(f) f.BeginInvoke(New Action(AddressOf CType(f, SelectedFacture).AcceptRequestButt.PerformClick)), Press("OK"))
                     DoubleClickCell(mf.DGVFacture, mf.FactureNumberColumn, 0)
                     Assert.Contains("استرداد این بلیط با موفقیت ثبت شد. ", d.Shown)
                 End Using
             End Sub)
        Assert.Equal("1", Psql("SELECT ""Refunded"" FROM ""Factures"""))
        ' Print: the pledge letter yes, printer and page dialogs OK, the visitor's receipt no.
        Dim letter = PrintedText(Sub() OnUi(Sub()
                                                Using New Dialogs(Sub(f) f.BeginInvoke(New Action(AddressOf CType(f, SelectedFacture).PrintRequestButt.PerformClick)), Press("Yes"), Press("OK"), Press("OK"), Press("No"), Press("OK"))
                                                    DoubleClickCell(mf.DGVFacture, mf.FactureNumberColumn, 0)
                                                End Using
                                            End Sub))
        Assert.True(Shows(letter, barcode))
    End Sub

    <Fact>
    Public Sub ChartsAreDrawnFromTheReportGrids()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        OnUi(Sub()
                 mf.MainTabs2.SelectedTab = mf.DateReportTab
                 mf.BreakdownCheckBox.Checked = True
                 mf.SearchDate.PerformClick()
                 mf.ChartButtDate.PerformClick()
                 Dim chart = mf.ChartPanel.Controls.OfType(Of Chart)().Single()
                 Assert.True(chart.Visible, "chart not on the date tab")
                 Assert.Equal({3000.0, 1200.0}, chart.Series("فروش").Points.Select(Function(p) p.YValue))
                 mf.SearchFacture.PerformClick()
                 mf.MainTabs2.SelectedTab = mf.OrderTab
                 mf.ChartButtFacture.PerformClick()
                 chart = mf.ChartPanel.Controls.OfType(Of Chart)().Single()
                 Assert.True(chart.Visible, "chart not on the factures tab")
                 Assert.Equal({130.0, 200.0, 90.0}, chart.Series("کل").Points.Select(Function(p) p.YValue))
                 Assert.Equal({130.0, 0.0, 90.0}, chart.Series("نقد").Points.Select(Function(p) p.YValue))
             End Sub)
    End Sub

    <Fact>
    Public Sub CsvExportHoldsTheGrid()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        Dim file = Path.Combine(Path.GetTempPath(), "report-" & Guid.NewGuid.ToString("N") & ".csv")
        OnUi(Sub()
                 mf.SearchFacture.PerformClick()
                 Using New Dialogs(Choose(file), Press("OK"))
                     mf.ExportPaymentsButton.PerformClick()
                 End Using
             End Sub)
        Dim lines = IO.File.ReadAllLines(file, Encoding.Unicode)
        Assert.Equal(4, lines.Length)
        Dim total = lines(0).Split(vbTab(0)).ToList().IndexOf("مبلغ کل")
        Assert.Equal({"1300000", "2000000", "900000"}, lines.Skip(1).Select(Function(l) l.Split(vbTab(0))(total)))
    End Sub

    <Fact>
    Public Sub PrintedReportShowsTheGridAndTheCashierName()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        Dim header As String = Nothing
        Dim report = PrintedText(Sub() OnUi(Sub()
                                                mf.CBCash.Checked = True : mf.CBCashierSelect.Checked = True
                                                mf.CBUser.SelectedValue = 2
                                                mf.SearchFacture.PerformClick()
                                                Using New Dialogs(Sub(f)
                                                                      header = CType(f, PrintText).HeaderRightBox.Text
                                                                      CType(f, PrintText).OkButton.PerformClick()
                                                                  End Sub, Press("No"))
                                                    mf.PrintButt.PerformClick()
                                                End Using
                                            End Sub))
        Assert.Contains("صندوق‌دار: فروشنده", header)
        ' The summary under the grid sums the seller's two invoices only (all three make 4,200,000).
        Assert.True(Shows(report, "3,300,000"))
        ' The 16-column grid shrinks to the page with its text, so no date or amount is cut to "1300…".
        Assert.DoesNotContain("…", report)
    End Sub

    <Fact>
    Public Sub CashCardUnpaidAndCancelledTotalsAreShownAndPrinted()
        Dim cancelled As Guid
        Dim mf = StartAsManager(Sub()
                                    Sell(2, 1, False, 1, 500000, 1)
                                    Sell(2, 1, False, 2, 300000, 1)
                                    Sell(2, 2, True, 1, 500000, 3)
                                    Sell(2, 0, False, 2, 300000, 2)
                                    cancelled = Sell(2, 1, False, 1, 500000, 2)
                                End Sub)
        Psql("UPDATE ""Factures"" SET ""Cancel""=1 WHERE ""FactureID""='" & cancelled.ToString & "'")
        Dim boxes As String() = Nothing
        Dim report = PrintedText(Sub() OnUi(Sub()
                                                mf.SearchFacture.PerformClick()
                                                boxes = {mf.TCashTxt.Text, mf.TCardTxt.Text, mf.TnotPayTxt.Text, mf.TCancelTxt.Text}
                                                Using New Dialogs(Sub(f) CType(f, PrintText).OkButton.PerformClick(), Press("No"))
                                                    mf.PrintButt.PerformClick()
                                                End Using
                                            End Sub))
        Assert.Equal({"800,000", "1,500,000", "600,000", "1,000,000"}, boxes)
        ' The report prints the unpaid and cancelled totals (the grid's amounts have no commas).
        Assert.True(Shows(report, "600,000") And Shows(report, "1,000,000"))
        ' The grid's خارجی and ابطال columns tick the foreign and the cancelled invoice only: the
        ' tick stands before the row's amount (pdftotext gives it as a control character or a space
        ' where Ghostscript stored it in a Type 3 font).
        Dim ticked = RegularExpressions.Regex.Matches(report, "^21 \d \d [✓\x01-\x1F ] ?(\d+) ", RegularExpressions.RegexOptions.Multiline)
        Assert.Equal({"1500000", "1000000"}, ticked.Cast(Of RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))
    End Sub

    <Fact>
    Public Sub PartnerFilterFindsThePartnersSalesAndTheOnesWithout()
        Dim mf = StartAsManager(Sub()
                                    Psql("INSERT INTO ""PartnerCompanies"" (""Topic"") VALUES ('Alpha')")
                                    Dim alpha = Sell(2, 1, False, 1, 500000, 2)
                                    Psql("UPDATE ""Factures"" SET ""PartnerCompanyID""=1 WHERE ""FactureID""='" & alpha.ToString & "'")
                                    Sell(2, 1, False, 2, 300000, 3)
                                End Sub, "UsePartnersCategories=True")
        OnUi(Sub()
                 For Each partner In {"Alpha", "عادی"}
                     mf.CBPartner.SelectedIndex = mf.CBPartner.FindStringExact(partner)
                     mf.SearchFacture.PerformClick()
                     Assert.Equal({If(partner = "Alpha", "1000000", "900000")}, Col(mf.DGVFacture, "TPrice"))
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub BackupRestoredAfterALaterSaleBringsTheDatabaseBack()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        Dim dir = Path.Combine(Path.GetTempPath(), "bak-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        OnUi(Sub()
                 mf.MainTabs.SelectedTab = mf.GeneralSettingsTab
                 Using d As New Dialogs(Choose(dir), Press("OK"))
                     mf.BackupBut.PerformClick()
                     Assert.Contains("تهیه نسخه پشتیبان با موفقیت انجام شد.", d.Shown)
                 End Using
             End Sub)
        Dim bak = Directory.GetFiles(dir, "Ticket*.bak").Single()
        OnUi(Sub() Sell(2, 1, False, 1, 500000, 1))
        Assert.Equal("4", Psql("SELECT count(*) FROM ""Factures"""))
        ' Restore: no backup first, yes to the warning.
        OnUi(Sub()
                 Using d As New Dialogs(Choose(bak), Press("No"), Press("Yes"), Press("OK"))
                     mf.RestoreBut.PerformClick()
                     Assert.Contains("بازیابی اطلاعات با موفقیت انجام شد.", d.Shown)
                 End Using
             End Sub)
        Assert.Equal("3|4200000", Psql("SELECT count(*)||'|'||sum(""Payment"") FROM ""Factures"""))
        ' Restore after a backup first (into another folder): the museum list is read again too.
        Psql("INSERT INTO ""Museums"" (""MuseumID"",""Topic"",""Price"",""Price_Foreign"",""Active"",""LayOutIndex"") VALUES (9,'تازه',100000,300000,1,9)")
        Dim first = Path.Combine(dir, "first")
        Directory.CreateDirectory(first)
        OnUi(Sub()
                 DatabaseHelper.LoadMuseums()
                 Assert.Contains(ReceiptUtilities.Products, Function(p) p.Id = 9)
                 Using d As New Dialogs(Choose(bak), Press("Yes"), Choose(first), Press("OK"), Press("OK"))
                     mf.RestoreBut.PerformClick()
                     Assert.Contains("بازیابی اطلاعات با موفقیت انجام شد.", d.Shown)
                 End Using
                 Assert.DoesNotContain(ReceiptUtilities.Products, Function(p) p.Id = 9)
             End Sub)
    End Sub

    <Fact>
    Public Sub CashierTotalsWithReprintedTickedNeedNoCountry()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        Psql("UPDATE ""Factures"" SET ""ReprintTimes""=1 WHERE ""Payment""=900000")
        OnUi(Sub()
                 mf.ReprintedCheckBox.Checked = True
                 mf.CBTotalReport.Checked = True
                 Assert.Equal({"900000", "900000"}, Col(mf.DGVTotalReport, "TotalPayment"))
                 mf.CBTotalReport.Checked = False
             End Sub)
        ' A totals query that fails shows its error, as the search before it does.
        Psql("ALTER TABLE ""Factures"" RENAME COLUMN ""CashierID_KioskID"" TO ""Gone""")
        OnUi(Sub()
                 Using d As New Dialogs()
                     mf.CBTotalReport.Checked = True
                     Assert.Equal(2, d.Shown.Where(Function(s) s.ToLower().Contains("cashierid_kioskid")).Count())
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub GroupedTotalsOverARangeNeedAGroupingOption()
        Dim mf = StartAsManager(AddressOf ThreeSales)
        OnUi(Sub()
                 mf.DailyReportRadio.Checked = True
                 mf.MainTabs2.SelectedTab = mf.DateReportTab
                 Using d As New Dialogs()
                     mf.SearchDate.PerformClick()
                     Assert.Contains("بایستی یک گزینه را برای تفکیک انتخاب کنید!", d.Shown)
                 End Using
                 Assert.Equal(0, mf.DGVReport.Rows.Count)
             End Sub)
    End Sub
End Class
