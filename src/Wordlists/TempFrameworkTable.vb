Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
''' <summary>
''' The working grid for a Framework puzzle: the crossword's placement (TempCrosswordTable) without
''' clues. MyFrameworks lists the placed words with the words as written, for the word bank. The
''' numbers placement writes into the cells are not printed in a Framework; they mark the first
''' letters of the words.
''' </summary>
Public Class TempFrameworkTable
    Inherits TempCrosswordTable

    Private _myFrameworks As New TCollection(Of MyFramework)
    ''' <summary>
    ''' The placed words (MyCrosswords) in placement order, filled by Build.
    ''' </summary>
    Public ReadOnly Property MyFrameworks() As TCollection(Of MyFramework)
        Get
            Return _myFrameworks
        End Get
    End Property

    ''' <summary>
    ''' Places the words as the crossword does (its clues are read from Clues1 and left unused),
    ''' then copies each placed word into MyFrameworks with the OriginalWord of the word item
    ''' whose Index it carries.
    ''' </summary>
    Friend Overloads Sub Build(ByVal myWords As TCollection(Of WordItem), _
        ByVal allowUnconnected As Boolean, ByVal squareSize As Integer, _
        ByVal instructionsHeight As Integer, _
        ByVal heightPadding As Integer, ByVal widthPadding As Integer)
        MyBase.Build(myWords, allowUnconnected, squareSize, instructionsHeight, heightPadding, widthPadding, ClueSetEnumeration.Clues1)
        MyFrameworks.Clear()
        For Each placedWord As MyCrossword In MyCrosswords
            Dim myNewFramework As New MyFramework With {.Index = placedWord.Index, .WordIndex = placedWord.WordIndex, .Word = placedWord.Word, .Orientation = placedWord.Orientation}
            For Each aWord As WordItem In myWords
                If aWord.Index = placedWord.WordIndex Then
                    myNewFramework.OriginalWord = aWord.OriginalWord
                    Exit For
                End If
            Next
            For Each aCharacter As CrosswordCharacter In placedWord.Characters
                myNewFramework.Characters.Add(New FrameworkCharacter With {.Index = aCharacter.Index, .Character = aCharacter.Character, .CharOriginalCase = aCharacter.CharOriginalCase, .Column = aCharacter.Column, .Row = aCharacter.Row, .Cell = aCharacter.Cell})
            Next
            MyFrameworks.Add(myNewFramework)
        Next
    End Sub

End Class
End Namespace
