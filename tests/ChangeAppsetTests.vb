' ChangeAppset, driven through its form's buttons: the settings file chosen and converted
' both ways, the setup scripts beside the program, and a database restored from a chosen backup.
Imports System.IO

Public Class ChangeAppsetTests
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "changeappset-tests")

    Public Sub New()
        If Directory.Exists(_dir) Then Directory.Delete(_dir, True)
        Directory.CreateDirectory(_dir)
    End Sub

    ''' <summary>Shows the form with its SQL boxes set to the local server, the sample login and the Melrerex database.</summary>
    Private Shared Sub ShowConnectedToMelrerex(form As ChangeAppset.ChangeAppset1)
        form.Show()
        form.InputTextBoxSeven.Text = "localhost"
        form.InputTextBoxSix.Text = ""
        form.InputTextBoxNine.Text = "ticket"
        form.InputTextBoxEight.Text = "ticket"
        form.DatabaseTextBox.Text = "Melrerex"
    End Sub

    <Fact>
    Public Sub ChosenSettingsFileIsUnwrappedAndWrappedBackByteExactAndTicketManagerReadsIt()
        Dim original As Byte() = Enumerable.Range(0, 3000).Select(Function(i) CByte((i * 37) Mod 256)).ToArray()
        Dim wrappedBytes = {CByte(&H47)}.Concat(original).Concat({CByte(0)}).ToArray()
        Dim wrapped = Path.Combine(_dir, "AppSett.Appset")
        Dim plain = Path.Combine(_dir, "AppSett.xml")
        File.WriteAllBytes(wrapped, wrappedBytes)
        OnUi(Sub()
                 Using form As New ChangeAppset.ChangeAppset1(), answers As New Dialogs(Choose(wrapped))
                     form.Show()
                     form.ActionButtonSix.PerformClick()
                     Assert.Equal(wrapped, form.FilePathTextBox.Text)
                     form.ActionButtonSeven.PerformClick()
                     Assert.Equal(original, File.ReadAllBytes(plain))
                     form.ActionButtonEight.PerformClick()
                     Assert.Equal({"DialogForm", "Done", "Done"}, answers.Shown.ToArray())
                 End Using
             End Sub)
        Assert.Equal(wrappedBytes, File.ReadAllBytes(wrapped))
        Assert.False(File.Exists(plain))
        ' TicketManager unwraps the same file the same way (Appett.ASI -> AppSett.mdb).
        Dim unwrapped = Path.Combine(_dir, "AppSett.mdb")
        App.ReceiptUtilities.CopyWithoutHeader(wrapped, unwrapped)
        Assert.Equal(original, File.ReadAllBytes(unwrapped))
    End Sub

    <Fact>
    Public Sub SetupScriptBesideTheProgramRunsAgainstTheServerBatchByBatch()
        Shell("bash 001_TicketManager/db/create-db.sh && bash 002_ChangeAppset/db/create-db.sh")
        ' "test.txt" is one of the script names RunSetupScripts looks for beside the program.
        Dim script = Path.Combine(Application.StartupPath, "test.txt")
        Shell("PGPASSWORD=ticket dropdb -h localhost -U ticket --if-exists ScriptDb")
        File.WriteAllText(script, "CREATE DATABASE ScriptDb" & vbLf & "GO" & vbLf & "USE ScriptDb" & vbLf & "GO" & vbLf &
                          "CREATE TABLE Visitors (ID int IDENTITY(1,1) PRIMARY KEY, FullName nvarchar(50) NOT NULL, Tickets int)" & vbLf & "GO" & vbLf &
                          "INSERT INTO Visitors (FullName, Tickets) VALUES (N'Sara', 2)" & vbLf & "INSERT INTO Visitors (FullName, Tickets) VALUES (N'Reza', 3)" & vbLf & "GO" & vbLf &
                          "use Melrerex" & vbLf & "GO" & vbLf &
                          "INSERT INTO tblSetting (SettingName, SettingValue) VALUES (N'ScriptRow', 7)" & vbLf & "GO" & vbLf &
                          "INSERT INTO tblSetting (SettingName, SettingValue) VALUES (N'GOLNAR', 5)" & vbLf & "GO" & vbLf &
                          "UPDATE tblSetting SET SettingValue = 1 WHERE SettingName = N'Option3'" & vbLf)
        Try
            OnUi(Sub()
                     Using form As New ChangeAppset.ChangeAppset1(), answers As New Dialogs()
                         ShowConnectedToMelrerex(form)
                         form.ActionButton122.PerformClick()
                         Assert.Equal({"تم التغيير بنجاح"}, answers.Shown.ToArray())
                     End Using
                 End Sub)
        Finally
            File.Delete(script)
        End Try
        Using cn As New SqlConnection("Data Source=localhost;Initial Catalog=Melrerex;uid=ticket;password=ticket")
            Dim rows As New DataTable
            Dim da As New SqlDataAdapter(New SqlCommand("SELECT SettingValue FROM tblSetting WHERE SettingName IN (N'ScriptRow', N'GOLNAR', N'Option3') ORDER BY SettingValue DESC", cn))
            da.Fill(rows)
            Assert.Equal({7, 5, 1}, rows.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToArray())
        End Using
        Dim visitors As New DataTable
        Call New SqlDataAdapter(New SqlCommand("SELECT ID, FullName, Tickets FROM Visitors ORDER BY ID", New SqlConnection("Data Source=localhost;Initial Catalog=ScriptDb;uid=ticket;password=ticket"))).Fill(visitors)
        Assert.Equal({"1|Sara|2", "2|Reza|3"}, visitors.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
    End Sub
    <Fact>
    Public Sub DatabaseIsRestoredFromAChosenBackupFile()
        Shell("bash 001_TicketManager/db/create-db.sh && bash 002_ChangeAppset/db/create-db.sh")
        Dim backup = Path.Combine(_dir, "Melrerex.sql")
        Using cn As New SqlConnection("Data Source=localhost;Initial Catalog=Melrerex;uid=ticket;password=ticket")
            cn.Open()
            Call New SqlCommand("BACKUP DATABASE [Melrerex] TO DISK = N'" & backup & "'", cn).ExecuteNonQuery()
            Call New SqlCommand("INSERT INTO tblSetting (SettingName, SettingValue) VALUES (N'Later', 1)", cn).ExecuteNonQuery()
        End Using
        OnUi(Sub()
                 Using form As New ChangeAppset.ChangeAppset1(), answers As New Dialogs(Choose(backup))
                     ShowConnectedToMelrerex(form)
                     form.ActionButton15.PerformClick()
                     Assert.Equal({"DialogForm", "عملیات با موفقیت به اتمام رسید"}, answers.Shown.ToArray())
                 End Using
             End Sub)
        Dim rows As New DataTable
        Call New SqlDataAdapter(New SqlCommand("SELECT SettingName FROM tblSetting", New SqlConnection("Data Source=localhost;Initial Catalog=Melrerex;uid=ticket;password=ticket"))).Fill(rows)
        Assert.Equal(16, rows.Rows.Count)
        Assert.DoesNotContain("Later", rows.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        ' A database that is not there yet asks for a folder first; with none chosen, its error is shown.
        OnUi(Sub()
                 Using form As New ChangeAppset.ChangeAppset1(), answers As New Dialogs(Choose(backup))
                     ShowConnectedToMelrerex(form)
                     form.DatabaseTextBox.Text = "NoSuchDb"
                     form.ActionButton15.PerformClick()
                     ' The file and folder dialogs, then the folder's error before the restore's own.
                     Assert.Equal({"DialogForm", "DialogForm"}, answers.Shown.Take(2))
                     Assert.Contains("path", answers.Shown(2))
                 End Using
             End Sub)
    End Sub
End Class
