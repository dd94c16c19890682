Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Program folders, the database, message boxes and the panels' own handlers, for the tests.
''' </summary>
Friend Module TestSupport

    Friend ReadOnly TestDir As String = Path.GetDirectoryName(GetType(TestSupport).Assembly.Location)

    ''' <summary>
    ''' A fresh copy of the built program's folder (fresh database, shipped SysCfg.ini); AppPath
    ''' points at it.
    ''' </summary>
    Function NewAppFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "cid-" & Guid.NewGuid().ToString("N"))
        For Each name As String In {"CreateInitialData.exe", "CreateInitialData.exe.config", "libkernel32.so", "Autoup.exe", "system/SysCfg.ini", "db/C1SimDB.mdb"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, name)))
            File.Copy(Path.Combine(TestDir, name), Path.Combine(folder, name))
        Next
        SystemProperty.AppPath = folder
        Return folder
    End Function

    ''' <summary>A fresh program folder whose SysCfg.ini selects Area mode (WalkMode=1).</summary>
    Function NewAreaAppFolder() As String
        Dim folder As String = NewAppFolder()
        File.WriteAllText(Path.Combine(folder, "system", "SysCfg.ini"), "[Area]" & vbCrLf & "WalkMode=1" & vbCrLf)
        Return folder
    End Function

    Function DataFile(ByVal name As String) As String
        Return Path.Combine(TestDir, "data", name)
    End Function

    ''' <summary>Runs SQL on the folder's database; returns the rows as "a|b" lines.</summary>
    Function Query(ByVal folder As String, ByVal sql As String) As String
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(folder, "db", "C1SimDB.mdb"))
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn), reader As SqliteDataReader = cmd.ExecuteReader()
                Dim rows As New List(Of String)
                While reader.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader(i).ToString())))
                End While
                Return String.Join(vbLf, rows)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Answers every message box that the action shows, on any thread, with the answer; returns
    ''' "caption:text" of each.
    ''' </summary>
    Function WithMessageBoxes(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Dim seen As New HashSet(Of Form)
        Dim textField As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using watcher As New Threading.Timer(
            Sub(state)
                Try
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If f.GetType() Is textField.DeclaringType AndAlso f.IsHandleCreated AndAlso f.Visible Then
                            SyncLock seen
                                If seen.Add(f) Then
                                    shown.Add(f.Text & ":" & CStr(textField.GetValue(f)))
                                    f.BeginInvoke(New Action(Sub() f.DialogResult = answer))
                                End If
                            End SyncLock
                        End If
                    Next
                Catch ex As InvalidOperationException
                End Try
            End Sub, Nothing, 100, 100)
            action()
        End Using
        Return shown
    End Function

    ''' <summary>Processes window messages until the condition holds (at most 60 s).</summary>
    Sub PumpUntil(ByVal condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(60)
        While Not condition()
            If Now > until Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Calls a panel's private method, such as one of its event handlers.</summary>
    Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Function Grid(ByVal panel As BasePanel) As DataGridView
        Return DirectCast(panel.GetType().GetProperty("dgvImport", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(panel), DataGridView)
    End Function

    ''' <summary>Drops the file on the panel's grid, as the user drops it from a file manager.</summary>
    Sub DropFile(ByVal panel As BasePanel, ByVal file As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        CallPrivate(panel, "dgvImport_DragDrop", Grid(panel), New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>Presses the mouse on one grid row and releases it on another.</summary>
    Sub DragRows(ByVal panel As BasePanel, ByVal fromRow As Integer, ByVal toRow As Integer)
        Dim mouse As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        CallPrivate(panel, "dgvImport_CellMouseDown", Grid(panel), New DataGridViewCellMouseEventArgs(1, fromRow, 0, 0, mouse))
        CallPrivate(panel, "dgvImport_CellMouseUp", Grid(panel), New DataGridViewCellMouseEventArgs(1, toRow, 0, 0, mouse))
    End Sub

    ''' <summary>
    ''' Drops a test data file on the panel and ends the load with the release on the grid (as the
    ''' dialog's double click or the drop ends it).
    ''' </summary>
    Sub LoadFile(ByVal panel As BasePanel, ByVal name As String)
        DropFile(panel, DataFile(name))
        CallPrivate(panel, "dgvImport_CellMouseUp", Grid(panel), New DataGridViewCellMouseEventArgs(1, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    ''' <summary>A wizard on the current AppPath, shown as the program shows it.</summary>
    Function ShowWizard() As frmWizard
        Dim wizard As New frmWizard
        wizard.Show()
        Application.DoEvents()
        Return wizard
    End Function

    Function CurrentPanel(ByVal wizard As frmWizard) As BasePanel
        Return DirectCast(wizard.pnlMain.Controls(0), BasePanel)
    End Function

    ''' <summary>Clicks Next and processes the panel's load.</summary>
    Function ClickNext(ByVal wizard As frmWizard) As BasePanel
        wizard.btnNext.PerformClick()
        Application.DoEvents()
        Return CurrentPanel(wizard)
    End Function

End Module
