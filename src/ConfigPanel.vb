' A settings panel that loads area and printer details from the system INI file into its controls,
' then hands them back as a ConfigInfo. OnLoad calls SetConfigParam, which picks labels and
' default text by the user's data type and checks one area radio button. The CheckedChanged
' handlers wired in the constructor keep _reinsType and _useNewReins in step with whichever button
' is selected. CurrentPanelAction later copies the text boxes and those fields into
' _userInfo.configInfomation. Enter moves focus between fields like Tab.
Imports System.Windows.Forms

Public Class ConfigPanel

    Inherits BasePanel

    ''' <summary>
    ''' The values are stored as integers in the INI file and in ConfigInfo.ReinsArea: rbnNational
    ''' is 0, Kinki 2, Friends 3 and WestJp 4, and no member has the value 1.
    ''' </summary>
    Private Enum ReinsType

        rbnNational
        Kinki = 2
        Friends
        WestJp

    End Enum

    '---------------------------------------------------------------------------------
    ' メンバー変数
    '---------------------------------------------------------------------------------

    ' レインズタイプ
    Private _reinsType As ReinsType

    ' 動作モード

    ' 0:徒歩 1:車
    Private _workMode As Integer

    ' 新レインズを使うか？0:旧 1:新 
    Private _useNewReins As Integer

    ''' <summary>
    ''' All four area buttons share one handler. It is attached here, before OnLoad runs
    ''' SetConfigParam, so setting Checked there also raises the handler.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' この呼び出しの後で初期化を追加します。
        AddHandler Me.rbnNational.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged
        AddHandler Me.rbnKinki.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged
        AddHandler Me.rbnFriends.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged
        AddHandler Me.rbnWestJp.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged

    End Sub

    ''' <summary>
    ''' Detaches exactly the four handlers attached in New, so a button added there needs a matching
    ''' RemoveHandler here.
    ''' </summary>
    Protected Overrides Sub BasePanel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)

        RemoveHandler Me.rbnNational.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged
        RemoveHandler Me.rbnKinki.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged
        RemoveHandler Me.rbnFriends.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged
        RemoveHandler Me.rbnWestJp.CheckedChanged, AddressOf Me.RadioButton_CheckedChanged

    End Sub

    ''' <summary>
    ''' Checking one button in a group raises CheckedChanged on the button that was cleared as well
    ''' as on the new one, and only the now-checked sender updates the fields. Only rbnNational sets
    ''' _useNewReins to 1, and the other three set it to 0.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' 新しいコントロール用2011/04/12
        Dim rbn As RadioButton = DirectCast(sender, RadioButton)

        If (rbn.Checked) Then
            ' Select Case True runs the first Case whose comparison holds, matching the sender
            ' against each button by reference.
            Select Case True
                Case rbn Is rbnNational
                    _reinsType = ReinsType.rbnNational
                    _useNewReins = 1
                Case rbn Is rbnKinki
                    _reinsType = ReinsType.Kinki
                    _useNewReins = 0
                Case rbn Is rbnFriends
                    _reinsType = ReinsType.Friends
                    _useNewReins = 0
                Case rbn Is rbnWestJp
                    _reinsType = ReinsType.WestJp
                    _useNewReins = 0
            End Select
        End If

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)
        ' コントロールの初期値を設定
        Me.txtRail.Select()
        Me.txtRail.Focus()

        ' 次へボタンを使用可能にする
        Me.Parent_AllowNext = True

        ' The INI values are loaded after the base load and focus setup, and the Checked
        ' assignments made there reach the handlers attached in New.
        Call SetConfigParam()

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Holding Shift gives forward False, so Shift+Enter moves focus backward.
        Dim forward As Boolean = (keyData And Keys.Shift) = 0

        ' Masking with Keys.KeyCode drops the modifier bits, so Enter is recognised with or
        ' without Shift.
        If (keyData And Keys.KeyCode) = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, forward, True, True, True)
            ' Returning True marks the key as handled, so the base dialog processing does not see
            ' it.
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' For the last member field, Enter without Shift asks the parent to move focus to the control
    ''' after this whole panel. ModifierKeys must not equal Shift exactly, so Ctrl+Enter still
    ''' passes.
    ''' </summary>
    Private Sub txtMember5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMember5.KeyDown

        If (e.KeyCode = Keys.Enter) Then
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Shift Then
                Me.Parent.SelectNextControl(Me, True, True, True, True)
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------
    ' 機能      : 設定項目を読み込むメソッド
    ' 返り値    : なし
    '----------------------------------------------------------------------------------
    Private Sub SetConfigParam()

        ' Transport data gives mode 0 and keeps the designer labels. Any other data type gives
        ' mode 1 and renames the two labels to area and district names.
        If _userInfo.configDataType = DataType.Transport Then
            _workMode = 0
        Else
            _workMode = 1

            '土地か地域でタイトルが変わる
            lblRail.Text = "地域名称"
            lblStation.Text = "地区名称"
        End If

        ' The path joins the application path, the system directory and the CONFIG_INI name, with
        ' the first two passed through Utils.AddBackslashEndsWith.
        Dim SysCfgIni As String = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & Utils.AddBackslashEndsWith(SystemDefine.SYSTEM_DIR, "\") & SystemDefine.CONFIG_INI

        Using p As New IniProfile(SysCfgIni)

            Try

                p.ApplicationName = "Area"
                p.KeyName = "ReinsArea"
                ' A missing key falls back to rbnNational (0). A stored number with no enum
                ' member, such as 1, matches no Case below, so no button is checked and
                ' _useNewReins keeps its prior value.
                _reinsType = CType(p.GetInteger(ReinsType.rbnNational), ReinsType)

                ' Setting Checked raises RadioButton_CheckedChanged, which assigns the same
                ' values. The assignments here also cover a button that is already checked, since
                ' that raises no event.
                Select Case _reinsType
                    Case ReinsType.rbnNational
                        Me.rbnNational.Checked = True
                        _useNewReins = 1
                    Case ReinsType.Kinki
                        Me.rbnKinki.Checked = True
                        _useNewReins = 0
                    Case ReinsType.Friends
                        Me.rbnFriends.Checked = True
                        _useNewReins = 0
                    Case ReinsType.WestJp
                        Me.rbnWestJp.Checked = True
                        _useNewReins = 0
                End Select

                p.ApplicationName = "Area"
                p.KeyName = "TrainNm"
                ' The default text depends on the data type, matching the label change above: line
                ' and station names for transport, and area and district names otherwise.
                If _userInfo.configDataType = DataType.Transport Then
                    Me.txtRail.Text = p.GetString("沿線")
                Else
                    Me.txtRail.Text = p.GetString("地域")
                End If

                p.ApplicationName = "Area"
                p.KeyName = "StationNm"
                If _userInfo.configDataType = DataType.Transport Then
                    Me.txtStation.Text = p.GetString("駅名")
                Else
                    Me.txtStation.Text = p.GetString("地区")
                End If

                p.ApplicationName = "Printer"
                p.KeyName = "Company"
                ' Each Printer entry defaults to an empty string when it is missing.
                Me.txtCompanyName.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Address"
                Me.txtAddress.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Tel"
                Me.txtTel.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Fax"
                Me.txtFax.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "URL"
                Me.txtUrl.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Email"
                Me.txtEmail.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "License"
                Me.txtLicense.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Member1"
                Me.txtMember1.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Member2"
                Me.txtMember2.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Member3"
                Me.txtMember3.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Member4"
                Me.txtMember4.Text = p.GetString(String.Empty)

                p.ApplicationName = "Printer"
                p.KeyName = "Member5"
                Me.txtMember5.Text = p.GetString(String.Empty)

            Catch ex As Exception

                ' Any failure is only logged. Fields read before the failure keep their loaded
                ' values, later ones keep their previous text, and the Using block still disposes
                ' the profile.
                Logger.LogWrite("【" & Me.Name & ".SetConfigParam】", Logger.MessageType.Err, ex)

            End Try

        End Using

    End Sub

    Public Overrides Sub CurrentPanelAction()

        ' A new ConfigInfo is built on each call and replaces the one held by _userInfo.
        Dim cfgInfo As New ConfigInfo

        cfgInfo.Company = Me.txtCompanyName.Text
        cfgInfo.Address = Me.txtAddress.Text
        cfgInfo.Tel = Me.txtTel.Text
        cfgInfo.Fax = Me.txtFax.Text
        cfgInfo.URL = Me.txtUrl.Text
        cfgInfo.Email = Me.txtEmail.Text
        cfgInfo.License = Me.txtLicense.Text
        cfgInfo.Member1 = Me.txtMember1.Text
        cfgInfo.Member2 = Me.txtMember2.Text
        cfgInfo.Member3 = Me.txtMember3.Text
        cfgInfo.Member4 = Me.txtMember4.Text
        cfgInfo.Member5 = Me.txtMember5.Text
        ' The enum is stored as its integer, so Kinki gives 2 and rbnNational gives 0, the same
        ' numbers SetConfigParam reads back from the ReinsArea key.
        cfgInfo.ReinsArea = CInt(_reinsType)
        cfgInfo.WalkMode = _workMode
        cfgInfo.UseNewReins = _useNewReins
        cfgInfo.TrainNm = Me.txtRail.Text
        cfgInfo.StationNm = Me.txtStation.Text
        ' お客様情報クラスよりプロパティ設定
        _userInfo.configInfomation = cfgInfo

    End Sub

End Class
