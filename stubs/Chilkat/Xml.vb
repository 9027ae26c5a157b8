' Stand-in for the Chilkat XML component (Chilkat.Xml), which no package registry serves.
' A working replacement over System.Xml with only the members the program calls: an Xml object
' points at one element of a document and the navigation calls move it or return a new pointer.

Namespace Chilkat
    Public Class Xml
        Private m_node As XmlElement

        Public Sub New()
            Dim doc As New XmlDocument
            m_node = doc.CreateElement("unnamed")
            doc.AppendChild(m_node)
        End Sub

        Private Sub New(ByVal node As XmlElement)
            m_node = node
        End Sub

        ''' <summary>
        ''' Only a failing LoadXml, LoadXmlFile or SaveXml sets this text in this stub, so after a
        ''' successful call it still holds the earlier error. Chilkat instead rewrites LastErrorText
        ''' on each method call with information about that call.
        ''' </summary>
        Public Property LastErrorText As String = ""

        Public Property Tag As String
            Get
                Return m_node.Name
            End Get
            Set(ByVal value As String)
                Dim renamed As XmlElement = m_node.OwnerDocument.CreateElement(value)
                While m_node.Attributes.Count > 0
                    renamed.Attributes.Append(m_node.Attributes(0))
                End While
                While m_node.HasChildNodes
                    renamed.AppendChild(m_node.FirstChild)
                End While
                If m_node.ParentNode IsNot Nothing Then m_node.ParentNode.ReplaceChild(renamed, m_node)
                m_node = renamed
            End Set
        End Property

        ' The encoding named in the document's declaration, used when the document is saved.
        Public Property Encoding As String
            Get
                Dim decl As XmlDeclaration = TryCast(m_node.OwnerDocument.FirstChild, XmlDeclaration)
                If decl Is Nothing OrElse decl.Encoding = "" Then Return "utf-8"
                Return decl.Encoding
            End Get
            Set(ByVal value As String)
                Dim doc As XmlDocument = m_node.OwnerDocument
                Dim decl As XmlDeclaration = TryCast(doc.FirstChild, XmlDeclaration)
                If decl Is Nothing Then
                    doc.InsertBefore(doc.CreateXmlDeclaration("1.0", value, Nothing), doc.FirstChild)
                Else
                    decl.Encoding = value
                End If
            End Set
        End Property

        ' The element's own text, without the text of its children.
        Public Property Content As String
            Get
                Dim sb As New StringBuilder
                For Each n As XmlNode In m_node.ChildNodes
                    If TypeOf n Is XmlText OrElse TypeOf n Is XmlCDataSection Then sb.Append(n.Value)
                Next
                Return sb.ToString
            End Get
            Set(ByVal value As String)
                For Each n As XmlNode In m_node.ChildNodes.Cast(Of XmlNode)().ToList()
                    If TypeOf n Is XmlText OrElse TypeOf n Is XmlCDataSection Then m_node.RemoveChild(n)
                Next
                If value <> "" Then m_node.PrependChild(m_node.OwnerDocument.CreateTextNode(value))
            End Set
        End Property

        Public Function LoadXml(ByVal xmlText As String) As Boolean
            Try
                Dim doc As New XmlDocument
                doc.LoadXml(xmlText)
                m_node = doc.DocumentElement
                Return True
            Catch ex As Exception
                LastErrorText = ex.Message
                Return False
            End Try
        End Function

        Public Function LoadXmlFile(ByVal path As String) As Boolean
            Try
                Dim doc As New XmlDocument
                Using stream As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    doc.Load(stream)
                End Using
                m_node = doc.DocumentElement
                Return True
            Catch ex As Exception
                LastErrorText = ex.Message
                Return False
            End Try
        End Function

        ' Writes this element and everything under it as a document.
        Public Function SaveXml(ByVal path As String) As Boolean
            Try
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(Me.Encoding)
                If TypeOf enc Is UTF8Encoding Then enc = New UTF8Encoding(False)
                Dim settings As New XmlWriterSettings
                settings.Encoding = enc
                settings.Indent = True
                Using stream As New FileStream(path, FileMode.Create, FileAccess.Write)
                    Using writer As XmlWriter = XmlWriter.Create(stream, settings)
                        writer.WriteStartDocument()
                        m_node.WriteTo(writer)
                        writer.WriteEndDocument()
                    End Using
                End Using
                Return True
            Catch ex As Exception
                LastErrorText = ex.Message
                Return False
            End Try
        End Function

        Public Function FirstChild2() As Boolean
            Dim child As XmlElement = NextElement(m_node.FirstChild)
            If child Is Nothing Then Return False
            m_node = child
            Return True
        End Function

        Public Sub GetRoot2()
            While TypeOf m_node.ParentNode Is XmlElement
                m_node = DirectCast(m_node.ParentNode, XmlElement)
            End While
        End Sub

        Public Function NextSibling() As Xml
            Dim sibling As XmlElement = NextElement(m_node.NextSibling)
            If sibling Is Nothing Then Return Nothing
            Return New Xml(sibling)
        End Function

        Public Function GetChildWithTag(ByVal tag As String) As Xml
            Dim child As XmlElement = FindChild(tag)
            If child Is Nothing Then Return Nothing
            Return New Xml(child)
        End Function

        Public Function HasChildWithTag(ByVal tag As String) As Boolean
            Return FindChild(tag) IsNot Nothing
        End Function

        Public Function GetChildContent(ByVal tag As String) As String
            Dim child As Xml = GetChildWithTag(tag)
            If child Is Nothing Then Return Nothing
            Return child.Content
        End Function

        Public Function GetAttrValue(ByVal name As String) As String
            Dim attr As XmlAttribute = m_node.Attributes(name)
            If attr Is Nothing Then Return Nothing
            Return attr.Value
        End Function

        Public Function NewChild(ByVal tag As String, ByVal content As String) As Xml
            Dim child As XmlElement = m_node.OwnerDocument.CreateElement(tag)
            If content <> "" Then child.AppendChild(m_node.OwnerDocument.CreateTextNode(content))
            m_node.AppendChild(child)
            Return New Xml(child)
        End Function

        Public Sub NewChild2(ByVal tag As String, ByVal content As String)
            NewChild(tag, content)
        End Sub

        ' Searches this element and the siblings after it for the first one with a child named tag
        ' whose content matches the pattern ("*" matches any run of characters).
        Public Function FindNextRecord(ByVal tag As String, ByVal contentPattern As String) As Xml
            Dim pattern As String = "^" & Regex.Escape(contentPattern).Replace("\*", ".*") & "$"
            Dim record As XmlElement = m_node
            While record IsNot Nothing
                For Each n As XmlNode In record.ChildNodes
                    If TypeOf n Is XmlElement AndAlso n.Name = tag AndAlso Regex.IsMatch(New Xml(DirectCast(n, XmlElement)).Content, pattern, RegexOptions.Singleline) Then
                        Return New Xml(record)
                    End If
                Next
                record = NextElement(record.NextSibling)
            End While
            Return Nothing
        End Function

        Public Sub RemoveFromTree()
            If m_node.ParentNode IsNot Nothing AndAlso TypeOf m_node.ParentNode Is XmlElement Then
                m_node.ParentNode.RemoveChild(m_node)
            End If
        End Sub

        Private Function FindChild(ByVal tag As String) As XmlElement
            For Each n As XmlNode In m_node.ChildNodes
                If TypeOf n Is XmlElement AndAlso n.Name = tag Then Return DirectCast(n, XmlElement)
            Next
            Return Nothing
        End Function

        Private Shared Function NextElement(ByVal node As XmlNode) As XmlElement
            While node IsNot Nothing AndAlso Not TypeOf node Is XmlElement
                node = node.NextSibling
            End While
            Return DirectCast(node, XmlElement)
        End Function
    End Class
End Namespace
