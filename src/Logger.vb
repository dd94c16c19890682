' Appends timestamped messages to a log file under the application path, with one file per day. It
' writes errors, warnings, fatal errors and plain log entries, and drops Debug messages. LogWrite
' swallows every exception, so logging never interrupts its caller.
Imports System
Imports System.IO
Imports System.Text

Public Class Logger
  Enum MessageType
    Debug
    Warn
    Err
    Fatal
    Log
  End Enum

  Public Sub New()

  End Sub

  Public Shared Sub LogWrite(ByVal msg As String, ByVal mtype As MessageType, Optional ByVal ex As Exception = Nothing)
    Try
      Dim logWriter As Logger = New Logger()

      If mtype = MessageType.Err OrElse mtype = MessageType.Warn OrElse mtype = MessageType.Fatal Then
            ' These three types read ex, so calling them without an exception throws inside the
            ' Try and nothing is written.
            logWriter.FileLogWrite(msg & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, mtype.ToString)
      ElseIf mtype = MessageType.Log Then
            logWriter.FileLogWrite(msg, mtype.ToString)
      Else
        Return
      End If
    Catch e As Exception
    End Try
  End Sub

  Private Sub ConsoleLogWrite(ByVal msg As String, ByVal mtype As String)
    Console.WriteLine(String.Format("{0} 【ログタイプ：{1}】{2}", Format(Now, "yyyy/MM/dd HH:mm:ss"), mtype, msg))
  End Sub

  Private Sub FileLogWrite(ByVal msg As String, ByVal mtype As String)
    Dim strToday As String = Replace(Format(Now.Date, "yyyy/MM/dd"), "/", "_")
    Dim outFileName As String = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & strToday & "_CreateInitialData.log"

    ' Opens the file in append mode with code page 932 and closes it after each line. The file is
    ' named yyyy_MM_dd_CreateInitialData.log.
    Using sw As System.IO.StreamWriter = New StreamWriter(outFileName, True, System.Text.Encoding.GetEncoding(932))
        sw.WriteLine(String.Format("{0} 【ログタイプ：{1}】{2}", Format(Now, "yyyy/MM/dd HH:mm:ss"), mtype, msg))
        sw.Flush()
    End Using
  End Sub

End Class
