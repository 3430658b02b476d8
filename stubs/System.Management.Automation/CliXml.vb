' Part of the PowerShell hosting stand-in: reads the CliXml that pwsh's PSSerializer writes back
' into PSObjects, keeping primitive values typed, hashtables, lists, nested objects and each
' object's ToString text.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Linq

Namespace System.Management.Automation

    ''' <summary>
    ''' Rebuilds the CliXml of one reply as objects: Value reads primitive tags and Ref
    ''' back-references, ReadObject builds hashtables, lists or PSObjects, and refs keeps each one
    ''' under its RefId so later Ref elements give the same instance.
    ''' </summary>
    Friend Class CliXml
        Private ReadOnly refs As New Dictionary(Of String, Object)

        ' The reply is the pipeline's output as one serialized array.
        Friend Shared Function Read(xml As String) As Collection(Of PSObject)
            Dim reader As New CliXml
            Dim output As New Collection(Of PSObject)
            For Each item In CType(reader.Value(XDocument.Parse(xml).Root.Elements().First()), IEnumerable)
                output.Add(If(TryCast(item, PSObject), New PSObject(item)))
            Next
            Return output
        End Function

        Private Function Value(el As XElement) As Object
            If el.Name.LocalName = "Ref" Then Return refs(el.Attribute("RefId").Value)
            If el.Name.LocalName = "Obj" Then Return ReadObject(el)
            Dim text = XmlConvert.DecodeName(el.Value)
            Select Case el.Name.LocalName
                Case "Nil" : Return Nothing
                Case "S", "SBK", "XD", "SS", "URI" : Return text
                Case "B" : Return Boolean.Parse(text)
                Case "I32" : Return Integer.Parse(text, CultureInfo.InvariantCulture)
                Case "I64" : Return Long.Parse(text, CultureInfo.InvariantCulture)
                Case "I16" : Return Short.Parse(text, CultureInfo.InvariantCulture)
                Case "U8", "By" : Return Byte.Parse(text, CultureInfo.InvariantCulture)
                ' U16 becomes UInteger here, where PowerShell's deserializer gives UInt16.
                Case "U16", "U32" : Return UInteger.Parse(text, CultureInfo.InvariantCulture)
                Case "U64" : Return ULong.Parse(text, CultureInfo.InvariantCulture)
                ' Sg becomes Double here, where PowerShell's deserializer gives Single.
                Case "Db", "Sg" : Return XmlConvert.ToDouble(text)
                Case "D" : Return Decimal.Parse(text, CultureInfo.InvariantCulture)
                Case "DT" : Return XmlConvert.ToDateTime(text, XmlDateTimeSerializationMode.Local)
                Case "G" : Return Guid.Parse(text)
                Case "C" : Return ChrW(Integer.Parse(text, CultureInfo.InvariantCulture))
                Case "TS" : Return XmlConvert.ToTimeSpan(text)
                Case "Version" : Return Version.Parse(text)
                Case "BA" : Return Convert.FromBase64String(text)
            End Select
            Return text
        End Function

        ' A list comes back as an ArrayList and a dictionary as a Hashtable, as PowerShell keeps
        ' them; any other object as a PSObject with its members and ToString text.
        Private Function ReadObject(el As XElement) As Object
            ' Type names (TN, TNRef) are dropped, so objects carry none of the Deserialized type
            ' names that PowerShell's deserializer gives them.
            Dim children = el.Elements().Where(Function(e) e.Name.LocalName <> "TN" AndAlso e.Name.LocalName <> "TNRef").ToList()
            Dim list = children.FirstOrDefault(Function(e) {"LST", "IE", "STK", "QUE"}.Contains(e.Name.LocalName))
            Dim dict = children.FirstOrDefault(Function(e) e.Name.LocalName = "DCT")
            Dim toStr = children.FirstOrDefault(Function(e) e.Name.LocalName = "ToString")
            Dim members = children.Where(Function(e) e.Name.LocalName = "Props" OrElse e.Name.LocalName = "MS").SelectMany(Function(e) e.Elements()).ToList()
            If dict IsNot Nothing Then
                Dim table As New Hashtable(StringComparer.OrdinalIgnoreCase)
                refs(el.Attribute("RefId").Value) = table
                For Each en In dict.Elements()
                    table(Value(en.Elements().First(Function(e) e.Attribute("N").Value = "Key"))) = Value(en.Elements().First(Function(e) e.Attribute("N").Value = "Value"))
                Next
                Return table
            End If
            If list IsNot Nothing AndAlso (toStr Is Nothing OrElse members.Count = 0) Then
                Dim items As New ArrayList
                refs(el.Attribute("RefId").Value) = items
                For Each item In list.Elements()
                    items.Add(Value(item))
                Next
                Return items
            End If
            Dim baseElement = children.FirstOrDefault(Function(e) Not {"ToString", "Props", "MS", "LST", "IE", "STK", "QUE"}.Contains(e.Name.LocalName))
            Dim obj As New PSObject(If(baseElement Is Nothing, Nothing, Value(baseElement)), toStr?.Value)
            refs(el.Attribute("RefId").Value) = obj
            For Each member In members
                obj.Members.Add(New PSMemberInfo With {.Name = member.Attribute("N").Value, .Value = Value(member)})
            Next
            Return obj
        End Function
    End Class

End Namespace
