''' <summary>
''' Moves tabular data between CSV files and in-memory tables or grids. CSVReader parses a file with
''' TextFieldParser and checks its header row through CheckFields against the column names required
''' for the chosen CSVDataType. It returns a DataTable whose first column is a Boolean Import flag,
''' followed by the CSV's own columns. The three writers go the other way: each writes a quoted
''' header line, then one quoted, comma-separated line per row in code page 932. They differ only in
''' source: every column of a DataTable, only the visible grid columns, or a DataTable filtered by
''' its ExportFlag column. Reading reports failure by message box and a Nothing result; writing
''' reports it by returning False.
''' </summary>
Public Class CSVIO

    ''' <summary>
    ''' 読み込みやファイル書き込み時の、CSVフィールド種類列挙
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CSVDataType As Integer
        Rail = 0
        Station = 1
        ZipCode = 2
    End Enum

    ''' <summary>
    ''' 取得するCSVが正しいフォーマットかをチェックする
    ''' </summary>
    ''' <param name="fields"></param>
    ''' <param name="type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CheckFields(ByVal fields() As Object, ByVal type As CSVDataType) As Boolean
        ' Holds the header names that must all be present; each of the three types adds exactly
        ' two.
        Dim list As New ArrayList
        Dim errorMessage As String = String.Empty

        ' A type outside the three cases adds no names, so the loop below finds nothing missing
        ' and the check passes.
        Select Case type
            Case CSVDataType.Rail : list.Add("line_cd") : list.Add("line_name")
                errorMessage = "読み込んだファイルは、沿線CSVファイルではありません"
            Case CSVDataType.Station : list.Add("station_cd") : list.Add("station_name")
                errorMessage = "読み込んだファイルは、駅CSVファイルではありません"
            Case CSVDataType.ZipCode : list.Add("住所CD") : list.Add("郵便番号")
                errorMessage = "読み込んだファイルは、郵便番号CSVファイルではありません"
        End Select

        For Each item As String In list
            ' The match is exact and case-sensitive against whole header cells, because Contains
            ' compares the objects with String equality; the parser has already trimmed them, but
            ' LINE_CD would not match line_cd.
            If Not fields.Contains(item) Then
                ' The first missing name shows that type's message and ends the check, so later
                ' names are not examined.
                MessageBox.Show(errorMessage, "不正ファイル", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' CSVファイルの読み込み
    ''' </summary>
    ''' <param name="filepath">読み込むCSVファイルパス</param>
    ''' <param name="encode">対象CSVの文字コード</param>
    ''' <param name="type">対象CSVの種類（駅・沿線・郵便番号）</param>
    ''' <param name="startRowPosition">読み飛ばす行数</param>
    ''' <returns>読み込み結果（正常時：可変DataTable／失敗時：NULL）</returns>
    ''' <remarks></remarks>
    Public Shared Function CSVReader(ByVal filepath As String, ByVal encode As Integer, ByVal type As CSVDataType, Optional ByVal startRowPosition As Integer = 0) As DataTable
        ' Counts skipped lines and stops advancing once it equals startRowPosition, so every later
        ' line goes to the header/data branch.
        Dim currentRowPosition As Integer = 0   'CurrentRowのPositionを持つ
        ' Counts lines taken from startRowPosition on; zero means the next line is the header.
        Dim rowCount As Integer = 0
        Dim dt As New DataTable

        'TextFieldParserによるCSV読み込み
        Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(filepath, System.Text.Encoding.GetEncoding(encode))

        'フィールドの区切り文字を設定
        parser.Delimiters = New String() {","}

        '各フィールドの前後からスペースを削除
        parser.TrimWhiteSpace = True

        ' The parser is built before this Try, so a missing file or a code page number GetEncoding
        ' rejects is raised to the caller rather than shown in the message box.
        Try

            'ImportのColumn設定
            dt.Columns.Add("Import", GetType(Boolean))

            '読み取れなくなるまで CSV ファイルの行を読み取る
            While Not parser.EndOfData
                '現在の行のフィールドを読み取る
                Dim currentRow As String() = parser.ReadFields

                'Columnの設定
                If currentRowPosition = startRowPosition Then
                    ' rowDt refers to the same DataTable as dt, so columns and rows added through
                    ' it land in the returned table.
                    Dim rowDt As DataTable = dt
                    'DataTableの初期化
                    If rowCount = 0 Then

                        'CSVにおかしなデータがないかをチェックする
                        If Not CheckFields(currentRow, type) Then
                            ' The Finally still closes the parser, and the partly built table is
                            ' discarded.
                            Return Nothing
                        End If

                        '重複列名に付ける連番
                        Dim _option As Integer = 1

                        '実際の列設定
                        For Each value As String In currentRow
                            ' Blank header cells get a generated name, so data copied by position
                            ' stays under its header. Repeated names share one counter across the
                            ' row, so headers a, a, b, b become a, a1, b, b2.
                            If value = String.Empty Then
                                rowDt.Columns.Add(Nothing, GetType(Object))

                            ElseIf Not rowDt.Columns.Contains(value) Then
                                rowDt.Columns.Add(value, GetType(Object))
                            Else
                                '既存列名と重複時に展開
                                rowDt.Columns.Add(value + _option.ToString, GetType(Object))
                                ' A numbered name can itself collide: headers a, a1, a make the
                                ' third a1 again, Columns.Add throws, and the read returns Nothing
                                ' through the Catch. Because Import is added first, a CSV header
                                ' named Import also takes this branch and becomes Import1.
                                _option += 1
                            End If
                        Next

                    Else
                        'データ設定
                        Dim cf(dt.Columns.Count - 1) As Object

                        ' cf mirrors dt's columns: slot 0 is the Import flag, starting False, and
                        ' slots from 1 on take the fields in order.
                        cf(0) = False
                        ' Copies one field per header column, so a line with fewer fields than the
                        ' header makes Array.Copy throw and ends the whole read with Nothing.
                        ' Fields beyond the header are dropped.
                        Array.Copy(currentRow, 0, cf, 1, dt.Columns.Count - 1)

                        'シングルクオテーションを使えないようにする 
                        For i As Integer = 1 To dt.Columns.Count - 1
                            ' Each apostrophe is removed, not escaped, so O'Hara is stored as
                            ' OHara.
                            cf(i) = CStr(cf(i)).Replace("'", "")
                        Next

                        rowDt.Rows.Add(cf)
                    End If
                    rowCount += 1
                Else
                    ' Lines before startRowPosition are read and discarded; with the default of 0
                    ' the first line is the header.
                    currentRowPosition += 1
                End If
            End While
        Catch ex As Exception
            ' The full exception text, stack trace included, goes to the user, while the caller
            ' only sees Nothing.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "読み込みエラー")
            Return Nothing
        Finally
            If Not parser Is Nothing Then parser.Close()
        End Try

        ' A file with no line at startRowPosition ends here with a table holding only the Import
        ' column, and CheckFields never runs.
        Return dt

    End Function

    ''' <summary>
    ''' 物件情報CSVの作成（直接DataTableから生成する）
    ''' </summary>
    ''' <param name="datatable">書き出し元のDataTable</param>
    ''' <param name="filepath">書き込み先CSVファイルパス</param>
    ''' <returns>実行結果（正常時:True／失敗時:False）</returns>
    ''' <remarks></remarks>
    Public Shared Function FileWrite(ByRef datatable As DataTable, ByRef filepath As String) As Boolean
        ' Opens for overwrite in code page 932 before the Try, so a bad path throws to the caller
        ' instead of returning False.
        Dim _sw As New System.IO.StreamWriter(filepath, False, System.Text.Encoding.GetEncoding(932))

        Try
            With datatable
                Dim _dc As DataColumn
                Dim _dr As DataRow
                Dim _dcc As DataColumn
                Dim _writeString As String = ""

                'HEADER部分作成
                For Each _dc In .Columns
                    ' The first field opens with a quote, every later one with quote-comma-quote,
                    ' and the line is closed with one more quote, so captions A and B give
                    ' "A","B".
                    _writeString &= IIf(_writeString = "", Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dc.Caption)
                Next
                _sw.WriteLine(_writeString & Chr(34))

                For Each _dr In .Rows
                    _writeString = ""

                    ' Deleted rows are skipped because their current values cannot be read; they
                    ' leave _writeString empty.
                    If _dr.RowState <> DataRowState.Deleted Then
                        For Each _dcc In .Columns
                            ' Values are looked up by Caption, which equals the column name unless
                            ' it was changed; if it differs, the lookup throws and the method
                            ' returns False. Embedded quotes are doubled, so a"b is written as
                            ' "a""b".
                            _writeString &= IIf(_writeString = "", Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dr(_dcc.Caption).ToString).Replace(Chr(34), Chr(34) & Chr(34))
                        Next
                    End If

                    'ROW内の空白除外用
                    If _writeString <> "" Then
                        ' Only deleted rows, or a table with no columns, arrive here empty; a row
                        ' of blank values still writes its quotes and commas.
                        _sw.WriteLine(_writeString & Chr(34))
                    End If
                Next
            End With
        Catch ex As Exception
            ' Lines already written stay in the file, and the Finally closes the writer before
            ' False is returned.
            Return False
        Finally
            _sw.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 物件情報CSVのExport処理(DBからの抽出時にインポートフラグを参照する)
    ''' </summary>
    ''' <param name="dgv">書き出し元のDatagridView</param>
    ''' <param name="filepath">書き込み先CSVファイルパス</param>
    ''' <returns>実行結果（正常時:True／失敗時:False）</returns>
    ''' <remarks></remarks>
    Public Shared Function DataGridViewWrite(ByRef dgv As DataGridView, ByRef filepath As String) As Boolean
        Dim _sw As New System.IO.StreamWriter(filepath, False, System.Text.Encoding.GetEncoding(932))

        Try
            With dgv
                Dim _dc As DataGridViewColumn
                Dim _dr As DataGridViewRow
                Dim _dcc As DataGridViewColumn
                Dim _writeString As String = ""

                'HEADER部分作成
                For Each _dc In dgv.Columns
                    ' Hidden columns are left out of both the header and the rows, which keeps
                    ' fields aligned with headers; the header uses HeaderText rather than the
                    ' column name.
                    If _dc.Visible Then
                        _writeString &= IIf(_writeString = "", Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dc.HeaderText)
                    End If
                Next
                _sw.WriteLine(_writeString & Chr(34))

                For Each _dr In .Rows
                    _writeString = ""
                    ' The grid's empty new-row placeholder is not data.
                    If _dr.IsNewRow Then Continue For

                    For Each _dcc In .Columns
                        If _dcc.Visible Then
                            ' A cell whose Value is Nothing is written as an empty field.
                            _writeString &= IIf(_writeString = "", Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(Convert.ToString(dgv.Rows(_dr.Index).Cells(_dcc.Index).Value)).Replace(Chr(34), Chr(34) & Chr(34))
                        End If
                    Next

                    'ROW内の空白除外用
                    If _writeString <> "" Then
                        ' An empty string here means the grid has no visible columns.
                        _sw.WriteLine(_writeString & Chr(34))
                    End If
                Next
            End With
        Catch ex As Exception
            Return False
        Finally
            _sw.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 物件情報CSVの作成Export(DB抽出・DataGridViewに表示されているデータを出力)
    ''' </summary>
    ''' <param name="dt">書き出し元のDataTable</param>
    ''' <param name="path">書き込み先CSVファイルパス</param>
    ''' <returns>実行結果（正常時:True／失敗時:False）</returns>
    ''' <remarks></remarks>
    Public Shared Function CSVWriter(ByRef dt As DataTable, ByRef path As String) As Boolean
        Dim _sw As New System.IO.StreamWriter(path, False, System.Text.Encoding.GetEncoding(932))
        ' True right after the ExportFlag column has been passed, which changes the next column's
        ' prefix; it is reset once used and again before the rows.
        Dim hiddenColumnSer As Boolean = False

        Try
            With dt
                Dim _dc As DataColumn
                Dim _dr As DataRow
                Dim _dcc As DataColumn
                Dim _writeString As String = ""

                'HEADER部分作成
                For Each _dc In .Columns
                    ' ExportFlag itself is never written; it only decides which rows are exported.
                    If Not _dc.Caption = "ExportFlag" Then

                        If hiddenColumnSer Then
                            _writeString &= IIf(_writeString = "", Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dc.Caption)
                            hiddenColumnSer = False
                        Else
                            ' If the first written column is not preceded by ExportFlag, the line
                            ' starts with an empty quoted field, so A, ExportFlag, B gives
                            ' "","A","B". When ExportFlag is first, the next caption opens with a
                            ' plain quote, so ExportFlag, A, B gives "A","B".
                            _writeString &= IIf(_writeString = "", Chr(34) & Chr(34) & Chr(44) & Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dc.Caption)
                        End If

                    Else
                        hiddenColumnSer = True
                    End If
                Next
                _sw.WriteLine(_writeString & Chr(34))

                hiddenColumnSer = False
                For Each _dr In .Rows
                    _writeString = ""

                    If _dr.RowState <> DataRowState.Deleted Then
                        ' The table must have an ExportFlag column, or this throws and the method
                        ' returns False; rows whose flag is False leave an empty string and are
                        ' not written.
                        If _dr.Item("ExportFlag") Then
                            For Each _dcc In .Columns
                                If _dcc.Caption = "ExportFlag" Then
                                    hiddenColumnSer = True
                                ElseIf hiddenColumnSer Then
                                    _writeString &= IIf(_writeString = "", Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dr(_dcc.Caption).ToString).Replace(Chr(34), Chr(34) & Chr(34))
                                    hiddenColumnSer = False
                                Else
                                    ' Rows follow the same prefix rule as the header, so each data
                                    ' line has the same leading empty field as its header line.
                                    _writeString &= IIf(_writeString = "", Chr(34) & Chr(34) & Chr(44) & Chr(34), Chr(34) & Chr(44) & Chr(34)).ToString & Trim(_dr(_dcc.Caption).ToString).Replace(Chr(34), Chr(34) & Chr(34))
                                End If
                            Next
                        End If

                        'ROW内の空白除外用
                        If _writeString <> "" Then
                            _sw.WriteLine(_writeString & Chr(34))
                        End If

                    End If
                Next
            End With
        Catch ex As Exception
            ' Lines written before the failure stay in the file, closed by the Finally.
            Return False
        Finally
            _sw.Close()
        End Try

        Return True
    End Function
End Class
