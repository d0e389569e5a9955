Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.TextActivities

''' <summary>
''' The text editor as the user works it: the ribbon's buttons format, save and reopen the text,
''' the context menu corrects spelling, the box prints page after page, and OK hands the edited
''' text to a Text Block. (Sub- and superscript are left out: Mono's RichTextBox keeps no character
''' offset.)
''' </summary>
Public Class RichTextEditorTests

    ''' <summary>Raises an item's Click as a click on the ribbon does.</summary>
    Private Shared Sub Click(ByVal item As BaseItem)
        GetType(BaseItem).GetMethod("RaiseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, Nothing)
    End Sub

    ''' <summary>Selects in the focused box, as the user does (the buttons follow the selection).</summary>
    Private Shared Function SelectText(ByVal editor As FormRichTextEditor, ByVal start As Integer, ByVal length As Integer) As RichTextBox
        editor.RichTextBox1.Focus()
        Application.DoEvents()
        ' Mono raises SelectionChanged before it moves the end of the selection: moving the start
        ' last lets the event see the whole selection.
        editor.RichTextBox1.Select(start + 1, length)
        editor.RichTextBox1.Select(start, length)
        Return editor.RichTextBox1
    End Function

    ''' <summary>
    ''' A Text Block's text goes into the box, a word is made bold, and on OK the block takes the
    ''' text handed back and lays that word out bold.
    ''' </summary>
    <Fact>
    Public Sub TextBlockTakesTheTextEditedOnOk()
        Dim doc As UDocument = TestDocument.NewDocument()
        Dim block As New DesignElements.TextElement
        doc.AddElement(block)
        Using editor As New FormRichTextEditor(block.MyRtfText)
            editor.Show()
            Assert.Equal("This is my text block.", editor.RichTextBox1.Text.Trim())
            Assert.False(editor.ButtonItemSave.Enabled)
            SelectText(editor, 11, 4)
            Click(editor.ButtonItemBold)
            editor.ButtonOK.PerformClick()
            editor.Close()
            block.MyRtfText = editor.RtfText
        End Using
        doc.RefreshAllElementsAndBuild()

        Dim laidOut As New List(Of RichTextCharacter)
        For Each section As PageSectionSegment In doc.DocumentPages.Pages(0).SectionSegments
            For Each segment As PageElementSegment In section.ElementSegments
                For Each part As PageElementPart In segment.Parts
                    For Each line As RichTextLineItem In part.Items.OfType(Of RichTextLineItem)()
                        laidOut.AddRange(line.Characters)
                    Next
                Next
            Next
        Next
        Dim text As String = String.Concat(laidOut.Select(Function(c) c.Text))
        Assert.StartsWith("This is my text block.", text)
        Assert.All(laidOut.Take(22), Sub(c) Assert.Equal(c.Index >= 11 AndAlso c.Index < 15, c.Font.Bold))
    End Sub

    ''' <summary>
    ''' Bold, italic and underline toggle on the selection; on a selection of mixed fonts each run
    ''' keeps its own font and gains the style; the font and size lists set the selection's font.
    ''' </summary>
    <Fact>
    Public Sub FormatButtonsAndListsStyleTheSelection()
        Using editor As New FormRichTextEditor(String.Empty, RichTextUtilities.ConvertNormalTextToRichText("one two three"))
            editor.Show()
            Dim box As RichTextBox = SelectText(editor, 0, 3)
            Click(editor.ButtonItemBold)
            Assert.True(box.SelectionFont.Bold)

            SelectText(editor, 0, 7)
            Assert.Null(box.SelectionFont)
            Click(editor.ButtonItemItalic)
            SelectText(editor, 0, 3)
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, box.SelectionFont.Style)
            Click(editor.ButtonItemBold)
            Assert.Equal(FontStyle.Italic, box.SelectionFont.Style)
            SelectText(editor, 4, 3)
            Assert.Equal(FontStyle.Italic, box.SelectionFont.Style)
            Click(editor.ButtonItemUnderline)
            Assert.Equal(FontStyle.Italic Or FontStyle.Underline, box.SelectionFont.Style)

            SelectText(editor, 8, 5)
            Dim family As String = editor.ComboBoxItemFonts.Items.Cast(Of String)().First(Function(name) name <> box.SelectionFont.Name)
            editor.ComboBoxItemFonts.SelectedItem = family
            editor.ComboBoxItemFontSize.SelectedItem = "20"
            SelectText(editor, 8, 5)
            Assert.Equal(family, box.SelectionFont.Name)
            Assert.Equal(20.0F, box.SelectionFont.SizeInPoints)
            Assert.Equal(12.0F, box.Font.SizeInPoints)
        End Using
    End Sub

    ''' <summary>
    ''' Save writes the edited text to the editor's file; New clears the box; the file then stands
    ''' in Open's list of recent texts and opens from there with its formatting.
    ''' </summary>
    <Fact>
    Public Sub SaveWritesTheFileAndTheRecentListOpensItAgain()
        Dim filePath As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & ".rtf")
        Try
            Using editor As New FormRichTextEditor(filePath, RichTextUtilities.ConvertNormalTextToRichText("Saved text."))
                editor.Show()
                Assert.False(editor.ButtonItemSave.Enabled)
                SelectText(editor, 0, 5)
                Click(editor.ButtonItemBold)
                Assert.True(editor.ButtonItemSave.Enabled)
                Click(editor.ButtonItemSave)
                Assert.False(editor.ButtonItemSave.Enabled)
                Assert.Contains("\b", File.ReadAllText(filePath))

                Click(editor.ButtonItemNew)
                Assert.Equal(String.Empty, editor.RichTextBox1.Text)
                Assert.Equal(String.Empty, editor.FilePath)

                editor.ButtonItemOpen.Expanded = True
                Dim recent As BaseItem = editor.ItemContainerRecent.SubItems.Cast(Of BaseItem)().Single(Function(item) CStr(item.Tag) = filePath)
                editor.ButtonItemOpen.Expanded = False
                Click(recent)
                Assert.Equal(filePath, editor.FilePath)
                Assert.Equal("Saved text.", editor.RichTextBox1.Text.Trim())
                Assert.True(SelectText(editor, 0, 5).SelectionFont.Bold)
                Assert.False(SelectText(editor, 6, 4).SelectionFont.Bold)
            End Using
        Finally
            File.Delete(filePath)
        End Try
    End Sub

    ''' <summary>
    ''' With spelling checked as you type, the context menu's Auto Correct lists the suggestions
    ''' for the misspelt word at the caret, and choosing one puts it in the text.
    ''' </summary>
    <Fact>
    Public Sub AutoCorrectMenuPutsTheChosenSpellingInTheText()
        Dim settings As MyApplicationSettings = TestDocument.Workspace.AppSettings
        Dim before As Boolean = settings.AutoSpellchecker
        settings.AutoSpellchecker = True
        Try
            Using editor As New FormRichTextEditor(String.Empty, RichTextUtilities.ConvertNormalTextToRichText("The leavess fall."))
                editor.Show()
                SelectText(editor, 6, 0)
                editor.ContextMenuStrip1.Show(editor.RichTextBox1, New Point(5, 5))
                Dim autoCorrect As ToolStripMenuItem = editor.ContextMenuStrip1.Items.OfType(Of ToolStripMenuItem)().Single(Function(item) item.Text = "Auto Correct")
                Dim leaves As ToolStripItem = autoCorrect.DropDownItems.Cast(Of ToolStripItem)().First(Function(item) item.Text = "leaves")
                editor.ContextMenuStrip1.Close()
                leaves.PerformClick()
                Assert.Equal("The leaves fall.", editor.RichTextBox1.Text.Trim())
            End Using
        Finally
            settings.AutoSpellchecker = before
        End Try
    End Sub

    ''' <summary>
    ''' The box prints as the editor's page handler asks: each page within the margins, the next
    ''' page going on from the first character that did not fit, until the whole text is printed.
    ''' </summary>
    <Fact>
    Public Sub PrintingGoesOnFromWhereThePageStopped()
        Dim passage As String = String.Join(" ", Enumerable.Repeat("Every autumn the maple tree behind our school turns bright red and orange.", 12))
        Using editor As New FormRichTextEditor(String.Empty, RichTextUtilities.ConvertNormalTextToRichText(passage))
            editor.Show()
            Dim box As RichTextBox = editor.RichTextBox1
            Dim margins As New Rectangle(40, 40, 320, 420)
            Dim printed As Integer = 0
            Dim pages As Integer = 0
            Do
                Using page As New Bitmap(400, 500), g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    Dim nextCharacter As Integer = editor.RichTextBox1.Print(printed, box.TextLength, New PrintPageEventArgs(g, margins, New Rectangle(0, 0, 400, 500), New PageSettings))
                    Assert.True(nextCharacter > printed)
                    printed = nextCharacter
                    Dim inside, outside As Integer
                    For y As Integer = 0 To page.Height - 1 Step 2
                        For x As Integer = 0 To page.Width - 1 Step 2
                            If page.GetPixel(x, y).R < 128 Then
                                If Rectangle.Inflate(margins, 3, 3).Contains(x, y) Then inside += 1 Else outside += 1
                            End If
                        Next
                    Next
                    Assert.True(inside > 200, "ink " & inside)
                    Assert.Equal(0, outside)
                End Using
                pages += 1
            Loop While printed < box.TextLength
            Assert.True(pages > 1, "pages " & pages)
        End Using
    End Sub

End Class
