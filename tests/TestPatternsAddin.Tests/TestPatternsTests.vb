Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Tools.Ribbon
Imports Test_Patterns_Add_in
Imports Xunit

''' <summary>
''' Drives the add-in end to end. Each test opens a deck through Host, loads the ribbon and clicks
''' controls by name through Run, then checks the resulting slides, tags and shapes. AllShapes
''' flattens groups, so assertions can reach shapes nested inside the single group each pattern
''' draws. Expected values are geometry worked from the slide size; a 960 by 540 deck, for instance,
''' is named 16:9. PATH is changed only around the click and is restored in a Finally block.
''' </summary>
Public Class TestPatternsTests

    ''' <summary>
    ''' Opens a deck in the host example, loads the add-in into it and clicks each item given.
    ''' </summary>
    Private Shared Function Run(app As Application, ParamArray clicks As String()) As Application
        ' Clicks run in the order given, all on this one loaded ribbon. The same app is returned
        ' so that callers can chain straight into ActivePresentation.
        Dim ribbon = Host.LoadAddIn(app)
        For Each name In clicks
            Host.Click(ribbon, name)
        Next
        Return app
    End Function

    ''' <summary>
    ''' Walks depth first and yields each shape before its members. Recursion ends wherever
    ''' GroupItems yields nothing.
    ''' </summary>
    Private Shared Iterator Function AllShapes(shapes As IEnumerable(Of Shape)) As IEnumerable(Of Shape)
        For Each shape In shapes
            Yield shape
            For Each member In AllShapes(shape.GroupItems)
                Yield member
            Next
        Next
    End Function

    <Fact>
    Public Sub AspectRatioIsNamedWhenItMatchesAndElseGivenToTwoDecimals()
        ' With the invariant culture the decimal separator is a point, so 1000/700 ≈ 1.4286 prints
        ' as "1.43".
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Assert.Equal("16:9", GetAspectRatioString(960, 540))
        Assert.Equal("4:3", GetAspectRatioString(720, 540))
        ' 960:540 and 720:540 reduce to named ratios, but 1000:700 does not, so it falls to the
        ' two-decimal form.
        Assert.Equal("1.43:1", GetAspectRatioString(1000, 700))
    End Sub

    <Fact>
    Public Sub LoadingTheAddInPutsTheTestPatternGroupOnTheHomeTab()
        Dim ribbon = Host.LoadAddIn(Host.Open(960, 540, 1))

        ' The ribbon returned by loading must be the very instance Globals exposes.
        Assert.Same(ribbon, Globals.Ribbons.Ribbon1)
        Dim homeTab = ribbon.Tabs.Single()
        Assert.Equal(RibbonControlIdType.Office, homeTab.ControlId.ControlIdType)
        Assert.Equal("TabHome", homeTab.ControlId.OfficeId)
        Dim group = homeTab.Groups.Single()
        Assert.Equal("Test Pattern", group.Label)
        Assert.Equal("after GroupSlides", group.Position.ToString())
        Dim gallery = group.Items.OfType(Of RibbonGallery)().Single()
        ' Ten items, so index 9 is the last one.
        Assert.Equal(10, gallery.Items.Count)
        Assert.Equal("Sweep (horizontal)", gallery.Items(9).Label)
        Assert.All(gallery.Items, Sub(item) Assert.NotNull(item.Image))
        Assert.Equal("btn_Website", gallery.Buttons.Single().Name)
    End Sub

    ''' <summary>
    ''' Mono looks for the address as a program on PATH before it turns to a URL handler, so a
    ''' script placed there under the address records that Process.Start reached it.
    ''' </summary>
    <Fact>
    Public Sub WebsiteButtonStartsTheAddInsPage()
        ' A random folder keeps separate runs from sharing the record file.
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Path.Combine keeps "http:" as a folder of its own. The script's path then spells the
        ' page address beneath the temp folder.
        Dim page = Path.Combine(folder, "http:", "www.lanriria.co.uk", "testpatterns.html")
        Dim record = Path.Combine(folder, "started")
        Directory.CreateDirectory(Path.GetDirectoryName(page))
        ' The script writes its own invoked name ($0) into the record file, and that is what the
        ' final assertion reads.
        File.WriteAllText(page, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & record & """" & vbLf)
        Process.Start("chmod", "+x """ & page & """").WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        ' The folder is put first so it is searched before any other PATH entry.
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Try
            Run(Host.Open(960, 540, 1), "btn_Website")
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try

        ' Process.Start can return before the script has run, so this polls for up to ten seconds.
        ' If the record never appears, ReadAllText throws and the test fails.
        Dim waited = Stopwatch.StartNew()
        While Not File.Exists(record) AndAlso waited.Elapsed.TotalSeconds < 10
            Thread.Sleep(50)
        End While
        ' $0 is the PATH folder joined to the command exactly as started, so the address keeps its
        ' double slash.
        Assert.Equal(folder & "/http://www.lanriria.co.uk/testpatterns.html", File.ReadAllText(record).Trim())
    End Sub

    <Fact>
    Public Sub TestPatternItemInsertsTheFullChartAfterTheSelectedSlide()
        Dim app = Host.Open(960, 540, 2)
        ' In a two-slide deck the new slide lands at position 2, after the selection, which pushes
        ' the old second slide to 3.
        Dim slide = Run(app, "0").ActivePresentation.Slides(2)

        Assert.Equal(3, app.ActivePresentation.Slides.Count)
        Assert.Equal("True", slide.Tags("TestPattern"))
        Assert.Equal("0", slide.Tags("TestPatternType"))
        Assert.Equal(0, GetSlideTagTestPattern(slide))
        Assert.Equal(MsoTriState.msoFalse, slide.FollowMasterBackground)
        ' Masking to the low 24 bits compares only the colour, here 0x404040.
        Assert.Equal(&H404040, slide.Background.Fill.ForeColor.RGB And &HFFFFFF)
        Assert.Equal(MsoTriState.msoFalse, slide.DisplayMasterShapes)
        Assert.Equal(MsoShapeType.msoGroup, slide.Shapes.Cast(Of Shape)().Single().Type)

        Dim shapes = AllShapes(slide.Shapes).ToList()
        Dim verticals = shapes.Where(Function(s) s.Name Like "Grid3*v").ToList()
        ' 27 lines from 12 to 948 give a spacing of (948−12)/26 = 36. The heavier line at 480 is
        ' the slide's horizontal centre.
        Assert.Equal(27, verticals.Count)
        Assert.Equal(12, verticals.First().Left)
        Assert.Equal(948, verticals.Last().Left)
        Assert.Equal(2, verticals.Single(Function(s) s.Left = 480).Line.Weight)
        Dim circle = shapes.Single(Function(s) s.Name Like "Oval *")
        ' The centre works out as 228.25 + 503.75/2 = 480.125 across and 18.25 + 251.875 = 270.125
        ' down, which is about the middle of 960 by 540.
        Assert.Equal({228.25F, 18.25F, 503.75F, 503.75F}, {circle.Left, circle.Top, circle.Width, circle.Height})
        Assert.Contains(shapes, Function(s) s.TextFrame.TextRange.Text = "Aspect Ratio: 16:9")
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    <InlineData(5)>
    <InlineData(6)>
    <InlineData(7)>
    <InlineData(8)>
    <InlineData(9)>
    Public Sub EachOtherItemDrawsOneGroupWithTheLogoInTheLowerRight(index As Integer)
        ' Uses a 720 by 540 deck, with the gallery index as the control name.
        Dim slide = Run(Host.Open(720, 540, 1), index.ToString()).ActivePresentation.Slides(2)

        Assert.Equal(index, GetSlideTagTestPattern(slide))
        Assert.Equal(MsoShapeType.msoGroup, slide.Shapes.Cast(Of Shape)().Single().Type)
        Dim logo = AllShapes(slide.Shapes).Single(Function(s) s.Name = "Logo")
        ' The logo's right edge sits flush with the 720-point slide width.
        Assert.Equal(720, logo.Left + logo.Width)
    End Sub

    <Fact>
    Public Sub WithoutASelectedSlideTheSlideViewIsTriedThenTheFirstPositionAndTheViewComesBack()
        Dim app = Host.Open(960, 540, 2)
        ' With no slide selected, the insert must fall back. The slide still lands at position 2
        ' and the view ends as normal.
        app.ActiveWindow.Selection.Slide = Nothing
        Run(app, "12")
        Assert.Equal(12, GetSlideTagTestPattern(app.ActivePresentation.Slides(2)))
        Assert.Equal(PpViewType.ppViewNormal, app.ActiveWindow.ViewType)

        ' With zero slides, the pattern becomes the only slide, at position 1.
        app = Run(Host.Open(960, 540, 0), "12")
        Assert.Equal(1, app.ActivePresentation.Slides.Count)
        Assert.Equal(12, GetSlideTagTestPattern(app.ActivePresentation.Slides(1)))
        Assert.Equal(PpViewType.ppViewNormal, app.ActiveWindow.ViewType)
    End Sub

    ''' <summary>
    ''' The stand-in numbers a slide's shapes as they are added, so the final group's number tells
    ''' whether the layout's two placeholders were added (and deleted) first.
    ''' </summary>
    <Fact>
    Public Sub LayoutSevenIsTakenWhereTheMasterHasSevenElseLayoutOneWithItsPlaceholdersDeleted()
        ' Seven layouts, of which only the first carries title and subtitle placeholders. The
        ' second deck gets just that first layout.
        Dim layouts = Enumerable.Range(1, 7).Select(Function(i) If(i = 1, New CustomLayout("Title", "Subtitle"), New CustomLayout())).ToArray()
        Dim slide = Run(New Application(New Presentation("Seven", 960, 540, layouts)), "8").ActivePresentation.Slides(1)
        Assert.Equal("Group 3", slide.Shapes(1).Name)

        slide = Run(New Application(New Presentation("One", 960, 540, layouts(0))), "8").ActivePresentation.Slides(1)
        ' Group 5 against Group 3: the gap of two matches the two placeholders created and removed
        ' before the group.
        Assert.Equal("Group 5", slide.Shapes(1).Name)
        Assert.DoesNotContain(AllShapes(slide.Shapes), Function(s) s.Type = MsoShapeType.msoPlaceholder)
    End Sub

    <Fact>
    Public Sub AnIndexOutsideTheGalleryGivesAPlainGreyTestPatternSlide()
        Dim app = Run(Host.Open(960, 540, 1), "12")
        Dim slide = app.ActivePresentation.Slides(2)

        ' An unknown index draws nothing, yet it still sets the grey background and the tag.
        Assert.Equal(0, slide.Shapes.Count)
        Assert.Equal(&H404040, slide.Background.Fill.ForeColor.RGB And &HFFFFFF)
        Assert.Equal(12, GetSlideTagTestPattern(slide))
        ' An untouched slide reports −1.
        Assert.Equal(-1, GetSlideTagTestPattern(app.ActivePresentation.Slides(1)))
    End Sub

    <Fact>
    Public Sub ThePlaceHolderFlagIsSetAndClearedApartFromTheTestPatternFlag()
        Dim slide = Run(Host.Open(960, 540, 1), "3").ActivePresentation.Slides(2)

        SetSlideTag(slide, tagType.PlaceHolder)
        Assert.True(GetSlideTag(slide, tagType.PlaceHolder))
        ' A third argument of True clears the flag. The test pattern number survives both calls.
        SetSlideTag(slide, tagType.PlaceHolder, True)
        Assert.False(GetSlideTag(slide, tagType.PlaceHolder))
        Assert.Equal(3, GetSlideTagTestPattern(slide))
    End Sub

    <Fact>
    Public Sub TextRampRowsGrowByFivePointsAndEachReachesPastTheRightEdge()
        Dim slide = Run(Host.Open(960, 540, 1), "1").ActivePresentation.Slides(2)
        Dim rows = slide.Shapes(1).GroupItems

        Assert.True(rows.Count > 1)
        ' Font sizes step by five, from 18 to 23.
        Assert.Equal(18, rows(0).TextFrame.TextRange.Font.Size)
        Assert.Equal(23, rows(1).TextFrame.TextRange.Font.Size)
        ' Every row ends at or past 960, and the last row still starts above the 540 bottom edge.
        Assert.All(rows, Sub(row) Assert.True(row.Left + row.Width >= 960))
        Assert.True(rows.Last().Top < 540)
    End Sub

End Class
