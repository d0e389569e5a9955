' Holds a pattern string and its solution, which are written to XML as a "ValueSet" element and
' read back through the shared property helpers, and can be copied with Clone.
Imports System.Xml
Imports System.Xml.XPath
Namespace Miscellaneous
	Public Class LetterPatternsValueSet
		Implements ICloneable
		Implements IWriteRead

		''' <summary>
		''' Both strings start empty rather than Nothing.
		''' </summary>
		Public Sub New()

			Pattern = String.Empty

			Solution = String.Empty

		End Sub

		<System.ComponentModel.Browsable(True)> Public Property  [Pattern] As String

		<System.ComponentModel.Browsable(True)> Public Property  Solution As String

		Public Function WriteXml(myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml

			' A Nothing writer is returned unchanged.
			If Not myWriter Is Nothing Then
				myWriter = WriteProperties(myWriter, Me, "ValueSet")
			End If

			Return myWriter

		End Function

		Public Sub ReadXml(myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml

			If Not myIterator Is Nothing Then
				ReadProperties(myIterator, Me)

			End If

		End Sub

		Public Function Clone() As Object Implements ICloneable.Clone

			Dim clonedObject As LetterPatternsValueSet = Nothing

			' MemberwiseClone makes a shallow copy, which is enough here because both fields are
			' immutable strings.
			clonedObject = DirectCast(MemberwiseClone(), LetterPatternsValueSet)

			Return clonedObject

		End Function

	End Class
End Namespace
