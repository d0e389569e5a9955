Imports System.Xml
Imports System.Xml.XPath

Namespace TextActivities
    ''' <summary>
    ''' Base of the text activities that make their worksheet and key texts from the passage when
    ''' they generate (GenerateNewData) and save their own settings in a General node.
    ''' </summary>
    Public MustInherit Class TextPassageActivity
        Inherits TextActivity

        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            MyBase.ExerciseSetGenerate()
        End Sub

#Region " Xml "

        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = WriteData(writer)
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()

            Return writer
        End Function

        ''' <summary>
        ''' Data of the activity written after the General node; none here.
        ''' </summary>
        Protected Overridable Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return writer
        End Function

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                ReadData(myIterator)
                MyBase.ReadElement(myIterator)
            End If
        End Sub

        ''' <summary>
        ''' Reads what WriteData wrote.
        ''' </summary>
        Protected Overridable Sub ReadData(ByVal myIterator As XPathNodeIterator)
        End Sub

        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyBase.ReadOptions(myIterator)
            End If
        End Sub

#End Region

    End Class
End Namespace
