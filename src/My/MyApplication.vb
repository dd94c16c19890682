' Decides at application startup whether this program may go on to register initial data. A launch
' with no command-line arguments starts the updater beside the executable and exits. A launch with
' arguments installs global handlers for UI-thread and other unhandled exceptions, then counts
' rows in the property tables and in the line, station and postal-code masters. Existing property
' rows stop the start, existing master rows lead to a reset prompt, and a negative count is
' treated as a database failure. Both shared handlers pass the exception to ShowErrorMessage,
' which logs it and shows a fixed support message.
Imports System.IO

Namespace My
Partial Friend Class MyApplication
    Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Try
            ' Only a launch that carries arguments gets past this block to the database checks; a
            ' plain launch hands off to the updater and ends with exit code 1.
            If (Me.CommandLineArgs.Count = 0) Then
                ' The updater sits in the folder of this exe.
                Dim autoUp As String = Utils.AddBackslashEndsWith(SystemProperty.AppPath) & "Autoup.exe"
                Dim app As String = String.Empty
                app = " /cm:-c"
                app = app & " /ap:""c_create"""
                'EXE
                app = app & " /ex:" & IO.Path.GetFileName(System.Reflection.Assembly.GetExecutingAssembly.Location)
                app = app & " /us:welmera/soft/c1"
                System.Diagnostics.Process.Start(autoUp, app)
                Environment.Exit(1)
            End If
        Catch ex As Exception
            ' If starting the updater throws, the error is only logged and startup falls through
            ' to the handler setup and database checks.
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
        'スレッド例外のイベントハンドラを追加
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Application_ThreadException
        'UIスレッド以外の例外をハンドルする
        AddHandler System.Threading.Thread.GetDomain().UnhandledException, AddressOf Application_UnhandledException


        Dim db As New DBwelmeRa(Nothing, Nothing)
        Dim ChkCancel As Boolean = False
        Dim CntTran As Integer = 0
        Dim CntEki As Integer = 0
        Try
            ' The two property tables are summed, so rows in either table count as
            ' already-registered data.
            CntTran = db.GetDBRecordCount("T_取扱物件")      '取り扱い物件

            CntTran = CntTran + db.GetDBRecordCount("T_不要物件")      '取り扱い物件

            CntEki = db.GetDBRecordCount("沿線マスタ")      '沿線マスタ
            CntEki = CntEki + db.GetDBRecordCount("駅名マスタ")
            CntEki = CntEki + db.GetDBRecordCount("郵便番号")
            ' Property rows are tested first. For example, counts of 3 and 0 give CntTran = 3,
            ' which blocks the start whatever the master counts are.
            If 0 < CntTran Then
                MessageBox.Show("既に物件データの登録を行っています。" & vbCrLf & "システムに不整合が起きる可能性がありますので、当システムの起動を停止します。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ChkCancel = True
            ElseIf 0 < CntEki Then
                ' Button2 (No) is the default, so pressing Enter keeps the existing data and
                ' cancels the start.
                If MessageBox.Show("既に初期データは登録されています。" & vbCrLf & "データを初期化し、再登録作業を行いますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    'データを再作成
                    db.DBReset()
                Else
                    ChkCancel = True
                End If
            ElseIf 0 > CntTran OrElse 0 > CntEki Then
                MessageBox.Show("DB操作に失敗しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Environment.Exit(1)
            End If
        Catch ex As Exception
            ' A failed reset is reported and ends the start, as a failed count does.
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            MessageBox.Show("DB操作に失敗しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ChkCancel = True
        Finally
            db.DBClose()
            If db IsNot Nothing Then
                db.Dispose()
                db = Nothing
            End If
        End Try
        ' The exit comes after the Finally block, so the database object has already been closed
        ' and disposed.
        If ChkCancel Then
            'キャンセル時、終了
            Environment.Exit(1)
        End If

    End Sub

    Private Shared Sub Application_ThreadException(sender As Object, e As System.Threading.ThreadExceptionEventArgs)
        '最上位例外をハンドルする
        ShowErrorMessage(e.Exception, "Application.ThreadExceptionによる例外通知です。")
    End Sub

    Private Shared Sub Application_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        'その他例外をハンドルする
        Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)
        ' A null exception object produces no log entry and no message.
        If Not ex Is Nothing Then
            ShowErrorMessage(ex, "Application.UnhandledExceptionによる例外通知です。")
        End If
    End Sub

    Private Shared Sub ShowErrorMessage(ex As Exception, extraMessage As String)
        ' The full exception goes only to the log; the user sees fixed text without any exception
        ' details.
        Logger.LogWrite("システムエラー", Logger.MessageType.Err, ex)

        '利用者にエラーメッセージを通知
        Dim msg As String = "システムエラーが発生しました。" & vbCrLf & _
                            "ご不便をお掛けしまして申し訳ございません" & vbCrLf & _
                            "お手数ですがサポートまでお問い合わせ下さい"
        MessageBox.Show(msg, "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub



End Class
End Namespace
