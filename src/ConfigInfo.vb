''' <summary>
''' Config.xml書き込むデータ格納クラス
''' </summary>
Public Class ConfigInfo
    ''' <summary>各設定値を設定/取得</summary>
    Private _Company As String                  '貴社名
    ''' <summary>
    ''' String fields hold Nothing until their property is set.
    ''' </summary>
    Private _Address As String                  '住所
    Private _Tel As String                      'TEL
    Private _Fax As String                      'FAX
    Private _URL As String                      'URL
    Private _Email As String                    'メール
    ''' <summary>
    ''' Kept as a String, so the value stays exactly as entered; for example "0123" keeps its
    ''' leading zero.
    ''' </summary>
    Private _License As String                  '電算加盟店番号
    ''' <summary>
    ''' The five member slots are separate fields rather than a collection, so adding another slot
    ''' needs both a new field and a new property.
    ''' </summary>
    Private _Member1 As String                  '会員1
    Private _Member2 As String                  '会員2
    Private _Member3 As String                  '会員3
    Private _Member4 As String                  '会員4
    Private _Member5 As String                  '会員5
    ''' <summary>
    ''' Integer fields default to 0, so a new instance reports the first listed option for
    ''' ReinsArea, WalkMode and UseNewReins until they are set.
    ''' </summary>
    Private _ReinsArea As Integer               ' 0：該当県(東京)　1：他県
    ''' <summary>
    ''' Only 0 and 1 are documented codes, but the setter accepts any Integer.
    ''' </summary>
    Private _WalkMode As Integer                '徒歩の検索モード 0：沿線、駅/ 1：駅/〇分
    ''' <summary>
    ''' The line and station names are plain strings, and nothing in this class ties them to each
    ''' other or to WalkMode.
    ''' </summary>
    Private _TrainNm As String                  '沿線名
    Private _StationNm As String                '駅名
    Private _UseNewReins As Integer             '新レインズ利用 0：利用不可　1：利用可

    '-----貴社名-----
    Public Property Company() As String
        Get
            ' Returns Nothing, not an empty string, if the property has never been set.
            Return _Company
        End Get
        Set(ByVal value As String)
            ' Setters store the value unchanged, with no trimming, length check or format check,
            ' in this class and in every property below.
            _Company = value
        End Set
    End Property

    '-----住所-----
    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal value As String)
            _Address = value
        End Set
    End Property
    '-----TEL-----
    Public Property Tel() As String
        Get
            Return _Tel
        End Get
        Set(ByVal value As String)
            _Tel = value
        End Set
    End Property

    '-----FAX-----
    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal value As String)
            _Fax = value
        End Set
    End Property

    '-----URL-----
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    '-----E-MAIL-----
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property

    '-----電算加盟店番号-----
    Public Property License() As String
        Get
            Return _License
        End Get
        Set(ByVal value As String)
            _License = value
        End Set
    End Property

    '-----会員1-----
    Public Property Member1() As String
        Get
            Return _Member1
        End Get
        Set(ByVal value As String)
            _Member1 = value
        End Set
    End Property

    '-----会員2-----
    Public Property Member2() As String
        Get
            Return _Member2
        End Get
        Set(ByVal value As String)
            _Member2 = value
        End Set
    End Property

    '-----会員3-----
    Public Property Member3() As String
        Get
            Return _Member3
        End Get
        Set(ByVal value As String)
            _Member3 = value
        End Set
    End Property

    '-----会員4-----
    Public Property Member4() As String
        Get
            Return _Member4
        End Get
        Set(ByVal value As String)
            _Member4 = value
        End Set
    End Property
    '-----会員5-----
    Public Property Member5() As String
        Get
            Return _Member5
        End Get
        Set(ByVal value As String)
            _Member5 = value
        End Set
    End Property

    ' 0：該当県(東京)　1：他県
    Public Property ReinsArea() As Integer
        Get
            ' The getter returns whatever Integer was last stored, including values outside 0 and
            ' 1.
            Return _ReinsArea
        End Get
        Set(ByVal value As Integer)
            _ReinsArea = value
        End Set
    End Property

    '---- 徒歩モードの設定 0=沿線選択 1=駅選択 ----
    Public Property WalkMode() As Integer
        Get
            Return _WalkMode
        End Get
        Set(ByVal value As Integer)
            ' No range check is made here, so callers must keep WalkMode within the documented
            ' codes.
            _WalkMode = value
        End Set
    End Property
    '-----沿線名-----
    Public Property TrainNm() As String
        Get
            Return _TrainNm
        End Get
        Set(ByVal value As String)
            _TrainNm = value
        End Set
    End Property

    '-----駅名-----
    Public Property StationNm() As String
        Get
            Return _StationNm
        End Get
        Set(ByVal value As String)
            _StationNm = value
        End Set
    End Property

    '-----新レインズ利用-----
    Public Property UseNewReins() As Integer
        Get
            Return _UseNewReins
        End Get
        Set(ByVal value As Integer)
            ' Like ReinsArea and WalkMode, this flag accepts any Integer value.
            _UseNewReins = value
        End Set
    End Property

End Class
