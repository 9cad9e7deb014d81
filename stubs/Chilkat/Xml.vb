' Stand-in for Chilkat's Xml: a cursor over one element of a document, parsed by System.Xml.
Namespace Chilkat
    Public Class Xml
        Private node As System.Xml.XmlElement

        Public Sub New()
        End Sub

        Private Sub New(ByVal element As System.Xml.XmlElement)
            node = element
        End Sub

        Public Function LoadXmlFile(ByVal path As String) As Boolean
            Dim doc As New System.Xml.XmlDocument
            doc.Load(path)
            node = doc.DocumentElement
            Return True
        End Function

        ''' <summary>Moves to the first child element.</summary>
        Public Function FirstChild2() As Boolean
            For Each child As System.Xml.XmlNode In node.ChildNodes
                If TypeOf child Is System.Xml.XmlElement Then
                    node = child
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>The first element, from this one on, whose child tag has the content; Nothing when none.</summary>
        Public Function FindNextRecord(ByVal tag As String, ByVal content As String) As Xml
            Dim record As System.Xml.XmlNode = node
            Do While record IsNot Nothing
                If TypeOf record Is System.Xml.XmlElement AndAlso record(tag) IsNot Nothing AndAlso record(tag).InnerText = content Then
                    Return New Xml(record)
                End If
                record = record.NextSibling
            Loop
            Return Nothing
        End Function

        Public Function GetChildContent(ByVal tag As String) As String
            Dim child As System.Xml.XmlElement = node(tag)
            Return If(child Is Nothing, Nothing, child.InnerText)
        End Function
    End Class
End Namespace
