' Stand-in for the XML-RPC.NET library (CookComputing.XmlRpc), which NuGet does not serve here:
' the exceptions a call throws for a fault reply and for an HTTP error status. They are
' Serializable because Mono copies an exception thrown through a RealProxy by serializing it.

''' <summary>The server answered with a fault. Message is the fault string.</summary>
<Serializable>
Public Class XmlRpcFaultException
    Inherits Exception

    Public Sub New(faultCode As Integer, faultString As String)
        MyBase.New(faultString)
        Me.FaultCode = faultCode
        Me.FaultString = faultString
    End Sub

    Protected Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
        FaultCode = info.GetInt32("FaultCode")
        FaultString = info.GetString("FaultString")
    End Sub

    Public Overrides Sub GetObjectData(info As SerializationInfo, context As StreamingContext)
        MyBase.GetObjectData(info, context)
        info.AddValue("FaultCode", FaultCode)
        info.AddValue("FaultString", FaultString)
    End Sub

    Public ReadOnly Property FaultCode As Integer
    Public ReadOnly Property FaultString As String
End Class

''' <summary>The server answered with an HTTP error status (for example 404).</summary>
<Serializable>
Public Class XmlRpcServerException
    Inherits Exception

    Public Sub New(message As String, innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    Protected Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
End Class
