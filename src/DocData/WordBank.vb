Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid

Namespace DocData
    ''' <summary>
    ''' The words of an activity listed in a frame below it, in their original, alphabetical or a
    ''' random order.
    ''' </summary>
    Public Class WordBank
        Inherits BankBase

#Region " Properties "

        Private _wordOrder As WordOrderEnumeration = WordOrderEnumeration.Alphabetical
        <Browsable(True), PropertyValueDisplayedAs("Original", "Alphabetical", "Random")> _
        Public Property WordOrder() As WordOrderEnumeration
            Get
                Return _wordOrder
            End Get
            Set(ByVal value As WordOrderEnumeration)
                _wordOrder = value
            End Set
        End Property

        Private _hasWordOrder As Boolean = True
        ''' <summary>
        ''' Whether the grid offers the Word Order row; activities with a fixed order clear it.
        ''' </summary>
        <Browsable(False)> _
        Public Property HasWordOrder() As Boolean
            Get
                Return _hasWordOrder
            End Get
            Set(ByVal value As Boolean)
                _hasWordOrder = value
            End Set
        End Property

        Private _hasNumberingStyle As Boolean = True
        ''' <summary>
        ''' Whether the grid offers the Numbering row; activities with a fixed numbering clear it.
        ''' </summary>
        <Browsable(False)> _
        Public Property HasNumberingStyle() As Boolean
            Get
                Return _hasNumberingStyle
            End Get
            Set(ByVal value As Boolean)
                _hasNumberingStyle = value
            End Set
        End Property

        Private _words As New List(Of String)
        ''' <summary>The words as handed to Create, in their original order.</summary>
        <Browsable(False)> _
        Public ReadOnly Property Words() As List(Of String)
            Get
                Return _words
            End Get
        End Property

        Private _orderedWords As New List(Of String)
        Private _appliedOrder As WordOrderEnumeration = WordOrderEnumeration.Original

#End Region

        Public Sub New()
            MyBase.New()
            Visible = True
            Numbering = AnswerBankNumberingEnumeration.Uppercase
            MyFont = CType(FormWorkspace.AppSettings.DefaultWordBanksFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultWordBanksColor
        End Sub

#Region " Words "

        ''' <summary>
        ''' Takes the words to list and puts them in the chosen order.
        ''' </summary>
        Public Sub Create(ByVal newWords As IEnumerable(Of String))
            _words.Clear()
            If newWords IsNot Nothing Then
                For Each word As String In newWords
                    If word IsNot Nothing AndAlso word.Trim <> String.Empty Then _words.Add(word)
                Next
            End If
            ApplyOrder()
        End Sub

        ''' <summary>
        ''' Puts the words in the chosen order again when the order setting has changed; a random
        ''' order is kept until the words or the setting change.
        ''' </summary>
        Public Sub Refresh()
            If _appliedOrder <> WordOrder OrElse _orderedWords.Count <> _words.Count Then
                ApplyOrder()
            End If
        End Sub

        Private Sub ApplyOrder()
            _orderedWords = New List(Of String)(_words)
            Select Case WordOrder
                Case WordOrderEnumeration.Alphabetical
                    _orderedWords.Sort(StringComparer.CurrentCultureIgnoreCase)
                Case WordOrderEnumeration.Random
                    Dim order As MyCollections.TCollection(Of Integer) = Utilities.GetRandomizedIntegers(_words.Count)
                    _orderedWords.Clear()
                    For Each position As Integer In order
                        _orderedWords.Add(_words(position))
                    Next
            End Select
            _appliedOrder = WordOrder
        End Sub

        Protected Overrides Function AcquireEntries() As List(Of String)
            Refresh()
            Return _orderedWords
        End Function

#End Region

#Region " Overrides "

        Protected Overrides ReadOnly Property BankName() As String
            Get
                Return "Word Bank"
            End Get
        End Property

        Protected Overrides ReadOnly Property ShowsNumbering() As Boolean
            Get
                Return HasNumberingStyle
            End Get
        End Property

        Protected Overrides Sub AppendOwnProperties(ByVal propGrid As PropertyGrid, ByVal category As PropertyEnumerator)
            If HasWordOrder Then
                Dim propEnum As PropertyEnumerator = propGrid.AppendProperty(category, 3, "Word Order", Me, "WordOrder", "")
                propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
                propEnum.Property.Value.Look = New PropertyRadioButtonLook
                propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
                propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
                propEnum.Property.Comment = "Specify the order of the words in the word bank."
            End If
        End Sub

        ''' <summary>
        ''' The words are saved with their printed order, so a reopened document lists them as
        ''' before, a random order included.
        ''' </summary>
        Protected Overrides Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            writer = WriteStringList(writer, "Words", _words)
            writer = WriteStringList(writer, "OrderedWords", _orderedWords)
            writer.WriteElementString("AppliedOrder", "http://www.zallalor.com", _appliedOrder.ToString)
            Return writer
        End Function

        Protected Overrides Sub ReadData(ByVal myIterator As XPathNodeIterator)
            ReadStringList(myIterator, "Words", _words)
            ReadStringList(myIterator, "OrderedWords", _orderedWords)
            Dim orderNode As XPathNodeIterator = myIterator.Current.SelectDescendants("AppliedOrder", "http://www.zallalor.com", False)
            If orderNode.MoveNext() Then
                Try
                    _appliedOrder = CType([Enum].Parse(GetType(WordOrderEnumeration), orderNode.Current.Value), WordOrderEnumeration)
                Catch ex As ArgumentException
                    _appliedOrder = WordOrderEnumeration.Original
                End Try
            End If
        End Sub

        Public Overrides Function Clone() As Object
            Dim copy As WordBank = DirectCast(MyBase.Clone(), WordBank)
            copy._words = New List(Of String)(_words)
            copy._orderedWords = New List(Of String)(_orderedWords)
            Return copy
        End Function

#End Region

    End Class
End Namespace
