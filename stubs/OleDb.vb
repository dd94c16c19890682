' Stand-in for the Jet OLE DB provider, compiled into the program only off Windows (Mono's
' System.Data.OleDb is not implemented). Not part of the program: on Windows the real provider
' serves. It keeps the members that DBWrapper uses and hands the work on to Mono.Data.Sqlite;
' the Data Source of the connection string names an SQLite database file. The password is not
' checked.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Sqlite As New SqliteConnection()

        Public Property ConnectionString() As String

        Public ReadOnly Property State() As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        ''' <summary>Opens the Data Source file; a missing file fails, as with Jet.</summary>
        Public Sub Open()
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = ConnectionString
            ' Only Data Source is read from the connection string. Provider and every other
            ' keyword are ignored, unlike the real OleDbConnection, which loads the named provider
            ' and passes the other keywords to it.
            Sqlite.ConnectionString = "Data Source=" & CStr(builder("Data Source")).Replace("\", "/") & ";FailIfMissing=True"
            Sqlite.Open()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal transaction As SqliteTransaction)
            Sqlite = transaction
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend ReadOnly Sqlite As New SqliteCommand()
        Private _connection As OleDbConnection
        Private _transaction As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        Public Property Connection() As OleDbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As OleDbConnection)
                _connection = value
                Sqlite.Connection = If(value Is Nothing, Nothing, value.Sqlite)
            End Set
        End Property

        ''' <summary>
        ''' Nothing checks that this matches the connection's open transaction. The real
        ''' OleDbCommand throws InvalidOperationException when its connection has a pending local
        ''' transaction and Transaction is unset; here the command simply runs inside it.
        ''' </summary>
        Public Property Transaction() As OleDbTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As OleDbTransaction)
                _transaction = value
                Sqlite.Transaction = If(value Is Nothing, Nothing, value.Sqlite)
            End Set
        End Property

        Public Property CommandText() As String
            Get
                Return Sqlite.CommandText
            End Get
            Set(ByVal value As String)
                Sqlite.CommandText = value
            End Set
        End Property

        Public Function ExecuteScalar() As Object
            Return Sqlite.ExecuteScalar()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Sqlite.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader

        Private ReadOnly _reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            _reader = reader
        End Sub

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return _reader(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return _reader(name)
            End Get
        End Property

        Public Sub Close()
            _reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly _adapter As SqliteDataAdapter

        Public Sub New(ByVal command As OleDbCommand)
            _adapter = New SqliteDataAdapter(command.Sqlite)
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Return _adapter.Fill(table)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _adapter.Dispose()
        End Sub
    End Class

End Namespace
