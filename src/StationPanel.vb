''' <summary>
''' Panel that loads a station CSV into a grid, lets the user mark stations for import, and turns
''' those marks into rail and station lists for the shared user information. A file comes from the
''' open dialog or from a drop on the grid. The full table is kept in _stationDt, while the grid
''' shows only rows whose line_cd is a key of _userInfo.arrRailInfo. Pressing the mouse on one row
''' and releasing it on another toggles the Import flag of every row in between; CreateParam then
''' rebuilds _railList and _stationList and allows the next step only when both have entries.
''' CurrentPanelAction hands these lists to _userInfo, NextPanelAction re-filters the kept table
''' against the current rail keys, and ResetParam clears all selection state after each load.
''' </summary>
Public Class StationPanel
    Inherits BasePanel

#Region "アクセス修飾子Friendプロパティ定義"

    Public Overrides ReadOnly Property HasValue As Boolean
        Get
            Dim blnResult As Boolean

            ' The null checks come before AndAlso, so Count is read only when both lists exist. If
            ' either list is missing or empty, the result stays False, which matches the condition
            ' CreateParam uses to enable the next step.
            If (Not _railList Is Nothing And _
                Not _stationList Is Nothing) AndAlso _
                (_railList.Count <> 0 And _
                _stationList.Count <> 0) Then
                blnResult = True
            End If

            Return blnResult
        End Get
    End Property

#End Region

#Region "プライベート変数定義"

    ''' <summary>
    ''' Unfiltered copy of the last loaded CSV table, kept so NextPanelAction can filter it again
    ''' against the current rail keys; it is disposed with the panel.
    ''' </summary>
    Private _stationDt As DataTable
    ''' <summary>
    ''' Built by CreateParam with one entry per key of _userInfo.arrRailInfo, and cleared by
    ''' ResetParam.
    ''' </summary>
    Private _railList As List(Of RailInfo)
    ''' <summary>
    ''' Built by CreateParam from checked rows only, and cleared by ResetParam.
    ''' </summary>
    Private _stationList As List(Of StationInfo)

#End Region

#Region "イベントオーバーライド関数定義"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Code is the value member, so cmbEncode.SelectedValue is the code page number that
        ' SetCsvData passes to CSVIO.CSVReader.
        Me.cmbEncode.DataSource = GetEncodeData()
        Me.cmbEncode.DisplayMember = "Name"
        Me.cmbEncode.ValueMember = "Code"
    End Sub

    ''' <summary>
    ''' BasePanel_Disposedイベント ※オーバーライド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>使用したデータセットを破棄します。</remarks>
    Protected Overrides Sub BasePanel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not _stationDt Is Nothing Then
            _stationDt.Dispose()
            _stationDt = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Enterキー押下時の動作を設定
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Enterキー押下時、次項目へのフォーカス移動に変更
    ''' </remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim blnIsForward As Boolean
        ' A Shift modifier reverses the direction, so Shift+Enter moves focus to the previous
        ' control.
        blnIsForward = Not ((keyData And Keys.Shift) = Keys.Shift)

        If ((keyData And Keys.KeyCode) = Keys.Enter) Then

            ' When the search button has focus, Enter runs the search instead of moving focus.
            If Me.ActiveControl Is Me.btnFind Then
                Me.btnFind.PerformClick()
            Else
                Me.SelectNextControl(Me.ActiveControl, blnIsForward, True, True, True)
            End If
            ' Returning True marks Enter as handled so the base class does not process it again;
            ' every other key goes to the base handler.
            Return True

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' パネル内データリセット
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResetParam()
        ' The next step stays disabled until CreateParam finds at least one rail and one checked
        ' station.
        Me.Parent_AllowNext = False
        Me.arrViewText.Clear()
        ' The shared lists are cleared along with the local ones, so an earlier selection cannot
        ' be passed on after a reload.
        _userInfo.railList = Nothing
        _userInfo.stationList = Nothing

        _railList = Nothing
        _stationList = Nothing
        Me.txtView.Text = ""
    End Sub

#End Region

#Region "プライベート処理定義"

#Region "共通"

    ''' <summary>
    ''' CSVファイルデータをデータグリッドにセット
    ''' </summary>
    ''' <param name="path">CSVファイルパス</param>
    ''' <remarks></remarks>
    Private Sub SetCsvData(ByVal path As String)

        ' The previous table is unbound before the newly read one is bound; if the reader returns
        ' Nothing, the grid stays empty and the Else branch runs.
        If Not Me.dgvImport.DataSource Is Nothing Then Me.dgvImport.DataSource = Nothing
        Me.dgvImport.DataSource = CSVIO.CSVReader(path, _
                                                  Me.cmbEncode.SelectedValue, _
                                                  CSVIO.CSVDataType.Station, _
                                                  0)

        If Not Me.dgvImport.DataSource Is Nothing Then

            If Not Me.cmbFindFields.DataSource Is Nothing Then Me.cmbFindFields.DataSource = Nothing
            ' The field list is built while the grid still shows the unfiltered table. The
            ' filtered table below is a Clone with the same columns, so the column indexes stay
            ' valid.
            Me.cmbFindFields.DataSource = Me.GetFindFieldsData()
            Me.cmbFindFields.DisplayMember = "Name"
            Me.cmbFindFields.ValueMember = "Index"
            ' Selects the third listed column as the default search field, which needs at least
            ' three non-Import columns in the file.
            Me.cmbFindFields.SelectedIndex = 2

            ' Set after a successful load so that the next mouse-up on the grid only clears the
            ' flag and toggles no rows; see dgvImport_CellMouseUp.
            Me.fileReaded = True

            '沿線情報が登録されているデータのみを表示データセットに設定する。
            Dim dt As DataTable = CType(Me.dgvImport.DataSource, DataTable)

            If Not _stationDt Is Nothing Then
                _stationDt = Nothing
            End If
            '駅情報のデータセットキープ
            _stationDt = dt.Copy

            ' Clone copies only the columns. ImportRow then adds each row whose line_cd, as a
            ' string, is a key in arrRailInfo. Example: with keys "11301" and "11302", a row with
            ' line_cd 11303 is dropped.
            Dim dtNew As DataTable = dt.Clone
            For Each dr As System.Data.DataRow In dt.Rows
                If _userInfo.arrRailInfo.ContainsKey(dr("line_cd").ToString) Then
                    dtNew.ImportRow(dr)
                End If
            Next

            Me.dgvImport.DataSource = Nothing
            Me.dgvImport.DataSource = dtNew

            dt.Dispose()
            dt = Nothing
            dtNew.Dispose()
            dtNew = Nothing
        Else
            Me.fileReaded = False
            Me.cmbFindFields.DataSource = Nothing
        End If

        ' Formatting and the reset run on both branches, so every load, even a failed one, clears
        ' earlier selections and disables the next step.
        Me.ImportMstDGVMolding(Me.dgvImport)
        Me.ResetParam()
    End Sub

    ''' <summary>
    ''' エンコード選択コンボボックス用テーブル取得
    ''' </summary>
    ''' <returns>エンコード選択コンボボックス用テーブル</returns>
    ''' <remarks></remarks>
    Private Function GetEncodeData() As DataTable
        ' Code holds the code page number and Name holds its label; 65001 and 932 are the standard
        ' code pages for UTF-8 and Shift-JIS.
        Dim returnDt As New DataTable
        returnDt.Columns.Add("Code", GetType(Integer))
        returnDt.Columns.Add("Name", GetType(String))

        returnDt.Rows.Add(65001, "UTF-8")
        returnDt.Rows.Add(932, "Shift-JIS")

        Return returnDt
    End Function

    ''' <summary>
    ''' 検索フィールド選択コンボボックス用テーブル取得
    ''' </summary>
    ''' <returns>検索フィールド選択コンボボックス用テーブル</returns>
    ''' <remarks></remarks>
    Private Function GetFindFieldsData() As DataTable
        Dim returnDt As New DataTable
        returnDt.Columns.Add("Index", GetType(Integer))
        returnDt.Columns.Add("Name", GetType(String))

        ' Every column except the Import check column is paired with its header text, so
        ' cmbFindFields.SelectedValue can be used directly as a cell index in FindText.
        For i As Integer = 0 To Me.dgvImport.Columns.Count - 1
            If Not Me.dgvImport.Columns(i).Name = "Import" Then

                returnDt.Rows.Add(Me.dgvImport.Columns(i).Index, _
                                  Me.dgvImport.Columns(i).HeaderText)
            End If
        Next

        Return returnDt
    End Function

    ''' <summary>
    ''' インポートデータ表示用データグリッドビュー整形処理
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks></remarks>
    Private Sub ImportMstDGVMolding(ByVal dgv As DataGridView)

        ' Only the Import column gets a new header; the other bound columns keep the names from
        ' the data table.
        If dgv.Columns.Contains("Import") Then
            dgv.Columns("Import").HeaderText = "取込"
        End If

        For Each column As DataGridViewColumn In dgv.Columns
            column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        dgv.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("meiryo", 9.0!)
        dgv.DefaultCellStyle.Font = New System.Drawing.Font("meiryo", 9.0!)

        With dgv
            'セルを編集不可にする
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Cells change only through code, so the Import flag is toggled only by the mouse
            ' handlers below and cannot be clicked directly.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            'データグリッドビューの幅を自動調整しない
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            '行全体を選択
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            'ヘッダーの罫線を非表示
            .RowHeadersVisible = False
            ' Users can still widen columns by hand even though automatic column sizing is off.
            .AllowUserToResizeColumns = True
            '行の幅を自動調整しない
            .AllowUserToResizeRows = False
            'ヘッダー行の高さ変更不可
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ScrollBars = ScrollBars.Both

        End With
    End Sub

    ''' <summary>
    ''' データグリッドビューデータ検索処理
    ''' </summary>
    ''' <param name="findText"></param>
    ''' <param name="colIndex"></param>
    ''' <remarks></remarks>
    Private Sub FindText(ByVal findText As String, ByVal colIndex As Integer)
        Dim i As Integer

        ' Rows are scanned from the top and the loop stops at the first match, so later matching
        ' rows are never selected.
        For i = 0 To Me.dgvImport.Rows.Count - 1
            ' The pattern is not anchored, so the escaped text can appear anywhere in the cell,
            ' and the trailing ".*" does not narrow the match. Example: searching "山" matches both
            ' "山田" and "青山". Escape makes characters such as "." or "(" literal.
            If (System.Text.RegularExpressions.Regex.IsMatch(Me.dgvImport.Rows(i).Cells(colIndex).Value.ToString, System.Text.RegularExpressions.Regex.Escape(findText) & ".*")) Then
                Me.dgvImport.Rows(i).Selected = True
                ' Scrolls so the matched row becomes the first visible row.
                Me.dgvImport.FirstDisplayedScrollingRowIndex = i
                Exit For
            End If
        Next

    End Sub

#End Region

#Region "イベントプロシージャ"

    ''' <summary>
    ''' 読込処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFileRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileRead.Click

        Dim fileName As String = ""

        Dim ofd As New OpenFileDialog

        With ofd
            .Title = "ファイルの選択"
            ' The dialog rejects names that do not exist, so SetCsvData receives an existing path.
            .CheckFileExists = True
            .CheckPathExists = True
            .Filter = "CSVファイル(*.csv)|*.csv"
            .FileName = ""
        End With

        ' Cancelling the dialog leaves the grid and the current selections untouched.
        If (ofd.ShowDialog() = DialogResult.OK) Then
            fileName = ofd.FileName
            Me.SetCsvData(fileName)
        End If

        ofd.Dispose()
        ofd = Nothing
    End Sub


    ''' <summary>
    ''' 検索ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click

        ' Searches only after a file has filled the field list and the search box holds text; the
        ' selected value is the column index from GetFindFieldsData.
        If Not Me.cmbFindFields.DataSource Is Nothing And
            Me.txtFind.Text <> "" Then

            Me.FindText(Me.txtFind.Text, Me.cmbFindFields.SelectedValue)

        End If
    End Sub

    ''' <summary>
    ''' データグリッドビュードラッグエンター時の動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvImport_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvImport.DragEnter
        ' Only file drops get the copy effect; any other data is refused, so DragDrop is raised
        ' only for files.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' データグリッドビュードラッグドロップ時の動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvImport_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvImport.DragDrop
        Dim fileName As String = ""
        Dim s() As String

        ' The file-drop format yields an array of full paths.
        s = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Only the first dropped file is used, and only when its extension is .csv in any case.
        fileName = s(0)

        If IO.Path.GetExtension(fileName).ToLower() = ".csv" Then
            Me.SetCsvData(fileName)
        End If
    End Sub

    ''' <summary>
    ''' データグリッドビュー行選択時の動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>行選択処理開始行を保持する。</remarks>
    Private Sub dgvImport_CellMouseDown(ByVal sender As System.Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvImport.CellMouseDown
        ' Records the row where a range selection starts. The press is ignored while fileReaded is
        ' still set from a load, and presses outside data rows, such as on the header, keep the
        ' previous start row.
        If Me.fileReaded = False Then
            If e.RowIndex >= 0 Then
                Me.rowIndex = e.RowIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' データグリッドビュー行選択後の動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvImport_CellMouseUp(ByVal sender As System.Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvImport.CellMouseUp
        Dim dgv As DataGridView
        Dim rowDirection As Integer
        Dim sb As Text.StringBuilder
        Dim i As Integer
        Dim str As String

        ' The first mouse-up after a load only clears fileReaded and toggles nothing, so a range
        ' starts with the next press.
        If Me.fileReaded = False Then
            '行選択処理
            If Me.rowIndex >= 0 AndAlso e.RowIndex >= 0 Then

                dgv = CType(sender, DataGridView)

                ' The direction follows the drag, and the range includes both ends. Example:
                ' pressing on row 5 and releasing on row 2 gives Step -1 and toggles rows 5, 4, 3
                ' and 2; pressing and releasing on the same row also gives Step -1 and toggles
                ' just that row.
                If e.RowIndex > Me.rowIndex Then
                    rowDirection = 1
                Else
                    rowDirection = -1
                End If

                Me.txtView.Text = ""
                For i = Me.rowIndex To e.RowIndex Step rowDirection
                    ' Each row in the range is flipped on its own. Unchecked rows become checked
                    ' and cyan, with their name added to arrViewText; checked rows become
                    ' unchecked and white, with their name removed.
                    If Not CType(dgv.Rows(i).Cells("Import").Value, Boolean) Then
                        dgv.Rows(i).Cells("Import").Value = True
                        dgv.Rows(i).DefaultCellStyle.BackColor = Color.Cyan
                        '一覧に保存
                        Me.arrViewText.Add(dgv.Rows(i).Cells("station_name").Value.ToString)
                    Else
                        dgv.Rows(i).Cells("Import").Value = False
                        dgv.Rows(i).DefaultCellStyle.BackColor = Color.White
                        '一覧削除
                        Me.arrViewText.Remove(dgv.Rows(i).Cells("station_name").Value.ToString)
                    End If
                Next

                ' Rebuilds both lists from every checked row in the grid, not just the dragged
                ' range.
                Call CreateParam(dgv)

                sb = New Text.StringBuilder
                ' txtView shows the names in the order they were checked, one per line.
                For Each str In Me.arrViewText
                    sb.AppendLine(str)
                Next

                Me.txtView.Text = sb.ToString

            End If
        Else
            Me.fileReaded = False
        End If
    End Sub

    ''' <summary>
    ''' データグリッドビューソート後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvImport_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvImport.Sorted
        Dim dgv As DataGridView = CType(sender, DataGridView)

        ' Row colours are not stored in the data, so after a sort they are repainted from each
        ' row's Import value.
        Me.SetDGVColor(dgv)
    End Sub

#End Region

#Region "データ生成処理"

    ''' <summary>
    ''' 処理データ作成
    ''' </summary>
    ''' <param name="dgv">駅情報一覧データグリッドビュー</param>
    ''' <remarks></remarks>
    Private Sub CreateParam(ByVal dgv As DataGridView)
        Dim key As String
        Dim lngOrderNumber As Long   '駅順
        Dim lngStationOrder As Long

        Dim d As Hashtable
        Dim r As RailInfo
        Dim s As StationInfo

        Dim lngLineIndex As Long = 0        '路線番号
        Dim strSelectRailName As String = ""

        d = New Hashtable

        ' Both lists are recreated on every call, so each call reflects only the current checks.
        Me._railList = New List(Of RailInfo)
        Me._stationList = New List(Of StationInfo)

        '沿線情報リスト作成
        Try
            ' Rails come from every key of arrRailInfo, whether or not any station on that rail is
            ' checked. RailNumber and OrderNumber both take the running index in key order,
            ' starting at 0.
            For Each key In Me._userInfo.arrRailInfo.Keys
                r = New RailInfo
                ' The key must convert to an integer; a failure here is caught below.
                r.Line_Cd = CType(key, Integer)
                r.RailName = Me._userInfo.arrRailInfo.Item(key).ToString()
                r.DisplayName = Me._userInfo.arrRailInfo.Item(key).ToString()
                r.RailNumber = lngLineIndex
                r.OrderNumber = lngLineIndex

                Dim intCount As Integer = 0
                ' AutoNumber is the number of checked rows on this rail, so a rail with no checked
                ' rows gets 0.
                For i As Integer = 0 To dgv.Rows.Count - 1
                    If CType(dgv.Rows(i).Cells("Import").Value, Boolean) And
                            dgv.Rows(i).Cells("line_cd").Value.ToString = key Then
                        intCount += 1
                    End If
                Next

                r.AutoNumber = intCount

                Me._railList.Add(r)

                ' d maps each line key to its rail index so the stations below can be tied to
                ' their rail.
                d.Add(key, lngLineIndex)    '沿線情報と路線番号の関連付け
                lngLineIndex += 1
            Next

            '格納処理
            Dim dataView As New DataView(CType(dgv.DataSource, DataTable))
            ' Sorting groups rows by line and orders stations within each line. The counter reset
            ' below depends on this grouping; without it, a line met twice would restart its
            ' numbering.
            dataView.Sort = "line_cd ASC, station_cd ASC"

            For Each drv As System.Data.DataRowView In dataView
                If drv.Item("Import") Then
                    ' Both counters restart at 0 whenever line_cd differs from the previous
                    ' checked row. Example: checked stations A and B on one line and C on the next
                    ' get StationNumber 0, 1 and 0.
                    If strSelectRailName <> drv.Item("line_cd").ToString Then
                        lngOrderNumber = 0
                        lngStationOrder = 0
                    End If

                    s = New StationInfo
                    ' Looks up the rail index assigned above for this row's line key.
                    s.RailNumber = CType(d(drv.Item("line_cd").ToString), Long)
                    ' StationName carries the "駅" suffix, while DisplayName keeps the bare name
                    ' from the file.
                    s.StationName = drv.Item("station_name").ToString & "駅"
                    s.DisplayName = drv.Item("station_name").ToString
                    s.StationNumber = lngOrderNumber
                    s.OrderNumber = lngStationOrder
                    lngOrderNumber += 1
                    lngStationOrder += 1
                    Me._stationList.Add(s)
                    strSelectRailName = drv.Item("line_cd").ToString
                End If
            Next

            ' The next step is allowed only when at least one rail and one checked station exist,
            ' the same condition as HasValue.
            If Me._railList.Count <> 0 And
               Me._stationList.Count <> 0 Then
                Me.Parent_AllowNext = True
            Else
                Me.Parent_AllowNext = False
            End If

        Catch ex As Exception
            ' Any exception is logged and swallowed. The lists keep whatever was added before the
            ' failure, and Parent_AllowNext keeps its earlier value.
            Logger.LogWrite("【" & Me.Name & ".CreateParam】", Logger.MessageType.Err, ex)

        End Try
    End Sub

#End Region

#Region "パネル固有処理"

    Public Overrides Sub CurrentPanelAction()
        ' Hands over the same list instances. Later CreateParam calls create new lists, so they do
        ' not change what _userInfo already holds.
        _userInfo.railList = Me._railList
        _userInfo.stationList = Me._stationList
    End Sub

    Public Overrides Sub NextPanelAction()
        '次パネルがアクティブになった際の処理
        If Not Me._stationDt Is Nothing Then
            'パラメーターリセット
            Me.ResetParam()

            ' Filters the kept copy again against the current arrRailInfo keys, so the grid
            ' follows any change to the rail set. Checks made in the grid are dropped, because the
            ' copy was taken at load time before any toggling; only rows already flagged Import in
            ' that copy are painted cyan below.
            Dim dt As DataTable = Me._stationDt
            '沿線マスタに含まれるデータのみ表示
            Dim dtNew As DataTable = dt.Clone
            For Each dr As System.Data.DataRow In dt.Rows
                If _userInfo.arrRailInfo.ContainsKey(dr("line_cd").ToString) Then
                    dtNew.ImportRow(dr)
                End If
            Next

            Me.dgvImport.DataSource = Nothing
            Me.dgvImport.DataSource = dtNew

            dt.Dispose()
            dt = Nothing
            dtNew.Dispose()
            dtNew = Nothing

            'データグリッドビュー整形処理
            Me.ImportMstDGVMolding(Me.dgvImport)
            'データグリッドビュー背景色変更処理
            Me.SetDGVColor(Me.dgvImport)
        End If
    End Sub

    ''' <summary>
    ''' Only repaints rows; checks and lists are left as they were.
    ''' </summary>
    Public Overrides Sub ReturnPanelAction()
        '前パネルに戻った場合の処理
        Me.SetDGVColor(Me.dgvImport)
    End Sub

    ''' <summary>
    ''' データグリッドビュー背景色設定
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks>取込行を判別し、取込行の背景色を変更する。</remarks>
    Private Sub SetDGVColor(ByVal dgv As DataGridView)

        ' Only checked rows are painted; unchecked rows keep their current colour rather than
        ' being set to white.
        If dgv.Rows.Count <> 0 Then
            '既存のデータを取込済として表示
            For i As Integer = 0 To dgv.Rows.Count - 1
                If CType(dgv.Rows(i).Cells("Import").Value, Boolean) Then
                    dgv.Rows(i).DefaultCellStyle.BackColor = Color.Cyan
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' リンクラベルクリック時の動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>クリック時にサイトへ遷移します。</remarks>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim link As LinkLabel = CType(sender, LinkLabel)

        ' Passes the label's text to Process.Start, which opens it with the shell's default
        ' handler.
        System.Diagnostics.Process.Start(link.Text)
        link.LinkVisited = True
    End Sub

#End Region

#End Region
End Class
