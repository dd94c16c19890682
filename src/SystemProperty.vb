''' <summary>
''' Captures Application.StartupPath once, on first use. DBWrapper and Logger build their file paths
''' from AppPath, which any code may reassign.
''' </summary>
Public Class SystemProperty

  Shared _AppPath As String

  Shared Sub New()
    Dim strAppPath As String = Application.StartupPath

    AppPath = strAppPath
  End Sub

  ''' <summary>
  ''' アプリケーションパス
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Property AppPath() As String
    Get
      Return _AppPath
    End Get
    Set(ByVal value As String)
      _AppPath = value
    End Set
  End Property
End Class
