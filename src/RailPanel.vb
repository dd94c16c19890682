' Loads a rail-line CSV into a grid, lets the user pick the file's encoding and search one column,
' and lets the user mark rows for import by pressing on one row and releasing on another. Chosen
' lines are kept in _arrRailInfo (line_cd to line_name) and their names, in arrViewText and
' txtView; the parent's Next button is enabled only while that table is non-empty. Loading a file
' calls ResetParam, so any earlier selection is dropped. The fileReaded flag makes the first mouse
' release after a load do nothing but clear the flag. CurrentPanelAction publishes the selection
' to _userInfo for other panels.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Text
Imports System.Diagnostics

Public Class RailPanel
    Inherits BasePanel


    ''' <summary>
    ''' Keyed by the line_cd cell text with the line_name text as value; it stays Nothing until
    ''' ResetParam creates a fresh table.
    ''' </summary>
    Private _arrRailInfo As Hashtable

    Public Overrides ReadOnly Property HasValue As Boolean
        Get
            ' The Nothing check covers the time before ResetParam has run.
            Return (_arrRailInfo IsNot Nothing AndAlso _arrRailInfo.Count <> 0)
        End Get
    End Property

    '==========================================================
    'イベント
    '----------------------------------------------------------
    'データロード
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        'エンコード一覧設定
        cmbEncode.DataSource = GetEncodeData()
        ' SelectedValue is the integer code page from the Code column, which SetCsvData passes to
        ' CSVIO.CSVReader.
        cmbEncode.DisplayMember = "Name"
        cmbEncode.ValueMember = "Code"
    End Sub

    '----------------------------------------------------------
    'フォームキーイベント
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Enterキー
        Dim bFwd As Boolean = (keyData And Keys.Shift) = 0
        ' Enter clicks the search button when it has focus. Otherwise it moves focus forward, or
        ' backward with Shift. Enter is not passed on to the base.
        If (keyData And Keys.KeyCode) = Keys.Enter Then
            If Me.ActiveControl Is btnFind Then
                btnFind.PerformClick()
            Else
                Me.SelectNextControl(Me.ActiveControl, bFwd, True, True, True)
            End If
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    '----------------------------------------------------------
    'パネルが実行する処理(他パネル参照用にユーザー情報セット)
    Public Overrides Sub CurrentPanelAction()
        ' Hands over the Hashtable reference itself, so later toggles in this panel show through
        ' it until ResetParam replaces the table.
        _userInfo.arrRailInfo = _arrRailInfo
    End Sub

    '----------------------------------------------------------
    'パラメータ初期化
    Protected Overrides Sub ResetParam()
        ' Clears every piece of selection state together so the table, the name list and the text
        ' box stay in step.
        Me.Parent_AllowNext = False
        arrViewText.Clear()
        _userInfo.arrRailInfo = Nothing
        _arrRailInfo = New Hashtable
        txtView.Text = ""
    End Sub


    '==========================================================
    'ファンクション
    '----------------------------------------------------------
    'ファイルは読み込みはじめの処理
    Private Sub SetCsvData(ByVal path As String)
        'データ設定前に一旦データをクリア
        If dgvImport.DataSource IsNot Nothing Then
            ' Unbinding first ensures the grid rebinds cleanly to the new table.
            dgvImport.DataSource = Nothing
        End If

        'データ設定
        dgvImport.DataSource = CSVIO.CSVReader(path, cmbEncode.SelectedValue, CSVIO.CSVDataType.Rail, 0)
        'グリッド書式初期化
        ImportMstDGVMolding(dgvImport)

        '取込データがある場合
        If dgvImport.DataSource IsNot Nothing Then
            '検索フィールドプルダウン一覧設定
            If cmbFindFields.DataSource IsNot Nothing Then
                cmbFindFields.DataSource = Nothing
            End If
            cmbFindFields.DataSource = GetFindFieldsData()
            cmbFindFields.DisplayMember = "Name"
            cmbFindFields.ValueMember = "Index"
            ' Defaults to the third field in the list, which leaves out the Import column.
            cmbFindFields.SelectedIndex = 2
            ' While set, CellMouseDown records no anchor and the next CellMouseUp only clears the
            ' flag, so the click that finished the load toggles nothing.
            fileReaded = True
        Else '失敗した場合
            fileReaded = False
            cmbFindFields.DataSource = Nothing
        End If

        ' Runs after every load attempt, including a failed one, so no selection from an earlier
        ' file survives.
        ResetParam()
    End Sub

    'エンコード一覧データ取得
    Private Function GetEncodeData() As DataTable
        Dim ret As New DataTable
        ret.Columns.Add("Code", GetType(Integer))
        ret.Columns.Add("Name", GetType(String))
        ' 65001 and 932 are the Windows code page numbers for UTF-8 and Shift-JIS.
        ret.Rows.Add(65001, "UTF-8")
        ret.Rows.Add(932, "Shift-JIS")
        Return ret
    End Function

    '検索フィールドプルダウン一覧データ取得
    Private Function GetFindFieldsData() As DataTable
        Dim ret As New DataTable
        ret.Columns.Add("Index", GetType(Integer))
        ret.Columns.Add("Name", GetType(String))
        For i = 0 To dgvImport.Columns.Count - 1
            ' The Index value is the grid's own column index, so FindText can use it as a cell
            ' index with no mapping.
            If dgvImport.Columns(i).Name <> "Import" Then
                ret.Rows.Add(dgvImport.Columns(i).Index, dgvImport.Columns(i).HeaderText)
            End If
        Next
        Return ret
    End Function

    '取込DataGridView書式設定
    Private Sub ImportMstDGVMolding(ByVal dgv As DataGridView)
        If dgv.Columns.Contains("Import") Then dgv.Columns("Import").HeaderText = "取込"
        Dim column As DataGridViewColumn
        For Each column In dgv.Columns
            column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next column
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font("meiryo", 9)
        dgv.DefaultCellStyle.Font = New Font("meiryo", 9)
        With dgv
            '追加・削除禁止
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            'セル編集不許可
            .EditMode = DataGridViewEditMode.EditProgrammatically
            '自動リサイズ不要
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            '行単位選択
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            '行ヘッダ非表示
            .RowHeadersVisible = False
            'カラムの操作を許可するかどうか。
            .AllowUserToResizeColumns = True
            '行の操作を許可するかどうか。
            .AllowUserToResizeRows = False
            '列のヘッダーの高さの調節方法を決定します。
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            'スクロールバー
            .ScrollBars = ScrollBars.Both
        End With
    End Sub

    '検索フィールド・検索文字列に該当するデータへスクロール(選択)
    Private Sub FindText(ByVal findText As String, ByVal colIndex As Integer)
        ' Scans from the top and stops at the first match, selecting and scrolling to it; with
        ' nothing found, the grid is left unchanged.
        Dim i As Integer
        'dgvの件数分ループ
        For i = 0 To dgvImport.Rows.Count - 1
            '選択フィールドで入力文字を含むデータを検索 該当データがみつかった時点でスクロール(選択)処理実施
            If Regex.IsMatch(dgvImport.Rows(i).Cells(colIndex).Value.ToString, Regex.Escape(findText) + ".*") = True Then
                dgvImport.Rows(i).Selected = True
                dgvImport.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next i
    End Sub


    '==========================================================
    'コントロールイベント
    '----------------------------------------------------------
    'ファイル読込ボタンクリック(ファイル選択画面起動)
    Private Sub btnFileRead_Click(sender As Object, e As EventArgs) Handles btnFileRead.Click
        Dim inputFilePath As String = ""
        '参照オブジェクト生成
        Dim ofd As New OpenFileDialog()
        'ダイアログの設定
        With ofd
            .Title = "ファイルの選択"
            .CheckFileExists = True
            .CheckPathExists = True
            .Filter = "CSVファイル(*.csv)|*.csv"
            .FileName = ""
        End With

        'ファイル選択処理実行
        If ofd.ShowDialog() = DialogResult.OK Then
            inputFilePath = ofd.FileName

            'ファイルよりデータ取得、グリッド設定処理
            SetCsvData(inputFilePath)
        End If

        'オブジェクト破棄
        ofd.Dispose()
        ofd = Nothing
    End Sub

    '検索ボタンクリック(検索処理実行)
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        ' Searching needs a loaded file, which fills the field list, and non-empty search text.
        If cmbFindFields.DataSource IsNot Nothing And
            txtFind.Text <> "" Then
            FindText(txtFind.Text, cmbFindFields.SelectedValue)
        End If
    End Sub

    'ドロップ時イベント
    Private Sub dgvImport_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvImport.DragEnter
        'ドラッグされてきたものがファイルか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only with Copy set does the grid accept the drop and raise DragDrop.
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    'ドロップ完了時イベント
    Private Sub dgvImport_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvImport.DragDrop
        Dim inputFilePath As String = ""
        'ドロップされたファイルのうち先頭のファイルパスをセット
        inputFilePath = CType(e.Data.GetData(DataFormats.FileDrop), String())(0)

        'ファイルパスがcsv時
        If IO.Path.GetExtension(inputFilePath).ToLower() = ".csv" Then
            'ファイルよりデータ取得、グリッド設定処理
            SetCsvData(inputFilePath)
        End If
    End Sub

    'dgvマウスクリックイベント
    Private Sub dgvImport_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImport.CellMouseDown
        'ファイル読込直後以外で行をクリックした時のみ動作
        If Not fileReaded AndAlso e.RowIndex >= 0 Then
            ' Holds the row where the press began; CellMouseUp uses it as the start of the range.
            rowIndex = e.RowIndex
        End If
    End Sub

    'dgvマウスアップイベント
    Private Sub dgvImport_CellMouseUp(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvImport.CellMouseUp
        'ファイル読込直後のクリックでは動作しない
        If Not fileReaded Then
            '行範囲ドラッグ選択時
            If rowIndex >= 0 AndAlso e.RowIndex >= 0 Then
                Dim dgv As DataGridView = CType(sender, DataGridView)
                Dim intLoop As Integer
                Dim intDownPoint As Integer
                Dim str As StringBuilder
                Dim strLoop As String
                ' Step direction follows the drag: press on row 5 and release on row 2 gives Step
                ' -1 over 5, 4, 3, 2, and a release on the same row visits only that row.
                If e.RowIndex > rowIndex Then
                    intDownPoint = 1
                Else
                    intDownPoint = -1
                End If
                txtView.Text = ""
                For intLoop = rowIndex To e.RowIndex Step intDownPoint
                    ' Each row in the range flips on its own, so a range holding both marked and
                    ' unmarked rows ends with each row reversed.
                    If CBool(dgv.Rows(intLoop).Cells("Import").Value) = False Then
                        dgv.Rows(intLoop).Cells("Import").Value = True
                        dgv.Rows(intLoop).DefaultCellStyle.BackColor = Color.Cyan
                        arrViewText.Add(dgv.Rows(intLoop).Cells("line_name").Value.ToString)
                        ' Hashtable.Add throws if another marked row already holds the same
                        ' line_cd.
                        _arrRailInfo.Add(dgv.Rows(intLoop).Cells("line_cd").Value.ToString, dgv.Rows(intLoop).Cells("line_name").Value.ToString)
                    Else
                        dgv.Rows(intLoop).Cells("Import").Value = False
                        dgv.Rows(intLoop).DefaultCellStyle.BackColor = Color.White
                        arrViewText.Remove(dgv.Rows(intLoop).Cells("line_name").Value.ToString)
                        _arrRailInfo.Remove(dgv.Rows(intLoop).Cells("line_cd").Value.ToString)
                    End If
                Next intLoop
                '「次へ」ボタン制御
                If _arrRailInfo.Count <> 0 Then
                    Me.Parent_AllowNext = True
                Else
                    Me.Parent_AllowNext = False
                End If
                '選択中の沿線名を表示
                str = New StringBuilder()
                For Each strLoop In arrViewText
                    str.AppendLine(strLoop)
                Next strLoop
                txtView.Text = str.ToString()
            End If
        Else
            'ファイル読込フラグOFF
            fileReaded = False
        End If
    End Sub

    'ソートイベント
    Private Sub dgvImport_Sorted(sender As Object, e As EventArgs) Handles dgvImport.Sorted
        ' Sorting can drop row styles, so marked rows are painted Cyan again.
        SetDGVColor(dgvImport)
    End Sub

    '----------------------------------------------------------
    '次のパネルを表示時処理
    Public Overrides Sub NextPanelAction()
        '取込行表示色
        SetDGVColor(dgvImport)
    End Sub

    '----------------------------------------------------------
    '前のパネルを表示時処理
    Public Overrides Sub ReturnPanelAction()
        '取込行表示色
        SetDGVColor(dgvImport)
    End Sub

    '----------------------------------------------------------
    'dgv表示色変更
    Private Sub SetDGVColor(ByVal dgv As DataGridView)
        If dgv.Rows.Count <> 0 Then
            Dim intLoop As Integer
            '１行ずつチェックして取込対象行に色付け
            For intLoop = 0 To dgv.Rows.Count - 1
                ' CBool of an empty cell gives False; rows are only painted Cyan here, never reset
                ' to White.
                If CBool(dgv.Rows(intLoop).Cells("Import").Value) = True Then
                    dgv.Rows(intLoop).DefaultCellStyle.BackColor = Color.Cyan
                End If
            Next intLoop
        End If
    End Sub

    '沿線データのダウンロードイベント
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim link As LinkLabel = DirectCast(sender, LinkLabel)

        ' Opens the label's text with its default handler, e.g. a web address in the browser, then
        ' shows the link as visited.
        Process.Start(link.Text)
        link.LinkVisited = True
    End Sub
End Class
