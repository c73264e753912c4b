''' <summary>テンプレート</summary>
Public Class XMLTemplate
    ''' <summary>
    ''' NewTempWriter creates entries whose Tempcontent is empty.
    ''' </summary>
    Public ServiceName As String
    Public SettingName As String
    Public Tempcontent As String
End Class
