Public Class SystemDefine

  ''' <summary>データベースパスワード</summary>
  Public Const DATABASE_PASSWORD As String = "<DATABASE_PASSWORD>"
  ''' <summary>簡易データベース保存先</summary>
  Public Const SIMPLE_DATASOURCE As String = "db\C1SimDB.mdb"

  ''' <summary>
  ''' システム格納フォルダ
  ''' </summary>
  ''' <remarks></remarks>
  Public Const SYSTEM_DIR As String = "system"
  ''' <summary>
  ''' 設定ファイル名
  ''' </summary>
  ''' <remarks></remarks>
  Public Const CONFIG_INI As String = "SysCfg.ini"

End Class
