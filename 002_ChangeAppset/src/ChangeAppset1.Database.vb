Imports System.IO
Imports System.IO.Compression
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Security.AccessControl

Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Private Sub CreateDatabase(bodyp As String, scsb1 As SqlConnectionStringBuilder, failedMsg As String)

        Dim query As String = ""
        Dim faConn As New SqlClient.SqlConnection(scsb1.ConnectionString)
        ' Doubling "]" keeps the name valid inside the [ ] delimiters used in every statement
        ' below.
        Dim catalog As String = scsb1.InitialCatalog.Replace("]", "]]")
        Try

            Dim n As Integer
            Dim sqlDelCmd As New SqlClient.SqlCommand
            Dim sqlDelDa As New SqlClient.SqlDataAdapter(sqlDelCmd)
            Dim faDataTable As New DataTable
            Dim faDataTable2 As New DataTable
            ' Zero removes the command time limit, since a restore can run for a long time.
            sqlDelCmd.CommandTimeout = 0
            sqlDelCmd.Connection = faConn
            sqlDelCmd.CommandType = CommandType.Text
            faConn.Open()
            ' Switching to single user with immediate rollback ends other sessions, so the later
            ' offline, restore and file changes are not blocked by open connections.
            sqlDelCmd.CommandText = "use master ALTER DATABASE [" + catalog + "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE ALTER DATABASE [" + catalog + "] SET MULTI_USER"
            n = sqlDelCmd.ExecuteNonQuery
            ' A failure while taking the database offline, bringing it online or restoring is
            ' swallowed, and the file step below still runs.
            Try
                sqlDelCmd.CommandText = "use master ALTER DATABASE [" + catalog + "] SET OFFLINE WITH ROLLBACK IMMEDIATE"
                n = sqlDelCmd.ExecuteNonQuery
                sqlDelCmd.CommandText = "use master ALTER DATABASE [" + catalog + "] SET ONLINE"
                n = sqlDelCmd.ExecuteNonQuery
                sqlDelCmd.CommandText = "use master RESTORE DATABASE [" + catalog + "] FROM  DISK = N'" + bodyp.Replace("file://", "").Replace("'", "''") + "' WITH  FILE = 1,  NOUNLOAD,  REPLACE,  STATS = 5"
                n = sqlDelCmd.ExecuteNonQuery
            Catch ex As Exception

            End Try

            query = "use master ALTER DATABASE [" + catalog + "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE ALTER DATABASE [" + catalog + "] MODIFY FILE (Name= [" + catalog + "_log], FILENAME = '" + Replace(bodyp, "'", "''") + "') ALTER DATABASE [" + catalog + "] SET MULTI_USER"
            sqlDelCmd.CommandText = query + "   "
            Try
                n = sqlDelCmd.ExecuteNonQuery
            Catch ex As Exception
                Dim errResult = MsgBox("Error in Database" & ex.ToString)
                ' A second failure here is not caught. It propagates to the caller after Finally
                ' disposes the connection.
                query += "   "
                sqlDelCmd.CommandText = query
                n = sqlDelCmd.ExecuteNonQuery
            End Try

            Dim result = MsgBox("عملیات با موفقیت به اتمام رسید", MsgBoxStyle.MsgBoxRtlReading, "پایان")
            faConn.Close()
        Finally
            If (faConn IsNot Nothing) Then faConn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' No catalog is given, so this checks only that the server is reachable and the login is
    ''' accepted. Any failure returns False.
    ''' </summary>
    Private Function TestConnection(ByVal scsb1 As SqlConnectionStringBuilder) As Boolean
        Dim faConn As New SqlClient.SqlConnection(ServerLogin(scsb1))
        Try
            Try
                faConn.Open()
                faConn.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        Finally
            If (faConn IsNot Nothing) Then faConn.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' This also fails when the named database is missing or the login cannot open it.
    ''' </summary>
    Private Function TestConnectionWithCatalog(ByVal scsb1 As SqlConnectionStringBuilder) As Boolean
        Dim faConn As New SqlClient.SqlConnection(scsb1.ConnectionString)
        Try
            Try
                faConn.Open()
                faConn.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        Finally
            If (faConn IsNot Nothing) Then faConn.Dispose()
        End Try
    End Function

    Private Sub GrantFolderAccess(folder As String)
        Dim info As New DirectoryInfo(folder)

        '-- Creates a new ACL for the folder:
        Dim acl As New DirectorySecurity()

        '-- Add the FileSystemAccessRule to the security settings: 
        acl.AddAccessRule(New FileSystemAccessRule("Everyone", FileSystemRights.Modify, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))

        '-- Set the new access settings:
        info.SetAccessControl(acl)

    End Sub

    Private Sub SaveSelection(sender As System.Windows.Forms.CheckBox, e As System.EventArgs)

        Try
            ' Saving runs only while _isBusy is True. Otherwise the change is ignored.
            If Not (_isBusy) Then : Exit Sub : End If
            ' CInt(True) is -1 in VB, so negating it stores 1 for checked and 0 for unchecked.
            Dim ichecked As Integer = -CInt(sender.Checked)
            Dim strSql As String = ""

            ' The match is on the control's Name. A sender not listed leaves strSql empty, and
            ' only the "use" statement runs.
            If sender.Name = IncludeSchemaCheckBox.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'IncludeSchema'"
            ElseIf sender.Name = IncludeDataCheckBox.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'IncludeData'"
            ElseIf sender.Name = OptionCheckBox3.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option3'"
            ElseIf sender.Name = OptionCheckBox4.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option4'"
            ElseIf sender.Name = OptionCheckBox5.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option5'"
            ElseIf sender.Name = OptionCheckBox7.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option7'"
            ElseIf sender.Name = OptionCheckBox8.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option8'"
            ElseIf sender.Name = OptionCheckBox9.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option9'"
            ElseIf sender.Name = OptionCheckBox6.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option6'"
            ElseIf sender.Name = OptionCheckBox10.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option10'"
            ElseIf sender.Name = OptionCheckBox11.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option11'"
            ElseIf sender.Name = OptionCheckBox122.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option122'"
            ElseIf sender.Name = DropExistingCheckBox.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'DropExisting'"
            ElseIf sender.Name = OptionCheckBox16.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option16'"
            ElseIf sender.Name = OptionCheckBox17.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option17'"
            ElseIf sender.Name = OptionCheckBox182.Name Then
                strSql = "update tblSetting set tblSetting.SettingValue = " & ichecked & " where tblSetting.SettingName = N'Option182'"
            End If
            Dim cn As New SqlClient.SqlConnection(_selectedPath)
            Try
                Dim cmd As New SqlClient.SqlCommand
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text


                Dim da As New SqlClient.SqlDataAdapter(cmd)
                Try

                    cn.Open()
                    ' The "use" prefix runs the update against Melrerex, whatever catalog
                    ' _selectedPath names.
                    cmd.CommandText = "use Melrerex " + strSql
                    Dim I As Integer = cmd.ExecuteNonQuery
                    cn.Close()
                    Dim a = MsgBox("عملیات با موفقیت به اتمام رسید", MsgBoxStyle.MsgBoxRtlReading, "پایان")
                Catch ex As Exception
                    Dim a = MsgBox(ex.Message)
                End Try
            Finally
                If Not (cn Is Nothing) Then cn.Dispose()
            End Try
        Catch ex As Exception
            Dim a As MsgBoxResult = MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub LoadRecords(sender As System.Object, e As System.EventArgs) Handles ActionButton17.Click

        ' Errors reaching this level are discarded without any message.
        Try
            Dim strJozTarh As String = ""
            Dim intYear As Integer
            Dim intDay As Integer
            Dim arrTracks As Integer
            Dim cn As New SqlClient.SqlConnection(_selectedPath)
            Try
                Dim cmd As New SqlClient.SqlCommand
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text

                Dim da As New SqlClient.SqlDataAdapter(cmd)
                Try

                    cn.Open()
                    Dim dt As New DataTable
                    cmd.CommandText = "use Melrerex Select DefaultRodkhastFilePath from tblSetting"
                    Dim res As Integer = da.Fill(dt)
                    Dim row As DataRow
                    ' Only the last row's value survives the loop. With no rows the string stays
                    ' empty.
                    For Each row In dt.Rows
                        strJozTarh = row("DefaultRodkhastFilePath")
                    Next

                    ' The stored value must hold at least 8 characters laid out as 4-digit year,
                    ' 2-digit month and 2-digit day. A shorter or empty value makes Substring
                    ' throw, which the Catch below reports.
                    intYear = CInt(strJozTarh.Substring(4, 2))
                    intDay = CInt(strJozTarh.Substring(6, 2))
                    If intYear > 7 Then
                        ' Day of year when the first six months count 31 days and later ones 30.
                        ' Example: "14020815" gives month 8, day 15, so 186 + (7 Mod 6) * 30 + 15
                        ' = 231. Month 7 takes the Else branch, and 6 * 31 + 15 there also matches
                        ' this formula.
                        arrTracks = (186 + ((intYear - 1) Mod 6) * 30) + (intDay)
                    Else
                        arrTracks = ((intYear - 1) * 31) + (intDay)


                    End If

                    Dim objUTF8 As New UTF8Encoding()


                    cmd.Parameters.Clear()
                    Dim param As SqlParameter = cmd.Parameters.Add("@myParameter", System.Data.SqlDbType.VarBinary) 'No need to force the @ sign, but it's good practice
                    ' Whole years since 1395 count 365 days each. For "14020815" that is (1402 -
                    ' 1395) * 365 + 231 = 2786. The number's text "2786" is stored as UTF-8 bytes,
                    ' not as a numeric value.
                    cmd.Parameters("@myParameter").Value = objUTF8.GetBytes(CStr(((CDbl(strJozTarh.Substring(0, 4)) - 1395) * 365) + arrTracks))

                    ' No database prefix is needed here: the earlier "use Melrerex" on this same
                    ' open connection already switched the session, so the insert lands in that
                    ' database.
                    cmd.CommandText = "INSERT INTO LookupCalendar(TaggedTag) VALUES(@myParameter)"
                    Try
                        Dim res1 As Integer = cmd.ExecuteNonQuery
                    Catch ex As Exception
                        ' When the insert fails, TaggedTag in every row of LookupCalendar is
                        ' overwritten with a fixed literal instead of the computed value. An error
                        ' here goes to the message box below.
                        cmd.CommandText = "UPDATE  LookupCalendar SET TaggedTag= N'#####'"
                        Dim res1 As Integer = cmd.ExecuteNonQuery
                    End Try
                    cn.Close()
                    Dim a = MsgBox("عملیات با موفقیت به اتمام رسید", MsgBoxStyle.MsgBoxRtlReading, "پایان")
                Catch ex As Exception
                    Dim a = MsgBox(ex.Message, MsgBoxStyle.Exclamation, "توجه")
                End Try
            Finally
                If Not (cn Is Nothing) Then cn.Dispose()
            End Try
        Catch ex As Exception

        End Try

    End Sub

    Private Sub SaveSelection(sender As System.Object, e As System.EventArgs) _
     Handles OptionCheckBox11.CheckedChanged, OptionCheckBox122.CheckedChanged, DropExistingCheckBox.CheckedChanged, _
   OptionCheckBox16.CheckedChanged, OptionCheckBox17.CheckedChanged, OptionCheckBox182.CheckedChanged
        SaveSelection(CType(sender, System.Windows.Forms.CheckBox), e)
    End Sub
End Class
