Imports System.Collections.Specialized
Imports System.IO
Imports System.Text

''' <summary>ホストプログラムから渡されるデータファイルの読み込み</summary>
Public Class ClsDataCreate
    ''' <summary>1行に「キー=値」。最初の「=」で分ける</summary>
    Public Shared Function StartUp(path As String) As NameValueCollection
        Dim items As New NameValueCollection
        For Each line As String In File.ReadAllLines(path, Encoding.Default)
            Dim pos As Integer = line.IndexOf("=")
            ' Lines with no "=" are dropped, and "a=b=c" gives key a with value b=c; a repeated
            ' key keeps both values, and Get joins them with commas.
            If pos >= 0 Then
                items.Add(line.Substring(0, pos), line.Substring(pos + 1))
            End If
        Next
        Return items
    End Function
End Class
