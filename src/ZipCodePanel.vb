' Loads a postal-code CSV into a grid, lets the user pick address rows, and hands the picks on as
' a list of ZipCodeInfo. SetCsvData reads the file with the chosen code page, keeps only known
' columns, stores the full table in _zipcodeDt and fills the search-field list. Rows are picked by
' a mouse range in the grid or by the select-all check box. Each pick updates the Import cell and
' row colour, arrViewText and txtView, and _arrAddresscodeInfo, then copies the selection back
' onto _zipcodeDt. CurrentPanelAction reads _zipcodeDt rather than the grid, because FindText may
' bind a filtered copy.
Imports System.Text.RegularExpressions
Imports System.Text
Public Class ZipCodePanel
    Inherits BasePanel

#Region "Field"
    ''' <summary>
    ''' Holds the 住所CD values of the picked rows as strings, in the order they were picked. It is
    ''' the one selection list that every Import flag in _zipcodeDt is rebuilt from.
    ''' </summary>
    Private _arrAddresscodeInfo As ArrayList '住所コード配列
    ''' <summary>
    ''' The full table from the last load. The grid shows either this table or a filtered copy of
    ''' it.
    ''' </summary>
    Private _zipcodeDt As DataTable '郵便番号データテーブル
#End Region


#Region "Property"
    ''' <summary>
    ''' True only when at least one address code is selected.
    ''' </summary>
    Public Overrides ReadOnly Property HasValue() As Boolean
        Get
            If _arrAddresscodeInfo IsNot Nothing AndAlso _arrAddresscodeInfo.Count <> 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
#End Region

#Region "Method"

#Region "Form Event"

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The Code values are Windows code page numbers that SetCsvData passes to CSVIO.CSVReader:
        ' 65001 is UTF-8 and 932 is Shift-JIS, which is selected by default.
        cmbEncode.DataSource = GetEncodeData()
        cmbEncode.DisplayMember = "Name"
        cmbEncode.ValueMember = "Code"
        cmbEncode.SelectedValue = 932
        ' The select-all handler is attached in code, not through Handles, so that it can be
        ' detached while the check box is changed from code.
        AddHandler chkAll.CheckedChanged, AddressOf CheckBox_CheckedChanged
    End Sub
    Protected Overrides Sub BasePanel_Disposed(sender As Object, e As System.EventArgs)
        If _zipcodeDt IsNot Nothing Then
            _zipcodeDt.Dispose()
            _zipcodeDt = Nothing
        End If
        ' Detaches the handler that OnLoad attached.
        RemoveHandler chkAll.CheckedChanged, AddressOf CheckBox_CheckedChanged
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' When Shift is held, Enter moves focus backward, like Shift+Tab.
        Dim forward As Boolean = (keyData And Keys.Shift) = Keys.None
        ' Enter clicks the Find button when it has focus and otherwise moves focus like Tab; the
        ' key is not passed on to the base class.
        If (keyData And Keys.KeyCode) = Keys.Return Then
            If Me.ActiveControl Is btnFind Then
                btnFind.PerformClick()
            Else
                Me.SelectNextControl(Me.ActiveControl, forward, True, True, True)
            End If
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

    ''' <summary>
    ''' パネル内のパラメータを初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ResetParam()
        ' Clears every piece of selection state together, so a newly loaded file starts with
        ' nothing picked and Next disabled.
        Me.Parent_AllowNext = False
        arrViewText.Clear()
        Me._userInfo.zipCodeList = Nothing
        _arrAddresscodeInfo = New ArrayList
        Me.txtView.Text = ""
    End Sub

    ''' <summary>
    ''' CSVファイルのデータをデータグリッドビューに表示します。
    ''' </summary>
    ''' <param name="path"></param>
    ''' <remarks></remarks>
    Private Sub SetCsvData(path As String)
        If Me.dgvImport.DataSource IsNot Nothing Then
            Me.dgvImport.DataSource = Nothing
        End If
        If Me._zipcodeDt IsNot Nothing Then
            Me._zipcodeDt = Nothing
        End If
        ' The last argument and the ZipCode data type are passed through to CSVIO.CSVReader
        ' unchanged. A Nothing result leaves the grid unbound, and fileReaded is then set to
        ' False.
        Dim dt As DataTable = CSVIO.CSVReader(path, CInt(Me.cmbEncode.SelectedValue), CSVIO.CSVDataType.ZipCode, 0)
        If dt IsNot Nothing Then
            ' Goes from the last column back to the first, so that RemoveAt does not shift columns
            ' that have not been checked yet.
            For intIndex As Integer = dt.Columns.Count - 1 To 0 Step -1
                ' Each pattern is anchored at both ends, so only these exact column names survive.
                ' Import holds the per-row pick flag.
                If Not Regex.IsMatch(dt.Columns(intIndex).ColumnName, "^Import$|^住所CD$|^郵便番号$|^都道府県$|^都道府県カナ$|^市区町村$|^市区町村カナ$|^町域$|^町域カナ$|^廃止フラグ$") Then
                    dt.Columns.RemoveAt(intIndex)
                End If
            Next

            Me.dgvImport.DataSource = dt
            Me._zipcodeDt = dt
            dt.Dispose() : dt = Nothing
        End If
        ' Runs even when nothing was loaded, so the grid style is always applied.
        ImportMstDGVMolding(Me.dgvImport)
        If Me.dgvImport.DataSource IsNot Nothing Then
            If Me.cmbFindFields.DataSource IsNot Nothing Then
                Me.cmbFindFields.DataSource = Nothing
            End If
            Me.cmbFindFields.DataSource = GetFindFieldsData()
            Me.cmbFindFields.DisplayMember = "Name"
            Me.cmbFindFields.ValueMember = "Index"
            ' Selects the sixth entry of the search-field list, which is built from the grid
            ' columns apart from Import.
            Me.cmbFindFields.SelectedIndex = 5
            ' While this flag is set, the next mouse press is ignored and the next mouse release
            ' only clears it, so the first click after a load toggles no rows.
            fileReaded = True
        Else
            fileReaded = False
            Me.cmbFindFields.DataSource = Nothing
        End If
        ' Called after binding, so any selection from a previous file is dropped.
        ResetParam()
    End Sub

    ''' <summary>
    ''' エンコードデータ設定用のデータテーブルを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetEncodeData() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Code", GetType(System.Int32))
        dt.Columns.Add("Name", GetType(System.String))
        dt.Rows.Add(65001, "UTF-8")
        dt.Rows.Add(932, "Shift-JIS")
        Return dt
    End Function

    ''' <summary>
    ''' 検索フィールドに設定するデータテーブルを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFindFieldsData() As DataTable
        ' Index holds the grid column index. btnFind passes it to FindText, which uses it as a
        ' column index into the table rows.
        Dim dt As New DataTable
        dt.Columns.Add("Index", GetType(System.Int32))
        dt.Columns.Add("Name", GetType(System.String))
        For inti As Integer = 0 To dgvImport.Columns.Count - 1
            ' Import is left out, so it cannot be chosen as a search field.
            If dgvImport.Columns(inti).Name <> "Import" Then
                dt.Rows.Add(dgvImport.Columns(inti).Index, dgvImport.Columns(inti).HeaderText)
            End If
        Next
        Return dt
    End Function

    ''' <summary>
    ''' データグリッドビューの列名と列幅を整形します。
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks></remarks>
    Private Sub ImportMstDGVMolding(dgv As DataGridView)
        If dgv.Columns.Contains("Import") Then
            dgv.Columns("Import").HeaderText = "取込"
        End If
        For Each dgvc As DataGridViewColumn In dgv.Columns
            dgvc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font("meiryo", 9)
        dgv.DefaultCellStyle.Font = New Font("meiryo", 9)
        With dgv
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Cells cannot be edited by the user, so the Import value changes only through the
            ' code in this class.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .RowHeadersVisible = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ScrollBars = ScrollBars.Both
        End With
    End Sub

    ''' <summary>
    ''' 郵便番号表示用データグリッドビューに表示するデータを検索する
    ''' </summary>
    ''' <param name="findText">検索する文字列</param>
    ''' <param name="colIndex">検索する列インデックス</param>
    ''' <remarks></remarks>
    Private Sub FindText(findText As String, colIndex As Integer)
        ' Does nothing when no file is loaded or the file has no rows.
        If Me._zipcodeDt IsNot Nothing AndAlso _zipcodeDt.Rows.Count <> 0 Then
            ' An empty search box restores the full table instead of filtering.
            If Me.txtFind.Text <> "" Then
                ' Clone copies only the schema. ImportRow then copies each matching row, including
                ' its current Import value, so the copy is separate from _zipcodeDt.
                Dim findDt As DataTable = _zipcodeDt.Clone
                For Each findRow As DataRow In _zipcodeDt.Rows
                    ' The match is unanchored, so findText is found anywhere in the cell, as
                    ' literal text.
                    If Regex.IsMatch(findRow.Item(colIndex).ToString, Regex.Escape(findText) & ".*") Then
                        findDt.ImportRow(findRow)
                    End If
                Next
                Me.dgvImport.DataSource = Nothing
                Me.dgvImport.DataSource = findDt
                findDt.Dispose()
                findDt = Nothing
            Else
                Me.dgvImport.DataSource = Nothing
                Me.dgvImport.DataSource = Me._zipcodeDt
            End If
            ' Rebinding drops row styles, so the style and the cyan colour of picked rows are
            ' applied again.
            ImportMstDGVMolding(Me.dgvImport)
            For inti As Integer = 0 To Me.dgvImport.Rows.Count - 1
                If CBool(Me.dgvImport.Rows(inti).Cells("Import").Value) Then
                    Me.dgvImport.Rows(inti).DefaultCellStyle.BackColor = Color.Cyan
                End If
            Next
        End If
    End Sub

#Region "Button Event"

    ''' <summary>
    ''' CSVファイル読込・ファイルオープンダイアログを表示します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFileRead_Click(sender As System.Object, e As System.EventArgs) Handles btnFileRead.Click
        Dim strFilePath As String = ""

        Dim ofd As New OpenFileDialog()
        With ofd
            .Title = "ファイルの選択"
            .CheckFileExists = True
            .CheckPathExists = True
            .Filter = "CSVファイル(*.csv)|*.csv"
            .FileName = ""
        End With

        If ofd.ShowDialog() = DialogResult.OK Then
            strFilePath = ofd.FileName
            Call SetCsvData(strFilePath)
        End If
        ofd.Dispose() : ofd = Nothing
    End Sub

    ''' <summary>
    ''' 検索ボタン押下時のイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        If Me.cmbFindFields.DataSource IsNot Nothing Then
            ' The handler is detached so that clearing the check box here does not run the
            ' deselect path over the rows currently shown.
            RemoveHandler chkAll.CheckedChanged, AddressOf CheckBox_CheckedChanged
            Me.chkAll.Checked = False
            ' Resets the caption to its select-all text, to match the now cleared check box.
            Me.chkAll.Text = "表示データの全選択"
            FindText(Me.txtFind.Text, CInt(Me.cmbFindFields.SelectedValue))
            AddHandler chkAll.CheckedChanged, AddressOf CheckBox_CheckedChanged
        End If
    End Sub

#End Region

#Region "DragAndDrop"

    Private Sub dgvImport_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvImport.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'ドラッグされているデータがドロップを許可する形式かを調べる
            'ファイルのときはコピーとする
            e.Effect = DragDropEffects.Copy
        Else
            '上記以外の時は受け入れない
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgvImport_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgvImport.DragDrop
        Dim fileName As String = ""
        Dim files As String()
        files = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Only the first entry of the dropped file list is used.
        fileName = files(0)
        ' Only the first dropped file is used, and only when its extension is .csv in any case.
        If IO.Path.GetExtension(fileName).ToLower() = ".csv" Then
            SetCsvData(fileName)
        End If
    End Sub

#End Region

#Region "FileRead DGV Event"

    Private Sub dgvImport_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvImport.CellMouseDown
        ' Records the row where a drag starts. A press on a header row (index -1) is not recorded.
        If Not fileReaded AndAlso e.RowIndex >= 0 Then
            rowIndex = e.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' 範囲選択を行う
    ''' </summary>
    ''' <remarks>マウスボタンが離されたとき</remarks>
    Private Sub dgvImport_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvImport.CellMouseUp
        If fileReaded = False Then
            ' 範囲選択の場合は最初にクリックしていたときの値と
            ' マウス解除時のセル位置サイズから調べて処理をコントロールする
            If rowIndex >= 0 AndAlso e.RowIndex >= 0 Then
                Dim targetDgv As DataGridView = CType(sender, DataGridView)
                Dim add As Integer
                ' Picks the step direction. For example, a press on row 3 and a release on row 1
                ' gives step -1 and visits rows 3, 2 and 1. A press and release on the same row
                ' gives step -1 and visits that single row.
                If e.RowIndex > rowIndex Then
                    add = 1
                Else
                    add = -1
                End If
                Me.txtView.Text = ""
                For i As Integer = rowIndex To e.RowIndex Step add
                    ' Despite its name, this variable holds the joined prefecture, city and town
                    ' text shown in txtView, not a postal code.
                    Dim zipCode As String = targetDgv.Rows(i).Cells("都道府県").Value.ToString & targetDgv.Rows(i).Cells("市区町村").Value.ToString & targetDgv.Rows(i).Cells("町域").Value.ToString
                    If CBool(targetDgv.Rows(i).Cells("Import").Value) = False Then
                        targetDgv.Rows(i).Cells("Import").Value = True
                        targetDgv.Rows(i).DefaultCellStyle.BackColor = Color.Cyan
                        Me.arrViewText.Add(zipCode)
                        Me._arrAddresscodeInfo.Add(targetDgv.Rows(i).Cells("住所CD").Value.ToString)
                    Else
                        targetDgv.Rows(i).Cells("Import").Value = False
                        targetDgv.Rows(i).DefaultCellStyle.BackColor = Color.White
                        ' ArrayList.Remove removes only the first equal entry, so rows with the
                        ' same text or code lose one entry per toggle.
                        Me.arrViewText.Remove(zipCode)
                        Me._arrAddresscodeInfo.Remove(targetDgv.Rows(i).Cells("住所CD").Value.ToString)
                    End If
                Next

                ' When the grid shows a filtered copy, the toggles above changed only that copy.
                ' This loop writes the selection back onto the full table, so the picks survive a
                ' later search or reset of the filter.
                For Each zipCodeRow As DataRow In _zipcodeDt.Rows
                    If _arrAddresscodeInfo.Contains(zipCodeRow("住所CD").ToString) Then
                        zipCodeRow("Import") = True
                    Else
                        zipCodeRow("Import") = False
                    End If
                Next

                ' Next is enabled exactly when at least one code is selected.
                If _arrAddresscodeInfo.Count <> 0 Then
                    Parent_AllowNext = True
                Else
                    Parent_AllowNext = False
                End If
                ' Rebuilds txtView from arrViewText, one line per picked row, in the order they
                ' were picked.
                Dim txtview As New StringBuilder
                For Each strItem As String In Me.arrViewText
                    txtview.AppendLine(strItem)
                Next
                Me.txtView.Text = txtview.ToString
            End If
        Else
            ' Consumes the first release after a load (see SetCsvData).
            fileReaded = False
        End If
    End Sub

    Private Sub dgvImport_Sorted(sender As Object, e As System.EventArgs) Handles dgvImport.Sorted
        ' Paints rows whose Import value is true cyan again after sorting. Rows that are not
        ' picked are left unchanged.
        Call SetDGVColor(Me.dgvImport)
    End Sub

#End Region

#Region "NextPanelAction"

    ''' <summary>
    ''' 次の画面へ遷移するときに処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub CurrentPanelAction()
        Dim zipAddress As String
        Dim oneZipCodeInfo As ZipCodeInfo '郵便番号情報

        Dim userList As List(Of ZipCodeInfo) = New List(Of ZipCodeInfo)

        ' With the check box set, the address is prefecture + city + town. Otherwise the
        ' prefecture is left out.
        If Me.chkFullAddress.Checked Then
            For Each zipCodeRow As DataRow In _zipcodeDt.Rows
                ' Walks the full table, not the grid, so picked rows hidden by the current search
                ' are still included. A row must have both its Import flag set and its code in the
                ' selection list.
                If CBool(zipCodeRow("Import")) AndAlso _arrAddresscodeInfo.Contains(zipCodeRow("住所CD").ToString) Then
                    oneZipCodeInfo = New ZipCodeInfo
                    zipAddress = zipCodeRow("都道府県").ToString & zipCodeRow("市区町村").ToString & zipCodeRow("町域").ToString '住所
                    oneZipCodeInfo.Address = zipAddress
                    ' Hyphens are removed, so "123-4567" becomes "1234567".
                    oneZipCodeInfo.ZipCode = Replace(zipCodeRow("郵便番号").ToString, "-", "")
                    userList.Add(oneZipCodeInfo)
                End If
            Next
        Else
            For Each zipCodeRow As DataRow In _zipcodeDt.Rows
                If CBool(zipCodeRow("Import")) AndAlso _arrAddresscodeInfo.Contains(zipCodeRow("住所CD").ToString) Then
                    oneZipCodeInfo = New ZipCodeInfo
                    zipAddress = zipCodeRow("市区町村").ToString & zipCodeRow("町域").ToString '住所
                    oneZipCodeInfo.Address = zipAddress
                    oneZipCodeInfo.ZipCode = Replace(zipCodeRow("郵便番号").ToString, "-", "")
                    userList.Add(oneZipCodeInfo)
                End If
            Next
        End If


        ' Replaces any earlier list. ResetParam sets it back to Nothing.
        UserInfo.zipCodeList = userList
    End Sub

    ''' <summary>
    ''' 次のパネルへ遷移する時の処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub NextPanelAction()
        Call SetDGVColor(dgvImport)
    End Sub

    ''' <summary>
    ''' セルに選択色を設定する
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <remarks></remarks>
    Private Sub SetDGVColor(dgv As DataGridView)
        If dgv.Rows.Count <> 0 Then
            For inti As Integer = 0 To dgv.Rows.Count - 1
                If CBool(dgv.Rows(inti).Cells("Import").Value) Then
                    dgv.Rows(inti).DefaultCellStyle.BackColor = Color.Cyan
                End If
            Next
        End If
    End Sub

#End Region

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim target As LinkLabel = DirectCast(sender, LinkLabel)
        ' The text of the label itself is the target opened by the shell.
        System.Diagnostics.Process.Start(target.Text)
        '起動したらリンクの色を変える
        target.LinkVisited = True
    End Sub

    ''' <summary>
    ''' 表示データの全選択チェックボックスがチェックされたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        Dim _chkAll As CheckBox = DirectCast(sender, CheckBox)
        ' Does nothing while the grid has no rows.
        If Me.dgvImport.Rows.Count = 0 Then
            Return
        End If
        ' Refuses select-all at 10000 rows or more that are shown. The check box is unticked again
        ' with the handler detached, so the untick does not start a deselect pass.
        If Me.dgvImport.Rows.Count >= 10000 AndAlso _chkAll.Checked Then
            MessageBox.Show("対象データが10000件を超えています。" & ControlChars.CrLf & "検索を利用し、対象データを絞り込んでから" & ControlChars.CrLf & "表示データの全選択を利用してください。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            RemoveHandler chkAll.CheckedChanged, AddressOf CheckBox_CheckedChanged
            _chkAll.Checked = False
            AddHandler chkAll.CheckedChanged, AddressOf CheckBox_CheckedChanged
            Return
        End If
        Me.txtView.Text = ""
        ' Works only on the rows currently shown, which may be a filtered subset of the table.
        If _chkAll.Checked Then
            _chkAll.Text = "表示データの選択解除"
            For inti As Integer = 0 To Me.dgvImport.Rows.Count - 1
                ' Rows already picked are skipped, so select-all adds no duplicate codes or text
                ' lines.
                If Not _arrAddresscodeInfo.Contains(dgvImport.Rows(inti).Cells("住所CD").Value.ToString) Then
                    Dim strViewText As String = dgvImport.Rows(inti).Cells("都道府県").Value.ToString & dgvImport.Rows(inti).Cells("市区町村").Value.ToString & dgvImport.Rows(inti).Cells("町域").Value.ToString
                    dgvImport.Rows(inti).Cells("Import").Value = True
                    dgvImport.Rows(inti).DefaultCellStyle.BackColor = Color.Cyan
                    arrViewText.Add(strViewText)
                    Me._arrAddresscodeInfo.Add(Me.dgvImport.Rows(inti).Cells("住所CD").Value.ToString)
                End If
            Next
        Else
            _chkAll.Text = "表示データの全選択"
            For inti As Integer = 0 To Me.dgvImport.Rows.Count - 1
                ' Clears only rows that are shown and picked. Picks hidden by the current filter
                ' remain.
                If _arrAddresscodeInfo.Contains(dgvImport.Rows(inti).Cells("住所CD").Value.ToString) Then
                    Dim strViewText As String = dgvImport.Rows(inti).Cells("都道府県").Value.ToString & dgvImport.Rows(inti).Cells("市区町村").Value.ToString & dgvImport.Rows(inti).Cells("町域").Value.ToString
                    dgvImport.Rows(inti).Cells("Import").Value = False
                    dgvImport.Rows(inti).DefaultCellStyle.BackColor = Color.White
                    arrViewText.Remove(strViewText)
                    Me._arrAddresscodeInfo.Remove(dgvImport.Rows(inti).Cells("住所CD").Value.ToString)
                End If
            Next
        End If

        ' As after a mouse range, this copies the selection onto the full table, because the grid
        ' may be showing a filtered copy.
        For Each zipCodeRow As DataRow In Me._zipcodeDt.Rows
            If _arrAddresscodeInfo.Contains(zipCodeRow("住所CD").ToString) Then
                zipCodeRow("Import") = True
            Else
                zipCodeRow("Import") = False
            End If
        Next

        If _arrAddresscodeInfo.Count <> 0 Then
            Parent_AllowNext = True
        Else
            Parent_AllowNext = False
        End If

        Dim txtview As New StringBuilder
        For Each strItem As String In Me.arrViewText
            txtview.AppendLine(strItem)
        Next
        ' txtView is rebuilt from arrViewText, so the view matches the selection after the changes
        ' above.
        Me.txtView.Text = txtview.ToString
    End Sub
#End Region
End Class
