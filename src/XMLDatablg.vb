''' <summary>ブログ認証設定（設定名ごと）</summary>
Public Class XMLDatablg
    Public SettingName As String
    Public CompName As String
    Public UserName As String
    Public GUID As Guid
    ''' <summary>True: 自分のみ, False: 全員可</summary>
    Public Right As Boolean
    ''' <summary>ブログごとの認証情報（BlgIndexRe の番号順）</summary>
    Public BlgPerData(6) As PersonalData
End Class
