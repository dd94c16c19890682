' Gives derived classes one OLE DB connection, an optional transaction and one open data reader
' for running SQL. The constructor either opens its own connection from the application settings
' or borrows the caller's, and records which one it did so that AllClose knows whether to close
' it. Each Execute and AdapterFill method builds a command on that connection and attaches the
' current transaction. On any error it logs and rethrows. ExecuteReader keeps its reader in a
' field that Read and the Get...Field methods use until ReaderClose, so those calls must come
' after it.
Imports System.Data.OleDb

Public MustInherit Class DBWrapper
    Implements IDisposable

    ''' <summary>
    ''' Set by the first Dispose call, so AllClose runs at most once however often Dispose is
    ''' called.
    ''' </summary>
    Private disposedValue As Boolean = False    ' 重複する呼び出しを検出するには

    Private _conn As OleDbConnection
    ''' <summary>
    ''' Records who owns _conn: True when the constructor opened it, False when the caller passed it
    ''' in.
    ''' </summary>
    Private _isNewConn As Boolean
    ''' <summary>
    ''' Every command built here is attached to this transaction whenever it is not Nothing.
    ''' </summary>
    Private _oleDbTran As OleDbTransaction
    ''' <summary>
    ''' Holds the reader opened by ExecuteReader. Read, ReaderClose and the Get...Field methods all
    ''' act on it, so they need an ExecuteReader first.
    ''' </summary>
    Private _oleDbReader As OleDbDataReader
    Private _oleDbAdapter As OleDbDataAdapter
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' AllClose runs only for an explicit Dispose. With disposing False nothing is released
            ' and only the flag is set.
            If disposing Then
                AllClose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDispose Support "
    ' このコードは、破棄可能なパターンを実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' With oleConn Nothing, this instance opens and owns its connection. Otherwise it uses the
    ''' caller's connection, which AllClose never closes. A passed oleTran is adopted, so commands
    ''' here join the caller's transaction.
    ''' </summary>
    Protected Sub New(ByVal oleConn As OleDbConnection, Optional ByVal oleTran As OleDbTransaction = Nothing, Optional ByVal isMailDB As Boolean = False)
        If oleConn Is Nothing Then
            ' If opening fails, ConnOpen logs the error and returns without throwing. The object
            ' is then built with Conn as Nothing and _isNewConn still True.
            ConnOpen()
            _isNewConn = True
        Else
            _conn = oleConn
            _isNewConn = False
        End If

        If Not oleTran Is Nothing Then
            _oleDbTran = oleTran
        End If
    End Sub

    Protected ReadOnly Property Conn() As OleDbConnection
        Get
            Return _conn
        End Get
    End Property

    ''' <summary>
    ''' Lets a derived class read or replace the transaction that later commands join. Comit,
    ''' RollBack and AllClose act on whatever it holds at that moment.
    ''' </summary>
    Protected Property Transaction() As OleDbTransaction
        Get
            Return _oleDbTran
        End Get
        Set(ByVal value As OleDbTransaction)
            _oleDbTran = value
        End Set
    End Property

    Protected Sub BeginTransaction()
        ' Needs an open connection. The new transaction replaces whatever _oleDbTran held, and all
        ' following commands are attached to it.
        _oleDbTran = _conn.BeginTransaction
    End Sub

    Protected Sub RollBack()
        Try
            ' Both RollBack and Comit do nothing when no transaction is set. Neither clears the
            ' field afterwards; AllClose disposes it later.
            If Not _oleDbTran Is Nothing Then
                _oleDbTran.Rollback()
            End If
        Catch ex As Exception
            Logger.LogWrite("【RollBack】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    Protected Sub Comit()
        Try
            If Not _oleDbTran Is Nothing Then
                _oleDbTran.Commit()
            End If
        Catch ex As Exception
            Logger.LogWrite("【Comit】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    Protected Function Read() As Boolean
        Try
            ' Moves to the next row and returns False after the last one.
            Return _oleDbReader.Read()

        Catch ex As Exception
            Logger.LogWrite("【Read】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Function

    Protected Sub ReaderClose()
        Try
            _oleDbReader.Close()
            ' Cleared so that AllClose does not close the reader again. Read needs a new
            ' ExecuteReader after this.
            _oleDbReader = Nothing

        Catch ex As Exception
            Logger.LogWrite("【ReaderClose】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    Protected Function GetField(ByVal i As Integer) As Object
        Try
            Dim fieldValue As Object = _oleDbReader.Item(i)
            ' DBNull becomes Nothing, which the typed getters then turn into 0, an empty string,
            ' DateTime.MinValue or Nothing.
            If IsDBNull(fieldValue) Then
                Return Nothing
            Else
                Return fieldValue
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function GetIntegerField(ByVal i As Integer) As Integer
        Try
            Dim fieldValue As Object = GetField(i)
            If fieldValue Is Nothing Then
                Return 0
            End If

            ' IsNumeric also accepts numeric text, and CInt rounds halves to even: "2.5" gives 2
            ' and 3.5 gives 4. A value beyond the Integer range makes CInt throw
            ' OverflowException, which is rethrown. Non-numeric text gives 0, the same as NULL.
            If IsNumeric(fieldValue) Then
                Return CInt(fieldValue)
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function GetField(ByVal str As String) As Object
        Try
            ' Works like the index overload but finds the column by name. An unknown name throws
            ' from the reader and is rethrown.
            Dim fieldValue As Object = _oleDbReader.Item(str)
            If IsDBNull(fieldValue) Then
                Return Nothing
            Else
                Return fieldValue
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function GetLongField(ByVal str As String) As Long
        Try
            Dim fieldValue As Object = GetField(str)
            If fieldValue Is Nothing Then
                Return 0
            End If

            ' Converts like GetIntegerField but to Long, so values beyond the Integer range still
            ' come back whole, and fractions still round half to even.
            If IsNumeric(fieldValue) Then
                Return CLng(fieldValue)
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function GetIntegerField(ByVal str As String) As Integer
        Try
            Dim fieldValue As Object = GetField(str)
            If fieldValue Is Nothing Then
                Return 0
            End If

            If IsNumeric(fieldValue) Then
                Return CInt(fieldValue)
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function GetStringField(ByVal str As String) As String
        Try
            Dim fieldValue As Object = GetField(str)
            ' NULL becomes an empty string, so a NULL column and an empty one read the same. Other
            ' values go through ToString, so a number 12 gives "12".
            If fieldValue Is Nothing Then
                Return ""
            Else
                Return fieldValue.ToString()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Protected Function GetDateField(ByVal str As String) As DateTime
        Try
            Dim fieldValue As Object = GetField(str)
            If fieldValue Is Nothing Then
                ' NULL and text that IsDate rejects both give DateTime.MinValue, so callers detect
                ' a missing date by comparing against that value.
                Return DateTime.MinValue
            End If

            If IsDate(fieldValue) Then
                Return CDate(fieldValue)
            Else
                Return DateTime.MinValue
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function GetStringDateField(ByVal str As String, ByVal strFormat As String) As String
        Try
            Dim fieldValue As Object = GetField(str)
            ' Unlike GetStringField, NULL or a non-date gives Nothing rather than an empty string.
            ' A real date is formatted with VB Format, for example with strFormat "yyyy/MM/dd".
            If fieldValue Is Nothing Then
                Return Nothing
            End If

            If IsDate(fieldValue) Then
                Return Format(CDate(fieldValue), strFormat)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Protected Function ExecuteScalar(ByVal sql As String) As Integer
        Dim scalar As Integer = 0

        Try
            Using cmd As OleDbCommand = New OleDbCommand
                If Not _oleDbTran Is Nothing Then
                    cmd.Transaction = _oleDbTran
                End If

                cmd.Connection = _conn
                cmd.CommandText = sql
                ' Takes the first column of the first row. With no rows the result is Nothing,
                ' which CType turns into 0. A NULL or non-numeric value makes CType throw; that
                ' error is logged and rethrown below.
                scalar = CType(cmd.ExecuteScalar(), Integer)
            End Using

            Return scalar
        Catch ex As Exception
            Logger.LogWrite("【ExecuteScalar】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Function

    Protected Sub ExecuteReader(ByVal sql As String)
        Try
            Using cmd As OleDbCommand = New OleDbCommand
                If Not _oleDbTran Is Nothing Then
                    cmd.Transaction = _oleDbTran
                End If
                cmd.Connection = _conn
                cmd.CommandText = sql
                ' The reader stays in _oleDbReader after the command's Using block ends. It
                ' remains open until ReaderClose or AllClose closes it.
                _oleDbReader = cmd.ExecuteReader
            End Using

        Catch ex As Exception
            Logger.LogWrite("【ExecuteReader】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    Protected Function AdapterFill(ByVal sql As String) As DataTable
        Dim datatable As New DataTable
        Try
            Using cmd As OleDbCommand = New OleDbCommand(sql, _conn)
                ' Assigning Nothing leaves the command outside any transaction.
                cmd.Transaction = _oleDbTran

                ' If the connection is closed, Fill opens it and closes it again afterwards. The
                ' table returned is new, and empty when the query yields no rows.
                Using adp As OleDbDataAdapter = New OleDbDataAdapter(cmd)
                    Try
                        ' The command joins _oleDbTran, if any.
                        adp.Fill(datatable)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using

            End Using
        Catch ex As Exception
            Logger.LogWrite("【AdapterFill】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
        Return datatable
    End Function

    Protected Sub AdapterFill(ByVal sql As String, ByRef datatable As DataTable)
        Try
            Using cmd As OleDbCommand = New OleDbCommand(sql, _conn)
                cmd.Transaction = _oleDbTran

                Using adp As OleDbDataAdapter = New OleDbDataAdapter(cmd)
                    Try
                        ' Fills the caller's table in place: rows are added to any it already
                        ' holds, or matching rows are updated when it has a primary key. datatable
                        ' must not be Nothing.
                        adp.Fill(datatable)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using

            End Using
        Catch ex As Exception
            Logger.LogWrite("【AdapterFill】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    Protected Sub ExecuteNonQuery(ByVal sql As String)
        Try
            Using cmd As OleDbCommand = New OleDbCommand()
                cmd.Connection = _conn
                If Not _oleDbTran Is Nothing Then
                    cmd.Transaction = _oleDbTran
                End If

                cmd.CommandText = sql
                ' The affected-row count is discarded, so an UPDATE that matches no rows returns
                ' normally.
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Logger.LogWrite("【ExecuteNonQuery】" & ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    Private Sub ConnOpen()
        Dim _strConn As String = ""
        Try
            ' The data source is AppPath joined through Utils.AddBackslashEndsWith with
            ' SystemDefine.SIMPLE_DATASOURCE.
            Dim datasource As String = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & SystemDefine.SIMPLE_DATASOURCE
            Dim password As String = SystemDefine.DATABASE_PASSWORD
            _strConn = My.Settings.OleDbConnection
            ' The template in My.Settings.OleDbConnection must contain the literal markers
            ' @DataSource@ and @Password@. If a marker is missing, Replace leaves the text
            ' unchanged.
            _strConn = _strConn.Replace("@DataSource@", datasource)
            _strConn = _strConn.Replace("@Password@", password)

            _conn = New OleDbConnection()
            _conn.ConnectionString = _strConn
            _conn.Open()
        Catch ex As Exception
            ' On failure the partly built connection is closed and cleared, and the error is
            ' logged but not rethrown, so the caller gets no exception.
            ConnClose()
            Logger.LogWrite("【ConnOpen】" & ex.Message, Logger.MessageType.Err, ex)
        End Try

    End Sub

    Protected Sub AllClose()
        Try
            If Not _oleDbTran Is Nothing Then
                ' The transaction is disposed whether it was begun here or passed to the
                ' constructor, unlike the connection below.
                _oleDbTran.Dispose()
            End If

            If Not _oleDbReader Is Nothing Then
                ' The reader and transaction are released before the connection they run on is
                ' closed.
                _oleDbReader.Close()
            End If

            If Not _oleDbAdapter Is Nothing Then
                _oleDbAdapter.Dispose()
            End If

            _oleDbTran = Nothing
            _oleDbReader = Nothing
            _oleDbAdapter = Nothing

            ' Only a connection opened here is closed; one passed in by the caller stays open for
            ' its other users.
            If _isNewConn Then ConnClose()
        Catch ex As Exception
            ' All errors are logged and swallowed, so Dispose does not throw from here.
            Logger.LogWrite("【AllClose】" & ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

    Private Sub ConnClose()
        If Not _conn Is Nothing Then
            ' Closes the connection only if it is not already closed, then disposes and clears it.
            ' When _conn is already Nothing the call does nothing, so both ConnOpen's failure path
            ' and AllClose can reach it.
            If Not _conn.State = ConnectionState.Closed Then
                _conn.Close()
            End If
            _conn.Dispose()
            _conn = Nothing
        End If
    End Sub

End Class
