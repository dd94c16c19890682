''' <summary>
''' 入力用テキストボックス
''' </summary>
Public Class UtilityTextBox
    Inherits TextBox
End Class
