''' <summary>
''' Holds six values in plain get/set properties with no checks; instances are collected in
''' UserInformation.railList.
''' </summary>
Public Class RailInfo
  ''' <summary>
  ''' Line_Cd is Integer while the other numeric fields are Long, so it cannot hold values beyond
  ''' the Integer range.
  ''' </summary>
  Private _Line_Cd As Integer
  Private _RailNumber As Long
  ''' <summary>
  ''' No field has an initializer, so an unset string stays Nothing rather than empty and an unset
  ''' number stays 0.
  ''' </summary>
  Private _RailName As String
  Private _DisplayName As String
  Private _OrderNumber As Long
  Private _AutoNumber As Long

  Public Property Line_Cd() As Integer
    Get
      Return _Line_Cd
    End Get
    Set(ByVal value As Integer)
      _Line_Cd = value
    End Set
  End Property

  Public Property RailNumber() As Long
    Get
      Return _RailNumber
    End Get
    Set(ByVal value As Long)
      _RailNumber = value
    End Set
  End Property

  Public Property RailName() As String
    Get
      Return _RailName
    End Get
    Set(ByVal value As String)
      _RailName = value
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

  Public Property AutoNumber() As Long
    Get
      Return _AutoNumber
    End Get
    Set(ByVal value As Long)
      _AutoNumber = value
    End Set
  End Property

End Class
