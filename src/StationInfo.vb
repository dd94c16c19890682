''' <summary>
''' Holds five values in plain get/set properties with no checks; instances are collected in
''' UserInformation.stationList.
''' </summary>
Public Class StationInfo
  ''' <summary>
  ''' Uses Long, the same type as RailInfo.RailNumber.
  ''' </summary>
  Private _RailNumber As Long
  Private _StationNumber As Long
  ''' <summary>
  ''' StationName and DisplayName stay Nothing until set, since no field has an initializer.
  ''' </summary>
  Private _StationName As String
  Private _DisplayName As String
  Private _OrderNumber As Long

  Public Property RailNumber() As Long
    Get
      Return _RailNumber
    End Get
    Set(ByVal value As Long)
      _RailNumber = value
    End Set
  End Property

  Public Property StationNumber() As Long
    Get
      Return _StationNumber
    End Get
    Set(ByVal value As Long)
      _StationNumber = value
    End Set
  End Property

  Public Property StationName() As String
    Get
      Return _StationName
    End Get
    Set(ByVal value As String)
      _StationName = value
    End Set
  End Property

  Public Property DisplayName() As String
    Get
      Return _DisplayName
    End Get
    Set(ByVal value As String)
      _DisplayName = value
    End Set
  End Property

  Public Property OrderNumber() As Long
    Get
      Return _OrderNumber
    End Get
    Set(ByVal value As Long)
      _OrderNumber = value
    End Set
  End Property

End Class
