Imports System.Data.SqlClient
Imports System.IO

Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Private Sub RunSetupScripts(sender As System.Object, e As System.EventArgs) Handles ActionButton122.Click
        If InputTextBoxNine.Text <> "" Then
            Dim StartupPath As String = Application.StartupPath
            Dim FilePaths As String() = {"" _
                                         , If(DropExistingCheckBox.Checked, "ExportProcedureSqlExpress.bat", "") _
                                         , If(DropExistingCheckBox.Checked, "ExportProcedureSqlExpress_Error.txt", "") _
                                         , If(IncludeSchemaCheckBox.Checked, "ExportMenuItemSqlExpress.bat", "") _
                                         , If(IncludeSchemaCheckBox.Checked, "ExportMenuItemSqlExpress_Error.txt", "") _
                                         , "ConrtlCreateTableMenuItemPerStoreOrderType.vbs" _
                                         , "ConrtlCreateTableMenuItemPerStoreOrderType_Error.txt" _
                                         , "ConvertMenuItemPerStoreFromDeliveryTableToOrderTypeDeliveryTable.vbs" _
                                         , "ConvertMenuItemPerStoreFromDeliveryTableToOrderTypeDeliveryTable_Error.txt" _
                                         , "ConvertMenuItemPerStoreFromDeliveryTableToOrderTypeDeliveryTapTable.vbs" _
                                         , "ConvertMenuItemPerStoreFromDeliveryTableToOrderTypeDeliveryTapTable_Error.txt" _
                                         , "ConvertMenuItemPerStoreFromPickupTableToOrderTypePickupTable.vbs" _
                                         , "ConvertMenuItemPerStoreFromPickupTableToOrderTypePickupTable_Error.txt" _
                                         , "test.txt" _
                                         , "MappingDataErrorDataTable.txt" _
                                         , "MappingDataErrorFLayerTable.txt" _
                                         , "ConvertMenuItemPerStoreFromDeliveryTableToOrderTypeDeliveryTableForFLayer.vbs" _
                                         , "ConvertMenuItemPerStoreFromDeliveryTableToOrderTypeDeliveryTapTableForFLayer.vbs" _
                                         , "ConvertMenuItemPerStoreFromPickupTableToOrderTypePickupTableForFLayer.vbs" _
                                         , "" _
                                         , "" _
                                         , If(IncludeSchemaCheckBox.Checked And IncludeDataCheckBox.Checked, "", "") _
                                         , If(IncludeSchemaCheckBox.Checked And IncludeDataCheckBox.Checked, "", "") _
                                         , "" _
                                         , "" _
                                         , "" _
                                         , "" _
                                         , "" _
                                         , If(IncludeSchemaCheckBox.Checked, "", "") _
                                         , ""}
            For Each ScriptName As String In FilePaths
                Dim FilePath As String = StartupPath & "\" & ScriptName & ""
                If ScriptName <> "" AndAlso File.Exists(FilePath) Then
                    Dim ScriptReader As New System.IO.StreamReader(FilePath)
                    Dim ConnectXMLFile As New SqlConnectionStringBuilder
                    ConnectXMLFile.DataSource = InputTextBoxSeven.Text & "\" & InputTextBoxSix.Text.Replace("\", "")
                    ConnectXMLFile.InitialCatalog = DatabaseTextBox.Text
                    ConnectXMLFile.UserID = InputTextBoxNine.Text
                    ConnectXMLFile.Password = InputTextBoxEight.Text
                    ExecuteSqlScript(ConnectXMLFile, ScriptReader.ReadToEnd)
                    ScriptReader.Close()
                End If
            Next
            Dim RetrunValue As MsgBoxResult = MsgBox("تم التغيير بنجاح", MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "")
        End If

    End Sub

    Function MySplit(ByVal str As String, ByVal seperator As String) As String()

        Dim RetuenStr() As String = Nothing
        Dim LastStartIndexOfString As Int64 = 0
        For i As Integer = 0 To str.Length - seperator.Length

            If i = str.Length - seperator.Length Then
                If RetuenStr Is Nothing Then
                    ReDim RetuenStr(0)
                    If str.Substring(i, seperator.Length) = seperator And Not (i - LastStartIndexOfString) = 0 Then
                        RetuenStr(0) = str.Substring(LastStartIndexOfString, i - LastStartIndexOfString)
                    Else
                        RetuenStr(0) = str.Substring(LastStartIndexOfString)
                    End If
                Else
                    ReDim Preserve RetuenStr(RetuenStr.Length)
                    If str.Substring(i, seperator.Length) = seperator And Not (i - LastStartIndexOfString) = 0 Then
                        RetuenStr(RetuenStr.Length - 1) = str.Substring(LastStartIndexOfString, i - LastStartIndexOfString)
                    Else
                        RetuenStr(RetuenStr.Length - 1) = str.Substring(LastStartIndexOfString)
                    End If
                End If
                Exit For
            End If

            If str.Substring(i, seperator.Length) = seperator Then
                If Not (i - LastStartIndexOfString) = 0 Then
                    If RetuenStr Is Nothing Then
                        ReDim RetuenStr(0)
                        RetuenStr(0) = str.Substring(LastStartIndexOfString, i - LastStartIndexOfString)
                    Else
                        ReDim Preserve RetuenStr(RetuenStr.Length)
                        RetuenStr(RetuenStr.Length - 1) = str.Substring(LastStartIndexOfString, i - LastStartIndexOfString)
                    End If
                End If
                LastStartIndexOfString = i + seperator.Length
            End If
        Next

        Return RetuenStr
    End Function

    Private Sub BrowseScriptClick(sender As System.Object, e As System.EventArgs) Handles ActionButton15.Click

        Try

            _openFileDialog.Filter = "SQL Files|*.sql"

            If _openFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim SelectedFilePath As String = _openFileDialog.FileName
                Try

                    Dim ConnectXMLFile As New SqlClient.SqlConnectionStringBuilder

                    ConnectXMLFile.DataSource = InputTextBoxSeven.Text & "\" & InputTextBoxSix.Text.Replace("\", "")
                    ConnectXMLFile.InitialCatalog = DatabaseTextBox.Text
                    ConnectXMLFile.UserID = InputTextBoxNine.Text
                    ConnectXMLFile.Password = InputTextBoxEight.Text


                    If TestConnection(ConnectXMLFile) Then
                        Dim FolderBrowserDialog As New FolderBrowserDialog
                        If TestConnectionWithCatalog(ConnectXMLFile) = False Then
                            FolderBrowserDialog.Description = "! تم استخدام الجداول الافتراضية بسبب عدم امكانية الانشاء او التعديل - أختر مسار الملفات الافتراضية"
                            Dim Diarlog_return_value As DialogResult = FolderBrowserDialog.ShowDialog
                            GenerateBackupScripts(ConnectXMLFile, FolderBrowserDialog.SelectedPath)
                        End If

                        If _openFileDialog.FileName.Split("."c).Last = "sql" Then

                            CreateDatabase(SelectedFilePath, ConnectXMLFile, FolderBrowserDialog.SelectedPath)

                        ElseIf _openFileDialog.FileName.Split("."c).Last = "txt" Then

                            Dim ScriptReader As New System.IO.StreamReader(SelectedFilePath)
                            ExecuteSqlScript(ConnectXMLFile, ScriptReader.ReadToEnd)

                        End If

                    Else
                        Dim Msg As MsgBoxResult = MsgBox("بيانات الدخول خاطئة" & vbCrLf & "يجب ادخال البيانات التي تعمل وتدخل الي النظام", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "")
                    End If

                Catch ex As Exception

                    Dim Msg As MsgBoxResult = MsgBox("يجب ادخال البيانات التي تعمل وتدخل الي النظام", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "")
                    Dim msg22 As MsgBoxResult = MsgBox("" & ex.ToString)

                End Try

            End If

        Catch ex As Exception

            Dim msg222 As MsgBoxResult = MsgBox(ex.ToString)

        End Try

    End Sub

    Private Sub GenerateBackupScripts(ByVal ConnectXMLFile As SqlConnectionStringBuilder, ByVal SelectedFolder As String)

        Dim ErrorMsg As String = ""

        Try

            If Not My.Computer.FileSystem.DirectoryExists(SelectedFolder) Then
                My.Computer.FileSystem.CreateDirectory(SelectedFolder)
            End If

            Dim InitialCatalog As String = ConnectXMLFile.InitialCatalog
            Dim FLayerFilePath As String = InitialCatalog & "_FLayerFolderPath"
            Dim DataTableFilePath As String = InitialCatalog & "_DataTableFolderPath"
            Dim Counter As Integer = 1

            While FileIO.FileSystem.FileExists(SelectedFolder & "\" & FLayerFilePath) Or FileIO.FileSystem.FileExists(SelectedFolder & "\" & DataTableFilePath)
                FLayerFilePath = InitialCatalog & "_" & Counter & "_FLayerFolderPath"
                DataTableFilePath = InitialCatalog & "_" & Counter & "_DataTableFolderPath"
                Counter += 1
            End While

            Dim ConnectionString As String = ServerLogin(ConnectXMLFile)

            Dim Connection As New SqlConnection(ConnectionString)
            Using Connection
                Connection.Open()
                Dim Commander As New SqlCommand
                Commander.Connection = Connection
                Commander.CommandType = CommandType.Text

                Try

                    Commander.CommandText = "" & InitialCatalog _
                                                & "" & InitialCatalog _
                                                & "" & SelectedFolder _
                                                & "\" & FLayerFilePath _
                                                & ""

                    Commander.CommandText = Commander.CommandText _
                                                & "" & InitialCatalog _
                                                & "" & SelectedFolder _
                                                & "\" & DataTableFilePath _
                                                & ""

                    GrantFolderAccess(SelectedFolder)

                    Dim Affectd = Commander.ExecuteNonQuery

                Catch ex As Exception
                    ErrorMsg &= ex.Message & vbCrLf
                End Try

            End Using
        Catch ex As Exception
            ErrorMsg &= ex.Message & vbCrLf
        End Try

        If ErrorMsg <> "" Then MsgBox(ErrorMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "")

    End Sub

End Class
