Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath

Namespace DocData
    ''' <summary>
    ''' The answers of an activity's items listed in alphabetical order in a frame below it, so
    ''' the solutions can be picked from the list.
    ''' </summary>
    Public Class AnswerBank
        Inherits BankBase

        ''' <summary>
        ''' Create clears and refills this list in place, so the list returned by Answers stays
        ''' current after each Create.
        ''' </summary>
        Private _answers As New List(Of String)
        <Browsable(False)> _
        Public ReadOnly Property Answers() As List(Of String)
            Get
                Return _answers
            End Get
        End Property

        Public Sub New()
            MyBase.New()
            ' The default font is cloned so the bank gets its own Font object.
            MyFont = CType(FormWorkspace.AppSettings.DefaultAnswerBanksFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultAnswerBanksColor
        End Sub

        ''' <summary>
        ''' Takes the formatted solutions of the items; blank solutions are left out.
        ''' </summary>
        Public Sub Create(ByVal activityItems As IEnumerable(Of Items.ActivityItem))
            ' Cleared first, so a Nothing argument leaves the bank empty.
            _answers.Clear()
            If activityItems Is Nothing Then Return
            For Each item As Items.ActivityItem In activityItems
                Dim answer As String = item.AcquireFormattedSolution()
                ' Nothing and whitespace-only solutions such as "  " are skipped; duplicates are
                ' kept.
                If answer IsNot Nothing AndAlso answer.Trim <> String.Empty Then _answers.Add(answer)
            Next
            ' Culture-aware and case-insensitive, so "apple" sorts before "Banana".
            _answers.Sort(StringComparer.CurrentCultureIgnoreCase)
        End Sub

        Protected Overrides Function AcquireEntries() As List(Of String)
            ' The sorted list is the print order used by the base layout.
            Return _answers
        End Function

        Protected Overrides ReadOnly Property BankName() As String
            Get
                Return "Answer Bank"
            End Get
        End Property

        Protected Overrides Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return WriteStringList(writer, "Answers", _answers)
        End Function

        Protected Overrides Sub ReadData(ByVal myIterator As XPathNodeIterator)
            ' The list is replaced only when an Answers node exists; otherwise the current answers
            ' stay.
            ReadStringList(myIterator, "Answers", _answers)
        End Sub

        Public Overrides Function Clone() As Object
            Dim copy As AnswerBank = DirectCast(MyBase.Clone(), AnswerBank)
            ' MemberwiseClone would share the list, so the copy gets its own list.
            copy._answers = New List(Of String)(_answers)
            Return copy
        End Function

    End Class
End Namespace
