Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Private Sub OnReverseFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButtonSeven.Click
        ' Replace changes every ".Appset" in the path, including any in folder names, not only
        ' the extension.
        ReverseFile(_programFilesPath, _programFilesPath.Replace(".Appset", ".xml"))
        Dim x As MsgBoxResult = MsgBox("Done", MsgBoxStyle.MsgBoxRtlReading, "Robin")
    End Sub

    Private Sub OnConvertFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButtonEight.Click
        ' The .Appset file is deleted and rebuilt only when the .xml file exists. If the .xml
        ' file is missing, the .Appset file is left as it is.
        If FileIO.FileSystem.FileExists(_programFilesPath.Replace(".Appset", ".xml")) Then
            DeleteOriginalFile(_programFilesPath)
            BuildTelsarexFormatFile(_programFilesPath.Replace(".Appset", ".xml"), _programFilesPath)
            ' Removes the intermediate .xml, so only the rebuilt .Appset file remains.
            DeleteOriginalFile(_programFilesPath.Replace(".Appset", ".xml"))
        End If
        Dim x As MsgBoxResult = MsgBox("Done", MsgBoxStyle.MsgBoxRtlReading, "Robin")
    End Sub

    Private Sub OnBrowseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButtonSix.Click
        ' The chosen wrapped settings file is the one the two conversion buttons work on.
        If _openFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _programFilesPath = _openFileDialog2.FileName
            FilePathTextBox.Text = _programFilesPath
        End If
    End Sub

    Public Sub ReverseFile(ByVal convertedFileAddress As String, ByVal originalFileAddress As String)
        If FileIO.FileSystem.FileExists(convertedFileAddress) Then
            Try
                Using sR As New FileStream(convertedFileAddress, FileMode.Open)
                ' FileMode.Create truncates or creates the output before anything is read, so
                ' on a failure after this line the output file is left empty.
                Using sW As New FileStream(originalFileAddress, FileMode.Create)
                Dim ByteArray(sR.Length - 1) As Byte
                Dim BytesCount As Integer = sR.Read(ByteArray, 0, sR.Length)
                sR.Close()
                ' Drops the first and the last byte, undoing the framing that
                ' BuildTelsarexFormatFile adds. For example, a 12-byte .Appset file gives a
                ' 10-byte .xml file. With fewer than two bytes the count is negative, so the
                ' write throws and the error is shown by the Catch below.
                sW.Write(ByteArray, 1, ByteArray.Length - 2)
                sW.Flush()
                sW.Close()
                End Using
                End Using
            Catch ex As Exception
                Dim x As MsgBoxResult = MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End Try

        End If
    End Sub

    Public Sub DeleteOriginalFile(ByVal FileAddress As String)
        If FileIO.FileSystem.FileExists(FileAddress) Then
            FileIO.FileSystem.DeleteFile(FileAddress)
        End If
    End Sub

    Public Sub BuildTelsarexFormatFile(ByVal originalFileAddress As String, ByVal ConvertedFileName As String)
        If FileIO.FileSystem.FileExists(originalFileAddress) Then
            Using sR As New FileStream(originalFileAddress, FileMode.Open), sW As New FileStream(ConvertedFileName, FileMode.Create)
            ' Sized at two bytes more than the source. Index 0 holds a leading byte, the read
            ' fills indices 1 to sR.Length, and the last index stays 0. For example, a 10-byte
            ' .xml file gives a 12-byte file.
            Dim ByteArray(sR.Length + 1) As Byte
            ByteArray(0) = 71
            ByteArray(1) = 85
            Dim BytesCount As Integer = sR.Read(ByteArray, 1, sR.Length)
            sR.Close()
            sW.Write(ByteArray, 0, ByteArray.Length)
            sW.Flush()
            sW.Close()
            End Using
        End If
    End Sub

    ''' <summary>The builder's server, user and password, without its catalog, as a connection string.</summary>
    Private Shared Function ServerLogin(ByVal connection As SqlConnectionStringBuilder) As String
        Return (New SqlConnectionStringBuilder With {.DataSource = connection.DataSource, .UserID = connection.UserID, .Password = connection.Password}).ConnectionString
    End Function

    Private Sub ExecuteSqlScript(ByVal connection As SqlConnectionStringBuilder, ByVal cmdstring As String)
        Try
            ' Only the server, user and password are copied, so the batches run against the
            ' login's default database unless a script selects one.
            Dim cn As New SqlConnection(ServerLogin(connection))
            Try
                cn.Open()
                Dim cmd As New SqlCommand()
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                ' Batches are split at the lines that hold only GO; a blank batch is not sent.
                Dim strarray As String() = Regex.Split(cmdstring, "^\s*GO\s*$", RegexOptions.Multiline)
                Dim str As String
                ' Each batch runs in its own Try, so a failing batch is reported and the
                ' remaining batches still run.
                For Each str In strarray
                    If str.Trim() = "" Then Continue For
                    Try
                        cmd.CommandText = str
                        Dim x As Integer = cmd.ExecuteNonQuery
                    Catch ex As Exception
                        ' This one message is not shown. Every other batch error is displayed
                        ' together with the batch text.
                        If Not (ex.Message.StartsWith("Cannot drop database ") AndAlso ex.Message.EndsWith(" because it is currently in use.")) Then
                            Dim x As MsgBoxResult = MsgBox(str & "," & ex.Message, MsgBoxStyle.OkOnly)
                        End If
                    End Try

                Next

            Finally
                ' Dispose also closes the connection, including when Open or a batch throws.
                If cn IsNot Nothing Then
                    CType(cn, IDisposable).Dispose()
                End If

            End Try
        Catch ex As Exception
            Dim x As MsgBoxResult = MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

End Class
