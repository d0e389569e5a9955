Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace TextActivities
    ''' <summary>
    ''' Base of the activities made from a passage of text. It keeps the passage (RTF and plain
    ''' text) and its file, the worksheet and answer key texts the activity makes from it, and
    ''' lays those texts out line by line.
    ''' </summary>
    Public MustInherit Class TextActivity
        Inherits Activity

#Region " Text "

        Private _myRtfText As String = String.Empty
        ''' <summary>
        ''' The passage as RTF; setting it also sets MyText.
        ''' </summary>
        <Browsable(True)> _
        Public Property MyRtfText() As String
            Get
                Return _myRtfText
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                _myRtfText = value
                _myText = AcquirePlainText(value)
            End Set
        End Property

        Private _myText As String = String.Empty
        ''' <summary>
        ''' The passage as plain text.
        ''' </summary>
        <Browsable(False)> _
        Public Property MyText() As String
            Get
                Return _myText
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                _myText = value
            End Set
        End Property

        Private _filePath As String = String.Empty
        ''' <summary>
        ''' The text file the passage came from; empty for the default or an edited text.
        ''' </summary>
        <Browsable(True)> _
        Public Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                _filePath = value
            End Set
        End Property

        Private _textWorksheet As RichText
        ''' <summary>
        ''' The text printed on the worksheet, made by the activity when it generates.
        ''' </summary>
        <Browsable(False)> _
        Public Property TextWorksheet() As RichText
            Get
                Return _textWorksheet
            End Get
            Set(ByVal value As RichText)
                _textWorksheet = value
            End Set
        End Property

        Private _textAnswerKey As RichText
        ''' <summary>
        ''' The text printed on the answer key.
        ''' </summary>
        <Browsable(False)> _
        Public Property TextAnswerKey() As RichText
            Get
                Return _textAnswerKey
            End Get
            Set(ByVal value As RichText)
                _textAnswerKey = value
            End Set
        End Property

        Private _textEditor As String = String.Empty
        ''' <summary>
        ''' Grid row that opens the text editor; the text itself means nothing.
        ''' </summary>
        <Browsable(False), TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric))> _
        Public Property TextEditor() As String
            Get
                Return _textEditor
            End Get
            Set(ByVal value As String)
                _textEditor = String.Empty
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' A new activity takes the current text file, or the sample passage when there is none.
        ''' </summary>
        Protected Sub New()
            MyBase.New()
            ActivityType = ActivityTypeEnumeration.Text
            Appearance.HasRichText = True
            FilePath = FileUtilities.AcquireTextFilePath()
            MyRtfText = TextUtilities.GetRtfText(FilePath)
        End Sub

        ''' <summary>
        ''' The plain text of an RTF string; a string that is not RTF is taken as plain text.
        ''' </summary>
        Private Shared Function AcquirePlainText(ByVal rtf As String) As String
            If rtf = String.Empty Then Return String.Empty
            Using box As New RichTextBox
                Try
                    box.Rtf = rtf
                Catch ex As ArgumentException
                    Return rtf
                End Try
                Return box.Text
            End Using
        End Function

#End Region

#Region " Text Editing "

        ''' <summary>
        ''' Opens the text editor on the activity's passage. On OK the activity takes the edited
        ''' text and generates again; the result tells the document whether to apply the text to
        ''' the other text activities too.
        ''' </summary>
        Public Function EditTextFile(ByVal allowAllDocOption As Boolean) As TextFileInfoArg
            Dim result As New TextFileInfoArg
            Using editor As New FormRichTextEditor(FilePath, MyRtfText)
                editor.CheckBoxApplyToAllDocuments.Enabled = allowAllDocOption
                If editor.ShowDialog() = DialogResult.OK Then
                    Dim newRtf As String = editor.RichTextBox1.Rtf
                    result.IsEdited = True
                    result.RtfHasChanged = newRtf <> MyRtfText
                    result.RtfText = newRtf
                    result.FilePath = editor.FilePath
                    result.ApplyToAllActivities = editor.CheckBoxApplyToAllActivities.Checked
                    result.ApplyToAllDocuments = allowAllDocOption AndAlso editor.CheckBoxApplyToAllDocuments.Checked
                    ApplyTextFile(newRtf, editor.FilePath)
                Else
                    result.IsCanceled = True
                End If
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Takes a new passage and its file and generates the activity from it.
        ''' </summary>
        Public Sub ApplyTextFile(ByVal rtfText As String, ByVal filePath As String)
            MyRtfText = rtfText
            Me.FilePath = filePath
            ExerciseSetGenerate()
        End Sub

        Public Overrides Function EditElement1() As Boolean
            Return EditTextFile(False).IsEdited
        End Function

        ''' <summary>
        ''' The Text row, which opens the text editor.
        ''' </summary>
        Protected Overrides Sub AppendSourceProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnumerator As PropertyEnumerator)
            Dim propEnumerator As PropertyEnumerator = propGrid.AppendProperty(categoryEnumerator, PropertyIdEnumeration.ButtonEditElement1, "Text", Me, "TextEditor", "")
            propEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnumerator.Property.Comment = "Opens the text editor to select and edit the text of the activity."
        End Sub

#End Region

#Region " Generation and Layout "

        ''' <summary>
        ''' The worksheet texts are not saved; an activity that does not remake them after a
        ''' document is read gets them from the passage.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            If TextWorksheet Is Nothing Then TextWorksheet = RichTextUtilities.ProcessText(MyRtfText)
            If TextAnswerKey Is Nothing AndAlso TextWorksheet IsNot Nothing Then TextAnswerKey = DirectCast(TextWorksheet.Clone, RichText)
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' Lays the instructions out, then the worksheet text line by line (each line carries the
        ''' matching answer key line for the key), then the word bank.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim leftPadding As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim rightPadding As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
            Dim textWidth As Integer = column.Width - leftPadding - rightPadding - (Appearance.Border.LineWidth * 2)

            Dim displayElement As New DisplayElement
            displayElement.DataElementIndex = Index
            displayElement.DataSectionIndex = column.SectionIndex
            displayElement.Width = column.Width
            displayElement.BackgroundColor = Appearance.MyBackgroundColor
            displayElement.Padding = Appearance.Padding
            displayElement.Border = Appearance.Border

            Dim stack As New DisplayStack(textWidth, leftPadding)
            stack.SectionIndex = column.SectionIndex
            Instructions.AddToDisplayRow(stack, Index, Numbering.MyFont, Numbering.MyColor)
            displayElement.Height += stack.Height
            displayElement.DisplayStacks.Add(stack)

            If TextWorksheet IsNot Nothing Then
                Dim worksheet As RichText = PrepareText(TextWorksheet)
                Dim answerKey As RichText = PrepareText(If(TextAnswerKey, TextWorksheet))
                Dim lines As TCollection(Of RichTextLine) = RichTextUtilities.GetRichTextLines(worksheet, textWidth, Appearance.Kerning)
                Dim keyLines As TCollection(Of RichTextLine) = RichTextUtilities.GetRichTextLines(answerKey, textWidth, Appearance.Kerning)

                For i As Integer = 0 To Math.Max(lines.Count, keyLines.Count) - 1
                    stack = New DisplayStack(textWidth, leftPadding)
                    stack.SectionIndex = column.SectionIndex

                    Dim lineItem As New RichTextLineItem
                    lineItem.MyAnswerLineColor = Appearance.MyAnswerLineColor
                    lineItem.MyAnswerLineWidth = Appearance.MyAnswerLineWidth
                    lineItem.MyAnswerLineDashStyle = Appearance.MyAnswerLineDashStyle
                    lineItem.MyAnswerLineVisibility = Appearance.MyAnswerLineVisibility
                    lineItem.Width = textWidth
                    ' The worksheet line comes second, so its height wins when both lines exist.
                    If i < keyLines.Count Then
                        lineItem.AddCharactersKeyCollection(keyLines(i).Characters)
                        lineItem.Height = keyLines(i).Height
                    End If
                    If i < lines.Count Then
                        lineItem.AddCharactersCollection(lines(i).Characters)
                        lineItem.Height = lines(i).Height
                    End If
                    lineItem.ElementIndex = Index
                    lineItem.SectionIndex = column.SectionIndex
                    lineItem.SetLocationLeft(stack.CurrentLeft, textWidth)
                    lineItem.SetLocationTop(stack.CurrentTop)

                    stack.Height = lineItem.Height + Appearance.VerticalSpacing
                    stack.MyItems.Add(DirectCast(lineItem.Clone, Item))
                    displayElement.Height += stack.Height
                    displayElement.DisplayStacks.Add(stack)
                Next
            End If

            AddBanksToDisplayElement(displayElement)

            displayElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom) + (Appearance.Border.LineWidth * 2)
            column.Height += displayElement.Height
            column.Elements.Add(displayElement)
        End Sub

        ''' <summary>
        ''' A copy of the text in the activity's font (as far as the override options allow) and
        ''' colors.
        ''' </summary>
        Private Function PrepareText(ByVal source As RichText) As RichText
            Dim text As RichText = DirectCast(source.Clone, RichText)
            text.ApplyFontChange(Appearance.MyFont, Appearance.AllowFontOverride, Appearance.AllowFontSizeOverride, Appearance.AllowFontStyleOverride)
            text.ApplyColorChange(Appearance.MyColor, Appearance.MyKeyColor)
            Return text
        End Function

#End Region

#Region " Cloning "

        ''' <summary>
        ''' Completes a memberwise copy of a text activity: the copy gets its own worksheet texts,
        ''' then the parts every activity has.
        ''' </summary>
        Public Overloads Shared Function CloneBase(ByVal clonedObject As TextActivity) As Object
            If clonedObject Is Nothing Then Return Nothing
            If clonedObject.TextWorksheet IsNot Nothing Then clonedObject._textWorksheet = DirectCast(clonedObject.TextWorksheet.Clone, RichText)
            If clonedObject.TextAnswerKey IsNot Nothing Then clonedObject._textAnswerKey = DirectCast(clonedObject.TextAnswerKey.Clone, RichText)
            Return Activity.CloneBase(clonedObject)
        End Function

        Public Overrides Function Clone() As Object
            Return CloneBase(DirectCast(MemberwiseClone(), TextActivity))
        End Function

#End Region

    End Class
End Namespace
