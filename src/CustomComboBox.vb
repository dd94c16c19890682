''' <summary>
''' 選択用コンボボックス
''' </summary>
Public Class CustomComboBox
    Inherits ComboBox
End Class
