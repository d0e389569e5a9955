' Sets up a timed reading activity that shows parsed text on the worksheet, with no words chosen
' or hidden. GenerateNewData parses the RTF into TextWorksheet and makes the answer key a clone of
' it. Writing and reading cover only the General properties, with all remaining content handled by
' the base class.
Imports System.Xml.XPath
Imports System.Xml
Imports ZallaLor.VocabularyWF5.MyCollections
Imports DevComponents.DotNetBar.Controls
Imports ZallaLor.VocabularyWF5.TextActivities
Imports ZallaLor.VocabularyWF5.Structures
Imports VisualHint.SmartPropertyGrid
Namespace TextActivities
Public Class WordCounts
	Inherits TextActivity

    ''' <summary>
    ''' Nothing is added between the base initial and final property groups.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        GetInitialProperties(propGrid)
        GetFinalProperties(propGrid)
    End Sub

	''' <summary>
	''' No word bank or answer lines are turned on, unlike the spelling activity.
	''' </summary>
	Public Sub New()
		ElementName = "TextActivities.WordCounts"
		Name = "Word Counts"

		Instructions.MyText = "This is a timed reading test. Read out loud as much of the text as you can in one minute. When time is called, mark the spot in the text that you have reached. The number of words read will be calculated. You must speak clearly and pronounce the words correctly."
	End Sub

	''' <summary>
	''' Data is regenerated before the base call, so the base class sees the new worksheet and key.
	''' </summary>
	Public Overrides Sub ExerciseSetGenerate()
		GenerateNewData()
		MyBase.ExerciseSetGenerate()
	End Sub

	Public Overrides Sub SetupAfterOpen()
		MyBase.SetupAfterOpen()
	End Sub

	Public Overrides Sub ExerciseSetUpdate()
		MyBase.ExerciseSetUpdate()
	End Sub

	''' <summary>
	''' The key is a clone of the worksheet, not the same reference, so the two objects can be
	''' handled separately.
	''' </summary>
	Public Overrides Sub generatenewdata()
		TextWorksheet = RichTextUtilities.ProcessText(MyRTFText)
		TextAnswerKey = DirectCast(TextWorksheet.Clone, RichText)
	End Sub

	''' <summary>
	''' Unlike SpellingQuest, no text lines are written; the text comes back from the base content
	''' or from regenerating.
	''' </summary>
	Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As Xml.XmlTextWriter

		If writer Is Nothing Then Throw New System.ArgumentNullException("writer")

        writer.WriteStartElement(ElementName, "http://www.zallalor.com")
		Writer = XmlUtilities.WriteProperties(writer, Me, "General")


		'********  This should produce any limit attributes and the word bank element
		Writer = MyBase.WriteElement(writer)

        writer.WriteEndElement()

        Return writer
    End Function
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then
            Throw New System.ArgumentNullException("writer")
        End If


        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = MyBase.WriteOptions(writer)

        Return writer
    End Function
    ''' <summary>
    ''' A Nothing iterator leaves the activity unchanged; properties are read before the base
    ''' content, matching the write order.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
		If myIterator IsNot Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")

			MyBase.ReadElement(myIterator)

		End If
	End Sub

    Public Overrides Sub ReadOptions(myIterator As XPath.XPathNodeIterator)
        If myIterator IsNot Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End If
    End Sub
    ''' <summary>
    ''' A shallow copy is made first and then completed by CloneBase.
    ''' </summary>
    Public Overrides Function Clone() As Object
		Dim pNew As WordCounts = DirectCast(Me.MemberwiseClone(), WordCounts)
		pNew = DirectCast(MyBase.CloneBase(pNew), WordCounts)
		Return pNew
	End Function

End Class

End Namespace
