' Stand-in for the XML-RPC.NET library (CookComputing.XmlRpc), which NuGet does not serve here:
' turns values into XML-RPC <value> elements and back, and builds and reads methodCall,
' methodResponse and fault documents. The proxy and the BlogServer stand-in both use it.

Public Class XmlRpcSerializer
    Private Const DateFormat As String = "yyyyMMdd\THH:mm:ss"

    ''' <summary>
    ''' A value as a &lt;value&gt; element. Nothing becomes an empty string; a Structure or other
    ''' object becomes a &lt;struct&gt; of its public fields, named exactly as the fields.
    ''' </summary>
    Public Shared Function ToXmlValue(value As Object) As XElement
        Dim inner As XElement
        If value Is Nothing Then
            inner = New XElement("string", "")
        ElseIf TypeOf value Is String Then
            inner = New XElement("string", value)
        ElseIf TypeOf value Is Integer Then
            inner = New XElement("int", CInt(value).ToString(CultureInfo.InvariantCulture))
        ElseIf TypeOf value Is Boolean Then
            inner = New XElement("boolean", If(CBool(value), "1", "0"))
        ElseIf TypeOf value Is Double Then
            inner = New XElement("double", CDbl(value).ToString("R", CultureInfo.InvariantCulture))
        ElseIf TypeOf value Is Date Then
            inner = New XElement("dateTime.iso8601", CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture))
        ElseIf TypeOf value Is Byte() Then
            inner = New XElement("base64", Convert.ToBase64String(CType(value, Byte())))
        ElseIf TypeOf value Is IDictionary Then
            Dim dict As IDictionary = CType(value, IDictionary)
            inner = New XElement("struct")
            For Each key As Object In dict.Keys
                inner.Add(Member(CStr(key), dict(key)))
            Next
        ElseIf TypeOf value Is IList Then
            Dim data As New XElement("data")
            For Each item As Object In CType(value, IList)
                data.Add(ToXmlValue(item))
            Next
            inner = New XElement("array", data)
        Else
            inner = New XElement("struct")
            For Each field As FieldInfo In value.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                inner.Add(Member(field.Name, field.GetValue(value)))
            Next
        End If
        Return New XElement("value", inner)
    End Function

    Private Shared Function Member(name As String, value As Object) As XElement
        Return New XElement("member", New XElement("name", name), ToXmlValue(value))
    End Function

    ''' <summary>
    ''' The value held by a &lt;value&gt; element: String, Integer, Boolean, Double, Date, Byte(),
    ''' XmlRpcStruct or Object().
    ''' </summary>
    Public Shared Function FromXmlValue(valueElement As XElement) As Object
        Dim inner As XElement = Nothing
        For Each child As XElement In valueElement.Elements()
            inner = child
            Exit For
        Next
        If inner Is Nothing Then Return valueElement.Value
        Dim text As String = inner.Value
        Select Case inner.Name.LocalName
            Case "string"
                Return text
            Case "int", "i4"
                Return Integer.Parse(text.Trim(), CultureInfo.InvariantCulture)
            Case "boolean"
                Select Case text.Trim().ToLowerInvariant()
                    Case "1", "true" : Return True
                    Case "0", "false" : Return False
                End Select
                Throw New FormatException("bad boolean: " & text)
            Case "double"
                Return Double.Parse(text.Trim(), CultureInfo.InvariantCulture)
            Case "dateTime.iso8601"
                Return Date.ParseExact(text.Trim(), {DateFormat, "yyyyMMdd\THH:mm:ssK", "yyyy-MM-dd\THH:mm:ss", "yyyy-MM-dd\THH:mm:ssK"},
                                       CultureInfo.InvariantCulture, DateTimeStyles.None)
            Case "base64"
                Return Convert.FromBase64String(text)
            Case "struct"
                Dim result As New XmlRpcStruct()
                For Each m As XElement In inner.Elements("member")
                    result(m.Element("name").Value) = FromXmlValue(m.Element("value"))
                Next
                Return result
            Case "array"
                Dim items As New ArrayList()
                For Each v As XElement In inner.Element("data").Elements("value")
                    items.Add(FromXmlValue(v))
                Next
                Return items.ToArray()
        End Select
        Throw New FormatException("unknown XML-RPC type: " & inner.Name.LocalName)
    End Function

    ''' <summary>A methodCall document calling methodName with args.</summary>
    Public Shared Function BuildMethodCall(methodName As String, args As Object()) As String
        Dim params As New XElement("params")
        If args IsNot Nothing Then
            For Each arg As Object In args
                params.Add(New XElement("param", ToXmlValue(arg)))
            Next
        End If
        Return ToText(New XElement("methodCall", New XElement("methodName", methodName), params))
    End Function

    ''' <summary>Reads a methodCall document: returns its arguments and sets methodName.</summary>
    Public Shared Function ParseMethodCall(xml As String, ByRef methodName As String) As Object()
        Dim root As XElement = XDocument.Parse(xml, LoadOptions.PreserveWhitespace).Root
        If root.Name.LocalName <> "methodCall" OrElse root.Element("methodName") Is Nothing Then
            Throw New FormatException("not an XML-RPC methodCall")
        End If
        methodName = root.Element("methodName").Value.Trim()
        Dim args As New ArrayList()
        If root.Element("params") IsNot Nothing Then
            For Each param As XElement In root.Element("params").Elements("param")
                args.Add(FromXmlValue(param.Element("value")))
            Next
        End If
        Return args.ToArray()
    End Function

    ''' <summary>A methodResponse document returning value.</summary>
    Public Shared Function BuildResponse(value As Object) As String
        Return ToText(New XElement("methodResponse", New XElement("params", New XElement("param", ToXmlValue(value)))))
    End Function

    ''' <summary>A methodResponse document holding a fault.</summary>
    Public Shared Function BuildFault(faultCode As Integer, faultString As String) As String
        Dim fault As New XmlRpcStruct()
        fault("faultCode") = faultCode
        fault("faultString") = faultString
        Return ToText(New XElement("methodResponse", New XElement("fault", ToXmlValue(fault))))
    End Function

    ''' <summary>
    ''' Reads a methodResponse document and returns its value. Throws XmlRpcFaultException when it
    ''' holds a fault.
    ''' </summary>
    Public Shared Function ParseResponse(xml As String) As Object
        Dim root As XElement = XDocument.Parse(xml, LoadOptions.PreserveWhitespace).Root
        If root.Name.LocalName <> "methodResponse" Then Throw New FormatException("not an XML-RPC methodResponse")
        Dim fault As XElement = root.Element("fault")
        If fault IsNot Nothing Then
            Dim s As Object = FromXmlValue(fault.Element("value"))
            Dim code As Integer = 0
            Dim message As String = ""
            If TypeOf s Is XmlRpcStruct Then
                If s("faultCode") IsNot Nothing Then code = CInt(s("faultCode"))
                If s("faultString") IsNot Nothing Then message = CStr(s("faultString"))
            End If
            Throw New XmlRpcFaultException(code, message)
        End If
        Return FromXmlValue(root.Element("params").Element("param").Element("value"))
    End Function

    ' Line breaks are written as character references so that a CR LF in a string comes back as
    ' CR LF rather than being folded to LF by the reader.
    Private Shared Function ToText(root As XElement) As String
        Dim settings As New XmlWriterSettings With {.OmitXmlDeclaration = True, .NewLineHandling = NewLineHandling.Entitize}
        Dim text As New StringWriter(CultureInfo.InvariantCulture)
        Using writer As XmlWriter = XmlWriter.Create(text, settings)
            root.WriteTo(writer)
        End Using
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" & text.ToString()
    End Function
End Class
