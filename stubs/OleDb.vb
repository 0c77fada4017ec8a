' Stands in for System.Data.OleDb with the Jet 4.0 provider (Access .mdb files), which does not
' exist off Windows. The settings file AppSett.mdb is an SQLite file here, opened through
' Mono.Data.Sqlite; the OLEDB connection string's Data Source (with |DataDirectory| and "\")
' names it, the Jet password is not used. Commands keep OLEDB's positional "?" parameters.
Imports System.IO
Imports Mono.Data.Sqlite

Public Class OleDbConnection
    Implements IDisposable
    Friend ReadOnly Inner As SqliteConnection
    Private ReadOnly fileName As String

    Public Sub New(ByVal connectionString As String)
        For Each part As String In connectionString.Split(";"c)
            Dim kv() As String = part.Split(New Char() {"="c}, 2)
            If kv.Length = 2 AndAlso kv(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then fileName = kv(1).Trim()
        Next
        Dim dataDirectory As String = If(TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String), AppDomain.CurrentDomain.BaseDirectory)
        fileName = Path.GetFullPath(fileName.Replace("|DataDirectory|", dataDirectory & "\").Replace("\"c, Path.DirectorySeparatorChar))
        Inner = New SqliteConnection("Data Source=" & fileName & ";Version=3")
    End Sub

    ' Jet fails to open a missing file; SQLite would create an empty one.
    Public Sub Open()
        If Not File.Exists(fileName) Then Throw New FileNotFoundException("Could not find file '" & fileName & "'.", fileName)
        Inner.Open()
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub
End Class

Public Class OleDbParameterCollection
    Friend ReadOnly Values As New List(Of Object)

    ' OLEDB binds by position: the name is not used.
    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
        Values.Add(value)
        Return value
    End Function

    Public Sub Clear()
        Values.Clear()
    End Sub
End Class

Public Class OleDbCommand
    Public Property Connection As OleDbConnection
    Public Property CommandText As String
    Public Property CommandType As CommandType = CommandType.Text
    Public ReadOnly Property Parameters As New OleDbParameterCollection

    Friend Function Build() As SqliteCommand
        Dim com As New SqliteCommand(CommandText, Connection.Inner)
        For Each value As Object In Parameters.Values
            com.Parameters.Add(New SqliteParameter() With {.Value = value})
        Next
        Return com
    End Function

    Public Function ExecuteNonQuery() As Integer
        Using com As SqliteCommand = Build()
            Return com.ExecuteNonQuery()
        End Using
    End Function
End Class

Public Class OleDbDataAdapter
    Private ReadOnly command As OleDbCommand

    Public Sub New(ByVal selectCommand As OleDbCommand)
        command = selectCommand
    End Sub

    Public Function Fill(ByVal table As DataTable) As Integer
        Using com As SqliteCommand = command.Build(), adapter As New SqliteDataAdapter(com)
            Return adapter.Fill(table)
        End Using
    End Function
End Class
