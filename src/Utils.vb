''' <summary>
''' 共通関数
''' </summary>
Public Module Utils

    ''' <summary>
    ''' Adds the ending to the text unless the text already ends with it.
    ''' </summary>
    Public Function AddBackslashEndsWith(ByVal text As String, Optional ByVal ending As String = "\") As String
        If text.EndsWith(ending) Then
            Return text
        End If
        Return text & ending
    End Function

End Module
