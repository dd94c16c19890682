''' <summary>
''' Holds a ZipCode and Address pair as unchecked String properties, both Nothing until set;
''' instances fill UserInformation.zipCodeList.
''' </summary>
Public Class ZipCodeInfo
  Private _ZipCode As String
  Private _Address As String

  Public Property ZipCode() As String
    Get
      Return _ZipCode
    End Get
    Set(ByVal value As String)
      _ZipCode = value
    End Set
  End Property

  Public Property Address() As String
    Get
      Return _Address
    End Get
    Set(ByVal value As String)
      _Address = value
    End Set
  End Property
End Class
