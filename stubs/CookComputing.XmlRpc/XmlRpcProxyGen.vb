' Stand-in for the XML-RPC.NET library (CookComputing.XmlRpc), which NuGet does not serve here:
' XmlRpcProxyGen.Create, which makes an object implementing a proxy interface. Each method marked
' XmlRpcMethod POSTs a methodCall to Url and returns the decoded reply.

Public Class XmlRpcProxyGen
    ''' <summary>An object implementing proxyType, an interface that inherits IXmlRpcProxy.</summary>
    Public Shared Function Create(proxyType As Type) As Object
        Return New XmlRpcRealProxy(proxyType).GetTransparentProxy()
    End Function
End Class

Friend Class XmlRpcRealProxy
    Inherits RealProxy

    Private url As String

    Public Sub New(proxyType As Type)
        MyBase.New(proxyType)
        Dim attr = CType(Attribute.GetCustomAttribute(proxyType, GetType(XmlRpcUrlAttribute)), XmlRpcUrlAttribute)
        If attr IsNot Nothing Then url = attr.Uri
    End Sub

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        Dim callMsg As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Try
            Return New ReturnMessage(Dispatch(callMsg), Nothing, 0, callMsg.LogicalCallContext, callMsg)
        Catch ex As Exception
            Return New ReturnMessage(ex, callMsg)
        End Try
    End Function

    Private Function Dispatch(callMsg As IMethodCallMessage) As Object
        Select Case callMsg.MethodName
            Case "get_Url" : Return url
            Case "set_Url" : url = CStr(callMsg.GetArg(0)) : Return Nothing
        End Select
        Dim attr = CType(Attribute.GetCustomAttribute(callMsg.MethodBase, GetType(XmlRpcMethodAttribute)), XmlRpcMethodAttribute)
        If attr Is Nothing Then Throw New NotSupportedException(callMsg.MethodName & " has no XmlRpcMethod attribute")
        Return Post(XmlRpcSerializer.BuildMethodCall(attr.Method, callMsg.Args))
    End Function

    Private Function Post(body As String) As Object
        Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "text/xml"
        Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(body)
        request.ContentLength = bytes.Length
        Using stream As Stream = request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
        End Using
        Try
            Using response As WebResponse = request.GetResponse()
                Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                    ' Unlike XML-RPC.NET, which converts the reply to the interface method's
                    ' declared return type, this stub returns the decoded value as it is, such as
                    ' an XmlRpcStruct or an Object().
                    Return XmlRpcSerializer.ParseResponse(reader.ReadToEnd())
                End Using
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            Dim status As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
            ex.Response.Close()
            If status Is Nothing Then Throw New XmlRpcServerException(ex.Message, ex)
            Throw New XmlRpcServerException(status.StatusDescription & " (HTTP " & CInt(status.StatusCode) & ")", ex)
        End Try
    End Function
End Class
