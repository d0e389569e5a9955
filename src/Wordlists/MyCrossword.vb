Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists

    ''' <summary>
    ''' Pure data holder with no logic: each property reads or writes its own private field, and no
    ''' property checks or derives its value from another.
    ''' </summary>
    Public Class MyCrossword
        ''' <summary>
        ''' Index and WordIndex start at 0 and accept any Integer, including negatives, because the
        ''' setters do no range check.
        ''' </summary>
        Private _index As Integer
        Private _wordIndex As Integer
        ''' <summary>
        ''' The string fields start as String.Empty, so getters return "" until set, but the setters
        ''' store Nothing as given.
        ''' </summary>
        Private _word As String = String.Empty
        Private _clue As String = String.Empty
        Private _orientation As String = String.Empty
        ''' <summary>
        ''' Shared, so one value is held for every MyCrossword; setting CrosswordNumber through the
        ''' class changes it for all of them.
        ''' </summary>
        Private Shared _CrosswordNumber As Integer
        Private _wordNumber As Integer
        ''' <summary>
        ''' Created once per instance; Characters is read-only, so callers can add or remove items
        ''' but never replace the collection.
        ''' </summary>
        Private _characters As New TCollection(Of CrosswordCharacter)
        Private _modifiedWord As String = String.Empty

#Region "properties"
        ''' <summary>
        ''' Browsable(True) shows the property in a PropertyGrid, which is also the default for
        ''' properties without the attribute.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        Public Property Index() As Integer
            Get
                Return _index
            End Get
            Set(ByVal value As Integer)
                _index = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property WordIndex() As Integer
            Get
                Return _wordIndex
            End Get
            Set(ByVal value As Integer)
                _wordIndex = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property Word() As String
            Get
                Return _word
            End Get
            Set(ByVal value As String)
                _word = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property Clue() As String
            Get
                Return _clue
            End Get
            Set(ByVal value As String)
                _clue = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property Orientation() As String
            Get
                Return _orientation
            End Get
            Set(ByVal value As String)
                _orientation = value
            End Set
        End Property

        Public Shared Property CrosswordNumber() As Integer
            Get
                Return _CrosswordNumber
            End Get
            Set(ByVal value As Integer)
                _CrosswordNumber = value
            End Set
        End Property

        Public Property WordNumber() As Integer
            Get
                Return _wordNumber
            End Get
            Set(ByVal value As Integer)
                _wordNumber = value
            End Set
        End Property

        Public ReadOnly Property Characters() As TCollection(Of CrosswordCharacter)
            Get
                Return _characters
            End Get
        End Property

        ''' <summary>
        ''' Stored apart from Word; setting either one leaves the other unchanged.
        ''' </summary>
        Public Property ModifiedWord() As String
            Get
                Return _modifiedWord
            End Get
            Set(ByVal value As String)
                _modifiedWord = value
            End Set
        End Property

#End Region
    End Class

End Namespace
