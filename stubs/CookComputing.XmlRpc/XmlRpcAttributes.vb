' Stand-in for the XML-RPC.NET library (CookComputing.XmlRpc), which NuGet does not serve here:
' the IXmlRpcProxy interface and the XmlRpcUrl / XmlRpcMethod attributes put on the program's
' proxy interfaces.

''' <summary>Implemented by every proxy that XmlRpcProxyGen.Create returns.</summary>
Public Interface IXmlRpcProxy
    ''' <summary>Endpoint that each call is POSTed to.</summary>
    Property Url As String
End Interface

''' <summary>Default endpoint of a proxy interface. An empty string means Url is set before calls.</summary>
<AttributeUsage(AttributeTargets.Interface Or AttributeTargets.Class)>
Public Class XmlRpcUrlAttribute
    Inherits Attribute

    Public Sub New(url As String)
        Me.Uri = url
    End Sub

    Public ReadOnly Property Uri As String
End Class

''' <summary>XML-RPC method name that an interface method calls.</summary>
<AttributeUsage(AttributeTargets.Method)>
Public Class XmlRpcMethodAttribute
    Inherits Attribute

    Public Sub New(method As String)
        Me.Method = method
    End Sub

    Public ReadOnly Property Method As String
End Class
