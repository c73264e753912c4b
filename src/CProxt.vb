''' <summary>
''' Returns the endpoint string with each "[domain]" marker replaced by bDomain.
''' </summary>
Public Class CProxt
    'ブログのエンドポイントの [domain] をブログIDで置き換える
    Public Shared Function ProxtReturn(blg As String, Optional bDomain As String = "", Optional bDir As String = "")
        blg = blg.Replace("[domain]", bDomain)
        Return blg
    End Function
End Class
