Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports ZallaLor.VocabularyWF5.Properties.Common

''' <summary>This class represents a page defined by the user.</summary>
''' <remarks>The original intent was to make Page a much more sophisticated class capable of paginating itself, which would
''' probably be necessary for a QuestionsNextStyle (continuous flow) assignment.  Currently, a Worksheet object is passed to
''' the page to let it set up its boundaries and header and footer.  Maybe the page should have its own
''' CreatePageElementBoxes method, instead of relying on the WS to do it.</remarks>
Public Class Page

#Region "Member Variables"

    Private _index As Integer
    Private _key As String = String.Empty 'page key for printing test key
    ''' <summary>Width (in pixels) of the paper we print on.</summary>
    Private _paperWidth As Integer
    ''' <summary>the total width of the page, including the left and right margins.</summary>
    Private _width As Integer
    ''' <summary>the total height of the page, including the top and bottom margins.
    ''' Used when we start printing out or laying out a new page</summary>
    Private _height As Integer
    ''' <summary>The left edge of the printable area of the page, measured in pixels from the upper left corner.</summary>
    ''' <remarks>The printable area is the paper minus the minimum margins demanded by most printers.
    ''' This value depends on printer type and orientation.</remarks>
    Private _printableAreaLeft As Integer
    ''' <summary>top edge of the printable area as defined above</summary>
    Private _printableAreaTop As Integer
    ''' <summary>width of the printable area as defined above</summary>
    Private _printableAreaWidth As Integer
    ''' <summary>height of the printable area as defined above</summary>
    Private _printableAreaHeight As Integer
    ''' <summary>The left edge of the area of the page we can print on freely,
    ''' inside the margins.  This is the default bounding rectangle for any of
    ''' the objects we can put on the page including header, footer, extra
    ''' margin, etc.  The purpose is set these boundaries from the time we
    ''' design the worksheet in the main program, so that we only need to
    ''' change these variables and redraw when the screen is resized or the
    ''' layout is modified.</summary>
    Private _insideLeft As Integer
    ''' <summary>same as above but for the top edge of the rectangle inside the page.</summary>
    Private _insideTop As Integer
    ''' <summary>as above, but for the width of the rectangle inside the page. </summary>
    Private _insideWidth As Integer
    ''' <summary>as above, but for the height.</summary>
    Private _insideHeight As Integer
    ''' <summary>page number (one-based) of this page</summary>
    Private _pageNumber As Integer
    ''' <summary>height of header (may or may not be component of area to be reserved in ss pane stack-of-blocks op)</summary>
    Private _headerHeight As Integer
    ''' <summary>drawing height variable used to keep track of current top edge for adding components.</summary>
    ''' <remarks>When a new page is created, this is set to the top of the absolute page
    ''' boundary and then incremented by the amount needed for any new grid, textbox, etc.
    ''' This has to be reset to the page boundary before the next printing pass.</remarks>
    Private _currentTop As Integer
    ''' <summary>vertical variable indicating target (total - size required for footer), initially, available space for elements
    ''' on the page, then space below it when componenets are added, then negative when a new page is needed.</summary>
    ''' <remarks>This starts out at the top of the printable area, minus the
    ''' size of the header, footer, etc.  Textboxes, grids, headers, and footers are added to the page until this drops below
    ''' zero as they exceed the available space. </remarks>
    Private _spaceRemaining As Integer
    ''' <summary>height reserved for the footer</summary>
    Private _footerHeight As Integer
    ''' <summary>the header to be printed on this page if present</summary>
    Private _header As DocumentHeader
    ''' <summary>the footer to be printed on this page if present</summary>
    Private _footer As DocumentFooter


    ''' <summary>Image to be used for background</summary>
    Private _backgroundImage As Image

    ''' <summary>Indicates how the pic will be stretched: 1 printable area, 2 content area, 3 entire page.</summary>
    Private _backgroundStretch As Integer

    Private _backgroundFirstPageOnly As Boolean
    'Property to control whether or not image is visible.
    Private _backgroundVisible As Boolean
    'Page section segments
    Private _sectionSegments As MyCollections.TCollection(Of PageSectionSegment) = New MyCollections.TCollection(Of PageSectionSegment)

    Private _currentSectionSegment As PageSectionSegment

#End Region

#Region "Properties"

    ''' <summary>
    ''' Zero-based position of the page. PageCollection keeps it equal to the page's slot, and
    ''' DrawBackground uses it to find the first page.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property


    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal Value As String)
            _key = Value
        End Set
    End Property

    Public Property PaperWidth As Integer
        Get
            Return _paperWidth
        End Get
        Set(ByVal Value As Integer)
            _paperWidth = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Public Property PrintableAreaLeft() As Integer
        Get
            Return _printableAreaLeft
        End Get
        Set(ByVal Value As Integer)
            _printableAreaLeft = Value
        End Set
    End Property

    Public Property PrintableAreaTop() As Integer
        Get
            Return _printableAreaTop
        End Get
        Set(ByVal Value As Integer)
            _printableAreaTop = Value
        End Set
    End Property

    Public Property PrintableAreaWidth() As Integer
        Get
            Return _printableAreaWidth
        End Get
        Set(ByVal Value As Integer)
            _printableAreaWidth = Value
        End Set
    End Property

    Public Property PrintableAreaHeight() As Integer
        Get
            Return _printableAreaHeight
        End Get
        Set(ByVal Value As Integer)
            _printableAreaHeight = Value
        End Set
    End Property

    Public Property InsideLeft() As Integer
        Get
            Return _insideLeft
        End Get
        Set(ByVal Value As Integer)
            _insideLeft = Value
        End Set
    End Property

    Public Property InsideTop() As Integer
        Get
            Return _insideTop
        End Get
        Set(ByVal Value As Integer)
            _insideTop = Value
        End Set
    End Property

    Public Property InsideWidth() As Integer
        Get
            Return _insideWidth
        End Get
        Set(ByVal Value As Integer)
            _insideWidth = Value
        End Set
    End Property

    Public Property InsideHeight() As Integer
        Get
            Return _insideHeight
        End Get
        Set(ByVal Value As Integer)
            _insideHeight = Value
        End Set
    End Property

    Public Property PageNumber() As Integer
        Get
            Return _pageNumber
        End Get
        Set(ByVal Value As Integer)
            _pageNumber = Value
        End Set
    End Property
    ''' <summary>height of header at top of this page if any exists</summary>
    Public Property HeaderHeight() As Integer
        Get
            Return _headerHeight
        End Get
        Set(ByVal Value As Integer)
            _headerHeight = Value
        End Set
    End Property
    ''' <summary>top edge for placing next component</summary>
    Public Property CurrentTop() As Integer
        Get
            Return _currentTop
        End Get
        Set(ByVal Value As Integer)
            _currentTop = Value
        End Set
    End Property
    ''' <summary>space remaining on page non-negative unless new page is needed</summary>
    Public Property SpaceRemaining() As Integer
        Get
            Return _spaceRemaining
        End Get
        Set(ByVal Value As Integer)
            _spaceRemaining = Value
        End Set
    End Property
    ''' <summary>amount of space saved for footer, initially includes footer, and only footer.</summary>
    Public Property FooterHeight() As Integer
        Get
            Return _footerHeight
        End Get
        Set(ByVal Value As Integer)
            _footerHeight = Value
        End Set
    End Property
    ''' <summary>an object representing the header on this page if any, Nothing if none</summary>
    Public Property Header() As DocumentHeader
        Get
            Return _header
        End Get
        Set(ByVal Value As DocumentHeader)
            _header = Value
        End Set
    End Property
    ''' <summary>an object representing the footer on this page, if any, Nothing if none</summary>
    Public Property Footer() As DocumentFooter
        Get
            Return _footer
        End Get
        Set(ByVal Value As DocumentFooter)
            _footer = Value
        End Set
    End Property

    ''' <summary>image to be used for page background, if any</summary>
    Public Property BackgroundImage() As Image
        Get
            Return _backgroundImage
        End Get
        Set(ByVal Value As Image)
            _backgroundImage = Value
        End Set
    End Property

    ''' <summary>indicates whether and how the image gets stretched</summary>
    Public Property BackgroundStretch() As Integer
        Get
            Return _backgroundStretch
        End Get
        Set(ByVal Value As Integer)
            _backgroundStretch = Value
        End Set
    End Property

    ''' <summary>True if the image is to be drawn on the first page only</summary>
    Public Property BackgroundFirstPageOnly() As Boolean
        Get
            Return _backgroundFirstPageOnly
        End Get
        Set(ByVal Value As Boolean)
            _backgroundFirstPageOnly = Value
        End Set
    End Property
    ''' <summary>True if the background image is to be drawn at all</summary>
    Public Property BackgroundVisible() As Boolean
        Get
            Return _backgroundVisible
        End Get
        Set(ByVal Value As Boolean)
            _backgroundVisible = Value
        End Set
    End Property
    ''' <summary>Page section segments that make up this page</summary>
    Public ReadOnly Property SectionSegments() As MyCollections.TCollection(Of PageSectionSegment)
        Get
            Return _sectionSegments
        End Get
    End Property

    Public Property CurrentSectionSegment() As PageSectionSegment
        Get
            Return _currentSectionSegment
        End Get
        Set(ByVal Value As PageSectionSegment)
            _currentSectionSegment = Value
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary> Constructor intended to be used after size and border changes
    ''' to warrant reevaluation.</summary>
    Public Sub New(ByVal insideWidth As Integer, _
                   ByVal insideHeight As Integer, _
                   ByVal insideLeft As Integer, _
                   ByVal insideTop As Integer, _
                   ByVal paperWidth As Integer, _
                   ByVal paperHeight As Integer, _
                   ByVal printableAreaLeft As Integer, _
                   ByVal printableAreaTop As Integer, _
                   ByVal printableAreaWidth As Integer, _
                   ByVal printableAreaHeight As Integer, _
                   ByVal pageNumber As Integer)

        'set the indexes
        Me.PaperWidth = paperWidth
        Me.InsideWidth = insideWidth
        Me.InsideHeight = insideHeight
        Me.InsideLeft = insideLeft
        Me.InsideTop = insideTop
        Me.Width = paperWidth
        Me.Height = paperHeight
        Me.PageNumber = pageNumber
        ' Provisional only: PageCollection reassigns Index from collection position on Add,
        ' insert and removal.
        Me.Index = pageNumber - 1

        'set the margin indexes
        Me.PrintableAreaLeft = printableAreaLeft
        Me.PrintableAreaTop = printableAreaTop
        Me.PrintableAreaWidth = printableAreaWidth
        Me.PrintableAreaHeight = printableAreaHeight
        'in the Page Setup object we are already using total page width from edge to edge, and height, from
        'top to bottom
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>add a header to this printed page.</summary>
    Public Sub AddHeader(ByVal header As DocumentHeader)
        'set the header for the purpose of writing the header onto the page
        Me.Header = header
        'set the header height for the purpose of reserving enough space for the header
        If Me.Header Is Nothing Then
            ' Passing Nothing clears the header and releases its reserved space, so re-adding
            ' updates the reservation both ways.
            HeaderHeight = 0
        Else
            HeaderHeight = Me.Header.Height
        End If
    End Sub
    ''' <summary>Add a footer to this object</summary>
    Public Sub AddFooter(ByVal footer As DocumentFooter)
        Me.Footer = footer
        If Me.Footer Is Nothing Then
            ' As with the header, Nothing releases the footer's reserved space.
            FooterHeight = 0
        Else
            FooterHeight = Me.Footer.Height
        End If
    End Sub

    ''' <summary>set the top for a new page and back it off by the space reserved for header.  Get space remaining</summary>
    Public Function SetInitialVerticalPositioning() As Integer

        ' AddHeader and AddFooter must run first, otherwise their heights count as zero. With
        ' InsideTop 50, header 40, InsideHeight 1000 and footer 30, CurrentTop becomes 90 and
        ' SpaceRemaining 930.
        CurrentTop = InsideTop + HeaderHeight
        SpaceRemaining = InsideHeight - HeaderHeight - FooterHeight
        Return SpaceRemaining
    End Function

    ''' <summary>change the current position by increment and adjust the remaining space accordingly</summary>
    Public Sub IncrementVerticalPositioning(ByVal increment As Integer)
        ' There is no bound check. SpaceRemaining goes negative once content exceeds the page,
        ' and that is the signal for a new page.
        CurrentTop += increment
        SpaceRemaining -= increment
    End Sub


    ''' <summary>Draws the components on each page.</summary>
    ''' <param name="graphics">The printer or screen graphics object.</param>
    ''' <param name="offsetLeft">PageSetup offset to the left incase the usercontrol is larger than the screen.</param>
    ''' <param name="offsetTop">PageSetup offset to the top incase the usercontrol is larger than the screen.</param>
    ''' <param name="zoom">zoom variable.</param>
    ''' <remarks>ss pane stack-of-blocks op</remarks>
    Public Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, _
                    ByVal zoom As Single, ByVal drawKey As Boolean, ByVal toPrinter As Boolean)
        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")

        ' Starting at Nothing lets the Finally block tell whether a format was ever obtained.
        Dim ruler As StringFormat = Nothing

        Try
            'set up the graphics to print to the correct type printer
            If toPrinter Then
                ruler = StringFormat.GenericTypographic
                ' Assigning FormatFlags replaces every flag the generic format carried,
                ' leaving NoClip as the only one set.
                ruler.FormatFlags = StringFormatFlags.NoClip
                graphics.TextRenderingHint = TextRenderingHint.AntiAlias
                graphics.SmoothingMode = SmoothingMode.HighQuality
            Else
                ruler = StringFormat.GenericDefault
                ruler.FormatFlags = StringFormatFlags.NoClip
                graphics.TextRenderingHint = TextRenderingHint.AntiAlias
                graphics.SmoothingMode = SmoothingMode.HighQuality
                ' TextContrast is set only on the screen path; the printer path keeps the
                ' graphics object's own setting.
                graphics.TextContrast = 4
            End If
            'call to draw background
            'set up header and footer variable
            If Not BackgroundImage Is Nothing Then
                DrawBackground(graphics, offsetLeft, offsetTop, zoom)
            End If
            If Not Header Is Nothing Then
                ' The page number is set immediately before each draw, so the number this
                ' header holds afterwards is the one from the page that drew it last.
                Header.SetPageNumber(PageNumber)
                Header.Draw(graphics, zoom, offsetLeft, offsetTop, ruler)
            End If
            If Not Footer Is Nothing Then
                Footer.SetPageNumber(PageNumber)
                Footer.Draw(graphics, zoom, offsetLeft, offsetTop, ruler)
            End If
            For Each sectionSegment As PageSectionSegment In SectionSegments
                sectionSegment.Draw(graphics, offsetLeft, offsetTop, zoom, ruler, drawKey, toPrinter)
            Next
            ' The banner is added only when printing in evaluation mode; the on-screen preview
            ' never shows it. It is drawn last, so it paints over the background, footer and
            ' section content.
            If MyGlobalVariables.Evaluation Then
                If toPrinter Then
                    DrawEvaluationBanner(graphics, offsetLeft, offsetTop, zoom)
                End If
            End If
        Finally
            ' The same ruler is handed to the header, footer and every section segment. None
            ' of them may keep it after Draw returns, because it is disposed here.
            If Not ruler Is Nothing Then ruler.Dispose()
        End Try
    End Sub

    ''' <summary>Draws the background image if there is an image on the current page.</summary>
    Friend Sub DrawBackground(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
        'Check the image
        If BackgroundImage Is Nothing Then Exit Sub
        If BackgroundVisible = False Then Exit Sub
        'If image is set to print only on first page then check index of page. 
        'Exit Sub if page index is not 0 (first page)
        If BackgroundFirstPageOnly = True Then
            ' The first-page test uses the zero-based Index kept by PageCollection, not
            ' PageNumber. A page that moves to the front through insertion or removal gains
            ' the background.
            If Index <> 0 Then
                Exit Sub
            End If
        End If

        'Set size of image
        Dim imageSize As New RectangleF(0, 0, BackgroundImage.Width, BackgroundImage.Height)


        Dim backgroundUsrStart As Single
        Dim backgroundUsrTop As Single
        Dim backgroundUsrSizeWidth As Single
        Dim backgroundUsrSizeHeight As Single

        'If image is set to stretch depending on the offsets.
        Dim pageHeaderHeight As Integer
        If Not Header Is Nothing Then
            pageHeaderHeight = Header.Height
        End If
        Dim pageFooterHeight As Integer
        If Not Footer Is Nothing Then
            pageFooterHeight = Footer.Height
        End If

        ' Any value other than 1, 2 or 3 leaves all four coordinates at zero, so the
        ' destination rectangle is empty and nothing visible is drawn.
        Select Case BackgroundStretch
            Case 1 'printable area
                'stretch the image to span the printable area.
                backgroundUsrStart = PrintableAreaLeft * zoom - offsetLeft
                backgroundUsrTop = PrintableAreaTop * zoom - offsetTop
                backgroundUsrSizeWidth = PrintableAreaWidth * zoom
                backgroundUsrSizeHeight = PrintableAreaHeight * zoom
            Case 2 'content area
                backgroundUsrStart = InsideLeft * zoom - offsetLeft
                ' The header and footer heights come from the objects themselves, not from
                ' HeaderHeight and FooterHeight, so they agree only when AddHeader and
                ' AddFooter set those fields. With InsideTop 100, header 60, zoom 0.5 and
                ' offsetTop 20, the image top is (100 + 60) * 0.5 - 20 = 60.
                backgroundUsrTop = (InsideTop + pageHeaderHeight) * zoom - offsetTop
                backgroundUsrSizeWidth = InsideWidth * zoom
                ' With InsideHeight 900, header 60 and footer 40 at zoom 0.5, the image is
                ' (900 - 60 - 40) * 0.5 = 400 high, filling only the band between header and
                ' footer.
                backgroundUsrSizeHeight = (InsideHeight _
                                        - pageHeaderHeight _
                                        - pageFooterHeight) * zoom
            Case 3 'entire page
                'stretch the background image to span the entire page.
                backgroundUsrStart = -offsetLeft
                backgroundUsrTop = -offsetTop
                backgroundUsrSizeWidth = Width * zoom
                backgroundUsrSizeHeight = Height * zoom
        End Select

        'Set the area for the image
        Dim usrRect As New RectangleF( _
                    backgroundUsrStart, _
                    backgroundUsrTop, _
                    backgroundUsrSizeWidth, _
                    backgroundUsrSizeHeight)

        ' A failed image draw is swallowed, so the header, footer and section segments are
        ' still drawn on a page whose background could not be rendered.
        Try
            'Draw the image to the specified area.
            graphics.DrawImage(BackgroundImage, usrRect, _
                               imageSize, GraphicsUnit.Pixel)

        Catch argnullexcept As ArgumentNullException
            'Okay if image is null.
        Catch extexcept As ExternalException
            'If image has no real size withen image class, an error is thrown.
        End Try

    End Sub

    ''' <summary>Draws the evaluation banner on every printed page.</summary>
    Public Sub DrawEvaluationBanner(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, _
                                    ByVal zoom As Single)
        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")

        Dim bannerFormat As StringFormat = Nothing
        Dim bannerBrush As SolidBrush = Nothing
        Dim bannerFont As Font = Nothing

        Try
            bannerFormat = New StringFormat(StringFormat.GenericTypographic)
            bannerFormat.FormatFlags = StringFormatFlags.NoClip

            'THIS VERSION OF EVALUATION BANNER OVERWRITES ANY FOOTER OR BACKGROUND PICTURE
            bannerBrush = New SolidBrush(Color.FromArgb(212, 178, 178))
            bannerFont = FontUtilities.GetFullStyleSansSerifFont(28)

            Dim usrLeft As Integer = CInt((InsideLeft * zoom) - offsetLeft)
            ' The banner box is inset 200 units from the inside top. It is also 400 units
            ' shorter than the inside height, which leaves equal 200-unit bands above and
            ' below. With InsideTop 50, InsideHeight 1000 and zoom 1, it runs from 250 to 850.
            ' An InsideHeight below 400 makes the height negative.
            Dim usrTop As Integer = CInt(((InsideTop + 200) * zoom) - offsetTop)
            Dim usrWidth As Integer = CInt(InsideWidth * zoom)
            Dim usrHeight As Integer = CInt((InsideHeight - 400) * zoom)

            Dim rect As New Rectangle(usrLeft, usrTop, usrWidth, usrHeight)
            Dim bannerText As String = "VOCABULARY WORKSHEET FACTORY" + ControlChars.NewLine + _
                                "by Example Learning Company"
            'THREE SEPARATE DRAWSTRING ARE USED WITH THREE DIFFERENT VERTICAL STRING ALIGNMENTS TO PRODUCE
            'A SEMITRANSPARENT SERIES OF BOTTOM TO TOP SHADED SECTIONS
            bannerFormat.Alignment = StringAlignment.Center
            bannerFormat.LineAlignment = StringAlignment.Near
            graphics.DrawString(bannerText, bannerFont, bannerBrush, rect, bannerFormat)

            bannerFormat.LineAlignment = StringAlignment.Center
            graphics.DrawString(bannerText, bannerFont, bannerBrush, rect, bannerFormat)

            bannerFormat.LineAlignment = StringAlignment.Far
            graphics.DrawString(bannerText, bannerFont, bannerBrush, rect, bannerFormat)

        Finally
            ' All three objects start as Nothing, so a failure partway through setup disposes
            ' only what was actually created.
            If Not bannerBrush Is Nothing Then bannerBrush.Dispose()
            If Not bannerFont Is Nothing Then bannerFont.Dispose()
            If Not bannerFormat Is Nothing Then bannerFormat.Dispose()
        End Try
    End Sub

#End Region

End Class
''' <summary>This class is used for DisplayWorksheet Pages It contains a collection of Pages</summary>
Public Class PageCollection
    Inherits ObjectModel.Collection(Of Page)

    Public Sub New()
    End Sub

#Region "Public Methods"

    Public Overloads Sub Add(ByVal item As Page)
        If item Is Nothing Then Throw New ArgumentNullException("item")

        MyBase.Add(item)
        ' This overwrites the Index the Page constructor derived from its page number, so
        ' position in the collection decides Index. Calls made through a plain Collection(Of
        ' Page) reference reach the base Add and skip this renumbering.
        item.Index = Count - 1
    End Sub
    ''' <summary>Renumbering the pages after deletion </summary>
    Public Sub RemoveItemAt(ByVal index As Integer)
        MyBase.RemoveItem(index)
        ResetIndexing()
    End Sub
    ''' <summary>Renumbering the pages after insert </summary>
    Public Sub InsertBefore(ByVal index As Integer, ByVal item As Page)
        ' item must not be Nothing: ResetIndexing dereferences every item and would throw on
        ' it.
        MyBase.InsertItem(index, item)
        ResetIndexing()
    End Sub


    ''' <summary>Renumbering the pages after insert </summary>
    Public Sub InsertAfter(ByVal index As Integer, ByVal item As Page)
        ' Insert goes through the base class, so index + 1 must lie between 0 and Count. An
        ' index of Count - 1 appends, and -1 inserts at the front.
        Insert((index + 1), item)
        ResetIndexing()
    End Sub


#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Only Index is renumbered. PageNumber keeps its constructor value, so after inserts or
    ''' removals the two no longer differ by exactly one.
    ''' </summary>
    Private Sub ResetIndexing()
        Dim i As Integer = 0
        While i <= Count - 1
            Me.Items(i).Index = i
            i += 1
        End While
    End Sub

#End Region

End Class

''' <summary>This class represents a segment of a DisplayElement in worksheet order defined by the user 
''' and contained in a Page defined by the user,
''' created by assigning the DisplayElement to a Page.
''' In stack-of-blocks topdown title layout, the height of the segment equals the height of the whole displayelement.</summary>
''' <remarks>ss pane stack-of-blocks op This object is produced by assignment and at run time
''' should be disposed when the worksheet object is updated forcing reassignment.  At worksheet
''' generation time, they are subject to certain adjustments including ones for height and width of multicolumn segments
''' for purposes of boxdrawing and display.</remarks>
Public Class PageElementSegment

#Region "Member Variables"
    ''' <summary>indicates which element on the worksheet this is.</summary>
    Private _dataElementIndex As Integer
    ''' <summary>indicates page number.</summary>
    Private _pageNumber As Integer
    ''' <summary>father width of the element.</summary>
    Private _width As Integer
    ''' <summary>left coordinate of the element outer border.</summary>
    Private _left As Integer
    ''' <summary>top coordinate of the element outer border.</summary>
    Private _top As Integer
    ''' <summary>top coordinate of the element inside padding and outer border.</summary>
    Private _currentTop As Integer
    ''' <summary>height of the element as far at it has been laid out, its top includes outer border and padding.</summary>
    Private _height As Integer
    ''' <summary>left coordinate of the element inside padding and outer border.</summary>
    Private _paddedLeft As Integer
    ''' <summary>width of the element inside padding and outer border.</summary>
    Private _paddedWidth As Integer
    ''' <summary>hard space remaining is the number of hard pixels that all the stuff remaining in the
    ''' element can fit into without having to move to the next page.</summary>
    Private _spaceRemaining As Integer
    ''' <summary>soft space remaining is the number of hard pixels that all the stuff treated as
    ''' optional can fit into.</summary>
    Private _softSpaceRemaining As Integer
    ''' <summary>all the segment's various text parts in order, for all the element types</summary>
    Private _parts As New MyCollections.TCollection(Of PageElementPart)
    'concrete subclasses representing the parts include textlines and gridbands, spacing and answer bank parts are ignored

#Region "Properties from DisplayElement object to be used for segment layout and drawing"
    ''' <summary>background color for padded area</summary>
    Private _backgroundColor As System.Drawing.Color = Color.White
    ''' <summary>border to use in a top to bottom title title display</summary>
    Private _border As New BorderProperties
    ''' <summary>padding to use in a top to bottom title display: determines internal margins,
    ''' removing white space from input lines.</summary>
    Private _padding As New PaddingProperties
#Region "Answerbank properties from DisplayElement object"
    ''' <summary>background color for padded area in answer bank</summary>
    Private _answerBankBackgroundColor As System.Drawing.Color = Color.White
    ''' <summary>border to use in a top to bottom title title display in answer bank</summary>
    Private _answerBankBorder As New BorderProperties
    ''' <summary>padding to use in a top to bottom title display in answer bank</summary>
    Private _answerBankPadding As New PaddingProperties
#End Region
#End Region

#Region "Properties for print for an evaluation option"
    Private _okToPrintForEvaluation As Boolean
#End Region

#Region "Multicolumns"
    'Software will automatically reduce column width, if necessary, to guarantee unused space between columns
    Private _columnSpacing As Integer = 16

#End Region

#End Region

#Region "Properties"

    Public Property DataElementIndex() As Integer
        Get
            Return _dataElementIndex
        End Get
        Set(ByVal Value As Integer)
            _dataElementIndex = Value
        End Set
    End Property
    Public Property PageNumber() As Integer
        Get
            Return _pageNumber
        End Get
        Set(ByVal Value As Integer)
            _pageNumber = Value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property
    Public Property CurrentTop() As Integer
        Get
            Return _currentTop
        End Get
        Set(ByVal Value As Integer)
            _currentTop = Value
        End Set
    End Property
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property
    Public Property PaddedLeft() As Integer
        Get
            Return _paddedLeft
        End Get
        Set(ByVal Value As Integer)
            _paddedLeft = Value
        End Set
    End Property
    Public Property PaddedWidth() As Integer
        Get
            Return _paddedWidth
        End Get
        Set(ByVal Value As Integer)
            _paddedWidth = Value
        End Set
    End Property
    Public Property SpaceRemaining() As Integer
        Get
            Return _spaceRemaining
        End Get
        Set(ByVal Value As Integer)
            _spaceRemaining = Value
        End Set
    End Property
    Public Property SoftSpaceRemaining() As Integer
        Get
            Return _softSpaceRemaining
        End Get
        Set(ByVal Value As Integer)
            _softSpaceRemaining = Value
        End Set
    End Property
    Public ReadOnly Property Parts() As MyCollections.TCollection(Of PageElementPart)
        Get
            Return _parts
        End Get
    End Property


#Region "Properties from DisplayElement object"
    ''' <summary>background color for padded area</summary>
    Public Property BackgroundColor() As System.Drawing.Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _backgroundColor = Value
        End Set
    End Property
    ''' <summary>border to use in a top to bottom title title display</summary>
    Public Property Border() As BorderProperties
        Get
            Return _border
        End Get
        Set(ByVal Value As BorderProperties)
            _border = Value
        End Set
    End Property
    ''' <summary>padding to use in a top to bottom title display: determines internal margins,
    ''' removing white space from input lines.</summary>
    Public Property Padding() As PaddingProperties
        Get
            Return _padding
        End Get
        Set(ByVal Value As PaddingProperties)
            _padding = Value
        End Set
    End Property
#Region "Answerbank properties from DisplayElement object"
    ''' <summary>background color for padded area</summary>
    Public Property AnswerBankBackgroundColor() As System.Drawing.Color
        Get
            Return _answerBankBackgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _answerBankBackgroundColor = Value
        End Set
    End Property
    ''' <summary>border to use in a top to bottom title title display</summary>
    Public Property AnswerBankBorder() As BorderProperties
        Get
            Return _answerBankBorder
        End Get
        Set(ByVal Value As BorderProperties)
            _answerBankBorder = Value
        End Set
    End Property
    ''' <summary>padding to use in a top to bottom title display: determines internal margins,
    ''' removing white space from input lines.</summary>
    Public Property AnswerBankPadding() As PaddingProperties
        Get
            Return _answerBankPadding
        End Get
        Set(ByVal Value As PaddingProperties)
            _answerBankPadding = Value
        End Set
    End Property
#End Region
#End Region

#Region "Properties for print for an evaluation option"
    ''' <summary>True only (normal case) if the element segment on this page can be printed in evaluation version.</summary>
    Public Property OkToPrintForEvaluation() As Boolean
        Get
            Return _okToPrintForEvaluation
        End Get
        Set(ByVal Value As Boolean)
            _okToPrintForEvaluation = Value
        End Set
    End Property
#End Region

#Region "Multicolumns"
    ''' <summary>Space between multiple columns. Search for _columnSpacing</summary>
    Public Property ColumnSpacing() As Integer
        Get
            Return _columnSpacing
        End Get
        Set(ByVal Value As Integer)
            _columnSpacing = Value
        End Set
    End Property
#End Region
#End Region

#Region "Public Constructors"

    ''' <summary> 
    ''' Set up the area by copying width and left from the enclosing PageSectionSegment, and the top equal to the section's current top.
    ''' Set the spaceRemaining variable to the hard space in the section; set the softSpaceRemaining variable to the same.
    ''' In a top to bottom display, add top padding and border width to height, and add top padding and border width to top. Reduce paddedWidth 
    ''' by the left and right padding and border widths.</summary>
    ''' <param name="sectionSegment">the page segment to be used as a container.</param>
    ''' <param name="element">stores information on the element from the main Display object.</param>
    Friend Sub New(ByVal sectionSegment As PageSectionSegment, ByVal element As DisplayElement)
        'cumulative sum over the section
        DataElementIndex = element.DataElementIndex

        PageNumber = sectionSegment.PageNumber
        Left = sectionSegment.PaddedLeft
        Width = sectionSegment.PaddedWidth
        'properties from the element
        Padding = element.Padding
        BackgroundColor = element.BackgroundColor
        Border = element.Border
        AnswerBankBackgroundColor = element.AnswerBankBackgroundColor
        AnswerBankBorder = element.AnswerBankBorder
        AnswerBankPadding = element.AnswerBankPadding

        'adjust for paddedwidth and position of left edge
        PaddedLeft = Left + Padding.Left + Border.LineWidth
        PaddedWidth = Width - Padding.Left - Padding.Right - (Border.LineWidth * 2)
        'top and height will vary, but begin at the top of the last section
        Top = sectionSegment.CurrentTop
        ' Height starts with the top padding and border only. Finish adds the bottom pair, so
        ' the finished height is top padding + border + content + bottom padding + border.
        Height = Padding.Top + Border.LineWidth
        'currentTop will grow and spaceRemaining will shrink, so they start at the top of the new block, plus paddings and border.
        CurrentTop = sectionSegment.CurrentTop + Padding.Top + Border.LineWidth
        ' The bottom padding and border are reserved up front, so content can use all of
        ' SpaceRemaining and still leave room for Finish. With section space 600, padding 10
        ' top and bottom and LineWidth 2, this gives 600 - 10 - 10 - 4 = 576.
        SpaceRemaining = sectionSegment.SpaceRemaining - Padding.Top - Padding.Bottom - (Border.LineWidth * 2)
        SoftSpaceRemaining = SpaceRemaining

    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>add a declared space to the box</summary>
    Public Sub IncrementVerticalPositioning(ByVal increment As Integer)
        ' All four counters move together, so CurrentTop - Top always equals Height for an
        ' element segment.
        CurrentTop += increment
        Height += increment
        SpaceRemaining -= increment
        SoftSpaceRemaining -= increment
    End Sub
    ''' <summary>Give a PageElementSegment the capability to finish itself</summary>
    Public Sub Finish()
        ' Each call adds the bottom padding and border again, so call it once, after the last
        ' increment and before drawing.
        Height += (Padding.Bottom + Border.LineWidth)
    End Sub

    ''' <summary>Draws the background and border of this element segment, then each of its parts.</summary>
    Public Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                    ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean, ByVal toPrinter As Boolean)

        'draw background for segments first for taller segments
        DrawBackgroundAndBorder(graphics, offsetLeft, offsetTop, zoom)

        For Each elementPart As PageElementPart In Parts
            elementPart.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey, toPrinter)
        Next
    End Sub

#Region "Draw Background and Border"
    ''' <summary>Draw element segment background and border to a graphics object.  SegmentElement top and height
    ''' are the top and height in mycurrentsegment.</summary>
    Private Sub DrawBackgroundAndBorder(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, _
                                 ByVal zoom As Single)
        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")

        ' Height includes the bottom padding and border only after Finish has run; drawing an
        ' unfinished segment leaves them out.
        Dim viewTop As Integer = Top
        Dim viewBottom As Integer = Top + Height
        Dim viewLeft As Integer = Left
        Dim viewRight As Integer = Left + Width
        Dim boxWidth As Integer = Width
        Dim boxHeight As Integer = Height

        Dim leftBorder As Boolean = Border.Left
        Dim rightBorder As Boolean = Border.Right
        Dim topBorder As Boolean = Border.Top
        Dim bottomBorder As Boolean = Border.Bottom

        Dim lineWidth As Integer = Border.LineWidth
        Dim myColor As System.Drawing.Color = Border.MyColor

        'adding background and border to segment
        If Border.Rounded = False Then
            Utilities.DrawBackgroundRectangular(graphics, BackgroundColor, viewLeft, viewTop, boxWidth, boxHeight, _
                                                zoom, offsetLeft, offsetTop)
            Utilities.DrawBorderRectangular(graphics, viewLeft, viewRight, viewTop, viewBottom, _
                                            zoom, offsetLeft, offsetTop, leftBorder, rightBorder, _
                                            topBorder, bottomBorder, lineWidth, myColor)
        Else
            Utilities.DrawBackgroundRounded(graphics, BackgroundColor, viewLeft, viewTop, boxWidth, boxHeight, lineWidth, _
                                            zoom, offsetLeft, offsetTop)

            Utilities.DrawBorderRounded(graphics, viewLeft, viewRight, viewTop, viewBottom, _
                                      boxHeight, zoom, offsetLeft, offsetTop, _
                                      leftBorder, rightBorder, topBorder, bottomBorder, lineWidth, myColor)
        End If
    End Sub
#End Region

#End Region

End Class

''' <summary> This class represents a segmant of a Section defined by the user
''' and contained in a Page defined by the user. It is a 
''' container for elements defined by the user.  The elements themselves are contained in the current
''' segment of the current section of the current display worksheet, created by 
''' assigning a DisplaySection to a Page.</summary>
''' <remarks>ss pane stack-of-blocks op  These containers are produced by assignment and at run time
''' should be disposed when the worksheet object is updated forcing reassignment.  SectionSegments 
''' always adopt the size and shape of their host pages.</remarks>
Public Class PageSectionSegment

#Region "Private Variables"
    ''' <summary>Serial number including sections for easier searches.</summary>
    Private _index As Integer
    ''' <summary>Serial number of the host section delivered to this segment in assignment.  At runtime (on the page),
    ''' the host section no longer exists, except as a parameter in the constructor.</summary>
    Private _sectionIndex As Integer
    ''' <summary>Page number of the host page for this segment.</summary>
    Private _pageNumber As Integer

    ''' <summary>All the element segments derived from elements in the section represented here.</summary>
    Private _elementSegments As New MyCollections.TCollection(Of PageElementSegment)

    Private _currentElementSegment As PageElementSegment

    ''' <summary>Dimensioned here as width and height of the component*</summary>
    Private _width As Integer

    'Height is not read only so that page segment
    'heights can be a function of element segment heights
    Private _height As Integer
    ''' <summary>vertical coordinate in front of the next element segment or text line to be drawn in the device
    ''' coordinate system*</summary>
    Private _currentTop As Integer
    ''' <summary> HardSpaceRemaining is the number of hard pixels that all the stuff remaining in the page can
    ''' fit into without having to move to the next page.st</summary>
    Private _spaceRemaining As Integer
    ''' <summary> SoftSpaceRemaining is the number of hard pixels that all the stuff treated as optional
    ''' can fit into*</summary>
    Private _softSpaceRemaining As Integer
#Region "Left and Right adjusted for padding"
    ''' <summary>Left coordinate in front of the text of the next element segment or text line to be drawn in the device
    ''' coordinate system*</summary>
    Private _left As Integer
    Private _paddedLeft As Integer
    Private _paddedWidth As Integer
#End Region
    ''' <summary>upper left corner of the container extends to existing Top in the user coordinate system</summary>
    Private _top As Integer

    ''' <summary>
    ''' Padding and border default to fresh instances until the constructor replaces them with
    ''' the display section's values.
    ''' </summary>
    Private _padding As New Properties.Common.PaddingProperties
    Dim _border As New Properties.Common.BorderProperties
    Private _backgroundColor As System.Drawing.Color = Color.White
#End Region

#Region "Properties"
    ''' <summary>Serial number including sections for easier searches.</summary>
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal Value As Integer)
            _index = Value
        End Set
    End Property

    ''' <summary> Serial number of the host section delivered to this segment in assignment.  At runtime (on the page),
    ''' the host section no longer exists, except as a parameter in the constructor.</summary>
    Public Property SectionIndex() As Integer
        Get
            Return _sectionIndex
        End Get
        Set(ByVal Value As Integer)
            _sectionIndex = Value
        End Set
    End Property

    ''' <summary>Page number of the host page for this segment.</summary>
    Public Property PageNumber() As Integer
        Get
            Return _pageNumber
        End Get
        Set(ByVal Value As Integer)
            _pageNumber = Value
        End Set
    End Property

    ''' <summary>All element segments in the segment</summary>
    Public ReadOnly Property ElementSegments() As MyCollections.TCollection(Of PageElementSegment)
        Get
            Return _elementSegments
        End Get
    End Property

    'Used when adding parts or element segments to this collection.
    Public Property CurrentElementSegment() As PageElementSegment
        Get
            Return _currentElementSegment
        End Get
        Set(ByVal Value As PageElementSegment)
            _currentElementSegment = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    Public Property CurrentTop() As Integer
        Get
            Return _currentTop
        End Get
        Set(ByVal Value As Integer)
            _currentTop = Value
        End Set
    End Property

    Public Property SpaceRemaining() As Integer
        Get
            Return _spaceRemaining
        End Get
        Set(ByVal Value As Integer)
            _spaceRemaining = Value
        End Set
    End Property

    Public Property SoftSpaceRemaining() As Integer
        Get
            Return _softSpaceRemaining
        End Get
        Set(ByVal Value As Integer)
            _softSpaceRemaining = Value
        End Set
    End Property
#Region "Left and Right adjusted for padding"
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    Public Property PaddedLeft() As Integer
        Get
            Return _paddedLeft
        End Get
        Set(ByVal Value As Integer)
            _paddedLeft = Value
        End Set
    End Property

    Public Property PaddedWidth() As Integer
        Get
            Return _paddedWidth
        End Get
        Set(ByVal Value As Integer)
            _paddedWidth = Value
        End Set
    End Property
#End Region
    ''' <summary>upper left corner of the container extends to existing Top in the user coordinate system</summary>
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    Public Property Padding() As Properties.Common.PaddingProperties
        Get
            Return _padding
        End Get
        Set(ByVal Value As Properties.Common.PaddingProperties)
            _padding = Value
        End Set
    End Property

    Public Property Border() As Properties.Common.BorderProperties
        Get
            Return _border
        End Get
        Set(ByVal Value As Properties.Common.BorderProperties)
            _border = Value
        End Set
    End Property

    Public Property BackgroundColor() As System.Drawing.Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _backgroundColor = Value
        End Set
    End Property
#End Region

#Region "Public Constructor"
    ''' <summary>
    ''' This constructor is for creating this object for the page
    ''' from the DisplayDocument. First set the top at currentTop
    ''' get the top down navigator offset variables for the
    ''' stack of header components,then launch the stack for this
    ''' component *The primary difference between this and the main
    ''' program is that this is based on current page, not display
    ''' segment be sure not to initialize anything to 0 within the
    ''' constructor because this replaces the old one and loses all
    ''' variable values! </summary>
    ''' <param name="currentPage">the Page to which this container belongs.</param>
    ''' <param name="displaySection">the Section to which this container belongs.</param>
    Friend Sub New(ByVal currentPage As Page, ByVal displaySection As DisplaySection)

        ' PageNumber here takes the host page's zero-based Index, not Page.PageNumber, so
        ' every section and element segment built from it carries a zero-based page number,
        ' one less than the number printed in the header.
        PageNumber = currentPage.Index
        Width = currentPage.InsideWidth
        Left = currentPage.InsideLeft
        Top = currentPage.CurrentTop

        BackgroundColor = displaySection.BackgroundColor
        Border = displaySection.Border
        Padding = displaySection.Padding
        Border = displaySection.Border

        'get the index from the source
        SectionIndex = displaySection.Index
        ' The same padding arithmetic as the element segment: content starts inside the left
        ' padding and border, and the width loses both sides.
        PaddedLeft = Left + Padding.Left + Border.LineWidth
        PaddedWidth = Width - Padding.Left - Padding.Right - (Border.LineWidth * 2)

        Height = 0
        CurrentTop = Top + Padding.Top + Border.LineWidth
        'Use the remaining space on the page less the set amount to compensate for the heights
        'of the borders and padding
        SpaceRemaining = currentPage.SpaceRemaining - Padding.Top - Padding.Bottom - (Border.LineWidth * 2)
        SoftSpaceRemaining = SpaceRemaining
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>add a declared space to the object</summary>
    Public Sub IncrementVerticalPositioning(ByVal increment As Integer)
        ' SpaceRemaining and SoftSpaceRemaining shrink by the same amount, so the gap between
        ' them set at construction is kept.
        CurrentTop += increment
        SpaceRemaining -= increment
        SoftSpaceRemaining -= increment
        Height += increment
    End Sub
    ''' <summary>Give a page component the capability to finish itself</summary>
    Public Sub Finish()
        ' Each call adds the bottom padding and border again, so call it once after the last
        ' element segment is placed.
        Height += (Padding.Bottom + Border.LineWidth)
    End Sub

    ''' <summary>draw the section segment background, border, and element segments contained in it</summary>
    ''' <remarks>ss pane stack-of-blocks op</remarks>
    Public Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single,
                    ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean, ByVal toPrinter As Boolean)
        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")

        Dim viewTop As Integer = Top
        Dim viewLeft As Integer = Left
        Dim viewRight As Integer = Left + Width
        Dim boxWidth As Integer = Width
        Dim boxHeight As Integer = Height
        Dim viewBottom As Integer = Top + Height
        Dim leftBorder As Boolean = Border.Left
        Dim rightBorder As Boolean = Border.Right
        Dim topBorder As Boolean = Border.Top
        Dim bottomBorder As Boolean = Border.Bottom

        Dim lineWidth As Integer = Border.LineWidth
        Dim myColor As System.Drawing.Color = Border.MyColor

        ' The section background and border are drawn before its element segments, so those
        ' paint over it.
        If Not Border.Rounded Then
            Utilities.DrawBackgroundRectangular(graphics, BackgroundColor, viewLeft, viewTop, boxWidth, boxHeight, zoom, offsetLeft, offsetTop)
            Utilities.DrawBorderRectangular(graphics, viewLeft, viewRight, viewTop, viewBottom, _
                                            zoom, offsetLeft, offsetTop, leftBorder, rightBorder, _
                                            topBorder, bottomBorder, lineWidth, myColor)
        Else
            Utilities.DrawBackgroundRounded(graphics, BackgroundColor, viewLeft, viewTop, boxWidth, boxHeight, lineWidth, zoom, offsetLeft, offsetTop)
            Utilities.DrawBorderRounded(graphics, viewLeft, viewRight, viewTop, viewBottom, _
                                      boxHeight, zoom, offsetLeft, offsetTop, _
                                      leftBorder, rightBorder, topBorder, bottomBorder, lineWidth, myColor)
        End If

        ' Element segments are drawn in collection order, so a later segment paints over an
        ' earlier one where they overlap.
        For Each elementSegment As PageElementSegment In ElementSegments
            elementSegment.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey, toPrinter)
        Next

    End Sub

#End Region

End Class

''' <summary>
''' One word that must not be printed, stored as a single Word element in the same namespace
''' that ReadProperties selects on.
''' </summary>
Public Class BadWord

#Region "Member Variables"
    ''' <summary>A word meant to be a bad word that shouldn't be printed</summary>
    Private _text As String = String.Empty
#End Region

#Region "Properties"
    ''' <summary>The text word saved in the XMLList.xml file under BadWords tag</summary>
    ''' <value>Any word entity</value>
    ''' <returns>String</returns>
    <Browsable(True)> Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

#End Region
    ''' <summary>Writes current settings to an xml file using an XMLTextWriter.</summary>
    ''' <param name="writer">The XMLTextWriter.</param>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

        ' A Nothing writer writes nothing and is returned as Nothing. Otherwise the same
        ' writer is returned so calls can be chained.
        If Not writer Is Nothing Then

            'Names for current properties will refer to their location within the XMLList.xml file.
            writer.WriteStartElement("Word", "http://www.zallalor.com")
            writer.WriteValue(Text)

            writer.WriteEndElement()

        End If

        Return writer

    End Function

    ''' <summary>Reads the settings from the XMLList.xml file and writes them to the individual badword objects in the list.</summary>
    ''' <param name="myIterator">The XMLPathNavigator Iterator</param>
    Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

        If Not myIterator Is Nothing Then

            ' matchSelf is True because the collection passes an iterator positioned on the
            ' child element itself. A Word child is therefore read from itself. For any other
            ' child, the first Word beneath it is read.
            Dim displayBadWordIterator As System.Xml.XPath.XPathNodeIterator = myIterator.Current.SelectDescendants("Word", "http://www.zallalor.com", True)

            displayBadWordIterator.MoveNext()

            'Names for current properties will refer to their location within the XMLList.xml file.

            Text = displayBadWordIterator.Current.Value

        End If

    End Sub

End Class

''' <summary>
''' The list of words that must not be printed, written and read as one BadWordCollection
''' element whose children are Word elements.
''' </summary>
Public Class BadWordCollection
    Inherits System.Collections.ObjectModel.Collection(Of BadWord)

#Region "Member Variables"
    'The collection is used to determine whether the user is trying to put profanity on a worksheet.
    Private _filePath As String = String.Empty
#End Region

#Region "Properties"
    ''' <summary> The BadWords.xml file path for public vocabs since I care about those more than the
    ''' custom ones which may be filled in with what ever they want to. </summary>
    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property

#End Region

    ''' <summary>Writes current badword's settings to an xml file using an XMLTextWriter.</summary>
    ''' <param name="writer">The XMLTextWriter.</param>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter

        If Not writer Is Nothing Then

            'Writes settings for all badwords from the badword collection.
            writer.WriteStartElement("BadWordCollection", "http://www.zallalor.com")

            ' Words are written in collection order. Reading appends them in document order,
            ' so a write followed by a read into an empty collection keeps the order.
            For Each currentBadWord As BadWord In Me
                currentBadWord.WriteProperties(writer)
            Next

            writer.WriteEndElement()

        End If

        Return writer

    End Function

    ''' <summary> Reads the settings from the XMLList.xml file and writes them to the individual badword collection.</summary>
    ''' <param name="myIterator">The XMLPathNavigator Iterator</param>
    Public Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)

        If Not myIterator Is Nothing Then

            ' matchSelf is True so a navigator already positioned on the BadWordCollection
            ' element still finds it. Only the first such element is read.
            Dim badWordIterator As System.Xml.XPath.XPathNodeIterator = myIterator.Current.SelectDescendants("BadWordCollection", "http://www.zallalor.com", True)

            ' Count walks a copy of the iterator without moving this one. When no
            ' BadWordCollection exists, the collection is left exactly as it was.
            If badWordIterator.Count = 0 Then Exit Sub

            badWordIterator.MoveNext()

            'Names for current properties will refer to their location within the XMLList.xml file.
            Dim enumerator As System.Xml.XPath.XPathNodeIterator = badWordIterator.Current.SelectChildren(System.Xml.XPath.XPathNodeType.Element)

            While enumerator.MoveNext()

                ' Each child gets a fresh BadWord, so one entry's text never carries over into
                ' the next.
                Dim newWord As New BadWord
                newWord.ReadProperties(enumerator)
                ' Adding through Items puts the word straight into the inner list, bypassing
                ' the collection's InsertItem.
                Me.Items.Add(newWord)

            End While

        End If

    End Sub

End Class
