Imports System.Drawing.Drawing2D
Imports System.IO
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.Components

''' <summary>
''' The rules the shared types carry: the settings file written and read back by reflection, the
''' keyed label and line collections copied deeply, and the box helpers drawing where they should.
''' </summary>
Public Class SharedTypesTests

    ''' <summary>
    ''' The program's settings written to the settings file (under HOME's config folder) and read
    ''' by a fresh instance: fonts, colours, enums, numbers, strings, the nested sections (some
    ''' written under a fixed name) and the recent-file lists come back.
    ''' </summary>
    <Fact>
    Public Sub SettingsWriteThenReadGiveThemBack()
        Dim settingsFile As String = FileUtilities.AcquireApplicationDataFolder() & "\appsettings.xml"
        Dim before As Byte() = If(File.Exists(settingsFile), File.ReadAllBytes(settingsFile), Nothing)
        Try
            Dim saved As New MyApplicationSettings
            saved.DefaultTitlesFont = New Font(FontFamily.GenericSerif, 17.5F, FontStyle.Bold Or FontStyle.Italic)
            saved.DefaultKeyColor = Color.FromArgb(255, 12, 34, 56)
            saved.DefaultWordBanksColor = Color.DarkOrange
            saved.DefaultAnswerLineDashStyle = DashStyle.DashDot
            saved.BarItemsWidth = 321
            saved.AutoSpellchecker = True
            saved.DocumentsFolder = "/tmp/a & <b> folder"
            saved.AppWindowLocationSize.Width = 777
            saved.EpigraphsEditorLocationSize.Top = 55
            saved.MyPrintDialogSettings.PrintAnswerKeys = 3
            saved.MyPrintDialogSettings.Collate = False
            saved.Numbering.MyFont = New Font(FontFamily.GenericMonospace, 9.0F, FontStyle.Underline)
            saved.MyFontActivations.Titles = True
            saved.MyColorActivations.Numbering = True
            saved.RecentDocuments.Add(New RecentDocument With {.FilePath = "/d/one.vws", .FileName = "one.vws", .FileFolder = "/d"})
            saved.RecentDocuments.Add(New RecentDocument With {.FilePath = "/d/two.vws", .FileName = "two.vws", .FileFolder = "/d"})
            saved.RecentWordLists.Add(New RecentWordList With {.FilePath = "/w/animals.vwl", .FileName = "animals.vwl"})
            saved.WriteProperties()

            Dim loaded As New MyApplicationSettings
            loaded.ReadProperties()
            Assert.Equal(saved.DefaultTitlesFont, loaded.DefaultTitlesFont)
            Assert.Equal(saved.Numbering.MyFont, loaded.Numbering.MyFont)
            Assert.Equal(saved.DefaultKeyColor.ToArgb, loaded.DefaultKeyColor.ToArgb)
            Assert.Equal(Color.DarkOrange, loaded.DefaultWordBanksColor)
            Assert.Equal(DashStyle.DashDot, loaded.DefaultAnswerLineDashStyle)
            Assert.Equal(321, loaded.BarItemsWidth)
            Assert.True(loaded.AutoSpellchecker)
            Assert.Equal(saved.DocumentsFolder, loaded.DocumentsFolder)
            Assert.Equal(777, loaded.AppWindowLocationSize.Width)
            Assert.Equal(55, loaded.EpigraphsEditorLocationSize.Top)
            Assert.Equal(3, loaded.MyPrintDialogSettings.PrintAnswerKeys)
            Assert.False(loaded.MyPrintDialogSettings.Collate)
            Assert.True(loaded.MyFontActivations.Titles)
            Assert.False(loaded.MyFontActivations.Numbering)
            Assert.True(loaded.MyColorActivations.Numbering)
            Assert.Equal(New String() {"/d/one.vws", "/d/two.vws"}, loaded.RecentDocuments.Select(Function(r) r.FilePath).ToArray())
            Assert.Equal("two.vws", loaded.RecentDocuments(1).FileName)
            Assert.Equal(1, loaded.RecentWordLists.Count)
            Assert.IsType(Of RecentWordList)(loaded.RecentWordLists(0))
            Assert.Equal("animals.vwl", loaded.RecentWordLists(0).FileName)
            Assert.Equal(0, loaded.RecentTextFiles.Count)
        Finally
            If before Is Nothing Then
                File.Delete(settingsFile)
            Else
                File.WriteAllBytes(settingsFile, before)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clone of the keyed collections gives a collection of the same type whose members are new
    ''' copies found by the same keys: changing a copy leaves the original alone.
    ''' </summary>
    <Fact>
    Public Sub KeyedCollectionsCloneDeeplyByKey()
        Dim labels As New XLabelCollection
        labels.Add(New XLabel With {.Text = "first", .Left = 10}, "A")
        labels.Add(New XLabel With {.Text = "second", .Left = 20}, "B")
        Dim labelCopy As XLabelCollection = Assert.IsType(Of XLabelCollection)(labels.Clone())
        Assert.Equal(2, labelCopy.Count)
        Assert.NotSame(labels("B"), labelCopy("b"))
        Assert.Equal("second", labelCopy("b").Text)
        labelCopy("A").Text = "changed"
        labelCopy("A").Left = 99
        Assert.Equal("first", labels("A").Text)
        Assert.Equal(10, labels("A").Left)

        Dim lines As New XLineCollection
        lines.Add(New XLine With {.X1 = 1, .X2 = 50}, "Under")
        lines.Add(New XLine With {.X1 = 2, .X2 = 60}, "Over")
        Dim lineCopy As XLineCollection = Assert.IsType(Of XLineCollection)(lines.Clone())
        Assert.Equal(2, lineCopy.Count)
        Assert.NotSame(lines("Over"), lineCopy("Over"))
        Assert.Equal(60, lineCopy("over").X2)
        lineCopy("Under").X2 = 5
        Assert.Equal(50, lines("Under").X2)
    End Sub

    ''' <summary>
    ''' The box helpers as the answer banks and page parts call them (background first, then the
    ''' border, zoomed and moved by the offsets): the border colour lies on the box edge and inside
    ''' its line width, the background fills the inside, and outside the box stays white; the
    ''' rounded box leaves its corner empty.
    ''' </summary>
    <Fact>
    Public Sub BoxHelpersDrawBorderOnTheEdgeAndBackgroundInside()
        ' A box from (30, 20) to (130, 80) at zoom 2, moved 10 left and 20 up: drawn from
        ' (50, 20) to (250, 140), with a line 3 wide, 6 pixels at zoom 2.
        For Each rounded As Boolean In {False, True}
            Using bmp As New Bitmap(300, 200)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    If rounded Then
                        Utilities.DrawBackgroundRounded(g, Color.Yellow, 30, 20, 100, 60, 3, 2.0F, 10, 20)
                        Utilities.DrawBorderRounded(g, 30, 130, 20, 80, 60, 2.0F, 10, 20, True, True, True, True, 3, Color.Blue)
                    Else
                        Utilities.DrawBackgroundRectangular(g, Color.Yellow, 30, 20, 100, 60, 2.0F, 10, 20)
                        Utilities.DrawBorderRectangular(g, 30, 130, 20, 80, 2.0F, 10, 20, True, True, True, True, 3, Color.Blue)
                    End If
                End Using
                Dim kind As String = If(rounded, "rounded", "rectangular")
                ' the middle of each side, inside the edge (the line lies within the box)
                For Each p As Point In {New Point(55, 80), New Point(245, 80), New Point(150, 25), New Point(150, 135)}
                    Assert.True(bmp.GetPixel(p.X, p.Y).ToArgb = Color.Blue.ToArgb, kind & " border at " & p.ToString)
                Next
                ' inside the line width the background shows
                For Each p As Point In {New Point(150, 80), New Point(60, 80), New Point(150, 130)}
                    Assert.True(bmp.GetPixel(p.X, p.Y).ToArgb = Color.Yellow.ToArgb, kind & " background at " & p.ToString)
                Next
                ' just outside the box
                For Each p As Point In {New Point(48, 80), New Point(252, 80), New Point(150, 18), New Point(150, 142)}
                    Assert.True(bmp.GetPixel(p.X, p.Y).ToArgb = Color.White.ToArgb, kind & " outside at " & p.ToString)
                Next
                Dim corner As Integer = bmp.GetPixel(52, 22).ToArgb
                If rounded Then
                    Assert.True(corner = Color.White.ToArgb, "rounded corner " & Color.FromArgb(corner).ToString)
                Else
                    Assert.True(corner = Color.Blue.ToArgb, "square corner " & Color.FromArgb(corner).ToString)
                End If
            End Using
        Next
    End Sub

End Class
