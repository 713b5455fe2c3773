' Static helpers that write typed values as child elements and read them back. The writers create
' each element in the parent's OwnerDocument, so the parent must belong to a document. They format
' numbers and booleans with XmlConvert, which is culture-invariant. The element-text readers parse
' InnerText and let any parse error propagate. The attribute readers return the given default when
' the attribute is missing or does not parse.
Imports System.Xml

Public Class XMLHelper
    'AppendXML functions
    Public Shared Sub AppendXMLElement(ByVal parentNode As XmlNode, ByVal name As String, ByVal value As String)
        Dim xe As XmlElement = parentNode.OwnerDocument.CreateElement(name)
        ' Strings are stored as given, and InnerText escapes any markup characters.
        xe.InnerText = value
        parentNode.AppendChild(xe)
    End Sub
    Public Shared Sub AppendXMLElement(ByVal parentNode As XmlNode, ByVal name As String, ByVal value As Integer)
        Dim xe As XmlElement = parentNode.OwnerDocument.CreateElement(name)
        xe.InnerText = XmlConvert.ToString(value)
        parentNode.AppendChild(xe)
    End Sub
    Public Shared Sub AppendXMLElement(ByVal parentNode As XmlNode, ByVal name As String, ByVal value As Single)
        Dim xe As XmlElement = parentNode.OwnerDocument.CreateElement(name)
        ' XmlConvert writes invariant forms such as 0.5, which the matching To readers parse
        ' whatever the current culture is.
        xe.InnerText = XmlConvert.ToString(value)
        parentNode.AppendChild(xe)
    End Sub
    Public Shared Sub AppendXMLElement(ByVal parentNode As XmlNode, ByVal name As String, ByVal value As Boolean)
        Dim xe As XmlElement = parentNode.OwnerDocument.CreateElement(name)
        xe.InnerText = XmlConvert.ToString(value)
        parentNode.AppendChild(xe)
    End Sub
    Public Shared Sub AppendXMLElement(ByVal parentNode As XmlNode, ByVal name As String, ByVal value As Single, ByVal attributeName As String, ByVal attributeValue As String)
        Dim xe As XmlElement = parentNode.OwnerDocument.CreateElement(name)
        xe.InnerText = XmlConvert.ToString(value)
        xe.SetAttribute(attributeName, attributeValue)
        parentNode.AppendChild(xe)
    End Sub

    'ToString functions
    Public Shared Function ToString(ByVal node As XmlNode) As String
        Return node.InnerText
    End Function
    Public Shared Function ToString(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As String) As String
        Return getAttributeValue(node, attributeName, defaultValue)
    End Function

    'ToInt functions
    Public Shared Function ToInt(ByVal node As XmlNode) As Integer
        ' Throws FormatException or OverflowException when the text is empty or is not a valid
        ' Int32.
        Return XmlConvert.ToInt32(node.InnerText)
    End Function
    Public Shared Function ToInt(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As Integer) As Integer
        Dim iNewValue As Integer = defaultValue
        Try
            ' A missing attribute yields the default as text, which parses back to itself. A value
            ' that is present but does not parse is caught, and the default is kept.
            iNewValue = XmlConvert.ToInt32(getAttributeValue(node, attributeName, defaultValue))
        Catch ex As Exception
            'Ignore errors.
        End Try
        Return iNewValue
    End Function

    'ToSingle functions
    Public Shared Function ToSingle(ByVal node As XmlNode) As Single
        Return XmlConvert.ToSingle(node.InnerText)
    End Function
    Public Shared Function ToSingle(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As Single) As Single
        Dim sNewValue As Single = defaultValue
        Try
            sNewValue = XmlConvert.ToSingle(getAttributeValue(node, attributeName, defaultValue))
        Catch ex As Exception
            'Ignore errors.
        End Try
        Return sNewValue
    End Function

    'ToGUID functions
    Public Shared Function ToGUID(ByVal node As XmlNode) As Guid
        Return Guid.Parse(node.InnerText)
    End Function
    Public Shared Function ToGUID(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As Guid) As Guid
        Dim guidValue As Guid = defaultValue
        Try
            guidValue = Guid.Parse(getAttributeValue(node, attributeName, defaultValue))
        Catch ex As Exception
            'Ignore errors.
        End Try
        Return guidValue
    End Function

    'ToBoolean functions
    Public Shared Function ToBoolean(ByVal node As XmlNode) As Boolean
        Return XmlConvert.ToBoolean(node.InnerText)
    End Function
    Public Shared Function ToBoolean(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As Boolean) As Boolean
        Dim bNewValue As Boolean = defaultValue
        Try
            ' getAttributeValue lowercases the default's text, turning True into "true", a form
            ' XmlConvert.ToBoolean accepts.
            bNewValue = XmlConvert.ToBoolean(getAttributeValue(node, attributeName, defaultValue))
        Catch ex As Exception
            'Ignore errors
        End Try
        Return bNewValue
    End Function

    'Internal function
    Public Shared Function getAttributeValue(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As Object) As String
        ' Names are compared exactly and case-sensitively against each attribute's qualified name.
        For Each attribute As XmlAttribute In node.Attributes
            If attribute.Name = attributeName Then
                Return attribute.InnerText
            End If
        Next
        ' The fallback is the default's ToString, lowercased. For a Single default this uses the
        ' current culture, so a value such as 1,5 fails in XmlConvert, and the caller keeps its
        ' default either way.
        Return defaultValue.ToString().ToLower()
    End Function
End Class
