Imports System.IO

''' <summary>
''' The built program started as a user starts it, from its folder; its windows are read and
''' answered through the X display (xdotool).
''' </summary>
Public Class StartupTests

    Private Shared Function Start(ByVal folder As String, ByVal args As String) As Process
        ' Runs the copied program under mono with the copied folder as its working directory.
        ' Standard output is redirected so the updater's line can be read.
        Dim info As New ProcessStartInfo("mono", "CreateInitialData.exe " & args) With {
            .WorkingDirectory = folder, .UseShellExecute = False, .RedirectStandardOutput = True}
        ' MONO_IOMAP=all makes Mono match the program's Windows-style paths regardless of case and
        ' backslashes.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    Private Shared Function Xdotool(ByVal args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' All output is read before WaitForExit, so a full pipe cannot stall xdotool.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    Private Shared Function WindowShown(ByVal title As String) As Boolean
        ' The pattern "." lists every visible window that has a name; each title is then compared
        ' exactly, and a match anywhere on the display counts.
        Return Xdotool("search --onlyvisible --name .").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Any(Function(id) Xdotool("getwindowname " & id) = title)
    End Function

    ''' <summary>Waits for a window with the title; then presses the keys in it, if any.</summary>
    Private Shared Sub AnswerWindow(ByVal program As Process, ByVal title As String, Optional ByVal keys As String = "")
        ' The wait is limited to 60 seconds. If the program exits first, the check fails at once
        ' with the title, not with a timeout.
        Dim until As Date = Now.AddSeconds(60)
        While Not WindowShown(title)
            Assert.False(program.HasExited, title & " was not shown")
            Assert.True(Now < until, title & " was not shown")
            Threading.Thread.Sleep(200)
        End While
        ' The pause gives the window time to take focus, so the keys sent by xdotool reach it.
        Threading.Thread.Sleep(500)
        ' Keys are xdotool key names. For example, "Tab Return" moves to the second button and
        ' presses it.
        If keys <> "" Then Xdotool("key " & keys)
    End Sub

    Private Shared Sub Close(ByVal program As Process)
        ' Kill only if the program is still running, then WaitForExit either way, so the process
        ' is gone when the test ends.
        If Not program.HasExited Then program.Kill()
        program.WaitForExit()
    End Sub

    ''' <summary>Starts the program with an argument, answers the window and returns the exit code.</summary>
    Private Shared Function ExitCodeAfter(ByVal folder As String, ByVal title As String, ByVal keys As String) As Integer
        Using program As Process = Start(folder, "start")
            Try
                AnswerWindow(program, title, keys)
                ' After the answer, the program must end by itself within 60 seconds.
                Assert.True(program.WaitForExit(60000))
                Return program.ExitCode
            Finally
                Close(program)
            End Try
        End Using
    End Function

    ''' <summary>Starts the program with an argument and waits for the wizard, after answering a window if given.</summary>
    Private Shared Sub WizardOpens(ByVal folder As String, Optional ByVal title As String = "", Optional ByVal keys As String = "")
        Using program As Process = Start(folder, "start")
            Try
                If title <> "" Then AnswerWindow(program, title, keys)
                ' Passing means the wizard window titled 初期データ登録 appeared; Close then kills the
                ' program.
                AnswerWindow(program, "初期データ登録")
            Finally
                Close(program)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Gives one line "rails|stations|zips|autoNo", for example "1|1|1|1".
    ''' </summary>
    Private Const MasterCounts As String = "SELECT (SELECT COUNT(*) FROM 沿線マスタ), (SELECT COUNT(*) FROM 駅名マスタ), (SELECT COUNT(*) FROM 郵便番号), 沿線オートNo FROM 共通定義マスタ"

    <Fact>
    Public Sub Without_arguments_the_updater_runs_and_the_program_ends()
        ' With no argument the program starts the updater instead of the wizard. The Autoup.exe in
        ' the folder prints its arguments on one line, so the updater call can be compared.
        Using program As Process = Start(NewAppFolder(), "")
            Try
                Assert.Equal("/cm:-c /ap:c_create /ex:CreateInitialData.exe /us:welmera/soft/c1", program.StandardOutput.ReadToEnd().Trim())
                Assert.True(program.WaitForExit(60000))
                ' The program exits with 1 here, although Autoup returns 0.
                Assert.Equal(1, program.ExitCode)
            Finally
                Close(program)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Empty_tables_open_the_wizard()
        WizardOpens(NewAppFolder())
    End Sub

    <Fact>
    Public Sub Property_rows_stop_the_start_with_a_warning()
        Dim folder As String = NewAppFolder()
        ' One row in T_不要物件 is enough to bring the warning.
        Query(folder, "INSERT INTO T_不要物件 VALUES (1)")
        Assert.Equal(1, ExitCodeAfter(folder, "警告", "Return"))
    End Sub

    <Fact>
    Public Sub Loaded_master_data_is_kept_on_No_and_reset_on_Yes()
        Dim folder As String = NewAppFolder()
        Query(folder, "INSERT INTO 沿線マスタ VALUES (0, '山手線', '9999', '山手線', 0, 1); INSERT INTO 駅名マスタ (沿線番号, 駅番号, 駅名) VALUES (0, 0, '目黒駅'); INSERT INTO 郵便番号 VALUES ('1000001', '千代田区千代田'); UPDATE 共通定義マスタ SET 沿線オートNo = 1")
        ' Return presses the default button, which is No here: the data stays and the program
        ' exits with 1.
        Assert.Equal(1, ExitCodeAfter(folder, "確認", "Return"))
        Assert.Equal("1|1|1|1", Query(folder, MasterCounts))

        ' Tab moves to Yes. After the reset the wizard opens and every count, the auto number too,
        ' is 0.
        WizardOpens(folder, "確認", "Tab Return")
        Assert.Equal("0|0|0|0", Query(folder, MasterCounts))
    End Sub

    <Fact>
    Public Sub A_reset_that_fails_is_reported_and_ends_the_start()
        Dim folder As String = NewAppFolder()
        ' Dropping 共通定義マスタ makes the reset fail after Yes.
        Query(folder, "INSERT INTO 郵便番号 VALUES ('1000001', '千代田区千代田'); DROP TABLE 共通定義マスタ")
        Using program As Process = Start(folder, "start")
            Try
                AnswerWindow(program, "確認", "Tab Return")
                AnswerWindow(program, "エラー", "Return")
                Assert.True(program.WaitForExit(60000))
                Assert.Equal(1, program.ExitCode)
            Finally
                Close(program)
            End Try
        End Using
        ' The postal row is still there, so the failed reset left the data as it was.
        Assert.Equal("1", Query(folder, "SELECT COUNT(*) FROM 郵便番号"))
    End Sub

    <Fact>
    Public Sub A_database_that_cannot_be_opened_ends_the_start()
        Dim folder As String = NewAppFolder()
        File.Delete(Path.Combine(folder, "db", "C1SimDB.mdb"))
        Assert.Equal(1, ExitCodeAfter(folder, "エラー", "Return"))
        ' Single requires exactly one log file in the folder; the log is read in code page 932 and
        ' must name ConnOpen.
        Dim log As String = File.ReadAllText(Directory.GetFiles(folder, "*_CreateInitialData.log").Single(), Text.Encoding.GetEncoding(932))
        Assert.Contains("【ConnOpen】", log)
    End Sub

End Class
