Public Class CProxt
    'ブログの主アドレスをぷらくさで置き換える
    Public Shared Function ProxtReturn(blg As String, Optional bDomain As String = "", Optional bDir As String = "")
        blg = blg.Replace("[domain]", bDomain)
        Return blg
    End Function
End Class
