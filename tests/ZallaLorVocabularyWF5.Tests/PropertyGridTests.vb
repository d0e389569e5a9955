Imports VisualHint.SmartPropertyGrid
Imports Xunit
Imports ZallaLor.VocabularyWF5

''' <summary>
''' The options grid of a document: the selected activity's rows, and a change made in a row
''' written to the activity, which the document then regenerates or redraws.
''' </summary>
Public Class PropertyGridTests

    ''' <summary>
    ''' Searches depth first, each row before its children, and returns the first row whose display
    ''' name matches, or Nothing when none does.
    ''' </summary>
    Private Shared Function FindRow(ByVal grid As PropertyGrid, ByVal displayName As String) As PropertyEnumerator
        Dim found As PropertyEnumerator = Nothing
        Dim walk As Action(Of PropertyEnumerator) = Nothing
        ' walk is declared first so the lambda can call itself, and found is shared by every
        ' level, so a match deep down ends each outer loop too.
        walk = Sub(first)
                   Dim row As PropertyEnumerator = first.GetSiblingEnumerator
                   While found Is Nothing AndAlso row <> row.RightBound
                       If row.Property.DisplayName = displayName Then
                           found = row
                           Exit While
                       End If
                       If row.Children <> row.Children.RightBound Then walk(row.Children)
                       row.MoveNext()
                   End While
               End Sub
        walk(grid.FirstProperty)
        Return found
    End Function

    <Fact>
    Public Sub GridChangesAreWrittenToTheActivityAndRegenerateIt()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim activity As Activity = DirectCast(TestDocument.AddActivity(doc, "Wordlists.Matching"), Activity)
        Dim grid As MyPropertyGridCollection = doc.ElementPropertyGrid
        ' The new activity is the grid's current object, so its rows are the ones searched.
        Assert.Same(activity, grid.CurrentObject)
        Dim before As Bitmap = TestDocument.DrawPage(doc, 0, False)

        Dim numberOfWords As PropertyEnumerator = FindRow(grid, "Number of Words")
        Assert.Equal("10", numberOfWords.Property.Value.DisplayString)
        ' Setting the row to 4 reaches the activity, which then keeps four items of the ten.
        Assert.True(numberOfWords.Property.Value.SetValue(4))
        Assert.Equal(4, activity.NumberOfQuestions)
        Assert.Equal(4, activity.Items.Count)

        Assert.True(FindRow(grid, "Text Case").Property.Value.SetValue("Lowercase"))
        Dim after As Bitmap = TestDocument.DrawPage(doc, 0, False)
        ' Before was drawn ahead of both changes, so either of them can make this difference.
        Assert.True(TestDocument.DifferenceCount(before, after) > 0)
        Assert.True(doc.IsChanged)
    End Sub

End Class
