' Runs the closing step of the registration process in the background and then reports the outcome
' on this panel. Loading the panel blocks ending via Parent_AllowEnd, starts a marquee progress
' bar and launches the worker. The worker first writes the collected settings to the INI file,
' then loads the initial data into the database. Label updates from the worker go through
' Me.Invoke. When the worker completes, the progress bar is hidden, a success or failure message
' is shown and ending is allowed again.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Public Class EndPanel
    Inherits BasePanel

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' One worker per panel; WithEvents wires the Handles clauses below, and BasePanel_Disposed
    ''' releases it.
    ''' </summary>
    Private WithEvents _bgw As New BackgroundWorker

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        Call MyBase.OnLoad(e)
        ' Kept False for the whole run; only _bgw_RunWorkerCompleted sets it back to True,
        ' whatever the outcome.
        Parent_AllowEnd = False
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ' DoWork runs on a thread-pool thread, so CreateInitialData cannot touch controls
        ' directly.
        _bgw.RunWorkerAsync()
    End Sub

    Protected Overrides Sub BasePanel_Disposed(sender As Object, e As System.EventArgs)
        _bgw.Dispose()
        _bgw = Nothing
    End Sub

    ''' <summary>
    ''' Every exception is logged and turned into False here, so RunWorkerCompleted always gets a
    ''' Boolean in e.Result. Reading Result of a worker whose DoWork threw would raise instead.
    ''' </summary>
    Private Sub _bgw_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles _bgw.DoWork
        Try
            e.Result = CreateInitialData()
        Catch ex As Exception
            Call Logger.LogWrite("【" & Me.Name & ".CreateInitialData】", Logger.MessageType.Err, ex)
            e.Result = False
        End Try
    End Sub

    Private Sub _bgw_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _bgw.RunWorkerCompleted
        ' Runs on the UI thread that started the worker, so controls can be set directly here.
        If CBool(e.Result) = True Then
            Logger.LogWrite("正常終了", Logger.MessageType.Debug)
        Else
            Logger.LogWrite("異常終了", Logger.MessageType.Debug)
        End If
        ProgressBar1.Visible = False
        ' True gives the three-line completion text; False, from either failed step, gives the
        ' single failure line.
        lblMessage.Text = If(CBool(e.Result), "登録が完了しました。" & vbCrLf & _
                                "以上でデータの登録作業は終了になります。" & vbCrLf & _
                                "お疲れ様でした。", "データの登録に失敗しました。")
        Parent_AllowEnd = True
    End Sub

    ''' <summary>
    ''' Together with ThMessage, lets the worker thread set lblMessage through Me.Invoke, which
    ''' blocks until the UI thread has run it.
    ''' </summary>
    Private Delegate Sub DeMessage(ByVal msg As String)
    Private Sub ThMessage(ByVal msg As String)
        lblMessage.Text = msg
    End Sub

    Private Function CreateInitialData() As Boolean
        Dim e As New DeMessage(AddressOf ThMessage)
        ' The INI file is written first; if it fails, the method returns before the database is
        ' opened.
        Me.Invoke(e, "設定ファイルの書き込み中")
        If WriteIniFile() = False Then
            MessageBox.Show("iniファイルの書き込みに失敗しました。", _
                            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' DBClose in the Finally runs on both success and failure, before Using disposes the
        ' connection object.
        Using db As New DBwelmeRa
            Me.Invoke(e, "データベースの書き込み中")
            Try
                ' Transport loads rail lines, stations and postal codes; any other value loads
                ' postal codes only.
                If _userInfo.configDataType = DataType.Transport Then
                    db.AddInitData(_userInfo.railList, _userInfo.stationList, _userInfo.zipCodeList)
                Else
                    db.AddInitData(_userInfo.zipCodeList)
                End If
                ' Return inside Try still passes through the Finally, so the connection is closed
                ' before True reaches DoWork.
                Return True
            Catch ex As Exception
                MessageBox.Show("データベースの登録に失敗しました。", _
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Finally
                db.DBClose()
            End Try
        End Using
    End Function

    Private Function WriteIniFile() As Boolean

        ' The file path joins AppPath, SYSTEM_DIR and CONFIG_INI.
        Using ini As New IniProfile(AddBackslashEndsWith(SystemProperty.AppPath) & _
                                    AddBackslashEndsWith(SystemDefine.SYSTEM_DIR) & SystemDefine.CONFIG_INI)
            Try
                ' Each value is written by setting the section and key before the Set call: five
                ' keys go to Area and twelve to Printer. Three of them are integers; the rest are
                ' strings.
                With ini
                    .ApplicationName = "Area" 'セクション名
                    .KeyName = "WalkMode" 'キーワード
                    .SetInteger(_userInfo.configInfomation.WalkMode) '数値を記録

                    .ApplicationName = "Area" 'セクション名
                    .KeyName = "ReinsArea" 'キーワード
                    .SetInteger(_userInfo.configInfomation.ReinsArea) '数値を記録

                    .ApplicationName = "Area" 'セクション名
                    .KeyName = "UseNewReins" 'キーワード
                    .SetInteger(_userInfo.configInfomation.UseNewReins) '数値を記録

                    .ApplicationName = "Area" 'セクション名
                    .KeyName = "TrainNm" 'キーワード
                    .SetString(_userInfo.configInfomation.TrainNm) '鉄道会社を記録

                    .ApplicationName = "Area" 'セクション名
                    .KeyName = "StationNm" 'キーワード
                    .SetString(_userInfo.configInfomation.StationNm) '最寄り駅を記録

                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Company" 'キーワード
                    .SetString(_userInfo.configInfomation.Company) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Address" 'キーワード
                    .SetString(_userInfo.configInfomation.Address) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Tel" 'キーワード
                    .SetString(_userInfo.configInfomation.Tel) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Fax" 'キーワード
                    .SetString(_userInfo.configInfomation.Fax) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "URL" 'キーワード
                    .SetString(_userInfo.configInfomation.URL) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Email" 'キーワード
                    .SetString(_userInfo.configInfomation.Email) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "License" 'キーワード
                    .SetString(_userInfo.configInfomation.License) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Member1" 'キーワード
                    .SetString(_userInfo.configInfomation.Member1) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Member2" 'キーワード
                    .SetString(_userInfo.configInfomation.Member2) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Member3" 'キーワード
                    .SetString(_userInfo.configInfomation.Member3) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Member4" 'キーワード
                    .SetString(_userInfo.configInfomation.Member4) '設定値を記録
                    .ApplicationName = "Printer" 'セクション名
                    .KeyName = "Member5" 'キーワード
                    .SetString(_userInfo.configInfomation.Member5) '設定値を記録
                End With
                Return True
            Catch ex As Exception
                Call Logger.LogWrite("【" & Me.Name & ".WriteIniFile】", Logger.MessageType.Err, ex)
                Return False
            End Try
        End Using

    End Function

End Class
