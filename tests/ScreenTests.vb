' What a user can see and reach on the screens at 1024x768: the booth's side
' panel, a reporter's first tab, the settings tab's numbers and the manager's dialogs (the ticket
' details among them). Each test starts the program as a user does (TestSupport.StartAs) over a fresh
' database.
Imports System.Reflection
Imports TicketManager

Public Class ScreenTests
    Implements IDisposable

    Public Sub New()
        ResetAll()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub() Forms.Main.Close())
    End Sub

    <Fact>
    Public Sub BoothComboItsLabelAndTheCashBoxAreNotUnderOtherControls()
        OnUi(Sub()
                 StartAs(2, "2222")
                 Dim f = Forms.TicketOfficeForm
                 For Each c As Control In {f.OptionComboBox2, f.InfoLabel10, f.EntryTextBox1}
                     Assert.Same(c, f.ContentPanel1.GetChildAtPoint(New Point(c.Left + c.Width \ 2, c.Top + c.Height \ 2)))
                 Next
             End Sub)
    End Sub

    ''' <summary>Whether the control shows something dark on the screen left of its arrows (a number, for a number box).</summary>
    Private Shared Function Drawn(c As Control) As Boolean
        Dim r = c.RectangleToScreen(New Rectangle(2, 2, c.Width - 22, c.Height - 4))
        Using b As New Bitmap(r.Width, r.Height), g = Graphics.FromImage(b)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            Return Enumerable.Range(0, r.Width * r.Height).Any(Function(i) b.GetPixel(i Mod r.Width, i \ r.Width).GetBrightness() < 0.4)
        End Using
    End Function

    <Fact>
    Public Sub SettingsTabShowsItsNumbersLeftOfTheirLabelsAndKeepsATypedOne()
        OnUi(Sub()
                 StartAs(3, "3333")
                 Dim mf = Forms.ManagerForm
                 mf.MainTabs.SelectedTab = mf.GeneralSettingsTab
                 ' The reprint limit typed over its stored 0, as a user types into the box.
                 mf.MaxCountUpDown.Focus()
                 mf.MaxCountUpDown.Controls.OfType(Of TextBox)().First().Text = "3"
                 Using New Dialogs()
                     mf.SaveSetting.PerformClick()
                 End Using
                 mf.Refresh()
                 Application.DoEvents()
                 For Each n In {mf.NUDInitialHour, mf.NUDInitialMin, mf.NUDFinalHour, mf.NUDFinalMin, mf.NUDTicketValidation, mf.MaxCountUpDown, mf.NUDAddedTime}
                     Assert.True(Drawn(n), n.Name & " shows no number")
                 Next
                 ' A right-to-left reader reads each caption, then the control on its left, on every tab (the
                 ' report's filters and totals among them), and no control is cut off at either side.
                 For Each tab As TabPage In mf.MainTabs.TabPages
                     mf.MainTabs.SelectedTab = tab
                     Application.DoEvents()
                     For Each flow In AllControls(tab).OfType(Of FlowLayoutPanel)()
                         Dim items = flow.Controls.Cast(Of Control)().Where(Function(c) c.Visible).ToList()
                         For i = 0 To items.Count - 1
                             Assert.True(items(i).Left >= 0 And items(i).Right <= flow.ClientSize.Width, tab.Text & ": " & items(i).Name & " is cut off")
                             If i < items.Count - 1 AndAlso TypeOf items(i) Is Label Then Assert.True(items(i + 1).Right <= items(i).Left And items(i + 1).Top < items(i).Bottom, tab.Text & ": " & items(i).Text & " is not right of its control")
                         Next
                     Next
                 Next
             End Sub)
        Assert.Equal("3", Psql("SELECT get_byte(""Settings"",2) FROM ""Settings"""))
    End Sub

    <Fact>
    Public Sub ManagerDialogsOpenAtTheSamePlaceEachTime()
        Psql("INSERT INTO ""Customers"" (""FullName"",""Mobile"") VALUES ('رضا','0912')")
        Psql("SELECT 1 FROM ""SaveFacture""(gen_random_uuid(),'1','500000','2','0',1,0,2,1::smallint,NULL::int,NULL,NULL::smallint,NULL::smallint,'1:1000000',0::smallint,NULL::int,0)")
        Dim places As New List(Of String)
        OnUi(Sub()
                 StartAs(3, "3333")
                 Dim mf = Forms.ManagerForm
                 mf.MainTabs.SelectedTab = mf.TabReport
                 mf.SearchFacture.PerformClick()
                 Dim opens As New List(Of Tuple(Of TabPage, Action)) From {
                     Tuple.Create(Of TabPage, Action)(mf.TabReport, Sub() DoubleClickCell(mf.DGVFacture, mf.FactureNumberColumn, 0)),
                     Tuple.Create(Of TabPage, Action)(mf.MuseumTab, Sub() mf.AddMuseumButton.PerformClick()),
                     Tuple.Create(Of TabPage, Action)(mf.TabUser, Sub() ClickCell(mf.DGVUser, mf.AccessCol, 0)),
                     Tuple.Create(Of TabPage, Action)(mf.Tab_Customer, Sub() ClickCell(mf.DGV_Customer, mf.EditCustomerButtonColumn, 0)),
                     Tuple.Create(Of TabPage, Action)(mf.TabReport, Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mf.CustomerComboBox, {EventArgs.Empty}))}
                 For Each o In opens
                     mf.MainTabs.SelectedTab = o.Item1
                     For i = 1 To 3
                         Using New Dialogs(Sub(f)
                                               places.Add(f.GetType().Name & " " & f.Bounds.ToString() & " " & (f.Bottom <= Screen.PrimaryScreen.Bounds.Height))
                                               f.DialogResult = DialogResult.Cancel
                                           End Sub)
                             o.Item2.Invoke()
                         End Using
                     Next
                 Next
             End Sub)
        Assert.Equal(15, places.Count)
        ' Each dialog three times at one place, whole on the screen.
        Assert.Equal(5, places.Distinct().Count())
        Assert.All(places, Sub(p) Assert.EndsWith(" True", p))
    End Sub

    <Fact>
    Public Sub ReporterSeesTheFirstTabLeftToTheRole()
        Psql("INSERT INTO ""Users"" (""UserID"",""FullName"",""PassWord"",""RollID"") VALUES (4,'گزارش‌گیر',decode(md5(decode(regexp_replace(encode('4444','hex'),'(..)','\100','g'),'hex')),'hex'),4)")
        OnUi(Sub()
                 StartAs(4, "4444")
                 Dim mf = Forms.ManagerForm
                 Assert.Same(mf.TabReport, mf.MainTabs.SelectedTab)
                 Assert.True(mf.TabReport.Visible, "the first tab is hidden")
                 Assert.NotNull(mf.CustomerComboBox.DataSource)
             End Sub)
    End Sub
End Class
