' Stand-in for the XML-RPC.NET library (CookComputing.XmlRpc), which NuGet does not serve here:
' XmlRpcStruct, a received <struct>. It is a Hashtable whose Keys and Values keep the order the
' members came in and can be indexed by position, e.g. s.Keys(0), s.Values(0), s("url").

Public Class XmlRpcStruct
    Inherits Hashtable

    Private ReadOnly order As New ArrayList()

    Default Public Overrides Property Item(key As Object) As Object
        Get
            Return MyBase.Item(key)
        End Get
        Set(value As Object)
            If Not ContainsKey(key) Then order.Add(key)
            MyBase.Item(key) = value
        End Set
    End Property

    ''' <summary>Member names in the order they were added.</summary>
    Public Overrides ReadOnly Property Keys As ICollection
        Get
            Return New ArrayList(order)
        End Get
    End Property

    ''' <summary>Member values in the same order as Keys.</summary>
    Public Overrides ReadOnly Property Values As ICollection
        Get
            Dim list As New ArrayList()
            For Each key As Object In order
                list.Add(MyBase.Item(key))
            Next
            Return list
        End Get
    End Property
End Class
