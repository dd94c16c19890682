' Reads and writes single keys, whole sections and deletions in a Windows INI file through the
' kernel32 profile functions. A caller sets FileName, ApplicationName (the section) and KeyName,
' then calls a Get, Set or Delete method. Each method checks that the names it needs are non-empty
' and throws ArgumentOutOfRangeException otherwise. StringLength sizes the read buffers and caps
' what SetString accepts, so text written by SetString reads back whole. Every call passes the
' file path to the API, so no handle is held between calls.
Imports System
Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' ファイルの基底クラスです。
''' </summary>
''' <remarks></remarks>
Public Class IniProfile
    Implements IDisposable

    '編集するファイルのパスを格納する変数
    Protected _filePath As String = String.Empty
    'セクション名を格納する変数
    Protected _applicationName As String = String.Empty
    'キー名を格納する変数
    Protected _keyName As String = String.Empty
    '文字列の長さを格納する変数
    Protected _stringLength As Integer = 1024

    ''' <summary>
    ''' Auto lets the runtime choose the Unicode or ANSI entry point. The value is copied into
    ''' lpReturnedString as at most nSize - 1 characters plus a terminating null.
    ''' </summary>
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" _
                                Alias "GetPrivateProfileString" _
         (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpDefault As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpReturnedString As System.Text.StringBuilder, _
          ByVal nSize As Integer, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns the key's value parsed as an integer, or nDefault when the key or file is missing.
    ''' </summary>
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" _
                                Alias "GetPrivateProfileInt" _
         (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
          ByVal nDefault As Integer, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns nonzero on success; none of the callers here check the result.
    ''' </summary>
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function WritePrivateProfileString Lib "KERNEL32.DLL" _
                                Alias "WritePrivateProfileString" _
         (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpString As String, _
          <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The ANSI entry point is named explicitly, which is why GetSectionValues decodes its bytes
    ''' with Encoding.Default.
    ''' </summary>
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Function GetPrivateProfileSection Lib "KERNEL32" _
        Alias "GetPrivateProfileSectionA" _
    (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
     ByVal lpReturnedString As Byte(), _
     ByVal nSize As Integer, _
     <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Also the ANSI entry point, so both section calls use the same code page.
    ''' </summary>
    Private Declare Function WritePrivateProfileSection Lib "KERNEL32" _
        Alias "WritePrivateProfileSectionA" _
    (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
     <MarshalAs(UnmanagedType.LPTStr)> ByVal lpString As String, _
     <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' デフォルトコンストラクタです。
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
    End Sub

    ''' <summary>
    ''' 引数付コンストラクタです。
    ''' </summary>
    ''' <param name="FileName">編集するファイルのパス</param>
    ''' <remarks></remarks>
    Sub New(ByVal FileName As String)
        ' Only stores the path; the file is not touched until a Get, Set or Delete method runs.
        _filePath = FileName
    End Sub

    '編集するファイルのパスアクセサ
    Public Property FileName() As String
        Get
            Return _filePath
        End Get
        Set(ByVal Value As String)
            _filePath = Value
        End Set
    End Property

    'セクション名のアクセサ
    Public Property ApplicationName() As String
        Get
            Return _applicationName
        End Get
        Set(ByVal Value As String)
            _applicationName = Value
        End Set
    End Property

    'キーのアクセサ
    Public Property KeyName() As String
        Get
            Return _keyName
        End Get
        Set(ByVal Value As String)
            _keyName = Value
        End Set
    End Property

    '文字列の長さ設定のアクセサ
    Public Property StringLength() As Integer
        Get
            Return _stringLength
        End Get
        Set(ByVal Value As Integer)
            ' A negative value is ignored and the old length kept. Zero is accepted, which makes
            ' GetString return only empty text and SetString reject anything but an empty string.
            If Value >= 0 Then
                _stringLength = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' キーの値を取得します。
    ''' </summary>
    ''' <param name="DefaultValue">キーが存在しない時に返す初期値</param>
    ''' <returns>キーの値</returns>
    ''' <remarks></remarks>
    Public Function GetString(ByVal DefaultValue As String) As String
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            ' Reached when any of the three names is empty. A property set to Nothing fails before
            ' this, with NullReferenceException on Length.
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        ' Holds one extra slot for the terminating null. With the default StringLength of 1024 the
        ' buffer holds 1025 characters, so values up to 1024 characters come back whole and longer
        ' ones are cut.
        Dim retVal As New System.Text.StringBuilder(Me._stringLength + 1)
        ' The returned character count is ignored. A missing section, key or file yields
        ' DefaultValue.
        GetPrivateProfileString(Me._applicationName, Me._keyName, _
                            DefaultValue, retVal, retVal.Capacity, _
                            Me._filePath)

        Return retVal.ToString()
    End Function

    ''' <summary>
    ''' キーに指定されている値を整数として取得します。
    ''' </summary>
    ''' <param name="DefaultValue">キーが存在しない時に返す初期値</param>
    ''' <returns>キーの値</returns>
    ''' <remarks></remarks>
    Public Function GetInteger(ByVal DefaultValue As Integer) As Integer
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If
        ' A missing key or file gives DefaultValue. Any other value is whatever
        ' GetPrivateProfileInt parses, with no further check here.
        Return GetPrivateProfileInt(Me._applicationName, Me._keyName, _
                                    DefaultValue, Me._filePath)
    End Function

    ''' <summary>
    ''' キーに指定されている値をブール値として取得します。
    ''' </summary>
    ''' <param name="DefaultValue">キーが存在しない時に返す初期値</param>
    ''' <returns>キーの値</returns>
    ''' <remarks></remarks>
    Public Function GetBoolean(ByVal DefaultValue As Boolean) As Boolean
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        Dim defaTruValue As String
        Dim retVal As New System.Text.StringBuilder(Me._stringLength + 1)
        ' The default is passed as text, so a missing key returns "TRUE" or "FALSE". That text
        ' goes through the same comparison below and gives back DefaultValue.
        defaTruValue = IIf(DefaultValue, "TRUE", "FALSE")
        GetPrivateProfileString(Me._applicationName, Me._keyName, _
                            defaTruValue, retVal, retVal.Capacity, _
                            Me._filePath)
        '文字列の大文字小文字に関係なく比較する
        defaTruValue = retVal.ToString().ToUpper()
        'True、1またはYesの時True、それ以外の時Falseを返す
        If defaTruValue = "TRUE" OrElse defaTruValue = "1" _
        OrElse defaTruValue = "YES" Then
            ' For example, "yes" or "True" read as True, while "on", "2" or an empty value read as
            ' False.
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' キーの値を設定します。
    ''' </summary>
    ''' <param name="Value">キーの値</param>
    ''' <remarks></remarks>
    Public Sub SetString(ByVal Value As String)
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        '値が文字列の長さに収まっているか調べる
        If Value.Length > Me._stringLength Then
            ' The cap matches GetString's buffer. With StringLength 1024, 1024 characters are
            ' accepted and 1025 throw ApplicationException. A Nothing Value fails on its Length
            ' first.
            Throw New System.ApplicationException( _
                "文字数が多すぎます。文字数は" & _
                StringLength.ToString() & "までです。")
        End If

        ' The API result is not checked, so a failed write raises nothing.
        WritePrivateProfileString(Me._applicationName, Me._keyName, _
                                  Value, Me._filePath)
    End Sub

    ''' <summary>
    ''' キーの値を設定します。
    ''' </summary>
    ''' <param name="Value">キーの値</param>
    ''' <remarks></remarks>
    Public Sub SetInteger(ByVal Value As Integer)
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        ' CType gives plain decimal text, for example -42 becomes "-42". The longest possible
        ' result, -2147483648, has 11 characters, and no length check is made.
        Dim strValue As String = CType(Value, String)
        WritePrivateProfileString(Me._applicationName, Me._keyName, _
                                  strValue, Me._filePath)
    End Sub

    ''' <summary>
    ''' セクション名を削除します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteSectionName()
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 Then
            ' KeyName is not required here because the whole section is removed.
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        'WritePrivateProfileStringでキー名にnullを与えると
        'セクションに関連するすべてが削除される
        WritePrivateProfileString(Me._applicationName, _
            Nothing, Nothing, Me._filePath)

    End Sub

    ''' <summary>
    ''' キー名とその値を削除します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteKeyName()
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        '値部分にNothingを与えるとキー名とその値が削除される
        WritePrivateProfileString(Me._applicationName, _
                                Me._keyName, Nothing, Me._filePath)
    End Sub

    ''' <summary>
    ''' セクションに含まれるキーの値を配列にして返します。
    ''' </summary>
    ''' <returns>キーの値の集合</returns>
    ''' <remarks></remarks>
    Public Function GetSectionValues() As String()

        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            ' KeyName must be set for this check to pass, although only the section is read.
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        ' The entries come back separated by nulls, so they are read as bytes.
        Dim retVal(Me._stringLength) As Byte
        ' The result stays Nothing when the section is empty or missing, because the function then
        ' ends without reaching the Return.
        GetSectionValues = Nothing

        ' retVal has StringLength + 1 bytes, since a VB array bound is its last index: 1025 bytes
        ' with the default. A longer section comes back truncated.
        Dim length As Integer = GetPrivateProfileSection(Me._applicationName, retVal, _
                            retVal.Length, Me._filePath)
        If length > 0 Then

            ' For example, entries a=1 and b=2 arrive as "a=1", null, "b=2", null and become
            ' {"a=1", "b=2"}. TrimEnd drops the trailing nulls so that Split adds no empty last
            ' element.
            Return System.Text.Encoding.Default.GetString(retVal, 0, length).TrimEnd(Chr(0)).Split(New Char() {Chr(0)})
        End If
    End Function

    ''' <summary>
    ''' セクション名の値を設定します
    ''' </summary>
    ''' <param name="Value">値の配列</param>
    ''' <returns>WritePrivateProfileSectionの戻り値</returns>
    ''' <remarks></remarks>
    Public Function SetSectionValues(ByVal Value As String()) As Integer
        'パラメータが正しいかを判定する
        If Me._filePath.Length <= 0 _
        OrElse Me._applicationName.Length <= 0 _
        OrElse Me._keyName.Length <= 0 Then
            Throw New System.ArgumentOutOfRangeException("パラメータが不正です。")
        End If

        ' WritePrivateProfileSection replaces every key in the section with these entries, each
        ' expected as "key=value", and returns 0 on failure. Value must not be Nothing. The list
        ' ends with two nulls: the one added here and the string's own.
        Return WritePrivateProfileSection(Me._applicationName, _
            String.Join(Chr(0), Value) & Chr(0), Me._filePath)
    End Function

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose( ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
