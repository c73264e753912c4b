''' <summary>ブログサービス情報（blogStatus.xml）</summary>
Public Class ServStatus
    ''' <summary>
    ''' XmlSerializer fills these public fields from blogStatus.xml elements of the same names.
    ''' </summary>
    Public number As Integer
    ''' <summary>1: 使用可</summary>
    Public right As Integer
    Public servName As String
    Public endPoint As String
    Public caption As String
    Public kiyakuURL As String
End Class
