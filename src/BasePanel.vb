''' <summary>
''' ウィザードに表示するパネルの基底クラス
''' </summary>
''' <remarks>
''' frmWizard shows one panel at a time and hands every panel the same UserInformation.
''' </remarks>
Public Class BasePanel
    Inherits UserControl

    ''' <summary>パネル間で共有する取得情報</summary>
    Protected _userInfo As UserInformation
    ''' <summary>選択中の行の表示名 (txtView に一覧表示)</summary>
    Protected arrViewText As New ArrayList
    ''' <summary>ファイル読込直後は True (読込後最初のマウスアップでは行を切り替えない)</summary>
    Protected fileReaded As Boolean
    ''' <summary>行選択を開始した行</summary>
    Protected rowIndex As Integer = -1

    ''' <summary>
    ''' Set by frmWizard.OnLoad on every panel before the first one is shown, so all panels read and
    ''' write one shared UserInformation. A panel made outside the wizard keeps Nothing here until a
    ''' caller sets it.
    ''' </summary>
    Public Property UserInfo() As UserInformation
        Get
            Return _userInfo
        End Get
        Set(ByVal value As UserInformation)
            _userInfo = value
        End Set
    End Property

    ''' <summary>
    ''' 「次へ」に進める値があるか (選択の無いパネルは常に True)
    ''' </summary>
    Public Overridable ReadOnly Property HasValue() As Boolean
        Get
            ' The base answer is True, so a panel that does not override this has Next enabled by
            ' ShowPanel as soon as it is shown (unless it is the EndPanel).
            Return True
        End Get
    End Property

    ''' <summary>このパネルを離れて次へ進む時の処理</summary>
    Public Overridable Sub CurrentPanelAction()
    End Sub

    ''' <summary>「次へ」でこのパネルが表示された時の処理</summary>
    Public Overridable Sub NextPanelAction()
    End Sub

    ''' <summary>「戻る」でこのパネルが表示された時の処理</summary>
    Public Overridable Sub ReturnPanelAction()
    End Sub

    ''' <summary>パネル内のパラメータ初期化</summary>
    Protected Overridable Sub ResetParam()
    End Sub

    ''' <summary>パネル破棄時の処理</summary>
    Protected Overridable Sub BasePanel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub

    ''' <summary>ウィザードの「次へ」ボタンの使用可否</summary>
    Protected WriteOnly Property Parent_AllowNext() As Boolean
        Set(ByVal value As Boolean)
            ' FindForm gives Nothing for a panel not yet placed on a form. TryCast gives Nothing
            ' for a panel hosted on a form that is not frmWizard, such as the plain Form in the
            ' registration test. In both cases the value is silently dropped.
            Dim wizard As frmWizard = TryCast(Me.FindForm(), frmWizard)
            If wizard IsNot Nothing Then wizard.btnNext.Enabled = value
        End Set
    End Property

    ''' <summary>ウィザードの「終了」ボタンの使用可否</summary>
    Protected WriteOnly Property Parent_AllowEnd() As Boolean
        Set(ByVal value As Boolean)
            ' This uses the same lookup as Parent_AllowNext. ShowPanel never resets btnEnd, so a
            ' value set here stays after moving to another panel.
            Dim wizard As frmWizard = TryCast(Me.FindForm(), frmWizard)
            If wizard IsNot Nothing Then wizard.btnEnd.Enabled = value
        End Set
    End Property

End Class
