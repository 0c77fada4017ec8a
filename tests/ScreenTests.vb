' What a user can see and reach on the screens at 1024x768 (issue 17): the booth's side panel, the
' ticket details dialog and a reporter's first tab. Each test starts the program as a user does
' (TestSupport.StartAs) over a fresh database.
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

    <Fact>
    Public Sub TicketDetailsOpenAtTheSamePlaceEachTime()
        Psql("SELECT 1 FROM ""SaveFacture""(gen_random_uuid(),'1','500000','2','0',1,0,2,1::smallint,NULL::int,NULL,NULL::smallint,NULL::smallint,'1:1000000',0::smallint,NULL::int,0)")
        Dim places As New List(Of Rectangle)
        OnUi(Sub()
                 StartAs(3, "3333")
                 Dim mf = Forms.ManagerForm
                 mf.MainTabs.SelectedTab = mf.SettingsTab
                 mf.BrowseButton.PerformClick()
                 For i = 1 To 3
                     Using New Dialogs(Sub(f)
                                           places.Add(f.Bounds)
                                           f.DialogResult = DialogResult.Cancel
                                       End Sub)
                         GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mf.DetailsGrid, {New DataGridViewCellEventArgs(mf.FactureNumberColumn.Index, 0)})
                     End Using
                 Next
             End Sub)
        Assert.Equal(3, places.Count)
        Assert.Equal(places(0), places(2))
        Assert.True(places(2).Bottom <= Screen.PrimaryScreen.Bounds.Height, "dialog below the screen edge")
    End Sub

    <Fact>
    Public Sub ReporterSeesTheFirstTabLeftToTheRole()
        Psql("INSERT INTO ""Users"" (""UserID"",""FullName"",""PassWord"",""RollID"") VALUES (4,'گزارش‌گیر',decode(md5(decode(regexp_replace(encode('4444','hex'),'(..)','\100','g'),'hex')),'hex'),4)")
        OnUi(Sub()
                 StartAs(4, "4444")
                 Dim mf = Forms.ManagerForm
                 Assert.Same(mf.SettingsTab, mf.MainTabs.SelectedTab)
                 Assert.True(mf.SettingsTab.Visible, "the first tab is hidden")
                 Assert.NotNull(mf.CustomerComboBox.DataSource)
             End Sub)
    End Sub
End Class
