' Stand-in for Microsoft XML Core Services 6.0 (COM library MSXML2): XMLHTTP60, DOMDocument60,
' IXMLDOMNodeList and IXMLDOMNode, with only the members that GIS_Ext_Function.vb calls. Requests
' go through HttpWebRequest and documents through System.Xml.
Namespace MSXML2

    Public Class XMLHTTP60
        Private mMethod As String
        Private mUrl As String
        Private mResponseText As String = ""

        ' The request is always made synchronously on send; the callers pass async False.
        Public Sub open(ByVal bstrMethod As String, ByVal bstrUrl As String, ByVal varAsync As Object)
            mMethod = bstrMethod
            mUrl = bstrUrl
            mResponseText = ""
        End Sub

        Public Sub send()
            Dim req As HttpWebRequest = DirectCast(WebRequest.Create(mUrl), HttpWebRequest)
            req.Method = mMethod
            Dim resp As HttpWebResponse
            Try
                resp = DirectCast(req.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                ' Like MSXML, an HTTP error status is not an error of send: its body is the reply.
                resp = DirectCast(ex.Response, HttpWebResponse)
            End Try
            Using resp
                Dim enc As Text.Encoding = Text.Encoding.UTF8
                If resp.CharacterSet <> "" Then
                    Try
                        enc = Text.Encoding.GetEncoding(resp.CharacterSet)
                    Catch ex As ArgumentException
                    End Try
                End If
                Using r As New StreamReader(resp.GetResponseStream(), enc)
                    mResponseText = r.ReadToEnd()
                End Using
            End Using
        End Sub

        Public ReadOnly Property responseText As String
            Get
                Return mResponseText
            End Get
        End Property
    End Class

    Public Class DOMDocument60
        Private mDoc As New XmlDocument

        ' Returns False and leaves the document empty when the text is not well-formed XML.
        Public Function loadXML(ByVal bstrXML As String) As Boolean
            mDoc = New XmlDocument
            Try
                mDoc.LoadXml(bstrXML)
                Return True
            Catch ex As XmlException
                mDoc = New XmlDocument
                Return False
            End Try
        End Function

        Public Function selectNodes(ByVal queryString As String) As IXMLDOMNodeList
            Return New NodeList(mDoc.SelectNodes(queryString))
        End Function

        Public ReadOnly Property xml As String
            Get
                Return mDoc.OuterXml
            End Get
        End Property

        Public Sub save(ByVal destination As Object)
            mDoc.Save(CStr(destination))
        End Sub
    End Class

    Public Interface IXMLDOMNodeList
        ReadOnly Property length As Integer
        Default ReadOnly Property item(ByVal index As Integer) As IXMLDOMNode
    End Interface

    Public Interface IXMLDOMNode
        ReadOnly Property text As String
    End Interface

    Friend Class NodeList
        Implements IXMLDOMNodeList
        Private mList As XmlNodeList

        Public Sub New(ByVal list As XmlNodeList)
            mList = list
        End Sub

        Public ReadOnly Property length As Integer Implements IXMLDOMNodeList.length
            Get
                Return mList.Count
            End Get
        End Property

        ' An index outside the list gives Nothing, as in MSXML.
        Default Public ReadOnly Property item(ByVal index As Integer) As IXMLDOMNode Implements IXMLDOMNodeList.item
            Get
                If index < 0 OrElse index >= mList.Count Then Return Nothing
                Return New Node(mList(index))
            End Get
        End Property
    End Class

    Friend Class Node
        Implements IXMLDOMNode
        Private mNode As XmlNode

        Public Sub New(ByVal n As XmlNode)
            mNode = n
        End Sub

        Public ReadOnly Property text As String Implements IXMLDOMNode.text
            Get
                Return mNode.InnerText
            End Get
        End Property
    End Class

End Namespace
