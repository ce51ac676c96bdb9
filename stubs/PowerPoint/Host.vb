' Stands in for PowerPoint as the program that loads the add-in: it opens a new presentation,
' loads the add-in as the Office tools runtime does, prints the ribbon, performs the clicks named
' on its command line and prints every slide.
' Usage: PowerPoint.exe [--size WxH] [--slides N] [gallery item number | btn_Website] ...
Imports System.Globalization
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Tools.Ribbon

Public Module Host

    Function Main(args As String()) As Integer
        Dim width As Single = 960, height As Single = 540, slideCount = 1
        Dim clicks As New List(Of String)
        For i = 0 To args.Length - 1
            Select Case args(i)
                Case "--size"
                    i += 1
                    Dim size = args(i).Split("x"c)
                    width = Single.Parse(size(0), CultureInfo.InvariantCulture)
                    height = Single.Parse(size(1), CultureInfo.InvariantCulture)
                Case "--slides"
                    i += 1
                    slideCount = Integer.Parse(args(i))
                Case Else
                    clicks.Add(args(i))
            End Select
        Next

        Dim app = Open(width, height, slideCount)
        Dim ribbon = LoadAddIn(app)
        PrintRibbon(ribbon)
        For Each name In clicks
            Console.WriteLine("Click {0}", name)
            Click(ribbon, name)
        Next
        For Each slide As Slide In app.ActivePresentation.Slides
            Console.WriteLine("Slide {0} tags [{1}] background {2}", slide.SlideIndex, String.Join(" ", slide.Tags.Select(Function(tag) tag.Key & "=" & tag.Value)), Colour(MsoTriState.msoTrue, slide.Background.Fill.ForeColor))
            PrintShapes(slide.Shapes, "  ")
        Next
        Return 0
    End Function

    ''' <summary>
    ''' A new presentation with eleven layouts, of which layout 1 holds a title and a subtitle
    ''' placeholder; its slides made with layout 1, the first selected, in normal view.
    ''' </summary>
    Public Function Open(width As Single, height As Single, slideCount As Integer) As Application
        Dim layouts = Enumerable.Range(1, 11).Select(Function(i) If(i = 1, New CustomLayout("Title", "Subtitle"), New CustomLayout())).ToArray()
        Dim app As New Application(New Presentation("Presentation1", width, height, layouts))
        For i = 1 To slideCount
            app.ActivePresentation.Slides.AddSlide(i, layouts(0))
        Next
        If slideCount > 0 Then app.ActiveWindow.Selection.Slide = app.ActivePresentation.Slides(1)
        app.ActiveWindow.ViewType = PpViewType.ppViewNormal
        Return app
    End Function

    ''' <summary>
    ''' Creates the add-in with the Application and the factory, takes its ribbon and raises Load.
    ''' </summary>
    Public Function LoadAddIn(app As Application) As RibbonBase
        Dim ribbon = New Test_Patterns_Add_in.ThisAddIn(app, New Microsoft.Office.Tools.Factory()).CreateRibbonObjects()(0)
        ribbon.PerformLoad()
        Return ribbon
    End Function

    ''' <summary>
    ''' A number clicks that gallery item; a name clicks the gallery's button of that name.
    ''' </summary>
    Public Sub Click(ribbon As RibbonBase, command As String)
        Dim gallery = ribbon.Tabs.SelectMany(Function(tab) tab.Groups).SelectMany(Function(group) group.Items).OfType(Of RibbonGallery)().First()
        Dim index As Integer
        If Integer.TryParse(command, index) Then
            gallery.SelectedItemIndex = index
            gallery.PerformClick()
        Else
            gallery.Buttons.First(Function(button) button.Name = command).PerformClick()
        End If
    End Sub

    Sub PrintRibbon(ribbon As RibbonBase)
        For Each ribbonTab In ribbon.Tabs
            Console.WriteLine("Tab {0} ({1})", ribbonTab.ControlId.OfficeId, ribbonTab.ControlId.ControlIdType)
            For Each group In ribbonTab.Groups
                Console.WriteLine("  Group ""{0}"" {1}", group.Label, group.Position)
                For Each gallery In group.Items.OfType(Of RibbonGallery)()
                    Console.WriteLine("    Gallery ""{0}"" ScreenTip ""{1}""", gallery.Label, gallery.ScreenTip)
                    For i = 0 To gallery.Items.Count - 1
                        Console.WriteLine("      {0} ""{1}"" image {2}x{3}", i, gallery.Items(i).Label, gallery.Items(i).Image.Width, gallery.Items(i).Image.Height)
                    Next
                    For Each button In gallery.Buttons
                        Console.WriteLine("      Button ""{0}""", button.Label)
                    Next
                Next
            Next
        Next
    End Sub

    Sub PrintShapes(shapes As IEnumerable(Of Shape), indent As String)
        For Each shape In shapes
            Console.WriteLine("{0}{1} {2} {3} {4} {5} {6} fill {7} line {8} {9} {10}", indent, shape.Name, shape.Type, shape.Left, shape.Top, shape.Width, shape.Height,
                              Colour(shape.Fill.Visible, shape.Fill.ForeColor), Colour(shape.Line.Visible, shape.Line.ForeColor), shape.Line.Weight, shape.TextFrame.TextRange.Text)
            PrintShapes(shape.GroupItems, indent & "  ")
        Next
    End Sub

    ''' <summary>
    ''' RRGGBB of an RGB value, which holds red in its low byte; "none" where it is not drawn.
    ''' </summary>
    Function Colour(visible As MsoTriState, color As ColorFormat) As String
        If visible = MsoTriState.msoFalse Then Return "none"
        Return String.Format("{0:X2}{1:X2}{2:X2}", color.RGB And &HFF, (color.RGB >> 8) And &HFF, (color.RGB >> 16) And &HFF)
    End Function

End Module
