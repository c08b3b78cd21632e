' Stand-in for XML-RPC.NET (CookComputing.XmlRpc; not served by any registry here): real
' XML-RPC calls over HTTP. XmlRpcProxyGen.Create makes a proxy for an interface whose methods
' carry XmlRpcMethod; each call is sent as a methodCall to the proxy's Url and the answer is
' read back into the method's return type (structs into classes by member name, following
' XmlRpcMissingMapping; by default a member missing from the answer is an error).
Imports System.Collections
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text
Imports System.Xml

''' <summary>
''' Client side of XML-RPC over HTTP. Create wraps an interface in a RealProxy whose Invoke answers
''' the IXmlRpcProxy Url, Credentials and KeepAlive accessors from its own fields, runs Object's
''' methods on itself and sends every other call as a methodCall. MethodCall writes the arguments as
''' XML-RPC values, Post sends them to Url, and ParseResponse reads the answer. ToType then fits
''' that answer to the method's return type, filling class members from structs by name under the
''' method's or the interface's MappingAction. Url must be set before the first remote call, since
''' Post builds its request from it.
''' </summary>
Public Enum MappingAction
    Ignore
    [Error]
End Enum

<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Interface Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Field)>
Public Class XmlRpcMissingMappingAttribute
    Inherits Attribute

    Friend ReadOnly Action As MappingAction

    Public Sub New(action As MappingAction)
        Me.Action = action
    End Sub
End Class

<AttributeUsage(AttributeTargets.Method)>
Public Class XmlRpcMethodAttribute
    Inherits Attribute

    Friend ReadOnly Method As String

    Public Sub New(method As String)
        Me.Method = method
    End Sub
End Class

''' <summary>
''' Only these three settings exist here, while the library's IXmlRpcProxy carries many more, such
''' as Timeout, Proxy and UserAgent, and code that sets those would not compile against this
''' interface.
''' </summary>
Public Interface IXmlRpcProxy
    Property Url As String
    Property Credentials As ICredentials
    Property KeepAlive As Boolean
End Interface

''' <summary>An XML-RPC struct: member names as keys.</summary>
Public Class XmlRpcStruct
    Inherits Hashtable
End Class

Public Class XmlRpcProxyGen
    ''' <summary>Makes a proxy object for the XML-RPC interface itf (which inherits IXmlRpcProxy).</summary>
    Public Shared Function Create(itf As Type) As Object
        Return New XmlRpcClientProxy(itf).GetTransparentProxy()
    End Function
End Class

Friend Class XmlRpcClientProxy
    Inherits RealProxy

    Private ReadOnly _Interface As Type
    Private _Url As String
    Private _Credentials As ICredentials
    Private _KeepAlive As Boolean = True

    Public Sub New(itf As Type)
        MyBase.New(itf)
        _Interface = itf
    End Sub

    Public Overrides Function Invoke(msg As IMessage) As IMessage
        Dim callMsg = CType(msg, IMethodCallMessage)
        Try
            Dim method = CType(callMsg.MethodBase, MethodInfo)
            Dim result As Object = Nothing
            If method.DeclaringType Is GetType(IXmlRpcProxy) Then
                Select Case method.Name
                    Case "get_Url" : result = _Url
                    Case "set_Url" : _Url = CStr(callMsg.Args(0))
                    Case "get_Credentials" : result = _Credentials
                    Case "set_Credentials" : _Credentials = CType(callMsg.Args(0), ICredentials)
                    Case "get_KeepAlive" : result = _KeepAlive
                    Case "set_KeepAlive" : _KeepAlive = CBool(callMsg.Args(0))
                End Select
            ElseIf method.DeclaringType Is GetType(Object) Then
                result = method.Invoke(Me, callMsg.Args)
            Else
                Dim attr = method.GetCustomAttribute(Of XmlRpcMethodAttribute)()
                Dim methodName As String = If(attr Is Nothing OrElse String.IsNullOrEmpty(attr.Method), method.Name, attr.Method)
                Dim answer As Object = Post(XmlRpcSerializer.MethodCall(methodName, callMsg.Args))
                Dim mapping As MappingAction = MappingAction.Error
                Dim mapAttr = If(method.GetCustomAttribute(Of XmlRpcMissingMappingAttribute)(), _Interface.GetCustomAttribute(Of XmlRpcMissingMappingAttribute)())
                If mapAttr IsNot Nothing Then mapping = mapAttr.Action
                If method.ReturnType IsNot GetType(Void) Then result = XmlRpcSerializer.ToType(answer, method.ReturnType, mapping)
            End If
            Return New ReturnMessage(result, Nothing, 0, callMsg.LogicalCallContext, callMsg)
        Catch ex As TargetInvocationException
            Return New ReturnMessage(ex.InnerException, callMsg)
        Catch ex As Exception
            Return New ReturnMessage(ex, callMsg)
        End Try
    End Function

    ''' <summary>POSTs the methodCall and returns the parsed value of the methodResponse.</summary>
    Private Function Post(body As Byte()) As Object
        Dim request = CType(WebRequest.Create(_Url), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "text/xml"
        request.UserAgent = "XML-RPC.NET"
        request.KeepAlive = _KeepAlive
        If _Credentials IsNot Nothing Then request.Credentials = _Credentials
        request.ContentLength = body.Length
        Using stream = request.GetRequestStream()
            stream.Write(body, 0, body.Length)
        End Using
        Using response = request.GetResponse(), stream = response.GetResponseStream()
            Return XmlRpcSerializer.ParseResponse(stream)
        End Using
    End Function
End Class

Friend Module XmlRpcSerializer
    Private Const DateFormat As String = "yyyyMMdd'T'HH':'mm':'ss"

    Public Function MethodCall(methodName As String, args As Object()) As Byte()
        Dim buffer As New MemoryStream()
        Using w = XmlWriter.Create(buffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartElement("methodCall")
            w.WriteElementString("methodName", methodName)
            w.WriteStartElement("params")
            For Each arg In If(args, New Object() {})
                w.WriteStartElement("param")
                WriteValue(w, arg)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
        Return buffer.ToArray()
    End Function

    Private Sub WriteValue(w As XmlWriter, value As Object)
        If value Is Nothing Then Throw New ArgumentNullException("value", "XML-RPC has no null value")
        w.WriteStartElement("value")
        Select Case True
            Case TypeOf value Is String, TypeOf value Is Char
                w.WriteElementString("string", value.ToString())
            Case TypeOf value Is Integer, TypeOf value Is Short, TypeOf value Is Byte, TypeOf value Is [Enum]
                w.WriteElementString("i4", Convert.ToInt32(value).ToString(CultureInfo.InvariantCulture))
            Case TypeOf value Is Long
                w.WriteElementString("i8", CLng(value).ToString(CultureInfo.InvariantCulture))
            Case TypeOf value Is Boolean
                w.WriteElementString("boolean", If(CBool(value), "1", "0"))
            Case TypeOf value Is Double, TypeOf value Is Single, TypeOf value Is Decimal
                w.WriteElementString("double", Convert.ToDouble(value).ToString("R", CultureInfo.InvariantCulture))
            Case TypeOf value Is DateTime
                w.WriteElementString("dateTime.iso8601", CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture))
            Case TypeOf value Is Byte()
                w.WriteElementString("base64", Convert.ToBase64String(CType(value, Byte())))
            Case TypeOf value Is IDictionary
                w.WriteStartElement("struct")
                For Each entry As DictionaryEntry In CType(value, IDictionary)
                    WriteMember(w, entry.Key.ToString(), entry.Value)
                Next
                w.WriteEndElement()
            Case TypeOf value Is IEnumerable
                w.WriteStartElement("array")
                w.WriteStartElement("data")
                For Each item In CType(value, IEnumerable)
                    WriteValue(w, item)
                Next
                w.WriteEndElement()
                w.WriteEndElement()
            Case Else
                ' A class or structure goes as a struct of its public fields and properties that hold a value.
                w.WriteStartElement("struct")
                For Each field In value.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    Dim v = field.GetValue(value)
                    If v IsNot Nothing Then WriteMember(w, field.Name, v)
                Next
                For Each prop In value.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                    If prop.CanRead AndAlso prop.GetIndexParameters().Length = 0 Then
                        Dim v = prop.GetValue(value)
                        If v IsNot Nothing Then WriteMember(w, prop.Name, v)
                    End If
                Next
                w.WriteEndElement()
        End Select
        w.WriteEndElement()
    End Sub

    Private Sub WriteMember(w As XmlWriter, name As String, value As Object)
        w.WriteStartElement("member")
        w.WriteElementString("name", name)
        WriteValue(w, value)
        w.WriteEndElement()
    End Sub

    ''' <summary>Reads a methodResponse; a fault is thrown as an exception.</summary>
    Public Function ParseResponse(stream As Stream) As Object
        Dim doc As New XmlDocument()
        doc.Load(stream)
        Dim fault = doc.SelectSingleNode("/methodResponse/fault/value")
        If fault IsNot Nothing Then
            Dim f = TryCast(ParseValue(CType(fault, XmlElement)), XmlRpcStruct)
            ' A fault comes out as a plain Exception with the code and string only in its message,
            ' where the library throws XmlRpcFaultException with FaultCode and FaultString as
            ' properties.
            If f Is Nothing Then Throw New Exception("XML-RPC fault")
            Throw New Exception("XML-RPC fault " & CStr(f("faultCode")) & ": " & CStr(f("faultString")))
        End If
        Dim value = doc.SelectSingleNode("/methodResponse/params/param/value")
        If value Is Nothing Then Throw New Exception("Invalid XML-RPC response")
        Return ParseValue(CType(value, XmlElement))
    End Function

    Private Function ParseValue(valueNode As XmlElement) As Object
        Dim typed = valueNode.ChildNodes.OfType(Of XmlElement)().FirstOrDefault()
        If typed Is Nothing Then Return valueNode.InnerText
        Dim text As String = typed.InnerText
        Select Case typed.LocalName
            Case "i4", "int" : Return Integer.Parse(text.Trim(), CultureInfo.InvariantCulture)
            Case "i8" : Return Long.Parse(text.Trim(), CultureInfo.InvariantCulture)
            Case "boolean" : Return text.Trim() = "1"
            Case "string" : Return text
            Case "double" : Return Double.Parse(text.Trim(), CultureInfo.InvariantCulture)
            Case "dateTime.iso8601"
                Return DateTime.ParseExact(text.Trim(), {DateFormat, "yyyy-MM-dd'T'HH':'mm':'ss", "yyyyMMdd'T'HHmmss"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
            Case "base64" : Return Convert.FromBase64String(text.Trim())
            Case "nil" : Return Nothing
            Case "struct"
                Dim result As New XmlRpcStruct()
                For Each member In typed.ChildNodes.OfType(Of XmlElement)().Where(Function(m) m.LocalName = "member")
                    result(member("name").InnerText) = ParseValue(member("value"))
                Next
                Return result
            Case "array"
                Dim data = typed("data")
                If data Is Nothing Then Return New Object() {}
                Return data.ChildNodes.OfType(Of XmlElement)().Where(Function(v) v.LocalName = "value").Select(Function(v) ParseValue(v)).ToArray()
            Case Else
                Throw New Exception("Unknown XML-RPC type " & typed.LocalName)
        End Select
    End Function

    ''' <summary>
    ''' Converts a parsed value to the target type. A struct fills a class or structure member by
    ''' member; a member the struct lacks is an error unless XmlRpcMissingMapping says Ignore.
    ''' </summary>
    Public Function ToType(value As Object, target As Type, mapping As MappingAction) As Object
        If value Is Nothing Then Return Nothing
        If target Is GetType(Object) OrElse target.IsInstanceOfType(value) Then Return value
        Dim underlying = Nullable.GetUnderlyingType(target)
        If underlying IsNot Nothing Then Return ToType(value, underlying, mapping)
        If target.IsArray Then
            Dim items = TryCast(value, Object())
            If items Is Nothing Then Throw New InvalidCastException("XML-RPC value is not an array for " & target.Name)
            Dim result = Array.CreateInstance(target.GetElementType(), items.Length)
            For i = 0 To items.Length - 1
                result.SetValue(ToType(items(i), target.GetElementType(), mapping), i)
            Next
            Return result
        End If
        If TypeOf value Is XmlRpcStruct Then Return ToObject(CType(value, XmlRpcStruct), target, mapping)
        If target.IsEnum Then Return [Enum].ToObject(target, value)
        Return Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
    End Function

    Private Function ToObject(struct As XmlRpcStruct, target As Type, mapping As MappingAction) As Object
        Dim typeAttr = target.GetCustomAttribute(Of XmlRpcMissingMappingAttribute)(True)
        If typeAttr IsNot Nothing Then mapping = typeAttr.Action
        Dim result As Object = Activator.CreateInstance(target)
        ' A structure is held as ValueType: VB copies a boxed structure passed from an Object variable.
        Dim boxed As ValueType = TryCast(result, ValueType)
        Dim members As IEnumerable(Of MemberInfo) = target.GetFields(BindingFlags.Public Or BindingFlags.Instance).Cast(Of MemberInfo)().Concat(
            target.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanWrite AndAlso p.GetIndexParameters().Length = 0))
        For Each member In members
            Dim key As Object = struct.Keys.Cast(Of Object)().FirstOrDefault(Function(k) String.Equals(CStr(k), member.Name, StringComparison.OrdinalIgnoreCase))
            Dim memberAttr = member.GetCustomAttribute(Of XmlRpcMissingMappingAttribute)()
            Dim memberMapping = If(memberAttr Is Nothing, mapping, memberAttr.Action)
            If key Is Nothing Then
                If memberMapping = MappingAction.Error Then Throw New Exception("Member " & member.Name & " of " & target.Name & " is missing from the XML-RPC struct")
                Continue For
            End If
            If struct.ContainsKey(member.Name) Then key = member.Name
            If TypeOf member Is FieldInfo Then
                Dim field = CType(member, FieldInfo)
                If boxed IsNot Nothing Then field.SetValue(boxed, ToType(struct(key), field.FieldType, mapping)) Else field.SetValue(result, ToType(struct(key), field.FieldType, mapping))
            Else
                Dim prop = CType(member, PropertyInfo)
                If boxed IsNot Nothing Then prop.SetValue(boxed, ToType(struct(key), prop.PropertyType, mapping)) Else prop.SetValue(result, ToType(struct(key), prop.PropertyType, mapping))
            End If
        Next
        If boxed IsNot Nothing Then Return boxed
        Return result
    End Function
End Module
