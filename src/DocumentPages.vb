Imports ZallaLor.VocabularyWF5.Properties.Common

''' <summary>
''' The printed pages of one document. The page size, margins and printable area come from
''' PrintSettings (hundredths of an inch, the System.Drawing.Printing unit). Every page gets its
''' own clone of the header and footer, so each can carry its own page number, and the background
''' settings of the document. AssignPages lays the sections of a DocumentDisplay out on the pages
''' as section segments, element segments and element parts.
''' </summary>
Public Class DocumentPages

#Region "Member Variables"
    Private _pages As New PageCollection
    Private _printSettings As New PrintSettings
    Private _header As DocumentHeader
    Private _footer As DocumentFooter
    Private _background As BackgroundProperties
    ''' <summary>Running number of the section segments of the last assignment.</summary>
    Private m_sectionSegmentCount As Integer
    ''' <summary>True once something has been placed on the page being filled.</summary>
    Private m_pageHasContent As Boolean
#End Region

#Region "Properties"
    Public ReadOnly Property Pages() As PageCollection
        Get
            Return _pages
        End Get
    End Property

    Public Property PrintSettings() As PrintSettings
        Get
            Return _printSettings
        End Get
        Set(ByVal value As PrintSettings)
            _printSettings = value
        End Set
    End Property

    ''' <summary>The header built by ConstructHeader; every page draws its own clone of it.</summary>
    Public ReadOnly Property Header() As DocumentHeader
        Get
            Return _header
        End Get
    End Property

    ''' <summary>The footer built by ConstructFooter; every page draws its own clone of it.</summary>
    Public ReadOnly Property Footer() As DocumentFooter
        Get
            Return _footer
        End Get
    End Property

    ''' <summary>Background (watermark) settings copied to every new page. Nothing means none.</summary>
    Public Property Background() As BackgroundProperties
        Get
            Return _background
        End Get
        Set(ByVal value As BackgroundProperties)
            _background = value
        End Set
    End Property

    ''' <summary>Width of the page as it lies (paper width, or paper height in landscape).</summary>
    Public ReadOnly Property PageWidth() As Integer
        Get
            Return PrintSettings.BoundsWidth
        End Get
    End Property

    Public ReadOnly Property PageHeight() As Integer
        Get
            Return PrintSettings.BoundsHeight
        End Get
    End Property

    ''' <summary>The area inside the margins, where header, footer and sections go.</summary>
    Public ReadOnly Property InsideLeft() As Integer
        Get
            Return PrintSettings.MarginsLeft
        End Get
    End Property

    Public ReadOnly Property InsideTop() As Integer
        Get
            Return PrintSettings.MarginsTop
        End Get
    End Property

    Public ReadOnly Property InsideWidth() As Integer
        Get
            Return PageWidth - PrintSettings.MarginsLeft - PrintSettings.MarginsRight
        End Get
    End Property

    Public ReadOnly Property InsideHeight() As Integer
        Get
            Return PageHeight - PrintSettings.MarginsTop - PrintSettings.MarginsBottom
        End Get
    End Property
#End Region

#Region "Header and Footer"
    ''' <summary>Builds the header on top of the inside area from the document's header settings.</summary>
    Public Sub ConstructHeader(ByVal headerProperties As DocumentHeaderProperties)
        _header = New DocumentHeader
        _header.Build(InsideLeft, InsideTop, InsideWidth, headerProperties)
    End Sub

    ''' <summary>Builds the footer upward from the bottom of the inside area.</summary>
    Public Sub ConstructFooter(ByVal footerProperties As DocumentFooterProperties)
        _footer = New DocumentFooter
        _footer.Build(InsideLeft, InsideTop + InsideHeight, InsideWidth, footerProperties)
    End Sub
#End Region

#Region "Pages"
    ''' <summary>
    ''' Appends an empty page: size and printable area from PrintSettings, a clone of the header
    ''' and footer when they are visible and the page number has reached their StartPage, and the
    ''' background. The page's vertical positioning is set, ready for sections.
    ''' </summary>
    Public Function AddNewPage() As Page
        Dim pageNumber As Integer = Pages.Count + 1

        ' A printable area that was never read from a printer is taken as the whole page.
        Dim areaLeft As Integer = PrintSettings.PrintableAreaLeft
        Dim areaTop As Integer = PrintSettings.PrintableAreaTop
        Dim areaWidth As Integer = PrintSettings.PrintableAreaWidth
        Dim areaHeight As Integer = PrintSettings.PrintableAreaHeight
        If areaWidth = 0 OrElse areaHeight = 0 Then
            areaLeft = 0
            areaTop = 0
            areaWidth = PageWidth
            areaHeight = PageHeight
        End If

        Dim newPage As New Page(InsideWidth, InsideHeight, InsideLeft, InsideTop, PageWidth, PageHeight, _
                                areaLeft, areaTop, areaWidth, areaHeight, pageNumber)
        newPage.Key = "Page " & CStr(pageNumber)

        If _header IsNot Nothing AndAlso _header.Visible AndAlso pageNumber >= _header.StartPage Then
            newPage.AddHeader(DirectCast(_header.Clone, DocumentHeader))
        End If
        If _footer IsNot Nothing AndAlso _footer.Visible AndAlso pageNumber >= _footer.StartPage Then
            newPage.AddFooter(DirectCast(_footer.Clone, DocumentFooter))
        End If

        If _background IsNot Nothing Then
            newPage.BackgroundImage = _background.MyBackgroundImage
            newPage.BackgroundStretch = _background.Stretch
            newPage.BackgroundFirstPageOnly = _background.FirstPageOnly
            newPage.BackgroundVisible = _background.Visible
        End If

        newPage.SetInitialVerticalPositioning()
        Pages.Add(newPage)
        m_pageHasContent = False
        Return newPage
    End Function
#End Region

#Region "Pagination"
    ''' <summary>
    ''' Lays the display sections out on new pages, top to bottom. A section that begins on a new
    ''' page, an element forced to the next page, and an element kept together that does not fit
    ''' in the space left, start a new page unless the page is still empty. Otherwise an element is
    ''' split between its display stacks where the next stack does not fit. There is always at
    ''' least one page.
    ''' </summary>
    Public Sub AssignPages(ByVal display As DocumentDisplay)
        If display Is Nothing Then Throw New ArgumentNullException("display")

        Pages.Clear()
        m_sectionSegmentCount = 0
        Dim currentPage As Page = AddNewPage()

        For Each displaySection As DisplaySection In display.Sections
            If displaySection.BeginOnNewPage AndAlso m_pageHasContent Then
                currentPage = AddNewPage()
            End If

            Dim sectionSegment As PageSectionSegment = StartSectionSegment(currentPage, displaySection)

            For Each displayElement As DisplayElement In displaySection.Column.Elements
                If m_pageHasContent AndAlso _
                   (displayElement.ForceToNextPage OrElse _
                   (displayElement.KeepTogether AndAlso displayElement.Height > sectionSegment.SpaceRemaining)) Then
                    FinishSectionSegment(currentPage, sectionSegment, True)
                    currentPage = AddNewPage()
                    sectionSegment = StartSectionSegment(currentPage, displaySection)
                End If

                Dim elementSegment As New PageElementSegment(sectionSegment, displayElement)
                Dim part As New PageElementPart(elementSegment, displayElement)

                For Each stack As DisplayStack In displayElement.DisplayStacks
                    If stack.Height > part.SpaceRemaining AndAlso m_pageHasContent Then
                        'close what is on this page and go on with the element on the next one
                        FinishElementSegment(sectionSegment, elementSegment, part, True)
                        FinishSectionSegment(currentPage, sectionSegment, True)
                        currentPage = AddNewPage()
                        sectionSegment = StartSectionSegment(currentPage, displaySection)
                        elementSegment = New PageElementSegment(sectionSegment, displayElement)
                        part = New PageElementPart(elementSegment, displayElement)
                    End If

                    part.AddStackItems(stack, currentPage.Index)
                    m_pageHasContent = True
                Next

                FinishElementSegment(sectionSegment, elementSegment, part, False)
                m_pageHasContent = True
            Next

            FinishSectionSegment(currentPage, sectionSegment, False)
            m_pageHasContent = True
        Next
    End Sub

    Private Function StartSectionSegment(ByVal currentPage As Page, ByVal displaySection As DisplaySection) As PageSectionSegment
        Dim sectionSegment As New PageSectionSegment(currentPage, displaySection)
        sectionSegment.Index = m_sectionSegmentCount
        m_sectionSegmentCount += 1
        currentPage.CurrentSectionSegment = sectionSegment
        Return sectionSegment
    End Function

    ''' <summary>
    ''' Adds the part to its element segment and the finished element segment to the section
    ''' segment. At a page break, an element of which nothing landed on this page is left off it.
    ''' </summary>
    Private Shared Sub FinishElementSegment(ByVal sectionSegment As PageSectionSegment, _
                                            ByVal elementSegment As PageElementSegment, _
                                            ByVal part As PageElementPart, _
                                            ByVal isPageBreak As Boolean)
        If isPageBreak AndAlso part.Items.Count = 0 AndAlso part.Height = 0 Then Return

        part.Index = elementSegment.Parts.Count
        elementSegment.Parts.Add(part)
        elementSegment.IncrementVerticalPositioning(part.Height)
        elementSegment.Finish()
        sectionSegment.CurrentElementSegment = elementSegment
        sectionSegment.ElementSegments.Add(elementSegment)
        sectionSegment.IncrementVerticalPositioning(elementSegment.Height)
    End Sub

    ''' <summary>
    ''' The section segment's height runs from its top to below its last element segment,
    ''' including the padding and border on both sides. At a page break, a section of which no
    ''' element landed on this page is left off it.
    ''' </summary>
    Private Shared Sub FinishSectionSegment(ByVal currentPage As Page, _
                                            ByVal sectionSegment As PageSectionSegment, _
                                            ByVal isPageBreak As Boolean)
        If isPageBreak AndAlso sectionSegment.ElementSegments.Count = 0 Then Return

        sectionSegment.Height = sectionSegment.CurrentTop - sectionSegment.Top
        sectionSegment.Finish()
        currentPage.SectionSegments.Add(sectionSegment)
        currentPage.IncrementVerticalPositioning(sectionSegment.Height)
    End Sub
#End Region

End Class
