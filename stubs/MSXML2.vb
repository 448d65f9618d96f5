' Stand-in for the MSXML2 DOM (COM) that projectinformation and countrytemperature.xmlimport use,
' written over System.Xml. Like MSXML by default, load drops whitespace-only text.

Namespace MSXML2

    Public Interface IXMLDOMNode
        Function appendChild(ByVal newChild As IXMLDOMNode) As IXMLDOMNode
        Function replaceChild(ByVal newChild As IXMLDOMNode, ByVal oldChild As IXMLDOMNode) As IXMLDOMNode
        Function removeChild(ByVal childNode As IXMLDOMNode) As IXMLDOMNode
        ReadOnly Property firstChild As IXMLDOMNode
        ReadOnly Property nextSibling As IXMLDOMNode
        ReadOnly Property parentNode As IXMLDOMNode
        ReadOnly Property childNodes As IXMLDOMNodeList
        Property text As String
        Property nodeValue As Object
    End Interface

    Public Interface IXMLDOMElement
        Inherits IXMLDOMNode
        Function setAttributeNode(ByVal attribute As IXMLDOMAttribute) As IXMLDOMAttribute
    End Interface

    Public Interface IXMLDOMAttribute
        Inherits IXMLDOMNode
        Property value As Object
    End Interface

    Public Interface IXMLDOMNodeList
        Inherits IEnumerable
        Function item(ByVal index As Integer) As IXMLDOMNode
    End Interface

    ''' <summary>One wrapper for every kind of node: element, attribute and text.</summary>
    Public Class DOMNode
        Implements IXMLDOMElement, IXMLDOMAttribute

        Friend ReadOnly node As XmlNode

        Friend Sub New(ByVal xmlNode As XmlNode)
            node = xmlNode
        End Sub

        Friend Shared Function Wrap(ByVal xmlNode As XmlNode) As DOMNode
            If xmlNode Is Nothing Then Return Nothing
            Return New DOMNode(xmlNode)
        End Function

        Public Function appendChild(ByVal newChild As IXMLDOMNode) As IXMLDOMNode Implements IXMLDOMNode.appendChild
            node.AppendChild(CType(newChild, DOMNode).node)
            Return newChild
        End Function

        Public Function replaceChild(ByVal newChild As IXMLDOMNode, ByVal oldChild As IXMLDOMNode) As IXMLDOMNode Implements IXMLDOMNode.replaceChild
            node.ReplaceChild(CType(newChild, DOMNode).node, CType(oldChild, DOMNode).node)
            Return oldChild
        End Function

        Public Function removeChild(ByVal childNode As IXMLDOMNode) As IXMLDOMNode Implements IXMLDOMNode.removeChild
            node.RemoveChild(CType(childNode, DOMNode).node)
            Return childNode
        End Function

        Public ReadOnly Property firstChild As IXMLDOMNode Implements IXMLDOMNode.firstChild
            Get
                Return Wrap(node.FirstChild)
            End Get
        End Property

        Public ReadOnly Property nextSibling As IXMLDOMNode Implements IXMLDOMNode.nextSibling
            Get
                Return Wrap(node.NextSibling)
            End Get
        End Property

        Public ReadOnly Property parentNode As IXMLDOMNode Implements IXMLDOMNode.parentNode
            Get
                Return Wrap(node.ParentNode)
            End Get
        End Property

        Public ReadOnly Property childNodes As IXMLDOMNodeList Implements IXMLDOMNode.childNodes
            Get
                Return New DOMNodeList(node.ChildNodes)
            End Get
        End Property

        Public Property text As String Implements IXMLDOMNode.text
            Get
                Return node.InnerText
            End Get
            Set(ByVal newText As String)
                node.InnerText = newText
            End Set
        End Property

        ''' <summary>An attribute's value is its node value.</summary>
        Public Property nodeValue As Object Implements IXMLDOMNode.nodeValue, IXMLDOMAttribute.value
            Get
                Return node.Value
            End Get
            Set(ByVal newValue As Object)
                node.Value = CStr(newValue)
            End Set
        End Property

        Public Function setAttributeNode(ByVal attribute As IXMLDOMAttribute) As IXMLDOMAttribute Implements IXMLDOMElement.setAttributeNode
            CType(node, XmlElement).SetAttributeNode(CType(CType(attribute, DOMNode).node, XmlAttribute))
            Return attribute
        End Function
    End Class

    Public Class DOMNodeList
        Implements IXMLDOMNodeList

        Private ReadOnly nodes As New List(Of IXMLDOMNode)

        ''' <summary>
        ''' Copies the nodes once when built, so children appended or removed afterwards are not
        ''' seen, unlike MSXML, whose childNodes list is live.
        ''' </summary>
        Friend Sub New(ByVal list As XmlNodeList)
            For Each n As XmlNode In list
                nodes.Add(DOMNode.Wrap(n))
            Next
        End Sub

        Public Function item(ByVal index As Integer) As IXMLDOMNode Implements IXMLDOMNodeList.item
            If index < 0 OrElse index >= nodes.Count Then Return Nothing
            Return nodes(index)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return nodes.GetEnumerator()
        End Function
    End Class

    Public Class DOMDocument
        Private ReadOnly doc As New XmlDocument

        ''' <summary>
        ''' Both flags are only stored and never read: load here always parses synchronously, unlike
        ''' MSXML, where async defaults to True and load can return before the document is parsed.
        ''' </summary>
        Public Property async As Boolean
        Public Property resolveExternals As Boolean

        ''' <summary>Gives False instead of throwing when the file is missing or malformed.</summary>
        Public Function load(ByVal path As Object) As Boolean
            Try
                ' Backslashes in the path become forward slashes before loading, unlike MSXML,
                ' which takes the path as given.
                doc.Load(CStr(path).Replace("\", "/"))
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub save(ByVal path As Object)
            doc.Save(CStr(path).Replace("\", "/"))
        End Sub

        Public ReadOnly Property documentElement As IXMLDOMElement
            Get
                Return DOMNode.Wrap(doc.DocumentElement)
            End Get
        End Property

        Public Function selectSingleNode(ByVal query As String) As IXMLDOMNode
            Return DOMNode.Wrap(doc.SelectSingleNode(query))
        End Function

        Public Function selectNodes(ByVal query As String) As IXMLDOMNodeList
            Return New DOMNodeList(doc.SelectNodes(query))
        End Function

        Public Function createElement(ByVal tagName As String) As IXMLDOMElement
            Return DOMNode.Wrap(doc.CreateElement(tagName))
        End Function

        Public Function createAttribute(ByVal name As String) As IXMLDOMAttribute
            Return DOMNode.Wrap(doc.CreateAttribute(name))
        End Function

        Public Function createTextNode(ByVal data As String) As IXMLDOMNode
            Return DOMNode.Wrap(doc.CreateTextNode(data))
        End Function
    End Class

End Namespace
