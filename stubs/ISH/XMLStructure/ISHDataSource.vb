' Stand-in for the host: the host's SQL Server data source, here working on PostgreSQL through Npgsql.
' The connection string comes from the environment variable ISH_DB (default: this machine, database parkman).
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Npgsql

Namespace ISH.XMLStructure

    Public Class ISHDataSource

        Public Const DefaultConnectionString As String = "Host=localhost;Port=5432;Database=parkman;Username=parkman;Password=parkman"

        Private ReadOnly m_Connection As SqlServerConnection

        Public Sub New(connectionString As String)
            m_Connection = New SqlServerConnection(New NpgsqlConnection(connectionString))
        End Sub

        ''' <summary>The connection string of the environment variable ISH_DB, else this machine's database.</summary>
        Public Shared Function ConnectionStringFromSetting() As String
            Dim s As String = Environment.GetEnvironmentVariable("ISH_DB")
            If String.IsNullOrEmpty(s) Then Return DefaultConnectionString
            Return s
        End Function

        Public ReadOnly Property Connection As DbConnection
            Get
                Return m_Connection
            End Get
        End Property

        Public Function OpenConnection() As Boolean
            Try
                If m_Connection.State <> ConnectionState.Open Then m_Connection.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub CloseConnection()
            m_Connection.Close()
        End Sub

        Public Function RunQuery(sql As String) As DataTable
            Return RunQuery(sql, New DbParameter() {})
        End Function

        ''' <summary>Runs any statement and returns the rows of its first result (an empty table when it has none).
        ''' A connection that was closed is opened for the call and closed again.</summary>
        Public Function RunQuery(sql As String, parameters As DbParameter()) As DataTable
            Dim wasOpen As Boolean = m_Connection.State = ConnectionState.Open
            If Not wasOpen Then m_Connection.Open()
            Try
                Using cmd As DbCommand = m_Connection.CreateCommand()
                    cmd.CommandText = sql
                    If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
                    Dim dt As New DataTable()
                    GetDataAdapter(cmd).Fill(dt)
                    Return dt
                End Using
            Finally
                If Not wasOpen Then m_Connection.Close()
            End Try
        End Function

        Public Function GetNewParameter(name As String, value As Object) As DbParameter
            Return New NpgsqlParameter(name, If(value, DBNull.Value))
        End Function

        Public Function GetDataAdapter(cmd As IDbCommand) As DbDataAdapter
            Dim wrapped As SqlServerCommand = TryCast(cmd, SqlServerCommand)
            If wrapped IsNot Nothing Then Return New NpgsqlDataAdapter(wrapped.Inner)
            Return New NpgsqlDataAdapter(DirectCast(cmd, NpgsqlCommand))
        End Function

    End Class

    ''' <summary>The connection the data source hands out: commands it creates map the
    ''' SQL Server forms that PostgreSQL can't parse (see SqlServerCommand).</summary>
    Friend Class SqlServerConnection
        Inherits DbConnection

        Private ReadOnly m_Inner As NpgsqlConnection

        Public Sub New(inner As NpgsqlConnection)
            m_Inner = inner
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return m_Inner.ConnectionString
            End Get
            Set(value As String)
                m_Inner.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return m_Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return m_Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return m_Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return m_Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            m_Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Close()
            m_Inner.Close()
        End Sub

        Public Overrides Sub Open()
            m_Inner.Open()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return m_Inner.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlServerCommand(m_Inner.CreateCommand(), Me)
        End Function

    End Class

    ''' <summary>A command whose text is mapped from SQL Server's
    ''' "UPDATE T SET T.col = … FROM T INNER JOIN U ON (…) WHERE …" to PostgreSQL's
    ''' "UPDATE T SET col = … FROM U WHERE (…) AND …", and @@IDENTITY (the last identity value
    ''' this connection produced) to lastval(); any other text passes unchanged.</summary>
    Friend Class SqlServerCommand
        Inherits DbCommand

        Private Shared ReadOnly UpdateFromJoin As New Regex(
            "^\s*UPDATE\s+(\w+)\s+SET\s+(.*?)\s+FROM\s+\1\s+INNER\s+JOIN\s+(\w+)\s+ON\s+(.*?)\s*WHERE\s+(.*)$",
            RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Friend ReadOnly Inner As NpgsqlCommand
        Private ReadOnly m_Connection As SqlServerConnection

        Public Sub New(inner As NpgsqlCommand, connection As SqlServerConnection)
            Me.Inner = inner
            m_Connection = connection
        End Sub

        Friend Shared Function MapStatement(sql As String) As String
            sql = Regex.Replace(sql, "@@IDENTITY\b", "lastval()", RegexOptions.IgnoreCase)
            Dim m As Match = UpdateFromJoin.Match(sql)
            If Not m.Success Then Return sql
            Dim table As String = m.Groups(1).Value
            Dim targets As String = Regex.Replace(m.Groups(2).Value, "(^|,)\s*" & table & "\.(\w+)\s*=", "$1 $2 =", RegexOptions.IgnoreCase)
            Return "UPDATE " & table & " SET " & targets & " FROM " & m.Groups(3).Value &
                " WHERE " & m.Groups(4).Value & " AND (" & m.Groups(5).Value & ")"
        End Function

        Public Overrides Property CommandText As String
            Get
                Return Inner.CommandText
            End Get
            Set(value As String)
                Inner.CommandText = MapStatement(value)
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
            Get
                Return Inner.DesignTimeVisible
            End Get
            Set(value As Boolean)
                Inner.DesignTimeVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return Inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                Inner.UpdatedRowSource = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a connection is ignored in this stub, so the command keeps the connection that
        ''' created it, whereas an NpgsqlCommand takes whatever connection is assigned to it.
        ''' </summary>
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return m_Connection
            End Get
            Set(value As DbConnection)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Inner.Transaction
            End Get
            Set(value As DbTransaction)
                Inner.Transaction = DirectCast(value, NpgsqlTransaction)
            End Set
        End Property

        Public Overrides Sub Cancel()
            Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            Inner.Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Inner.CreateParameter()
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Inner.ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Inner.ExecuteScalar()
        End Function

    End Class

End Namespace
