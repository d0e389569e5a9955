Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid

Namespace DocData
    ''' <summary>
    ''' The clues of a word list activity listed in a frame below it, taken from the chosen clue
    ''' set of the word list.
    ''' </summary>
    Public Class CluesBank
        Inherits BankBase

#Region " Properties "

        Private _clueSets As ClueSetEnumeration = ClueSetEnumeration.Clues1
        ''' <summary>
        ''' Which of the word list's three clue columns the activity uses.
        ''' </summary>
        <Browsable(True), PropertyValueDisplayedAs("Clues 1", "Clues 2", "Clues 3")> _
        Public Property ClueSets() As ClueSetEnumeration
            Get
                Return _clueSets
            End Get
            Set(ByVal value As ClueSetEnumeration)
                _clueSets = value
            End Set
        End Property

        Private _ignoreNumberingDirection As Boolean
        ''' <summary>
        ''' Lists the clues along the rows whatever the document's numbering direction (for
        ''' activities whose clues are not numbered like their items).
        ''' </summary>
        <Browsable(False)> _
        Public Property IgnoreNumberingDirection() As Boolean
            Get
                Return _ignoreNumberingDirection
            End Get
            Set(ByVal value As Boolean)
                _ignoreNumberingDirection = value
            End Set
        End Property

        Private _clues As New List(Of String)
        <Browsable(False)> _
        Public ReadOnly Property Clues() As List(Of String)
            Get
                Return _clues
            End Get
        End Property

#End Region

        Public Sub New()
            MyBase.New()
            Numbering = AnswerBankNumberingEnumeration.Numeric
            MyFont = CType(FormWorkspace.AppSettings.DefaultCluesFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultCluesColor
        End Sub

        ''' <summary>
        ''' Takes the clues to list, in the activity's order. Blank clues are kept as blank
        ''' entries so the numbering stays in step with the words.
        ''' </summary>
        Public Sub Create(ByVal newClues As IEnumerable(Of String))
            _clues.Clear()
            If newClues IsNot Nothing Then
                For Each clue As String In newClues
                    _clues.Add(If(clue, String.Empty))
                Next
            End If
        End Sub

        Public Overrides Sub AddToDisplayElement(ByVal displayElement As DisplayElement)
            If IgnoreNumberingDirection Then NumberingDirection = NumberingDirectionEnumeration.ByRow
            MyBase.AddToDisplayElement(displayElement)
        End Sub

        Protected Overrides Function AcquireEntries() As List(Of String)
            Return _clues
        End Function

        Protected Overrides ReadOnly Property BankName() As String
            Get
                Return "Clues Bank"
            End Get
        End Property

        Protected Overrides ReadOnly Property FontPropertyId() As Integer
            Get
                Return PropertyIdEnumeration.ButtonEditCluesFont
            End Get
        End Property

        Protected Overrides Sub AppendOwnProperties(ByVal propGrid As PropertyGrid, ByVal category As PropertyEnumerator)
            Dim propEnum As PropertyEnumerator = propGrid.AppendProperty(category, 3, "Clue Set", Me, "ClueSets", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
            ' The clue text is copied from the word list when the activity is generated.
            propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            propEnum.Property.Comment = "Specify which clues of the word list are used."
        End Sub

        Protected Overrides Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return WriteStringList(writer, "Clues", _clues)
        End Function

        Protected Overrides Sub ReadData(ByVal myIterator As XPathNodeIterator)
            ReadStringList(myIterator, "Clues", _clues)
        End Sub

        Public Overrides Function Clone() As Object
            Dim copy As CluesBank = DirectCast(MyBase.Clone(), CluesBank)
            copy._clues = New List(Of String)(_clues)
            Return copy
        End Function

    End Class
End Namespace
