Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Properties
Imports VisualHint.SmartPropertyGrid
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.TypeConverters
Imports ZallaLor.VocabularyWF5.Structures

Namespace DesignElements

    ''' <summary>
    ''' A stand-alone epigraph block: wrapped text with font, colour, background, alignment, border
    ''' and padding, saved to XML and laid out line by line in a display column.
    ''' </summary>
    Public Class EpigraphElement
        Inherits DesignElement

#Region " Smart Property Grid Code "

        ''' <summary>
        ''' Sets the text of the epigraph
        ''' </summary>
        ''' <value>The epigraph text.</value>
        ''' <returns>A character string.</returns>
        <Browsable(True)> _
        Public Property Text() As String
            Get
                ' Never Nothing: the field starts with text and the setter ignores Nothing, so
                ' callers can Trim the result without a check.
                Return _text
            End Get
            Set(ByVal value As String)
                ' Over 1000 characters is cut to the first 1000. Random, default and dialog text
                ' all pass through here, so the limit applies to each.
                If value IsNot Nothing Then
                    If value.Length > 1000 Then
                        _text = value.Substring(0, 1000)
                    Else
                        _text = value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' The constructor calls GetRandomEpigraph, which normally replaces this text.
        ''' </summary>
        Private _text As String = "You have brains in your head. You have feet in your shoes. You can steer yourself any direction you choose. - Dr. Seuss, ""Oh, the Places You'll Go!"""

        ''' <summary>
        ''' The font information, in string form.
        ''' </summary>
        ''' <value>A string with the font information.</value>
        ''' <returns>A string.</returns>
        ''' <remarks>Use this to set the initial value for the font.</remarks>
        Public Property EditMyFont() As String = String.Empty

        ''' <summary>
        ''' Use this as the font. Set this to any valid font.
        ''' </summary>
        ''' <value>Any valid <see cref="System.Drawing.Font">font</see> value.</value>
        ''' <returns>Any valid <see cref="System.Drawing.Font">font</see> value.</returns>
        ''' <remarks>
        ''' </remarks>
        <Browsable(True)> _
        Public Property MyFont() As Font
            Get
                Return _myFont
            End Get
            Set(ByVal value As Font)
                _myFont = value
                If _myFont IsNot Nothing Then
                    ' Same text form as the title group parts, such as "Arial, 12, Bold", built
                    ' with the current culture.
                    EditMyFont = _myFont.Name & ", " & _myFont.Size & ", " & _myFont.Style.ToString
                Else
                    EditMyFont = String.Empty
                End If
            End Set
        End Property
        Private _myFont As Font

        <Browsable(True), _
        Editor(GetType(EditorColor), GetType(UITypeEditor)), _
        ForceEditor()> _
        Public Property MyColor() As Color
            Get
                Return _myColor
            End Get
            Set(ByVal value As Color)
                _myColor = value
            End Set
        End Property
        Private _myColor As Color = Color.Black

        <Browsable(True), _
        Editor(GetType(EditorColor), GetType(UITypeEditor)), _
        ForceEditor()> _
        Public Property MyBackgroundColor() As Color
            Get
                Return _myBackgroundColor
            End Get
            Set(ByVal value As Color)
                _myBackgroundColor = value
            End Set
        End Property
        ''' <summary>
        ''' White by default; copied to the display element as its background when the block is laid
        ''' out.
        ''' </summary>
        Private _myBackgroundColor As System.Drawing.Color = Drawing.Color.White

        <Browsable(True)> _
        Public Property TextAlignment() As AlignmentEnumeration
            Get
                Return _textAlignment
            End Get
            Set(ByVal value As AlignmentEnumeration)
                _textAlignment = value
            End Set
        End Property
        Private _textAlignment As AlignmentEnumeration = AlignmentEnumeration.Left

        ''' <summary>
        ''' This method defines the properties and associates them with the current
        ''' property grid. Note that this property grid will not be updated if the
        ''' focused epigraph changes. 
        ''' </summary>
        ''' <param name="propGrid">the property grid to be updated</param>
        ''' <remarks></remarks>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim wordCat As PropertyEnumerator = propGrid.AppendRootCategory(1, "Epigraph Options")
            wordCat.Property.Tag = PropertyTagEnumeration.Category

            Dim prop As PropertyEnumerator = Nothing

            'epigraph
            prop = propGrid.AppendProperty(wordCat, PropertyIdEnumeration.ButtonEditElement1, "Epigraph", Me, "Text", String.Empty)
            ' Rows bind by property name strings, so renaming Text, EditMyFont, MyColor,
            ' MyBackgroundColor or TextAlignment breaks them without a compile error.
            prop.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.ImageIndex = 11
            prop.Property.Comment = "Set the epigraph text. Maximum length is 1000 characters. Press the ellipsis button to display the epigraph selector."

            'font
            prop = propGrid.AppendProperty(wordCat, PropertyIdEnumeration.ButtonEditFont1, "Font", Me, "EditMyFont", String.Empty)
            prop.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The font used to display the epigraph. Press the ellipsis button to display the font selection dialog. Maximum font size is 144 points."

            'color
            prop = propGrid.AppendProperty(wordCat, 1, "Color", Me, "MyColor", String.Empty)
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The color used to display the epigraph text. Press the ellipsis button to display the color selection dialog."

            'background color
            prop = propGrid.AppendProperty(wordCat, 1, "Background Color", Me, "MyBackgroundColor", String.Empty)
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "The color used to display the background. Press the ellipsis button to display the color selection dialog."

            'text alignment
            prop = propGrid.AppendProperty(wordCat, 1, "Text Alignment", Me, "TextAlignment", String.Empty)
            prop.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            prop.Property.Comment = "Determine the alignment for the text."

            'border
            Border.GetProperties(propGrid, wordCat, "Border")

            'padding
            Padding.GetProperties(propGrid, wordCat, "Padding")

        End Sub

#End Region

#Region " Public Methods "

        Public Sub New()
            ' Cloned so the element owns its Font and the application default is not disposed
            ' through it.
            MyFont = CType(FormWorkspace.AppSettings.DefaultEpigraphsFont.Clone, Font)
            MyColor = FormWorkspace.AppSettings.DefaultEpigraphsColor

            ' ElementName becomes the XML element name in WriteElement, so changing it changes
            ' what is saved.
            ElementName = "EpigraphElement"
            Name = "Epigraph"

            'pad
            Padding.Left = 10
            ' Ten on every side with a zero border line: with these defaults the text width is the
            ' column width minus 20.
            Padding.Right = 10
            Padding.Top = 10
            Padding.Bottom = 10

            'border
            Border.LineWidth = 0

            ' Runs last, so a missing or unreadable epigraph file still leaves a default epigraph
            ' in Text.
            GetRandomEpigraph()
        End Sub

        ''' <summary>
        ''' Adds this item to the display column.
        ''' </summary>
        ''' <param name="column">Display column.</param>
        ''' <remarks>
        ''' The Display Element object places information about the items and stacks
        ''' within this item. This structure allows us to easily calculate the number
        ''' of stacks within the item and the sum of the heights for the individual item.
        ''' </remarks>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            'we avoid zero-length text items
            If Text.Trim = String.Empty Then Text = " "

            ' The blank check above writes a space into Text itself, so the stored text changes,
            ' and the wrapping below always gets non-empty input.
            Dim leftTopRight As Int32 = Padding.Left + Border.LineWidth
            Dim bottomRight As Int32 = Padding.Right + Border.LineWidth
            ' netWidth removes each side's padding plus line width, then twice the line width
            ' again. For a 500-wide column with padding 10 on each side and line width 2, that
            ' gives 500 - 12 - 12 - 4 = 472.
            Dim netWidth As Int32 = column.Width - leftTopRight _
             - bottomRight - (Border.LineWidth * 2)

            Dim de As DisplayElement = Nothing
            Dim ds As DisplayStack = Nothing
            Dim lineItem As TextLineItem = Nothing
            Dim theFont As Font = Nothing
            Try
                ' Built fresh from name, size and style and disposed in Finally. Each line item
                ' gets its own Clone, so its Font stays usable after this one is disposed.
                theFont = New Font(MyFont.Name, MyFont.Size, MyFont.Style)

                'create a new de to hold the stacks for this item
                de = New DisplayElement
                de.DataElementIndex = Me.Index
                de.DataSectionIndex = column.SectionIndex
                de.Width = column.Width
                de.BackgroundColor = MyBackgroundColor
                de.Padding = Me.Padding
                de.Border = Me.Border

                ' Each wrapped line gets its own DisplayStack, which starts leftTopRight in from
                ' the left edge.
                Dim txtArray As ArrayList = Utilities.GetTextLines(Text, netWidth, theFont)
                ' Every line gets the same height, so the text part of the block is the line count
                ' times lineHeight.
                Dim lineHeight As Int32 = FontUtilities.GetFontHeight(theFont)
                ' Height total example: 3 lines of height 20, padding 10 top and bottom, line
                ' width 2 gives 60 + 20 + 4 = 84. The same amount is added to column.Height.
                For i As Int32 = 0 To txtArray.Count - 1
                    'create a new ds to hold the textline item
                    ds = New DisplayStack(netWidth, leftTopRight)

                    'create the textlineItem
                    lineItem = New TextLineItem(CStr(txtArray(i)), CType(theFont.Clone, Font), _
                     MyColor, netWidth, TextAlignment)
                    lineItem.ElementIndex = Index
                    lineItem.SectionIndex = column.SectionIndex

                    'set the locations of this item
                    lineItem.SetLocationLeft(ds.CurrentLeft, netWidth)
                    lineItem.SetLocationTop(ds.CurrentTop)

                    lineItem.Height = lineHeight

                    'set the size
                    ds.Height = lineHeight

                    'add to stack
                    ds.MyItems.Add(lineItem)

                    'add to element
                    de.Height += ds.Height
                    de.DisplayStacks.Add(ds)
                Next

                'add the height of the borders and top and bottom padding
                de.Height += (Padding.Top + Padding.Bottom) + (Border.LineWidth * 2)

                'add to column: height
                column.Height += de.Height

                'add to column: elements array
                column.Elements.Add(de)

            Finally
                ' theFont stays Nothing if building it threw, for example when MyFont is Nothing,
                ' so this check avoids a second exception in Finally.
                If theFont IsNot Nothing Then
                    theFont.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' This method applies a change in font to elements in the element array.
        ''' Items are selected to be changed based upon their category and the type of
        ''' change (type face only, color only, both). If the user selects the <em>Use
        ''' this font</em> option, the category in question is changed to the new font,
        ''' otherwise a relative font size chnage is affected based upon the current font
        ''' size. 
        ''' </summary>
        ''' <param name="applyChangeTo">an <see cref="ApplyFormatChange">ApplyFormatChange</see>
        ''' type indicating which elements receive the font change.</param>
        ''' <param name="newFont">a <see cref="Font" /> object containing the new  type face (and/or
        ''' color information. This font may have the same color information as the base
        ''' font to apply only type face information.</param>
        ''' <remarks></remarks>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            'apply change to epigraphs
            If applyChangeTo.Epigraphs Then
                ' A Nothing font leaves the current one. The font is stored as given, not cloned,
                ' so the element shares the caller's instance.
                If newFont IsNot Nothing Then
                    MyFont = newFont
                End If
            End If
        End Sub

        ''' <summary>
        ''' This method applies a change in the font color to elements in the element
        ''' array. Elements are selected to be changed based upon their category. If
        ''' the user selects the <em>Use this font</em> option, the category in question
        ''' is changed to the new color rather than a shade of the original color.
        ''' </summary>
        ''' <param name="applyChangeTo">an <see cref="ApplyFormatChange">ApplyFormatChange</see>
        ''' type indicating which elements receive the font change.</param>
        ''' <param name="newColor">a <see cref="Color" /> object containing the new font color.</param>
        ''' <remarks></remarks>
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            'apply change to epigraphs
            If applyChangeTo.Epigraphs Then
                ' For a Color, Nothing is the default empty value, so an empty colour leaves the
                ' current colour unchanged.
                If newColor <> Nothing Then
                    MyColor = newColor
                End If
            End If
        End Sub

        ''' <summary>
        ''' Retrieves a random epigrah from a preconfigured Xml file.
        ''' </summary>
        Private Sub GetRandomEpigraph()
            ' A missing file or a Nothing collection gives the fixed default, and an empty
            ' collection gives empty text, drawn later as a single space. Otherwise one entry is
            ' picked at random.
            Dim xmlFilePath As String = FileUtilities.AcquireEpigraphsFilePath

            'if reading epigraphs fails, then revert to default
            If Not System.IO.File.Exists(xmlFilePath) Then
                GetDefaultEpigraph()
                Exit Sub
            End If

            Dim myColl As ArrayList = XmlUtilities.GetCustomTextCollection(xmlFilePath)

            'if reading epigraphs fails, then revert to default
            If myColl Is Nothing Then
                GetDefaultEpigraph()
                Exit Sub
            End If

            ' Stays empty when the collection has no entries; the setter accepts an empty string.
            Dim myString As String = String.Empty

            'if there are epigraphs to select from,
            'select a random number and extract it
            If myColl.Count <> 0 Then
                ' The result is used as an index, so GetNewRandom must return a value from 0 to
                ' Count - 1.
                Dim randNum As Int32 = Utilities.GetNewRandom(myColl.Count)
                myString = CStr(myColl(randNum))
            End If

            'set the text
            Me.Text = myString

        End Sub

        ''' <summary>
        ''' Sets the text to a default epigraph.
        ''' </summary>
        Private Sub GetDefaultEpigraph()
            Text = "The reward of a thing well done is to have done it. - Ralph Waldo Emerson (1803-1938)"
        End Sub

#End Region

#Region " XML Read/Write Methods "

        ''' <summary>
        ''' This method writes the element to an outgoing Xml stream.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            ' Writes one element named ElementName holding the general properties, then the
            ' border, then the padding; ReadElement reads the same three groups.
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'write the element
            writer.WriteStartElement(ElementName, _
              "http://www.zallalor.com")

            'write the general properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'write the border and pad
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)

            'finish off this item
            writer.WriteEndElement()

            Return writer 'return the element to the caller
        End Function

        ''' <summary>
        ''' This method will write the basic options to an outgoing Xml stream.
        ''' </summary>
        ''' <param name="writer">The Xml stream.</param>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            ' No enclosing element is written here, so the caller owns it. Base options follow the
            ' element's own, and ReadOptions reads them in the same order.
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'write the general properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'write the border and pad
            writer = Border.WriteProperties(writer)
            writer = Padding.WriteProperties(writer)

            'write the basic settings
            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

        ''' <summary>
        ''' This method uses the XPATH iterator as the basis for reading 
        ''' the properties for the object. 
        ''' </summary>
        ''' <param name="myIterator">the iterator</param>
        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            ' A Nothing iterator skips reading, but the random-epigraph step below still runs.
            If myIterator IsNot Nothing Then

                'read the general properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'read the border and pad
                Border.ReadProperties(myIterator)
                Padding.ReadProperties(myIterator)

            End If

            'if this is a design text element, then select a random epigraph
            If IsDesignGroup OrElse IsTemplate Then
                ' For design groups and templates the saved text is replaced by a random one on
                ' every read; other elements keep the text read from XML.
                GetRandomEpigraph()
            End If
        End Sub

        ''' <summary>
        ''' This method will read options from the incoming Xml stream.
        ''' </summary>
        ''' <param name="myIterator">A node iterator that is reading an Xml stream.</param>
        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            'exisiting iterator?
            If myIterator IsNot Nothing Then

                'read the general properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'read the border and pad
                Border.ReadProperties(myIterator)
                ' Unlike ReadElement, this always replaces the text with a random epigraph after
                ' reading, so saved option text is not kept.
                Padding.ReadProperties(myIterator)

                'read base settings
                MyBase.ReadOptions(myIterator)

            End If

            'selected a random epigraph
            GetRandomEpigraph()
        End Sub

#End Region

#Region " Editing Methods "

        ''' <summary>
        ''' This method normalizes the edit process among the items.
        ''' Specific action is taken to change the nature of an Item.
        ''' In theory, thie is a relatively pass-through function,
        ''' but, in certain cases, it allows for better system functionality.
        ''' </summary>
        ''' <param name="propertyId">the <see cref="PropertyIdEnumeration">Property Id of the button which was clicked</see>.</param>
        ''' <returns>True if the item is edited.</returns>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            ' Only the font button and the element button are handled; any other property id
            ' returns False without opening a dialog.
            Select Case propertyId
                Case PropertyIdEnumeration.ButtonEditFont1
                    Return EditFont()

                Case PropertyIdEnumeration.ButtonEditElement1
                    Return EditText()
            End Select

            Return False
        End Function

        Public Overrides Function EditElement1() As Boolean
            Return EditText()
        End Function

        ''' <summary>
        ''' Edit the text contents of the epigraph.
        ''' </summary>
        ''' <returns>True if the epigraph text has been updated.</returns>
        Private Function EditText() As Boolean
            ' Using disposes the form on every path. The dialog opens with the current text, and
            ' only OK writes back, through the Text setter and its 1000-character limit.
            Using fe As FormEpigraphs = New FormEpigraphs
                fe.TextBoxSelectedEpigraph.Text = Text

                Dim result As DialogResult = fe.ShowDialog

                If result = Windows.Forms.DialogResult.OK Then
                    Text = fe.TextBoxSelectedEpigraph.Text
                    Return True
                Else
                    Return False
                End If
            End Using
        End Function

        ''' <summary>
        ''' Edit the font of the epigraph. Color is not active for this property.
        ''' </summary>
        ''' <returns>True if the epigraph font has been updated.</returns>
        Private Function EditFont() As Boolean
            Using fd As FormFontDialog = New FormFontDialog
                ' Colour is hidden because it lives in MyColor, separate from the font.
                fd.HideColorOption = True
                fd.MyFont = MyFont

                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The dialog's font is stored as given, which also refreshes EditMyFont.
                    MyFont = fd.MyFont
                    Return True
                End If

            End Using
            Return False
        End Function

#End Region

        ''' <summary>
        ''' Duplicates the contents of this element.
        ''' </summary>
        ''' <returns>EpigraphElement</returns>
        ''' <remarks>
        ''' This method operates of a shallow memberwise copy principle which works
        ''' well when the underlying properties are simple value objects.
        ''' </remarks>
        Public Overrides Function Clone() As Object
            ' MemberwiseClone shares the Font with the original. Border and Padding are cloned, so
            ' changing the copy's border or padding leaves the original untouched.
            Dim epigraph As EpigraphElement = DirectCast(MemberwiseClone, EpigraphElement)
            epigraph.Border = DirectCast(Border.Clone, Properties.Common.BorderProperties)
            epigraph.Padding = DirectCast(Padding.Clone, Properties.Common.PaddingProperties)
            Return epigraph
        End Function

    End Class

End Namespace
