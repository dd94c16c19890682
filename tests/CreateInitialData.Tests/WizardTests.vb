Imports System.IO

''' <summary>
''' The wizard as the program builds it: panel order, buttons, and the whole registration.
''' </summary>
Public Class WizardTests

    <Fact>
    Public Sub Transport_walk_registers_the_picked_rows_and_the_settings()
        ' The returned folder is the one later queried for the registered tables and for
        ' system\SysCfg.ini.
        Dim folder As String = NewAppFolder()
        Dim wizard As frmWizard = ShowWizard()
        Try
            Dim rail As RailPanel = DirectCast(CurrentPanel(wizard), RailPanel)
            Assert.False(wizard.btnBack.Enabled)
            Assert.False(wizard.btnNext.Enabled)
            LoadFile(rail, "line.csv")
            ' Picking two lines here is what gives the station grid its five rows below: it lists
            ' only the stations of the lines chosen on the first panel.
            DragRows(rail, 0, 1)
            Assert.True(wizard.btnNext.Enabled)

            Dim station As StationPanel = DirectCast(ClickNext(wizard), StationPanel)
            Assert.True(wizard.btnBack.Enabled)
            LoadFile(station, "station.csv")
            Assert.Equal(5, station.dgvImport.Rows.Count)
            ' Rows 2 to 4 become the three registered stations: two on JR中央線 and one on JR山手線.
            DragRows(station, 2, 4)

            Dim zip As ZipCodePanel = DirectCast(ClickNext(wizard), ZipCodePanel)
            LoadFile(zip, "zip.csv")
            DragRows(zip, 2, 2)

            Dim config As ConfigPanel = DirectCast(ClickNext(wizard), ConfigPanel)
            Assert.True(wizard.btnNext.Enabled)
            Assert.Equal("沿線名称", config.lblRail.Text)
            config.txtCompanyName.Text = "テスト不動産"
            config.rbnKinki.Checked = True

            ' On the end panel both Back and Next are off, and registration is finished only once
            ' End becomes enabled, so the test pumps messages until then before reading the
            ' database.
            Assert.IsType(Of EndPanel)(ClickNext(wizard))
            Assert.False(wizard.btnBack.Enabled)
            Assert.False(wizard.btnNext.Enabled)
            PumpUntil(Function() wizard.btnEnd.Enabled)

            ' lines from 0, stations from 0 within each line, 駅 added to the name
            Assert.Equal("2", Query(folder, "SELECT 沿線オートNo FROM 共通定義マスタ"))
            ' オートNo per line equals that line's registered station count here (2 and 1), while
            ' 沿線オートNo above holds the number of lines.
            Assert.Equal("JR中央線|2" & vbLf & "JR山手線|1", Query(folder, "SELECT 沿線名, オートNo FROM 沿線マスタ ORDER BY 沿線名"))
            Assert.Equal("0,1", Query(folder, "SELECT group_concat(沿線番号) FROM (SELECT 沿線番号 FROM 沿線マスタ ORDER BY 沿線番号)"))
            Assert.Equal("JR中央線|0|東京駅|東京" & vbLf & "JR中央線|1|神田駅|神田" & vbLf & "JR山手線|0|目黒駅|目黒",
                         Query(folder, "SELECT r.沿線名, s.駅番号, s.駅名, s.表示名 FROM 駅名マスタ s JOIN 沿線マスタ r ON r.沿線番号 = s.沿線番号 ORDER BY r.沿線名, s.駅番号"))
            Assert.Equal("1050011|港区芝公園", Query(folder, "SELECT * FROM 郵便番号"))
            Dim ini As String = File.ReadAllText(Path.Combine(folder, "system", "SysCfg.ini"))
            Assert.Contains("Company=テスト不動産", ini)
            ' Choosing the Kinki button is stored as ReinsArea=2.
            Assert.Contains("ReinsArea=2", ini)

            ' Clicking End closes the wizard, which leaves it disposed.
            wizard.btnEnd.PerformClick()
            Assert.True(wizard.IsDisposed)

            ' ConfigPanel reads the settings back
            Dim again As New ConfigPanel With {.UserInfo = New UserInformation}
            ' The fresh panel is hosted, shown and given a DoEvents pass before its fields are
            ' checked, so the saved values are in place when it is read.
            Using host As New Form
                host.Controls.Add(again)
                host.Show()
                Application.DoEvents()
                Assert.Equal("テスト不動産", again.txtCompanyName.Text)
                Assert.True(again.rbnKinki.Checked)
            End Using
        Finally
            ' This runs even after End has already disposed the wizard; a second Dispose on a form
            ' is harmless.
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Back_and_other_lines_show_the_stations_of_the_new_choice()
        NewAppFolder()
        Dim wizard As frmWizard = ShowWizard()
        Try
            Dim rail As RailPanel = DirectCast(CurrentPanel(wizard), RailPanel)
            LoadFile(rail, "line.csv")
            DragRows(rail, 0, 0)
            Dim station As StationPanel = DirectCast(ClickNext(wizard), StationPanel)
            LoadFile(station, "station.csv")
            Assert.Equal(3, station.dgvImport.Rows.Count)
            DragRows(station, 0, 0)
            Assert.True(wizard.btnNext.Enabled)

            wizard.btnBack.PerformClick()
            Assert.Same(rail, CurrentPanel(wizard))
            Assert.False(wizard.btnBack.Enabled)
            Assert.True(wizard.btnNext.Enabled)
            ' Dragging row 0 again takes that line out of the choice, as the grid later shows only
            ' the third line's station.
            DragRows(rail, 0, 0)
            DragRows(rail, 2, 2)

            ClickNext(wizard)
            ' The station grid is rebuilt for the new line, and its picks are gone, so Next stays
            ' off until a station is chosen again.
            Assert.Equal({"浅草"}, station.dgvImport.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("station_name").Value.ToString()))
            Assert.False(wizard.btnNext.Enabled)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Area_mode_registers_postal_codes_only_with_area_titles()
        Dim folder As String = NewAreaAppFolder()
        Dim wizard As frmWizard = ShowWizard()
        Try
            ' In area mode the wizard opens on the postal code panel, with the line and station
            ' panels left out.
            Dim zip As ZipCodePanel = DirectCast(CurrentPanel(wizard), ZipCodePanel)
            Assert.False(wizard.btnBack.Enabled)
            LoadFile(zip, "zip.csv")
            ' With the full address box ticked, the stored address keeps the prefecture and city,
            ' unlike 港区芝公園 in the first test.
            zip.chkFullAddress.Checked = True
            DragRows(zip, 3, 3)

            Dim config As ConfigPanel = DirectCast(ClickNext(wizard), ConfigPanel)
            Assert.Equal("地域名称", config.lblRail.Text)
            Assert.Equal("地区名称", config.lblStation.Text)
            Assert.Equal("地域", config.txtRail.Text)

            Assert.IsType(Of EndPanel)(ClickNext(wizard))
            PumpUntil(Function() wizard.btnEnd.Enabled)
            Assert.Equal("5400002|大阪府大阪市中央区大阪城", Query(folder, "SELECT * FROM 郵便番号"))
            ' Area mode registers no lines and no stations.
            Assert.Equal("0|0", Query(folder, "SELECT (SELECT COUNT(*) FROM 沿線マスタ), (SELECT COUNT(*) FROM 駅名マスタ)"))
            Assert.Contains("WalkMode=1", File.ReadAllText(Path.Combine(folder, "system", "SysCfg.ini")))
        Finally
            wizard.Dispose()
        End Try
    End Sub

End Class
