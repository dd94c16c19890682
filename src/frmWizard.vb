''' <summary>
''' 初期データ登録ウィザード
''' </summary>
''' <remarks>
''' Shows one panel at a time; every panel shares the one UserInformation held here.
''' </remarks>
Public Class frmWizard

    ''' <summary>
    ''' Created with the form and handed to each panel in OnLoad, so what one panel stores on
    ''' leaving is what later panels and EndPanel read.
    ''' </summary>
    Private _userInfo As New UserInformation
    Private _panels As New List(Of BasePanel)
    ''' <summary>
    ''' Index into _panels of the panel on screen; only ShowPanel changes it.
    ''' </summary>
    Private _panelIndex As Integer

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' 登録するデータの種類 (EndPanel が Area/WalkMode に書き込む値)
        Using ini As New IniProfile(AddBackslashEndsWith(SystemProperty.AppPath) & _
                                    AddBackslashEndsWith(SystemDefine.SYSTEM_DIR) & SystemDefine.CONFIG_INI)
            ini.ApplicationName = "Area"
            ini.KeyName = "WalkMode"
            _userInfo.configDataType = ini.GetInteger(DataType.Transport)
        End Using

        ' The mode read above decides the panel list. WalkMode=1 (Area) leaves out RailPanel and
        ' StationPanel, so the wizard opens on ZipCodePanel.
        If _userInfo.configDataType = DataType.Transport Then
            _panels.Add(New RailPanel)
            _panels.Add(New StationPanel)
        End If
        _panels.Add(New ZipCodePanel)
        _panels.Add(New ConfigPanel)
        ' EndPanel must stay last, because ShowPanel disables Back and Next on it and nothing else
        ' stops Next from reaching past the end of the list.
        _panels.Add(New EndPanel)

        For Each panel As BasePanel In _panels
            panel.UserInfo = _userInfo
        Next

        ShowPanel(0)
    End Sub

    ''' <summary>
    ''' 指定のパネルを表示し、ボタンの使用可否を設定する
    ''' </summary>
    Private Sub ShowPanel(ByVal index As Integer)
        Dim panel As BasePanel = _panels(index)
        Dim isEnd As Boolean = TypeOf panel Is EndPanel

        _panelIndex = index
        ' Back is off on index 0, so btnBack_Click never asks for index -1.
        btnBack.Enabled = index > 0 AndAlso Not isEnd
        btnNext.Enabled = panel.HasValue AndAlso Not isEnd
        ' Clearing detaches the previous panel without disposing it, so its state survives a
        ' return with Back. FormClosed disposes the panels left detached.
        pnlMain.Controls.Clear()
        panel.Dock = DockStyle.Fill
        pnlMain.Controls.Add(panel)
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' The order matters: the leaving panel stores its choices into UserInfo first, then the
        ' next panel is shown and its NextPanelAction can read them.
        _panels(_panelIndex).CurrentPanelAction()
        ShowPanel(_panelIndex + 1)
        _panels(_panelIndex).NextPanelAction()
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Back runs no CurrentPanelAction, so the leaving panel stores nothing into UserInfo.
        ShowPanel(_panelIndex - 1)
        _panels(_panelIndex).ReturnPanelAction()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 表示中でないパネルもフォームと共に破棄する (表示中のパネルはフォームが破棄する)
    ''' </summary>
    Private Sub frmWizard_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        For Each panel As BasePanel In _panels
            ' A panel with no Parent is one not on screen; the shown panel sits in pnlMain and
            ' goes with the form's own disposal.
            If panel.Parent Is Nothing Then panel.Dispose()
        Next
    End Sub

End Class
