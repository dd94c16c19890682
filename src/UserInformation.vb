''' <summary>
''' 取得情報クラス
''' </summary>
''' <remarks></remarks>
Public Class UserInformation
    ''' <summary>
    ''' No field has an initializer, so each list starts as Nothing until a caller assigns one.
    ''' </summary>
    Public arrRailInfo As Hashtable
    Public railList As List(Of RailInfo)
    Public stationList As List(Of StationInfo)
    Public zipCodeList As List(Of ZipCodeInfo)
    Public configInfomation As ConfigInfo
    Public configDataType As Integer
End Class
