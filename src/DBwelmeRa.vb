''' <summary>
''' Fills and clears the 沿線マスタ, 駅名マスタ and 郵便番号 tables through the DBWrapper members it inherits.
''' Each AddInitData overload opens a transaction and inserts every list item through a private Add
''' method that builds an INSERT string. It then commits, or on the first failure rolls back, logs
''' and rethrows. DBReset empties the same tables in one transaction. The three-list overload and
''' DBReset also write the rail count, or zero, into 沿線オートNo of 共通定義マスタ. The private helpers log
''' their own failures before rethrowing, so one failure inside AddInitData is logged twice.
''' </summary>
Public Class DBwelmeRa
    Inherits DBWrapper

#Region "コンストラクタ"

    ''' <summary>
    ''' デフォルトコンストラクタ
    ''' </summary>
    ''' <param name="conn"></param>
    ''' <param name="tran"></param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal conn As OleDb.OleDbConnection = Nothing, Optional ByVal tran As OleDb.OleDbTransaction = Nothing)
        MyBase.New(conn, tran)
    End Sub

#End Region

#Region "接続クローズ処理"

    ''' <summary>
    ''' DBコネクションのクローズ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DBClose()
        AllClose()
    End Sub

#End Region

#Region "データ追加"

    ''' <summary>
    ''' 沿線・駅・郵便番号一式追加
    ''' </summary>
    ''' <param name="railList"></param>
    ''' <param name="stationList"></param>
    ''' <param name="zipcodeList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddInitData(ByVal railList As List(Of RailInfo), ByVal stationList As List(Of StationInfo), ByVal zipcodeList As List(Of ZipCodeInfo)) As Boolean
        Try

            ' Any exception after this call, including one from a Nothing list, is caught below
            ' and followed by RollBack.
            BeginTransaction()

            '沿線データ用のAutoNumberの書き換え
            UpdateRailAutoNumber(railList.Count)

            ' Each row waits this many milliseconds before it is inserted, so 1,000 rails, 9,000
            ' stations and 100,000 postal codes add about 1,100 seconds before the commit.
            Dim sleepTime As Integer = 10
            '沿線追加
            For Each info As RailInfo In railList
                '動的テストツール用のWaitPeriod代用
                Threading.Thread.Sleep(sleepTime)
                AddRailroad(info)
            Next

            '駅追加
            For Each info As StationInfo In stationList
                Threading.Thread.Sleep(sleepTime)
                AddStation(info)
            Next

            '郵便番号追加
            For Each info As ZipCodeInfo In zipcodeList
                Threading.Thread.Sleep(sleepTime)
                AddZipCode(info)
            Next

            Comit()
            Return True

        Catch ex As Exception
            RollBack()
            Logger.LogWrite("【AddInitData】", Logger.MessageType.Err, ex)
            ' Failure reaches the caller only as this exception, after rollback and logging.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 郵便番号一覧のみ追加
    ''' </summary>
    ''' <param name="zipcodeList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddInitData(ByVal zipcodeList As List(Of ZipCodeInfo)) As Boolean
        Try

            ' Unlike the three-list overload, this one leaves 沿線オートNo unchanged.
            BeginTransaction()

            Dim sleepTime As Integer = 10
            '郵便番号追加
            For Each info As ZipCodeInfo In zipcodeList
                '動的テストツール用のWaitPeriod代用
                Threading.Thread.Sleep(sleepTime)
                AddZipCode(info)
            Next

            Comit()
            Return True

        Catch ex As Exception
            RollBack()
            Logger.LogWrite("【AddInitData】", Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Function
#End Region

#Region "個別データ追加メソッド"

    ''' <summary>
    ''' SQL文字列リテラル用のエスケープ
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function EscapeSql(ByVal value As String) As String
        ' Nothing stays Nothing; when concatenated into the SQL it becomes empty text, so the
        ' column receives ''.
        If value Is Nothing Then Return Nothing
        ' Doubling apostrophes keeps the value inside its quoted literal: O'Hara appears in the
        ' statement as 'O''Hara'.
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Sets 沿線オートNo in every row of 共通定義マスタ, since the UPDATE has no WHERE clause; AddInitData
    ''' passes the rail count and DBReset passes 0.
    ''' </summary>
    Private Sub UpdateRailAutoNumber(ByVal autoNumber As Long)
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("UPDATE 共通定義マスタ SET 沿線オートNo = " & autoNumber & "")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【AddRailroad】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' 沿線データ追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddRailroad(ByVal info As RailInfo)
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("INSERT ")
        sql.AppendLine("INTO 沿線マスタ(沿線番号, 沿線名, レインズ沿線番号, 表示名, 表示順位, オートNo) ")
        ' Numeric fields are concatenated without quotes, text fields go through EscapeSql inside
        ' quotes, and レインズ沿線番号 always gets the fixed text '9999'.
        sql.AppendLine("VALUES (" & info.RailNumber & ", '" & EscapeSql(info.RailName) & "', '9999', '" & EscapeSql(info.DisplayName) & "', " & info.OrderNumber & ", " & info.AutoNumber & ")")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【AddRailroad】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' 駅名データ追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddStation(ByVal info As StationInfo)
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("INSERT ")
        sql.AppendLine("INTO 駅名マスタ(沿線番号, 駅番号, 駅名, レインズ駅番号, HP表示, HP表示J, 表示順位, 表示名, 動的表示, 動的表示J) ")
        ' The Booleans concatenate as the words True and False, so every station gets HP表示 and
        ' HP表示J set and both 動的表示 columns cleared.
        sql.AppendLine("VALUES (" & info.RailNumber & ", " & info.StationNumber & ", '" & EscapeSql(info.StationName) & "', '999', " & True & ", " & True & ", " & info.OrderNumber & ", '" & EscapeSql(info.DisplayName) & "', " & False & ", " & False & ")")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【AddStation】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' 郵便番号データ追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddZipCode(ByVal info As ZipCodeInfo)
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("INSERT ")
        sql.AppendLine("INTO 郵便番号(郵便番号, 住所) ")
        sql.AppendLine("VALUES ('" & EscapeSql(info.ZipCode) & "', '" & EscapeSql(info.Address) & "')")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【AddZipCode】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

#End Region

#Region "データ削除"

    ''' <summary>
    ''' Removes every row of 沿線マスタ; like the other Delete helpers, it is called from DBReset inside
    ''' its transaction.
    ''' </summary>
    Private Sub DeleteRail()
        Dim sql As New System.Text.StringBuilder

        sql.Append("DELETE FROM 沿線マスタ")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【DeleteRail】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

    Private Sub DeleteStation()
        Dim sql As New System.Text.StringBuilder

        sql.Append("DELETE FROM 駅名マスタ")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【DeleteStation】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

    Private Sub DeleteZipCode()
        Dim sql As New System.Text.StringBuilder

        sql.Append("DELETE FROM 郵便番号")

        Try
            Me.ExecuteNonQuery(sql.ToString)
        Catch exp As Exception
            Logger.LogWrite("【DeleteZipCode】", Logger.MessageType.Err, exp)
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' 物件データすべてを削除する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DBReset()
        Try
            ' The steps run in this order: reset the counter, then empty 沿線マスタ, 駅名マスタ and 郵便番号. A
            ' failure rolls back and rethrows without logging here, because the failing helper has
            ' already logged it.
            BeginTransaction()

            '沿線データ用のAutoNumberの書き換え
            UpdateRailAutoNumber(0)

            '沿線マスタのデータをすべて削除
            DeleteRail()

            '駅名マスタのデータすべてを削除
            DeleteStation()

            '郵便番号のデータすべてを削除
            DeleteZipCode()

            Comit()

        Catch ex As Exception
            RollBack()
            Throw ex
        End Try
    End Sub

#End Region

#Region "統計データ取得"

    ''' <summary>
    ''' 指定テーブルの総レコード件数を取得
    ''' </summary>
    ''' <param name="tableName">テーブル名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDBRecordCount(ByVal tableName As String) As Integer
        Dim result As Integer = 0
        Dim sql As New System.Text.StringBuilder

        ' tableName is placed after FROM exactly as given, unquoted and unescaped, so it must be a
        ' plain table name.
        sql.AppendLine("SELECT COUNT(*) AS RECODE_COUNT FROM " & tableName & "")

        Try
            ' The scalar returned is converted implicitly to Integer.
            result = Me.ExecuteScalar(sql.ToString)
            Return result
        Catch ex As Exception
            Logger.LogWrite("【GetDBRecordCount】", Logger.MessageType.Err, ex)
            ' -1 separates a failed query from an empty table, which returns 0.
            Return -1
        End Try
    End Function

#End Region

End Class
