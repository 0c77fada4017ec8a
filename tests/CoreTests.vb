' The start: settings file, Main, Login to the role screen, change password; and the settings
' calls of DatabaseHelper.
Imports System.IO
Imports App
Imports TicketManager

Public Class CoreTests
    Implements IDisposable

    Public Sub New()
        ResetAll()
        ' The booth opens from minute 0 to 1439 (Settings bytes 3-4 closing, 5-6 opening time).
        Psql("UPDATE ""Settings"" SET ""Settings""=decode($$010a03059f0000$$,$$hex$$)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub() TicketManager.My.MyProject.Forms.Main.Close())
    End Sub

    ''' <summary>Main loads as at the start, then Login in start mode gets the role and password and is clicked.</summary>
    Private Function LogIn(roll As Integer, password As String) As Login
        Dim lg As Login = Nothing
        OnUi(Sub()
                 ' Under the runner My.Application.Info describes the runner: point it at the program,
                 ' and let Main start beside other running copies.
                 GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TicketManager.My.MyProject.Application, New ApplicationServices.AssemblyInfo(GetType(Main).Assembly))
                 ReceiptUtilities.Company.AllowMultipleInstances = True
                 Using New Dialogs()
                     TicketManager.My.MyProject.Forms.Main.Show()
                     lg = TicketManager.My.MyProject.Forms.Login
                     lg.CloseButton.Visible = False
                     lg.Show(TicketManager.My.MyProject.Forms.Main)
                     lg.RollComboBox.SelectedValue = CByte(roll)
                     lg.PasswordTextBox.Text = password
                     lg.LoginButton.PerformClick()
                 End Using
             End Sub)
        Return lg
    End Function

    Private Function RoleForms() As String()
        Dim names As String() = Nothing
        OnUi(Sub() names = TicketManager.My.MyProject.Forms.Main.MdiChildren.Select(Function(f) f.GetType().Name).ToArray())
        Return names
    End Function

    <Theory>
    <InlineData(1, "1111", "ConductorForm")>
    <InlineData(2, "2222", "TicketOfficeForm")>
    <InlineData(3, "3333", "ManagerForm")>
    Public Sub Login_OpensTheRoleScreen(roll As Integer, password As String, screen As String)
        Dim lg = LogIn(roll, password)
        Assert.Equal(DialogResult.OK, lg.DialogResult)
        Assert.Equal({screen}, RoleForms())
        Assert.Equal(roll, CInt(ReceiptUtilities.CurrentService.Status))
        Assert.Equal(1, ReceiptUtilities.Company.StoreID)
        Assert.True(File.Exists(Path.Combine(BinDir, "LastUD.Valtetec")))
    End Sub

    <Fact>
    Public Sub Login_WrongPasswordShowsTheError()
        Dim lg = LogIn(2, "1111")
        Assert.True(lg.ErrorLabel.Visible)
        Assert.Equal("کلمه عبور اشتباه است", lg.ErrorLabel.Text)
        Assert.Equal({"Main2"}, RoleForms())
    End Sub

    <Fact>
    Public Sub ChangePass_RefusesWrongOldPasswordThenSavesAndLogsIn()
        LogIn(3, "3333")
        Dim shown As List(Of String) = Nothing
        OnUi(Sub()
                 Using d As New Dialogs()
                     Dim cp = TicketManager.My.MyProject.Forms.ChangePass
                     cp.UserID = 2 : cp.RollID = 2 : cp.PassWord = True
                     cp.Show()
                     cp.OldPasswordBox.Text = "9999" : cp.NewPasswordBox.Text = "5555" : cp.RepeatPasswordBox.Text = "5555"
                     cp.SaveButton.PerformClick()
                     cp.OldPasswordBox.Text = "2222"
                     cp.SaveButton.PerformClick()
                     shown = d.Shown
                 End Using
                 TicketManager.My.MyProject.Forms.Main.Close()
             End Sub)
        Assert.Equal({"نام کاربری یا کلمه عبور اشتباه است!", "تغییرات با موفقیت ذخیره گردید."}, shown)
        LogIn(2, "5555")
        Assert.Equal({"TicketOfficeForm"}, RoleForms())
    End Sub

    ' The settings file as Main unwraps it; the query runs on the SQLite copy.
    Private Sub UnwrapSettings(Optional sql As String = "")
        ReceiptUtilities.CopyWithoutHeader(Path.Combine(BinDir, "Appett.ASI"), Path.Combine(BinDir, "AppSett.mdb"))
        If sql <> "" Then Shell("sqlite3 '" & Path.Combine(BinDir, "AppSett.mdb") & "' """ & sql & """")
        DatabaseHelper.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\AppSett.mdb;Persist Security Info=True;Jet OLEDB:Database Password='x'"
    End Sub

    <Fact>
    Public Sub LoadSettings_ReadsTheWrappedFile()
        UnwrapSettings("UPDATE Settings SET SettingValue='2' WHERE SettingName='PriceUnit'")
        Assert.True(DatabaseHelper.LoadSettings())
        Assert.Equal("Data Source = localhost; Initial Catalog = TicketManager;uid = ticket; password = ticket;", DatabaseHelper.ConnectionString)
        Assert.Equal("PDF", DatabaseHelper.PrinterName)
        Assert.True(DatabaseHelper.FastPrint)
        Assert.Equal("Saman,LAN,127.0.0.1,17000,SSP,QR", ReceiptUtilities.Company.POSType)
        Assert.Equal(ReceiptUtilities.SortOrder.None, ReceiptUtilities.Company.SortOrder)
        Assert.Equal(ReceiptUtilities.SaleChannel.Online, ReceiptUtilities.Company.PriceUnit)
        Assert.True(ReceiptUtilities.CurrentPermissions.CashEnabled And ReceiptUtilities.CurrentPermissions.CardEnabled)
    End Sub

    <Fact>
    Public Sub LoadSettings_RefusesMissingFileOrSecurityLevel()
        DatabaseHelper.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\NoSuch.mdb"
        Assert.False(DatabaseHelper.LoadSettings())
        Assert.Equal("اطلاعات اولیه موجود نمی‌باشد!", DatabaseHelper.MessageText)
        UnwrapSettings("DELETE FROM Settings WHERE SettingName='SecurityLevel'")
        Assert.False(DatabaseHelper.LoadSettings())
        Assert.Equal("نرم افزار شما نا معتبر است!", DatabaseHelper.MessageText)
    End Sub

    <Fact>
    Public Sub SaveSettings_UpdatesOrAddsRows()
        UnwrapSettings()
        Assert.True(DatabaseHelper.SaveSettings({"StoreID", "GetLog"}, {"7", "True"}))
        Dim rows = Shell("sqlite3 '" & Path.Combine(BinDir, "AppSett.mdb") & "' ""SELECT SettingName||'='||SettingValue FROM Settings WHERE SettingName IN ('StoreID','GetLog') ORDER BY 1""")
        Assert.Equal("GetLog=True" & vbLf & "StoreID=7" & vbLf, rows)
    End Sub

    <Fact>
    Public Sub LoadAppSettings_ReadsTheServerSettingsRow()
        Psql("UPDATE ""Settings"" SET ""HeritageName""=concat($$Owner$$,chr(9),$$Museum$$,chr(9),$$Site$$), ""AddedTime""=15, ""Settings""=decode($$050a0300200040$$,$$hex$$)")
        UnwrapSettings()
        DatabaseHelper.LoadSettings()
        Assert.True(DatabaseHelper.LoadAppSettings())
        Assert.Equal({"Owner", "Museum", "Site"}, {ReceiptUtilities.Company.OwnerName, ReceiptUtilities.Company.MuseumName, ReceiptUtilities.Company.Website})
        Assert.Equal(15, ReceiptUtilities.Company.Sequence)
        Assert.True(ReceiptUtilities.Company.GroupTicket And ReceiptUtilities.Company.HasSeller And Not ReceiptUtilities.Company.SingleReceipt)
        Assert.Equal({10US, 3US}, {ReceiptUtilities.Company.ValidityTime, ReceiptUtilities.Company.ReprintLimit})
        Assert.Equal(32, ReceiptUtilities.Company.Margin)
        Assert.Equal(64, ReceiptUtilities.Company.Copies)
    End Sub
End Class
