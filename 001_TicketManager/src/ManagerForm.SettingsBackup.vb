' This partial form copies receipt and company settings from its controls into
' ReceiptUtilities.Company and saves them through DatabaseHelper. It also lets the user attach or
' clear two logo images and back up or restore the SQL Server database. A restore starts in
' RestoreBackup_Click, which may first call BackupBut_Click, then runs RestoreDatabase and reloads
' the cached lists from DatabaseHelper. Focus handlers call ReceiptUtilities.SelectEnglishInput or
' SelectPersianInput for the paired English and Persian text boxes.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Threading
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO
Imports App
Partial Public Class ManagerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Company field is assigned from the form before SaveAppSettings runs, so the save
    ''' always writes the whole set, including fields the user did not touch.
    ''' </summary>
    Private Sub SaveTicket_Click(sender As Object, e As EventArgs) Handles SaveSetting.Click
        ReceiptUtilities.Company.LogoImage = LogoPic.Image
        ReceiptUtilities.Company.SecondaryLogo = LogoPic2.Image
        ReceiptUtilities.Company.OwnerName = StoreNameTxt.Text
        ReceiptUtilities.Company.EnglishOwnerName = StoreName_EnTxt.Text
        ReceiptUtilities.Company.MuseumName = DepartmentTopicTxt.Text
        ReceiptUtilities.Company.EnglishMuseumName = DepartmentTopicTxt_En.Text
        ReceiptUtilities.Company.Website = MainDepartmentTopicTxt.Text
        ReceiptUtilities.Company.Email = MainDepartmentTopicTxt_En.Text
        ReceiptUtilities.Company.HeaderMessage = HeaderTxt.Text
        ReceiptUtilities.Company.EnglishHeaderMessage = HeaderTxt_En.Text
        ' CUShort throws OverflowException for negative values or values above 65535, so the range
        ' of the NumericUpDown must stay within that.
        ReceiptUtilities.Company.ValidityTime = CUShort(NUDTicketValidation.Value)
        ReceiptUtilities.Company.ReprintLimit = CUShort(MaxCountUpDown.Value)
        ReceiptUtilities.Company.FooterMessage = FishMessageTxt.Text
        ReceiptUtilities.Company.EnglishFooterMessage = FishMessage_EnTxt.Text
        ' Copies receives a count of minutes built from the initial hour and minute pickers, for
        ' example 8 h 30 min gives 8*60+30 = 510.
        ReceiptUtilities.Company.Copies = CInt(NUDInitialHour.Value * 60 + NUDInitialMin.Value)
        ' The final hour and minute are combined the same way, and CShort throws if the total
        ' exceeds 32767.
        ReceiptUtilities.Company.Margin = CShort(NUDFinalHour.Value * 60 + NUDFinalMin.Value)
        ReceiptUtilities.Company.GroupTicket = RBGroup.Checked
        ReceiptUtilities.Company.SingleReceipt = RBTotally.Checked
        ReceiptUtilities.Company.HasSeller = CBTicketSeller.Checked
        ' Small paper only when RBSmall is checked, otherwise Large.
        ReceiptUtilities.Company.PaperScale = If(RBSmall.Checked, ReceiptUtilities.PaperScale.Small, ReceiptUtilities.PaperScale.Large)
        ReceiptUtilities.Company.Sequence = CInt(NUDAddedTime.Value)
        If DatabaseHelper.SaveAppSettings() Then
            MsgBox("تغییرات با موفقیت ثبت شد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Else
            MsgBox("خطا در ثبت اطلاعات!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
        End If
        ' Settings are reloaded whether or not the save succeeded, so Company holds what the
        ' database returns afterwards.
        DatabaseHelper.LoadAppSettings()
    End Sub

    ''' <summary>
    ''' Atach and Atach2 share this handler, and the parameter is typed as Button. A sender whose
    ''' name contains "2" fills the second picture box.
    ''' </summary>
    Private Sub ChoosePicture_Click(sender As Button, e As EventArgs) Handles Atach.Click, Atach2.Click
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
        ofd.Filter = "PNG Files|*.png"
        ofd.FilterIndex = 3
        ofd.RestoreDirectory = True
        Dim PicFile As FileInfo
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            PicFile = New FileInfo(ofd.FileName)
            ' The limit is 50000 bytes. A larger file shows an error, and neither picture box
            ' changes.
            If PicFile.Length > 50000.0 Then
                MsgBox("حجم فایل مورد نظر بیش از حدمجاز 50kB است!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Else
                If sender.Name.Contains("2") Then
                    ' Only ImageLocation is set here. The picture box loads the file, and the
                    ' Company logo fields change only when SaveTicket_Click copies Image.
                    LogoPic2.ImageLocation = ofd.FileName
                    LogoPic2.BackColor = Color.Silver
                Else
                    LogoPic.ImageLocation = ofd.FileName
                    LogoPic.BackColor = Color.Silver
                End If
            End If
        End If
    End Sub

    Private Sub ClearPicture_Click(sender As Button, e As EventArgs) Handles DelLogo.Click, DelLogo2.Click
        ' The button named like DelLogo clears the logo, any other sender clears the icon.
        If sender.Name = DelLogo.Name Then
            ' This clears only the picture box. The stored logo stays until the settings are
            ' saved.
            LogoPic.Image = Nothing
        Else
            LogoPic2.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' This method is public and takes no parameters, so RestoreBackup_Click can call it directly.
    ''' It still handles BackupBut.Click through relaxed delegate conversion.
    ''' </summary>
    Public Sub BackupBut_Click() Handles BackupBut.Click
        Dim fbd As New FolderBrowserDialog
        If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim PathStr As String = fbd.SelectedPath
            Using DB_Con As New SqlConnection(DatabaseHelper.ConnectionString)
                Dim DB_cmd As New SqlCommand
                Dim DB_da As New SqlDataAdapter(DB_cmd)
                ' A timeout of 0 means the backup command never times out, however large the
                ' database is.
                DB_cmd.CommandTimeout = 0
                DB_cmd.Connection = DB_Con
                DB_cmd.CommandType = CommandType.Text
                DB_Con.Open()
                Try
                    ' The database name and the target file are passed as parameters rather than
                    ' joined into the SQL text.
                    DB_cmd.CommandText = "BACKUP DATABASE @DbName TO DISK = @BackupFile;"
                    DB_cmd.Parameters.AddWithValue("@DbName", DatabaseHelper.DatabaseName)
                    ' The file is named "Ticket" plus the BarcodeText of the current Persian date
                    ' plus ".bak", inside the chosen folder.
                    DB_cmd.Parameters.AddWithValue("@BackupFile", PathStr & "\Ticket" & DatabaseHelper.GetPersianDate().BarcodeText.ToString & ".bak")
                    DB_cmd.ExecuteNonQuery()
                    MsgBox("تهیه نسخه پشتیبان با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "پیام")
                Catch ex As Exception
                    MsgBox("در گرفتن نسخه پشتیبانی مشکلی وجود دارد!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                End Try
                DB_Con.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The user picks a .bak file and can choose to back up first. The database is then restored
    ''' and every cached list is reloaded.
    ''' </summary>
    Private Sub RestoreBackup_Click(sender As Object, e As EventArgs) Handles RestoreBut.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Backup Files|*.bak"
        ofd.FilterIndex = 3
        ofd.RestoreDirectory = True
        Dim FilePath As String
        Dim Answer As MsgBoxResult
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            FilePath = ofd.FileName
            Try
                Answer = MsgBox("آیا می‌خواهید از اطلاعات قبلی نسخه پشتیبان تهیه کنید؟", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "اخطار")
                If Answer = MsgBoxResult.Yes Then
                    ' Answering Yes runs a backup and leaves Answer as Yes, so the restore follows
                    ' without the second confirmation. This happens even if the folder dialog is
                    ' cancelled.
                    BackupBut_Click()
                Else
                    Answer = MsgBox("اطلاعات جدید شما پاک خواهد شد. آیا مطمئن هستید؟", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "اخطار")
                End If
                If Answer = MsgBoxResult.Yes Then
                    RestoreDatabase(FilePath)
                    Thread.Sleep(1000)
                    DatabaseHelper.LoadCustomerCategories()
                    DatabaseHelper.LoadMuseums()
                    DatabaseHelper.LoadItems()
                    DatabaseHelper.LoadUsers()
                    DatabaseHelper.ExportMuseumImages()
                    ' LastUpdate is stamped with the current date's barcode text after the reload.
                    ReceiptUtilities.Company.LastUpdate = ReceiptUtilities.CurrentDate.BarcodeText
                End If
            Catch ex As Exception
                MsgBox("در بازیابی اطلاعات مشکلی وجود دارد!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                ' A second box shows the full exception text, including failures that
                ' RestoreDatabase lets escape.
                MsgBox("RestoreDatabase" & ex.ToString)
            End Try
        End If
    End Sub

    Private Sub RestoreDatabase(DatabasePath As String)
        Using MyDbConnection As New SqlConnection(DatabaseHelper.ConnectionString)
            Dim MyDbCommand As New SqlCommand
            Dim MyDbAdapter = New SqlDataAdapter(MyDbCommand)
            Dim LogicalDataFile As New DataTable
            Dim LogicalLogFile As New DataTable
            ' Doubling "]" keeps the name valid as a bracketed identifier. Doubling "'" in the
            ' path keeps it valid inside an N'...' literal.
            Dim SafeDbName As String = "[" & Replace(DatabaseHelper.DatabaseName, "]", "]]") & "]"
            Dim SafePath As String = Replace(DatabasePath, "'", "''")
            MyDbCommand.CommandTimeout = 0
            MyDbCommand.Connection = MyDbConnection
            MyDbCommand.CommandType = CommandType.Text
            MyDbConnection.Open()
            Dim LogicalFNAME As String = ""
            ' The database name is quoted by doubling single quotes, because this query is built
            ' as text.
            MyDbCommand.CommandText = "select a.name, b.name as 'Logical filename', b.filename from sys.sysdatabases a inner join sys.sysaltfiles b on a.dbid = b.dbid where a.name='" & Replace(DatabaseHelper.DatabaseName, "'", "''") & "'"
            LogicalDataFile = New DataTable
            MyDbAdapter.Fill(LogicalDataFile)
            MyDbConnection.Close()
            MyDbConnection.Open()
            ' Setting the database offline with rollback immediate rolls back open transactions
            ' and disconnects other sessions. It is then brought online again.
            MyDbCommand.CommandText = "USE master; alter database " & SafeDbName & " set offline with rollback immediate alter database " & SafeDbName & " set online;"
            MyDbCommand.ExecuteNonQuery()
            Try
                ' The tail log goes beside the chosen file, with every ".bak" removed from the
                ' path and "log.bak" appended, so D:\b\Ticket1.bak gives D:\b\Ticket1log.bak.
                ' Errors in this block are swallowed, so a failed log backup, for example under
                ' simple recovery, does not stop the restore.
                MyDbCommand.CommandText = "USE master; BACKUP LOG " & SafeDbName & " TO DISK = N'" & SafePath.Replace(".bak", "") & "log.bak';"
                MyDbCommand.ExecuteNonQuery()
                MyDbCommand.CommandText = "ALTER DATABASE " & SafeDbName & " SET RECOVERY SIMPLE"
                MyDbCommand.ExecuteNonQuery()
                MyDbCommand.CommandText = "ALTER DATABASE " & SafeDbName & " SET RECOVERY FULL"
                MyDbCommand.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            ' The statement takes the database offline and online again before RESTORE ... WITH
            ' REPLACE overwrites it from the chosen file.
            Dim RestoreCmd As String = "USE master; alter database " & SafeDbName & " set offline with rollback immediate alter database " & SafeDbName & " set online RESTORE DATABASE " & SafeDbName & " FROM DISK = N'" & SafePath & "' WITH "
            MyDbCommand.CommandText = RestoreCmd + " REPLACE;"
            Try
                MyDbCommand.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("RestoreDatabase" & ex.ToString)
                RestoreCmd = RestoreCmd + " REPLACE;"
                MyDbCommand.CommandText = RestoreCmd
                MyDbCommand.ExecuteNonQuery()
            End Try
            ' This success message is reached only if a restore statement completed without an
            ' exception.
            MsgBox("بازیابی اطلاعات با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "پیام")
            MyDbConnection.Close()
        End Using
    End Sub

    ''' <summary>
    ''' This runs when any of the three English text boxes gains focus.
    ''' </summary>
    Private Sub OpenFirstScreen_Click(sender As Object, e As EventArgs) Handles StoreName_EnTxt.GotFocus, FishMessage_EnTxt.GotFocus, HeaderTxt_En.GotFocus
        ReceiptUtilities.SelectEnglishInput()
    End Sub

    ''' <summary>
    ''' This runs when any of the three Persian text boxes gains focus.
    ''' </summary>
    Private Sub OpenSecondScreen_Click(sender As Object, e As EventArgs) Handles FishMessageTxt.GotFocus, StoreNameTxt.GotFocus, HeaderTxt.GotFocus
        ReceiptUtilities.SelectPersianInput()
    End Sub
End Class
