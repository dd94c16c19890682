''' <summary>
''' 登録するデータの種類 (SysCfg.ini の Area/WalkMode と同じ値)
''' </summary>
Public Enum DataType As Integer
    ''' <summary>沿線・駅・郵便番号</summary>
    Transport = 0
    ''' <summary>地域・地区 (郵便番号のみ)</summary>
    Area = 1
End Enum
