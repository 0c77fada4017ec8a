' Stands in for System.Data.SqlClient (SQL Server's ADO.NET provider): the members TicketManager and
' ChangeAppset use, handing on to PostgreSQL through Npgsql. The T-SQL they send is translated and
' run by SqlBatch (SqlBatch.vb); results come back with SQL Server's CLR types.
Imports System.Data.Common
Imports Npgsql
Imports NpgsqlTypes

Public Class SqlException
    Inherits DbException
    Public Sub New(message As String, Optional inner As Exception = Nothing)
        MyBase.New(message, inner)
    End Sub
End Class

Public Class SqlConnectionStringBuilder
    Public Property DataSource As String = ""
    Public Property InitialCatalog As String = ""
    Public Property UserID As String = ""
    Public Property Password As String = ""

    ''' <summary>The keys that are set, each value quoted where it holds a separator or a quote.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Dim b As New DbConnectionStringBuilder
            For Each pair In {Tuple.Create("Data Source", DataSource), Tuple.Create("Initial Catalog", InitialCatalog), Tuple.Create("User ID", UserID), Tuple.Create("Password", Password)}
                If pair.Item2 <> "" Then b(pair.Item1) = pair.Item2
            Next
            Return b.ConnectionString
        End Get
    End Property
End Class

Public Class SqlConnection
    Implements IDisposable
    Public Property ConnectionString As String
    Friend Inner As NpgsqlConnection
    Friend Pg As NpgsqlConnectionStringBuilder

    Public Sub New(connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    Public ReadOnly Property State As ConnectionState
        Get
            Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
        End Get
    End Property

    ''' <summary>SQL Server keys (Data Source = host[\instance][,port]; Initial Catalog; uid; password; Timeout) as Npgsql's.</summary>
    Friend Shared Function Parse(cs As String) As NpgsqlConnectionStringBuilder
        ' No pooling: a pooled session the database's re-creation ended would fail the next call.
        Dim b As New NpgsqlConnectionStringBuilder With {.Host = "localhost", .Database = "postgres", .SearchPath = "dbo,pg_catalog,public", .Pooling = False}
        Dim parts As New DbConnectionStringBuilder With {.ConnectionString = If(cs, "")}
        For Each key As String In parts.Keys
            Dim value = CStr(parts(key)).Trim()
            Select Case key.ToLowerInvariant()
                Case "data source", "server", "address", "addr"
                    Dim host = value.Split("\"c)(0).Split(","c)(0).Trim()
                    b.Host = If(host = "" OrElse host = "." OrElse host.ToLowerInvariant() = "(local)", "localhost", host)
                    If value.Contains(",") Then b.Port = CInt(value.Split(","c)(1))
                Case "initial catalog", "database"
                    b.Database = value
                Case "uid", "user id", "user"
                    b.Username = value
                Case "password", "pwd"
                    b.Password = value
                Case "timeout", "connect timeout", "connection timeout"
                    b.Timeout = Math.Max(1, Math.Min(1024, CInt(value)))
            End Select
        Next
        Return b
    End Function

    Public Sub Open()
        Pg = Parse(ConnectionString)
        Inner = New NpgsqlConnection(Pg.ConnectionString)
        Try
            Inner.Open()
        Catch ex As Exception
            Throw New SqlException("A network-related or instance-specific error occurred while establishing a connection to SQL Server. The server was not found or was not accessible. (" & ex.Message & ")", ex)
        End Try
    End Sub

    Public Sub Close()
        If Inner IsNot Nothing Then Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Inner IsNot Nothing Then Inner.Dispose()
        Inner = Nothing
    End Sub
End Class

Public Class SqlParameter
    Public Property ParameterName As String
    Public Property SqlDbType As SqlDbType
    Public Property Size As Integer
    Public Property Value As Object
    Friend Typed As Boolean

    Public Sub New(name As String, type As SqlDbType)
        ParameterName = name
        SqlDbType = type
        Typed = True
    End Sub

    Public Sub New(name As String, value As Object)
        ParameterName = name
        Me.Value = value
    End Sub

    ''' <summary>The Npgsql parameter: strings go untyped so PostgreSQL converts them as SQL Server would; bit is 0/1.</summary>
    Friend Shared Function ToNpgsql(name As String, value As Object, Optional type As SqlDbType? = Nothing) As NpgsqlParameter
        If Not type.HasValue AndAlso value IsNot Nothing AndAlso value IsNot DBNull.Value Then
            Select Case Global.System.Type.GetTypeCode(value.GetType())
                Case TypeCode.Boolean : type = SqlDbType.Bit
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16 : type = SqlDbType.SmallInt
                Case TypeCode.Int32, TypeCode.UInt16 : type = SqlDbType.Int
                Case TypeCode.Int64, TypeCode.UInt32 : type = SqlDbType.BigInt
                Case TypeCode.UInt64, TypeCode.Decimal : type = SqlDbType.Decimal
                Case TypeCode.Double : type = SqlDbType.Float
                Case TypeCode.Single : type = SqlDbType.Real
                Case TypeCode.DateTime : type = SqlDbType.DateTime
                Case Else
                    type = If(TypeOf value Is Guid, SqlDbType.UniqueIdentifier, If(TypeOf value Is Byte(), SqlDbType.VarBinary, SqlDbType.NVarChar))
            End Select
        End If
        Dim t As NpgsqlDbType = NpgsqlDbType.Unknown
        Dim v As Object = If(value, DBNull.Value)
        Dim isNull = v Is DBNull.Value
        Select Case type.GetValueOrDefault(SqlDbType.NVarChar)
            Case SqlDbType.BigInt : t = NpgsqlDbType.Bigint : If Not isNull Then v = Convert.ToInt64(v)
            Case SqlDbType.Int : t = NpgsqlDbType.Integer : If Not isNull Then v = Convert.ToInt32(v)
            Case SqlDbType.SmallInt, SqlDbType.TinyInt : t = NpgsqlDbType.Smallint : If Not isNull Then v = Convert.ToInt16(v)
            Case SqlDbType.Bit : t = NpgsqlDbType.Smallint : If Not isNull Then v = CShort(If(Convert.ToBoolean(v), 1, 0))
            Case SqlDbType.Decimal, SqlDbType.Money, SqlDbType.SmallMoney : t = NpgsqlDbType.Numeric : If Not isNull Then v = Convert.ToDecimal(v)
            Case SqlDbType.Float : t = NpgsqlDbType.Double : If Not isNull Then v = Convert.ToDouble(v)
            Case SqlDbType.Real : t = NpgsqlDbType.Real : If Not isNull Then v = Convert.ToSingle(v)
            Case SqlDbType.UniqueIdentifier : t = NpgsqlDbType.Uuid : If Not isNull AndAlso Not TypeOf v Is Guid Then v = New Guid(v.ToString())
            Case SqlDbType.VarBinary, SqlDbType.Binary, SqlDbType.Image : t = NpgsqlDbType.Bytea
            Case SqlDbType.DateTime, SqlDbType.SmallDateTime, SqlDbType.DateTime2 : t = NpgsqlDbType.Timestamp
            Case SqlDbType.Date : t = NpgsqlDbType.Date
            Case Else : If Not isNull Then v = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End Select
        Return New NpgsqlParameter(name, t) With {.Value = v}
    End Function
End Class

Public Class SqlParameterCollection
    Inherits ObjectModel.Collection(Of SqlParameter)

    Public Overloads Function Add(name As String, type As SqlDbType) As SqlParameter
        Dim p As New SqlParameter(name, type)
        Add(p)
        Return p
    End Function

    Public Overloads Function Add(name As String, type As SqlDbType, size As Integer) As SqlParameter
        Dim p = Add(name, type)
        p.Size = size
        Return p
    End Function

    Public Function AddWithValue(name As String, value As Object) As SqlParameter
        Dim p As New SqlParameter(name, value)
        Add(p)
        Return p
    End Function

    Default Public Overloads ReadOnly Property Item(name As String) As SqlParameter
        Get
            Dim p = Find(name)
            If p Is Nothing Then Throw New IndexOutOfRangeException("An SqlParameter with ParameterName '" & name & "' is not contained by this SqlParameterCollection.")
            Return p
        End Get
    End Property

    Friend Function Find(name As String) As SqlParameter
        Return Me.FirstOrDefault(Function(p) String.Equals(p.ParameterName.TrimStart("@"c), name.TrimStart("@"c), StringComparison.OrdinalIgnoreCase))
    End Function
End Class

Public Class SqlCommand
    Public Property CommandText As String = ""
    Public Property CommandType As CommandType = CommandType.Text
    Public Property CommandTimeout As Integer = 30
    Public Property Connection As SqlConnection
    Public ReadOnly Property Parameters As New SqlParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(text As String, Optional connection As SqlConnection = Nothing)
        CommandText = text
        Me.Connection = connection
    End Sub

    Public Function ExecuteNonQuery() As Integer
        If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection.")
        Return New SqlBatch(Me).Run()
    End Function
End Class

Public Class SqlDataAdapter
    Public Property SelectCommand As SqlCommand
    Friend Builder As SqlCommandBuilder

    Public Sub New(command As SqlCommand)
        SelectCommand = command
    End Sub

    Public Sub New(text As String, connection As SqlConnection)
        SelectCommand = New SqlCommand(text, connection)
    End Sub

    ''' <summary>Adds the batch's first result set to the table (opening a closed connection for the call); a batch with none adds nothing.</summary>
    Public Function Fill(table As DataTable) As Integer
        Dim con = SelectCommand.Connection
        Dim opened = con.State <> ConnectionState.Open
        If opened Then con.Open()
        Try
            Dim batch As New SqlBatch(SelectCommand)
            batch.Run()
            Return If(batch.Result Is Nothing, 0, batch.Result.LoadInto(table))
        Finally
            If opened Then con.Close()
        End Try
    End Function

    ''' <summary>Writes the table's added, changed and deleted rows through the command builder.</summary>
    Public Function Update(table As DataTable) As Integer
        If Builder Is Nothing Then Throw New InvalidOperationException("Update requires a valid UpdateCommand when passed DataRow collection with modified rows.")
        Dim con = SelectCommand.Connection
        Dim opened = con.State <> ConnectionState.Open
        If opened Then con.Open()
        Try
            Return Builder.Write(table)
        Finally
            If opened Then con.Close()
        End Try
    End Function
End Class

Public Class SqlCommandBuilder
    Private _adapter As SqlDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(adapter As SqlDataAdapter)
        _adapter = adapter
        adapter.Builder = Me
    End Sub

    ''' <summary>INSERT/UPDATE/DELETE per changed row on the SELECT's base table, keyed by its primary key; identity columns are left to the server.</summary>
    Friend Function Write(table As DataTable) As Integer
        Dim con = _adapter.SelectCommand.Connection
        Dim schema = SqlSchema.For(con)
        Dim baseTable = SqlBatch.BaseTable(_adapter.SelectCommand.CommandText, schema)
        Dim cols = schema.Tables(baseTable).Where(Function(c) table.Columns.Contains(c.Name)).ToList()
        Dim count = 0
        For Each row In table.Rows.Cast(Of DataRow).ToList()
            If row.RowState = DataRowState.Unchanged Then Continue For
            Dim cmd As New NpgsqlCommand With {.Connection = con.Inner}
            Dim version = If(row.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)
            Dim param = Function(c As SqlSchema.Column, v As DataRowVersion) As String
                            Dim p = SqlParameter.ToNpgsql("p" & cmd.Parameters.Count, row(c.Name, v))
                            cmd.Parameters.Add(p)
                            Return "@" & p.ParameterName
                        End Function
            Dim keys = cols.Where(Function(c) c.IsKey).ToList()
            Dim where = Function() " WHERE " & String.Join(" AND ", keys.Select(Function(c) """" & c.Name & """=" & param(c, DataRowVersion.Original)))
            Select Case row.RowState
                Case DataRowState.Added
                    Dim ins = cols.Where(Function(c) Not c.IsIdentity).ToList()
                    cmd.CommandText = "INSERT INTO """ & baseTable & """ (" & String.Join(",", ins.Select(Function(c) """" & c.Name & """")) & ") VALUES (" & String.Join(",", ins.Select(Function(c) param(c, version))) & ")"
                Case DataRowState.Modified
                    cmd.CommandText = "UPDATE """ & baseTable & """ SET " & String.Join(",", cols.Where(Function(c) Not c.IsIdentity).Select(Function(c) """" & c.Name & """=" & param(c, version))) & where()
                Case DataRowState.Deleted
                    cmd.CommandText = "DELETE FROM """ & baseTable & """" & where()
            End Select
            Dim n As Integer
            Try
                n = cmd.ExecuteNonQuery()
            Catch ex As PostgresException
                Throw New SqlException(ex.MessageText, ex)
            End Try
            If n = 0 Then Throw New DBConcurrencyException("Concurrency violation: the command affected 0 of the expected 1 records.")
            count += n
        Next
        table.AcceptChanges()
        Return count
    End Function
End Class

' The same classes under the names SqlClient.X, for code that writes them qualified.
Namespace SqlClient
    Public Class SqlConnection
        Inherits Global.SqlConnection
        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class

    Public Class SqlCommand
        Inherits Global.SqlCommand
    End Class

    Public Class SqlDataAdapter
        Inherits Global.SqlDataAdapter
        Public Sub New(command As Global.SqlCommand)
            MyBase.New(command)
        End Sub
    End Class

    Public Class SqlConnectionStringBuilder
        Inherits Global.SqlConnectionStringBuilder
    End Class
End Namespace
