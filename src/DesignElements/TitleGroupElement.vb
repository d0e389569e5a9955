' Lays out a title block for a page column: an optional picture, up to two rows of paired fields,
' a wrapped title, an epigraph and instructions. Each part is turned into positioned text, line or
' image items. AddToDisplayColumn drives the layout. It computes a text band beside the picture,
' then calls AddFields, AddTitle, AddEpigraph and AddInstructions in that order, threading a
' running top coordinate through them and summing the heights they report. The items are cloned
' into one display stack whose height is the larger of the picture and the text, and the column
' grows by that height. Settings live in a TitleGroupProperties object that is edited through
' dialogs, read and written as XML, and given a randomly chosen epigraph on load.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Items
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports System.Reflection

Namespace DesignElements

    ''' <summary>
    ''' Design element whose layout settings live in MyProperties and whose picture lives in
    ''' CurrentImage; Index, SectionIndex, Padding and Border come from the DesignElement base.
    ''' </summary>
    Public Class TitleGroupElement
        Inherits DesignElement
        Private _myProperties As TitleGroupProperties = New TitleGroupProperties
        ''' <summary>
        ''' Held apart from MyProperties, which records only the picture's name. AddPicture fills it
        ''' with a default image when it is empty.
        ''' </summary>
        Private _currentImage As Image
        Public Property MyProperties() As TitleGroupProperties
            Get
                Return _myProperties
            End Get
            Set(ByVal value As TitleGroupProperties)
                _myProperties = value
            End Set
        End Property
        <ComponentModel.Browsable(True)> Public Property CurrentImage() As Image
            Get
                Return _currentImage
            End Get
            Set(ByVal value As Image)
                _currentImage = value
            End Set
        End Property
#Region " General Methods "
        ''' <summary>
        ''' Fails fast on a null grid; the properties shown come entirely from MyProperties.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            MyProperties.GetProperties(propGrid)
        End Sub
        ''' <summary>
        ''' Padding and border are zeroed so the layout in AddToDisplayColumn starts flush at the
        ''' column's left edge and uses its full width.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ElementName = "TitleGroupElement"
            Name = "Title Group"
            Padding.Left = 0
            Padding.Right = 0
            Padding.Top = 0
            Padding.Bottom = 0
            Border.LineWidth = 0
        End Sub
        ''' <summary>
        ''' Builds one display element holding one display stack and appends it to the column. Items
        ''' returned by each helper are cloned before being added, so the stack holds its own
        ''' copies.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim currentTop As Integer
            Dim stackHeight As Integer
            Dim pictureHeight As Integer
            Try
                'Create the display element
                Dim displayElement As DisplayElement = New DisplayElement
                displayElement.DataElementIndex = Me.Index
                displayElement.DataSectionIndex = column.SectionIndex
                displayElement.Width = column.Width
                'Create a display stack to hold the content for the display element
                Dim currentLeft As Integer = Padding.Left + Border.LineWidth
                Dim currentRight As Integer = Padding.Right + Border.LineWidth
                ' Example: a column 600 wide with the zero padding and border set in New gives
                ' currentLeft 0 and currentWidth 600. A border of 2 would give currentLeft 2 and
                ' currentWidth 600 - 2 - 2 - 4 = 592.
                Dim currentWidth As Integer = column.Width - currentLeft - currentRight - Border.LineWidth * 2
                Dim displayStack As DisplayStack = New DisplayStack(currentWidth, currentLeft)
                displayStack.SectionIndex = column.SectionIndex
                'Create the content for this display stack
                Dim textWidth As Integer = currentWidth
                Dim textLeft As Integer = currentLeft
                ' Gap kept between a left-aligned picture and the text. It is also subtracted from
                ' the text width after the clamps below.
                Dim headerIndent As Integer = 10
                Dim positionHints As ItemCollection
                ' A left picture pushes the text to the right of it plus the indent, while a right
                ' picture leaves the text at the left edge. Either way the text width loses the
                ' picture width.
                If MyProperties.Picture.PictureVisible Then
                    Dim pictureItem As Items.Item
                    If MyProperties.Picture.PictureAlign = PictureAlignmentEnumeration.Left Then
                        pictureItem = AddPicture(0, currentLeft, 0, currentWidth)
                        textLeft = currentLeft + headerIndent + pictureItem.Width
                    Else
                        pictureItem = AddPicture(1, currentLeft, 0, currentWidth)
                        textLeft = currentLeft
                    End If
                    pictureItem.SectionIndex = column.SectionIndex
                    pictureItem.ElementIndex = Index
                    textWidth = currentWidth - pictureItem.Width
                    ' Picture height is kept apart from stackHeight because the picture sits
                    ' beside the text rather than above it.
                    pictureHeight = pictureItem.Height
                    displayStack.MyItems.Add(DirectCast(pictureItem.Clone, Items.Item))
                End If
                'Adjust textWidth and textLeft so that the fields and title are vertically aligned
                '   (as though no picture were on the page)
                If textWidth < 200 Then textWidth = 200
                ' These clamps keep at least 200 pixels for text, anchored to the right edge.
                ' Example: with width 600, left 0 and a left picture 500 wide, textLeft 510 and
                ' textWidth 100 become 410 and 200, and the indent then leaves 190, so text spans
                ' 410 to 600. A picture 150 wide gives 160 and 450, which pass unchanged and end
                ' as 160 and 440.
                If textLeft > currentWidth + currentLeft + headerIndent - 200 Then
                    textLeft = currentWidth + currentLeft + headerIndent - 200
                End If
                textWidth -= headerIndent
                'Add the fields
                Dim fieldItems As ItemCollection = Nothing
                ' Fields 1 and 2 form the first row pair and fields 3 and 4 the second. A pair is
                ' skipped only when both of its texts are blank after trimming. Each pair's height
                ' moves currentTop down so later parts start beneath it.
                If MyProperties.Fields.Field1.Trim <> String.Empty OrElse _
                MyProperties.Fields.Field2.Trim <> String.Empty Then
                    fieldItems = AddFields(MyProperties.Fields.Field1, MyProperties.Fields.Field2, textLeft, currentTop, textWidth)
                    currentTop += fieldItems.Height
                    stackHeight += fieldItems.Height
                    For i As Integer = 0 To fieldItems.Count - 1
                        displayStack.MyItems.Add(DirectCast(fieldItems(i).Clone, Items.Item))
                    Next
                End If
                If MyProperties.Fields.Field3.Trim <> String.Empty OrElse _
                MyProperties.Fields.Field4.Trim <> String.Empty Then
                    fieldItems = AddFields(MyProperties.Fields.Field3, MyProperties.Fields.Field4, textLeft, currentTop, textWidth)
                    currentTop += fieldItems.Height
                    stackHeight += fieldItems.Height
                    For i As Integer = 0 To fieldItems.Count - 1
                        displayStack.MyItems.Add(DirectCast(fieldItems(i).Clone, Items.Item))
                    Next
                End If
                'Add the title
                positionHints = AddTitle(textLeft, currentTop, textWidth)
                ' AddTitle returns Nothing when the title text is empty, so this null check acts
                ' as the title's visibility test.
                If Not positionHints Is Nothing Then
                    currentTop += positionHints.Height
                    stackHeight += positionHints.Height
                    For i As Integer = 0 To positionHints.Count - 1
                        displayStack.MyItems.Add(DirectCast(positionHints(i).Clone, Items.Item))
                    Next
                End If
                'Add the epigraph
                Dim epigraphItems As ItemCollection
                ' Unlike the title, the epigraph and instructions are governed by Visible flags.
                ' Their helpers substitute a single space for blank text, so a visible part is
                ' still laid out.
                If MyProperties.Epigraph.Visible Then
                    epigraphItems = AddEpigraph(textLeft, currentTop, textWidth)
                    currentTop += epigraphItems.Height
                    stackHeight += epigraphItems.Height
                    For i As Integer = 0 To epigraphItems.Count - 1
                        displayStack.MyItems.Add(DirectCast(epigraphItems(i).Clone, Items.Item))
                    Next
                End If
                'Add the instructions
                If MyProperties.Instructions.Visible Then
                    ' currentTop is not advanced after this call because the instructions are the
                    ' last part placed.
                    Dim instructionItems As ItemCollection = AddInstructions(textLeft, currentTop, textWidth)
                    stackHeight += instructionItems.Height
                    For i As Integer = 0 To instructionItems.Count - 1
                        displayStack.MyItems.Add(DirectCast(instructionItems(i).Clone, Items.Item))
                    Next
                End If
                'If the stackItem doesn't pick up a bottomPadding, then it causes an infinite loop.
                'This is true even if an empty textItem is added to the displayStack
                '  Because of the difference on different systems of which item has the greatest 
                '     Height, we have to adjust the Height of the stack under certain conditions :-(
                If pictureHeight < stackHeight Then
                    displayStack.Height = stackHeight
                Else
                    displayStack.Height = pictureHeight
                End If
                ' Stack height is the taller of the picture and the summed text heights, plus the
                ' bottom padding. Example: a picture 120 high beside 90 pixels of text gives 120,
                ' and a bottom padding of 10 makes it 130.
                displayStack.Height += MyProperties.BottomPadding
                displayElement.Height = displayStack.Height
                displayElement.DisplayStacks.Add(displayStack)
                ' Keeps the column's running height in step with the element just appended.
                column.Height += displayElement.Height
                column.Elements.Add(displayElement)
            Finally
            End Try
        End Sub
        Private Function AddTitle(ByVal textLeft As Integer, ByVal textTop As Integer, ByVal textWidth As Integer) As ItemCollection
            If MyProperties.Title.MyText = String.Empty Then Return Nothing
            Dim returnItems As New ItemCollection
            Dim currentTop As Integer = textTop
            Dim myFont As Font = Nothing
            Try
                ' A fresh Font is built from the stored font's name, size and style and is
                ' disposed in Finally. Each text item gets its own clone, so it stays valid after
                ' this one is released.
                myFont = New Font(MyProperties.Title.MyFont.Name, _
                    MyProperties.Title.MyFont.Size, _
                    MyProperties.Title.MyFont.Style)
                Dim textLines As ArrayList = Utilities.GetTextLines(MyProperties.Title.MyText, textWidth, myFont)
                Dim fontHeight As Integer = FontUtilities.GetFontHeight(myFont)
                returnItems.Height += MyProperties.Title.TopPadding
                currentTop += MyProperties.Title.TopPadding
                Dim textLineItem As Items.TextLineItem
                For i As Integer = 0 To textLines.Count - 1
                    ' Alignment within textWidth follows the title's TextAlignment; the epigraph,
                    ' instructions and fields are always left aligned.
                    textLineItem = New Items.TextLineItem(CStr(textLines(i)), DirectCast(myFont.Clone, Font), MyProperties.Title.TitleColor, textWidth, MyProperties.Title.TextAlignment)
                    textLineItem.ElementIndex = Index
                    textLineItem.SectionIndex = SectionIndex
                    textLineItem.SetLocationLeft(textLeft, 0)
                    textLineItem.SetLocationTop(currentTop)
                    textLineItem.Height = fontHeight
                    returnItems.Height += fontHeight
                    returnItems.Add(textLineItem)
                    currentTop += fontHeight
                Next
                If MyProperties.Lines.LineVisible Then
                    ' The rule line sits directly beneath the last title line, and its Height is
                    ' added to the total.
                    Dim lineItem As New Items.LineItem(MyProperties.Lines.LineColor, textWidth, MyProperties.Lines.LineWidth)
                    lineItem.SetLocationLeft(textLeft, textWidth)
                    lineItem.ElementIndex = Index
                    lineItem.SectionIndex = SectionIndex
                    lineItem.SetLocationTop(currentTop)
                    returnItems.Height += lineItem.Height
                    returnItems.Add(lineItem)
                End If
                returnItems.Height += MyProperties.Title.BottomPadding
                currentTop += MyProperties.Title.BottomPadding
                Return returnItems
            Finally
                If Not myFont Is Nothing Then myFont.Dispose()
            End Try
        End Function
        ''' <summary>
        ''' Same line-by-line layout as AddTitle, but with no top padding and always left aligned.
        ''' Blank epigraph text is replaced in MyProperties itself with a single space, so the
        ''' change stays on the element after layout.
        ''' </summary>
        Private Function AddEpigraph(ByVal textLeft As Integer, ByVal textTop As Integer, ByVal textWidth As Integer) As ItemCollection
            Dim returnItems As New ItemCollection
            Dim currentTop As Integer = textTop
            If MyProperties.Epigraph.MyText.Trim = String.Empty Then
                MyProperties.Epigraph.MyText = " "
            End If
            Dim myFont As Font = Nothing
            Try
                myFont = New Font(MyProperties.Epigraph.MyFont.Name, _
                    MyProperties.Epigraph.MyFont.Size, _
                    MyProperties.Epigraph.MyFont.Style)
                Dim textLines As ArrayList = Utilities.GetTextLines(MyProperties.Epigraph.MyText, textWidth, myFont)
                Dim fontHeight As Integer = FontUtilities.GetFontHeight(myFont)
                For i As Integer = 0 To textLines.Count - 1
                    Dim textLineItem As Items.TextLineItem = New Items.TextLineItem(CStr(textLines(i)), DirectCast(myFont.Clone, Font), MyProperties.Epigraph.MyColor, textWidth, AlignmentEnumeration.Left)
                    textLineItem.ElementIndex = Index
                    textLineItem.SectionIndex = SectionIndex
                    textLineItem.SetLocationLeft(textLeft, 0)
                    textLineItem.SetLocationTop(currentTop)
                    textLineItem.Height = fontHeight
                    returnItems.Height += fontHeight
                    returnItems.Add(textLineItem)
                    currentTop += fontHeight
                Next
                returnItems.Height += MyProperties.Epigraph.BottomPadding
                currentTop += MyProperties.Epigraph.BottomPadding
                Return returnItems
            Finally
                If Not myFont Is Nothing Then myFont.Dispose()
            End Try
        End Function
        ''' <summary>
        ''' Like AddEpigraph, but with no top padding, no bottom padding and no rule line, so the
        ''' height is exactly the line count times the font height. Blank text is likewise
        ''' overwritten in MyProperties with a space.
        ''' </summary>
        Private Function AddInstructions(ByVal textLeft As Integer, ByVal textTop As Integer, ByVal textWidth As Integer) As ItemCollection
            Dim returnItems As New ItemCollection
            Dim currentTop As Integer = textTop
            If MyProperties.Instructions.MyText.Trim = String.Empty Then
                MyProperties.Instructions.MyText = " "
            End If
            Dim myFont As Font = Nothing
            Try
                myFont = New Font(MyProperties.Instructions.MyFont.Name, _
                    MyProperties.Instructions.MyFont.Size, _
                    MyProperties.Instructions.MyFont.Style)
                Dim textLines As ArrayList = Utilities.GetTextLines(MyProperties.Instructions.MyText, textWidth, myFont)
                Dim fontHeight As Integer = FontUtilities.GetFontHeight(myFont)
                For i As Integer = 0 To textLines.Count - 1
                    Dim textLineItem As Items.TextLineItem = New Items.TextLineItem(CStr(textLines(i)), DirectCast(myFont.Clone, Font), MyProperties.Instructions.MyColor, textWidth, AlignmentEnumeration.Left)
                    textLineItem.ElementIndex = Index
                    textLineItem.SectionIndex = SectionIndex
                    textLineItem.SetLocationLeft(textLeft, 0)
                    textLineItem.SetLocationTop(currentTop)
                    textLineItem.Height = fontHeight
                    returnItems.Height += fontHeight
                    returnItems.Add(textLineItem)
                    currentTop += fontHeight
                Next
                Return returnItems
            Finally
                If Not myFont Is Nothing Then myFont.Dispose()
            End Try
        End Function
        ''' <summary>
        ''' Lays two texts side by side, each wrapped to half the text width. The first starts at
        ''' textLeft and the second at textLeft plus that half. Rows run to the longer of the two
        ''' line lists, so the shorter column leaves empty slots. Example: textWidth 441 gives
        ''' halves of 220, and three lines against one give three rows of height 3 × font height,
        ''' followed by the rule line and bottom padding.
        ''' </summary>
        Private Function AddFields(ByVal fieldText1 As String, ByVal fieldText2 As String, ByVal textLeft As Integer, ByVal textTop As Integer, ByVal textWidth As Integer) As ItemCollection
            Dim returnItems As New ItemCollection
            Dim fontHeight As Integer
            Dim textItem As Items.TextLineItem = Nothing
            Dim halfTextWidth As Integer = textWidth \ 2
            Dim myFont As Font = Nothing
            Try
                myFont = New Font(MyProperties.Fields.MyFont.Name, _
                    MyProperties.Fields.MyFont.Size, MyProperties.Fields.MyFont.Style)
                ' Date tags are replaced before wrapping so line breaks are measured on the final
                ' text; <D> takes the long date and <d> the short date.
                fieldText1 = InsertDate("D", "<D>", fieldText1)
                fieldText1 = InsertDate("d", "<d>", fieldText1)
                fieldText2 = InsertDate("D", "<D>", fieldText2)
                fieldText2 = InsertDate("d", "<d>", fieldText2)
                Dim f1Lines As ArrayList = Utilities.GetTextLines(fieldText1, halfTextWidth, myFont)
                Dim f2Lines As ArrayList = Utilities.GetTextLines(fieldText2, halfTextWidth, myFont)
                fontHeight = FontUtilities.GetFontHeight(myFont)
                Dim loopCount As Integer
                Dim itemTop As Integer = textTop
                If f1Lines.Count < f2Lines.Count Then
                    loopCount = f2Lines.Count
                Else
                    loopCount = f1Lines.Count
                End If
                For i As Integer = 0 To loopCount - 1
                    If i < f1Lines.Count Then
                        textItem = New Items.TextLineItem(CStr(f1Lines(i)), DirectCast(myFont.Clone, Font), _
                            MyProperties.Fields.FieldsColor, halfTextWidth, AlignmentEnumeration.Left)
                        textItem.SetLocationLeft(textLeft, 0)
                        textItem.ElementIndex = Index
                        textItem.SectionIndex = SectionIndex
                        textItem.SetLocationTop(itemTop)
                        textItem.Height = fontHeight
                        returnItems.Add(textItem)
                    End If
                    If i < f2Lines.Count Then
                        textItem = New Items.TextLineItem(CStr(f2Lines(i)), DirectCast(myFont.Clone, Font), _
                            MyProperties.Fields.FieldsColor, halfTextWidth, AlignmentEnumeration.Left)
                        textItem.SetLocationLeft(textLeft + halfTextWidth, 0)
                        textItem.ElementIndex = Index
                        textItem.SectionIndex = SectionIndex
                        textItem.SetLocationTop(itemTop)
                        textItem.Height = fontHeight
                        returnItems.Add(textItem)
                    End If
                    ' The row advances once per row, whether one or both columns had a line there.
                    itemTop += fontHeight
                    returnItems.Height += fontHeight
                Next
                If MyProperties.Lines.LineVisible Then
                    Dim lineItem As New Items.LineItem(MyProperties.Lines.LineColor, textWidth, MyProperties.Lines.LineWidth)
                    lineItem.SetLocationLeft(textLeft, textWidth)
                    lineItem.ElementIndex = Index
                    lineItem.SectionIndex = SectionIndex
                    lineItem.SetLocationTop(itemTop)
                    returnItems.Height += lineItem.Height
                    returnItems.Add(lineItem)
                End If
                returnItems.Height += MyProperties.Fields.BottomPadding
                itemTop += MyProperties.Fields.BottomPadding
                Return returnItems
            Finally
                If Not myFont Is Nothing Then myFont.Dispose()
            End Try
        End Function
        ''' <summary>
        ''' An alignment of 0 places the image at left, and any other value right-aligns it so its
        ''' right edge meets left + width. The item's width is the image's own width and its height
        ''' is FrameHeight. With no image yet, a clone of the default resource is stored in
        ''' CurrentImage and the picture name is recorded, so later calls reuse it.
        ''' </summary>
        Private Function AddPicture(ByVal pictureAlignment As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer) As Items.Item
            If CurrentImage Is Nothing Then
                CurrentImage = DirectCast(My.Resources.DefaultPicture.Clone, Image)
                MyProperties.Picture.MyPicture = "Default Picture"
            End If
            Dim returnItem As Items.ImageItem
            returnItem = New Items.ImageItem(CurrentImage, CurrentImage.Width, MyProperties.Picture.FrameHeight, ZallaLor.VocabularyWF5.Enumerations.PictureSizeModeEnumeration.Normal, AlignmentEnumeration.Left)
            returnItem.Height = MyProperties.Picture.FrameHeight
            returnItem.Width = returnItem.Picture.Width
            returnItem.SetLocationTop(top)
            If pictureAlignment = 0 Then
                returnItem.SetLocationLeft(left, 0)
            Else
                returnItem.ImageAlignment = AlignmentEnumeration.Right
                ' Example: left 0, width 600 and an image 150 wide give a left edge of 450.
                returnItem.SetLocationLeft(left + width - returnItem.Picture.Width, 0)
            End If
            Return returnItem
        End Function
        ''' <summary>
        ''' Falls back to the built-in quote when the epigraphs file is missing or cannot be read
        ''' into a collection. It returns an empty string when the file holds no entries. Otherwise
        ''' it picks the entry at the index that Utilities.GetNewRandom returns.
        ''' </summary>
        Private Shared Function GetRandomEpigraph() As String
            Dim filePath As String = FileUtilities.AcquireEpigraphsFilePath()
            If Not IO.File.Exists(filePath) Then
                Return GetDefaultEpigraph()
            End If
            Dim epigraphs As ArrayList = XmlUtilities.GetCustomTextCollection(filePath)
            If epigraphs Is Nothing Then
                Return GetDefaultEpigraph()
            End If
            Dim returnText As String = String.Empty
            If epigraphs.Count <> 0 Then
                Dim custom As Integer = Utilities.GetNewRandom(epigraphs.Count)
                returnText = CStr(epigraphs(custom))
            End If
            Return returnText
        End Function
        Private Shared Function GetDefaultEpigraph() As String
            Return "The reward of a thing well done is to have done it. - Ralph Waldo Emerson (1803-1938)"
        End Function
        ''' <summary>
        ''' Formats today's date in the current culture with the given standard format and
        ''' substitutes it for every occurrence of dateTag. Regex.Replace treats the tag as a
        ''' case-sensitive pattern, so &lt;D&gt; and &lt;d&gt; are replaced in separate passes. Text
        ''' without the tag is returned unchanged.
        ''' </summary>
        Private Shared Function InsertDate(ByVal dateFormat As String, ByVal dateTag As String, ByVal fieldText As String) As String
            Dim returnText As String
            Dim currentDate As DateTime = Now
            currentDate = currentDate.Date     'reset the time portion to midnight
            returnText = currentDate.ToString(dateFormat, Globalization.CultureInfo.CurrentCulture)
            returnText = System.Text.RegularExpressions.Regex.Replace(fieldText, dateTag, returnText)
            Return returnText
        End Function
        ''' <summary>
        ''' Acts only when the change targets title groups and a font is supplied. Each text part
        ''' gets its own clone, so the parts never share one Font instance.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            If applyChangeTo.TitleGroups Then
                If Not newFont Is Nothing Then
                    MyProperties.Title.MyFont = DirectCast(newFont.Clone, Font)
                    MyProperties.Epigraph.MyFont = DirectCast(newFont.Clone, Font)
                    MyProperties.Fields.MyFont = DirectCast(newFont.Clone, Font)
                    MyProperties.Instructions.MyFont = DirectCast(newFont.Clone, Font)
                End If
            End If
        End Sub
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            If applyChangeTo.TitleGroups Then
                ' The default (empty) Color is treated as no choice and leaves all colors as they
                ' were. The rule lines take the new color along with the text.
                If newColor <> Nothing Then
                    MyProperties.Title.TitleColor = newColor
                    MyProperties.Epigraph.MyColor = newColor
                    MyProperties.Fields.FieldsColor = newColor
                    MyProperties.Lines.LineColor = newColor
                    MyProperties.Instructions.MyColor = newColor
                End If
            End If
        End Sub
#End Region
#Region " Data I/O Methods "
        ''' <summary>
        ''' Wraps the General properties and MyProperties in one element named by ElementName.
        ''' ReadElement reads them back in the same order.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyProperties.WriteProperties(writer)
            writer.WriteEndElement()
            Return writer
        End Function
        ''' <summary>
        ''' Writes without a wrapping element and then appends the base class's options. ReadOptions
        ''' reads them back in the same three steps.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyProperties.WriteProperties(writer)
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function
        ''' <summary>
        ''' A null iterator skips the read but not the epigraph refresh below.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyProperties.ReadProperties(myIterator)
            End If
            ' For a design group or template, the epigraph text just read is replaced by a random
            ' pick from the epigraphs file.
            If IsDesignGroup OrElse IsTemplate Then
                'We only want to read static text in the context of Design Groups
                '   so that we can save it. If a Load occurs, we'll assume that this
                '   is a Quick Pick and get new random text for the text element.
                MyProperties.Epigraph.MyText = GetRandomEpigraph()
            End If
        End Sub
        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")
                MyProperties.ReadProperties(myIterator)
                MyBase.ReadOptions(myIterator)
            End If
            ' Unlike ReadElement, this always replaces the epigraph text, even when the iterator
            ' is null.
            MyProperties.Epigraph.MyText = GetRandomEpigraph()
        End Sub
        ''' <summary>
        ''' Maps property-grid buttons to editors, and the result reports whether anything changed.
        ''' Buttons with no editor here, including the two empty cases, fall through to False.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Select Case propertyId
                Case PropertyIdEnumeration.ButtonEditTitleFont
                    Return EditTitleFont()
                Case PropertyIdEnumeration.ButtonEditFieldsFont
                    Return EditFieldsFont()
                Case PropertyIdEnumeration.ButtonEditEpigraphFont
                    Return EditEpigraphFont()
                Case PropertyIdEnumeration.ButtonEditInstructionsFont
                    Return EditInstructionsFont()
                Case PropertyIdEnumeration.ButtonEditElement1
                    Return EditElement1()
                Case PropertyIdEnumeration.ButtonEditElement2
                    Return EditElement2()
                Case PropertyIdEnumeration.ButtonEditFont2
                Case PropertyIdEnumeration.ButtonEditTableNumberingFont
            End Select
            Return False
        End Function
        ''' <summary>
        ''' The editor works on a cloned image, so cancelling leaves CurrentImage untouched. True
        ''' comes back only on OK with a modified image, which is cloned again before it is stored.
        ''' A missing image is first replaced by the header default resource, not the one AddPicture
        ''' uses.
        ''' </summary>
        Public Overrides Function EditElement1() As Boolean 'picture
            Using myEditor As FormPictureEditor = New FormPictureEditor()
                If Me.CurrentImage Is Nothing Then
                    Me.CurrentImage = My.Resources.DefaultHeaderImage
                End If
                myEditor.OriginalImage = ImageUtilities.GetClonedImage(Me.CurrentImage)
                myEditor.ImageFileName = MyProperties.Picture.MyPicture
                If myEditor.ShowDialog = DialogResult.OK Then
                    If Not myEditor.ModifiedImage Is Nothing Then
                        MyProperties.Picture.MyPicture = myEditor.ImageFileName
                        Me.CurrentImage = ImageUtilities.GetClonedImage(myEditor.ModifiedImage)
                        Return True
                    End If
                End If
                Return False
            End Using
        End Function
        ''' <summary>
        ''' Seeds the dialog with the current epigraph text and, on OK, copies back whatever the
        ''' text box holds, even if it is empty. Cancelling returns False with no change.
        ''' </summary>
        Public Overrides Function EditElement2() As Boolean 'epigraph
            Using myEditor As FormEpigraphs = New FormEpigraphs()
                myEditor.TextBoxSelectedEpigraph.Text = MyProperties.Epigraph.MyText
                Dim result As DialogResult = myEditor.ShowDialog
                If result = DialogResult.OK Then
                    MyProperties.Epigraph.MyText = myEditor.TextBoxSelectedEpigraph.Text
                    Return True
                End If
                Return False
            End Using
        End Function
        ''' <summary>
        ''' All four font editors follow this pattern: hide the color option, edit that part's font,
        ''' and store the result only on OK.
        ''' </summary>
        Private Function EditTitleFont() As Boolean
            Using myEditor As FormFontDialog = New FormFontDialog()
                myEditor.HideColorOption = True
                myEditor.MyFont = MyProperties.Title.MyFont
                If myEditor.ShowDialog = DialogResult.OK Then
                    MyProperties.Title.MyFont = myEditor.MyFont
                    Return True
                End If
                Return False
            End Using
        End Function
        Private Function EditEpigraphFont() As Boolean
            Using myEditor As New FormFontDialog()
                myEditor.HideColorOption = True
                myEditor.MyFont = Me.MyProperties.Epigraph.MyFont
                If myEditor.ShowDialog = DialogResult.OK Then
                    Me.MyProperties.Epigraph.MyFont = myEditor.MyFont
                    Return True
                End If
                Return False
            End Using
        End Function
        Private Function EditInstructionsFont() As Boolean
            Using myEditor As New FormFontDialog()
                myEditor.HideColorOption = True
                myEditor.MyFont = MyProperties.Instructions.MyFont
                If myEditor.ShowDialog = DialogResult.OK Then
                    MyProperties.Instructions.MyFont = myEditor.MyFont
                    Return True
                End If
                Return False
            End Using
        End Function
        Private Function EditFieldsFont() As Boolean
            Using myEditor As New FormFontDialog()
                myEditor.HideColorOption = True
                myEditor.MyFont = MyProperties.Fields.MyFont
                If myEditor.ShowDialog = DialogResult.OK Then
                    MyProperties.Fields.MyFont = myEditor.MyFont
                    Return True
                End If
                Return False
            End Using
        End Function
#End Region
#Region " ICloneable Methods "
        ''' <summary>
        ''' MemberwiseClone shares reference fields, so the image and the properties object are
        ''' copied explicitly to keep edits to the clone from reaching this element.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim completeClone As TitleGroupElement = DirectCast(MemberwiseClone(), TitleGroupElement)
            'Deep clone any reference properties here:
            If Not CurrentImage Is Nothing Then
                completeClone.CurrentImage = DirectCast(CurrentImage.Clone, Image)
            End If
            completeClone.MyProperties = DirectCast(Me.MyProperties.Clone, TitleGroupProperties)
            Return completeClone
        End Function
#End Region
    End Class
End Namespace
