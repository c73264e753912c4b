''' <summary>ひとつのブログの認証情報（設定1～5）</summary>
Public Class PersonalData
    ''' <summary>
    ''' Each array has five slots, indexes 0 to 4, one per setting.
    ''' </summary>
    Public Id(4) As String
    Public UserName(4) As String
    Public Password(4) As String
End Class
