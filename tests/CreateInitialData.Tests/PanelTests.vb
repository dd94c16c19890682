Imports System.IO
Imports System.Text

''' <summary>
''' The CSV panels' rules: file kinds, encoding, search, picking and the postal list.
''' </summary>
Public Class PanelTests

    ''' <summary>
    ''' Returns the indexes of rows whose Import cell is checked, as strings such as {"0", "2"}. A
    ''' cell holding Nothing counts as unchecked, since CBool(Nothing) is False.
    ''' </summary>
    Private Shared Function Picked(ByVal panel As BasePanel) As String()
        Return Grid(panel).Rows.Cast(Of DataGridViewRow).Where(Function(r) CBool(r.Cells("Import").Value)).Select(Function(r) r.Index.ToString()).ToArray()
    End Function

    ''' <summary>Drops the file on the panel; the panel warns that it is not its kind of CSV and shows no table.</summary>
    Private Shared Sub AssertRefused(ByVal panel As BasePanel, ByVal file As String, ByVal kind As String)
        ' Each box is answered with OK; the exact one-element equality below also proves that no
        ' second box appeared.
        Dim shown As List(Of String) = WithMessageBoxes(DialogResult.OK, Sub() DropFile(panel, DataFile(file)))
        Assert.Equal({"不正ファイル:読み込んだファイルは、" & kind & "CSVファイルではありません"}, shown)
        ' A refused file leaves DataSource unset, so no row of the wrong file reaches the grid.
        Assert.Null(Grid(panel).DataSource)
    End Sub

    <Fact>
    Public Sub Each_panel_refuses_a_file_of_another_kind()
        ' Transport mode by default, so the panels come in the order rail, station, zip.
        NewAppFolder()
        Dim wizard As frmWizard = ShowWizard()
        Try
            Dim rail As BasePanel = CurrentPanel(wizard)
            AssertRefused(rail, "station.csv", "沿線")

            ' LoadFile, not DropFile: its extra mouse-up is the release that ends the load, so the
            ' DragRows that follows counts as a real pick and enables Next.
            LoadFile(rail, "line.csv")
            DragRows(rail, 0, 0)
            Dim station As BasePanel = ClickNext(wizard)
            AssertRefused(station, "line.csv", "駅")

            LoadFile(station, "station.csv")
            DragRows(station, 0, 0)
            Dim zip As ZipCodePanel = DirectCast(ClickNext(wizard), ZipCodePanel)
            AssertRefused(zip, "line.csv", "郵便番号")
            ' A refused postal file also leaves the search-field list empty and Next disabled,
            ' because nothing can be picked.
            Assert.Null(zip.cmbFindFields.DataSource)
            Assert.False(wizard.btnNext.Enabled)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Rail_file_is_read_in_the_chosen_encoding()
        NewAppFolder()
        Dim sjis As String = Path.Combine(SystemProperty.AppPath, "line-sjis.csv")
        ' ReadAllText reads the sample as UTF-8, and it is written back in code page 932: the text
        ' is the same but the bytes differ.
        File.WriteAllText(sjis, File.ReadAllText(DataFile("line.csv")), Encoding.GetEncoding(932))
        Dim wizard As frmWizard = ShowWizard()
        Try
            Dim rail As RailPanel = DirectCast(CurrentPanel(wizard), RailPanel)
            DropFile(rail, sjis)
            ' The first drop reads with the panel's default encoding, and the garbled name shows
            ' that this default is not 932.
            Assert.NotEqual("JR山手線", rail.dgvImport.Rows(0).Cells("line_name").Value)
            ' The value is the code page number; dropping the file again re-reads it in that
            ' encoding.
            rail.cmbEncode.SelectedValue = 932
            DropFile(rail, sjis)
            Assert.Equal("JR山手線", rail.dgvImport.Rows(0).Cells("line_name").Value)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Rail_search_selects_the_first_row_containing_the_text()
        NewAppFolder()
        Dim wizard As frmWizard = ShowWizard()
        Try
            Dim rail As RailPanel = DirectCast(CurrentPanel(wizard), RailPanel)
            DropFile(rail, DataFile("line.csv"))
            ' After a load, line_name is the field searched by default.
            Assert.Equal("line_name", rail.cmbFindFields.Text)
            rail.txtFind.Text = "中央"
            rail.btnFind.PerformClick()
            ' Row 1 is the first row containing 中央; the search selects it and deselects row 0.
            Assert.True(rail.dgvImport.Rows(1).Selected)
            Assert.False(rail.dgvImport.Rows(0).Selected)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Rail_drag_toggles_the_rows_it_passes_over_in_either_direction()
        NewAppFolder()
        Dim wizard As frmWizard = ShowWizard()
        Try
            Dim rail As RailPanel = DirectCast(CurrentPanel(wizard), RailPanel)
            DropFile(rail, DataFile("line.csv"))
            ' On a fresh load this first release only ends the load (fileReaded), so the drag
            ' toggles nothing.
            DragRows(rail, 2, 0)
            Assert.Empty(Picked(rail))

            DragRows(rail, 2, 0)
            ' The same drag, now upward from row 2 to row 0, toggles all three rows on.
            Assert.Equal({"0", "1", "2"}, Picked(rail))
            Assert.True(wizard.btnNext.Enabled)
            DragRows(rail, 1, 2)
            ' Dragging over rows 1 and 2 again turns them off, leaving row 0. txtView lists only
            ' picked names, each followed by a newline.
            Assert.Equal({"0"}, Picked(rail))
            Assert.Equal("JR山手線" & Environment.NewLine, rail.txtView.Text)
            DragRows(rail, 0, 0)
            Assert.Empty(Picked(rail))
            ' Next follows HasValue, so it goes off once no row is picked.
            Assert.False(wizard.btnNext.Enabled)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    ''' <summary>Shows the wizard in Area mode, which starts on the postal-code panel.</summary>
    Private Shared Function ShowZipPanel(ByRef wizard As frmWizard) As ZipCodePanel
        ' WalkMode=1 leaves RailPanel and StationPanel out of the list, so the first panel shown
        ' is ZipCodePanel.
        NewAreaAppFolder()
        wizard = ShowWizard()
        Return DirectCast(CurrentPanel(wizard), ZipCodePanel)
    End Function

    <Fact>
    Public Sub Zip_search_filters_the_rows_and_keeps_the_picks()
        Dim wizard As frmWizard = Nothing
        Dim zip As ZipCodePanel = ShowZipPanel(wizard)
        Try
            LoadFile(zip, "zip.csv")
            ' The find-field combo's value is a column index, here that of 市区町村.
            zip.cmbFindFields.SelectedValue = zip.dgvImport.Columns("市区町村").Index
            zip.txtFind.Text = "千代田"
            zip.btnFind.PerformClick()
            ' The filter keeps only matching rows: two rows of the sample contain 千代田.
            Assert.Equal(2, zip.dgvImport.Rows.Count)
            DragRows(zip, 1, 1)

            zip.txtFind.Text = ""
            zip.btnFind.PerformClick()
            ' An empty search shows every row again, and the pick made in the filtered view
            ' survives as index 1 of the full list.
            Assert.Equal({"1"}, Picked(zip))
            ' The wizard calls this on Next; it is the call that copies the picks into
            ' UserInfo.zipCodeList.
            zip.CurrentPanelAction()
            Assert.Equal({"1010021 千代田区外神田"}, zip.UserInfo.zipCodeList.Select(Function(z) z.ZipCode & " " & z.Address))
            ' the text is found as typed, not read as a pattern
            zip.txtFind.Text = "("
            zip.btnFind.PerformClick()
            ' As a regex, "(" would be an unbalanced group; zero rows and no exception show a
            ' plain substring match.
            Assert.Equal(0, zip.dgvImport.Rows.Count)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Zip_select_all_picks_and_drops_every_shown_row()
        Dim wizard As frmWizard = Nothing
        Dim zip As ZipCodePanel = ShowZipPanel(wizard)
        Try
            DropFile(zip, DataFile("zip.csv"))
            zip.chkAll.Checked = True
            ' Select-all picks every shown row, the sample's four, and enables Next.
            Assert.Equal({"0", "1", "2", "3"}, Picked(zip))
            Assert.True(wizard.btnNext.Enabled)
            zip.chkAll.Checked = False
            Assert.Empty(Picked(zip))
            Assert.False(wizard.btnNext.Enabled)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Zip_select_all_refuses_10000_rows()
        Dim wizard As frmWizard = Nothing
        Dim zip As ZipCodePanel = ShowZipPanel(wizard)
        Try
            Dim lines As String() = File.ReadAllLines(DataFile("zip.csv"), Encoding.GetEncoding(932))
            Dim many As String = Path.Combine(SystemProperty.AppPath, "many.csv")
            ' Keeps the header, then writes 10000 copies of the first data row with its first 9
            ' characters replaced by the counter i: 10001 lines in all.
            File.WriteAllLines(many, {lines(0)}.Concat(Enumerable.Range(0, 10000).Select(Function(i) i & lines(1).Substring(9))), Encoding.GetEncoding(932))
            DropFile(zip, many)
            ' The warning is answered OK. Select-all is then undone: the box returns to unchecked
            ' and no row stays picked.
            Dim shown As List(Of String) = WithMessageBoxes(DialogResult.OK, Sub() zip.chkAll.Checked = True)
            Assert.Single(shown)
            ' 10000 data rows are enough to bring the warning.
            Assert.StartsWith("警告:対象データが10000件を超えています。", shown(0))
            Assert.False(zip.chkAll.Checked)
            Assert.Empty(Picked(zip))
        Finally
            wizard.Dispose()
        End Try
    End Sub

End Class
