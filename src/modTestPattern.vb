' Adds one generated test-pattern slide to the active PowerPoint presentation, picked by an index
' from 0 to 9, such as a full alignment chart, colour or grey bars, gradient sweeps or a
' rising-size text ramp. AddSlide_TestPattern reads the slide size, sets up the module-level grid
' geometry, inserts and clears the slide, and then calls the drawing helpers for the chosen
' pattern. Every helper reads that shared geometry, so the helpers give sensible results only
' after AddSlide_TestPattern has set it for the current presentation. Most helpers build plain
' shapes, strip their default fill and shadow through RemoveShapePresets, name them and group them
' by name so each pattern moves as one unit.
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.VisualBasic.Strings
Imports System.Drawing
Imports System.Windows.Forms

Imports System.Collections.Generic

Module modTestPattern
    Dim testpattern_count As Integer = 0

    ''' <summary>
    ''' Dark grey used both as the slide background and as the glow colour behind text, so the glow
    ''' matches the background around the letters.
    ''' </summary>
    Dim Color_BGGRay As Color = Color.FromArgb(64, 64, 64)
    ''' <summary>
    ''' Slide size and grid values are shared module state, written only at the start of
    ''' AddSlide_TestPattern and read by all the drawing helpers.
    ''' </summary>
    Dim slideWidth As Single
    Dim slideHeight As Single
    Dim gridsize As Single
    Dim topmodulo As Single
    Dim leftmodulo As Single

    ''' <summary>
    ''' Host application, taken from the add-in on each call to AddSlide_TestPattern.
    ''' </summary>
    Dim ppApp As PowerPoint.Application

    ''' <summary>
    ''' Builds a test-pattern slide for the given index: it inserts the slide after the current
    ''' selection, removes placeholders, sets a dark grey background, draws the chosen pattern, tags
    ''' the slide with the index and groups everything. An index outside 0 to 9 matches no case, so
    ''' the result is an empty grey slide that is still tagged.
    ''' </summary>
    Public Sub AddSlide_TestPattern(ByVal index As Integer)

        ppApp = Globals.ThisAddIn.Application


        slideWidth = ppApp.ActivePresentation.PageSetup.SlideWidth
        slideHeight = ppApp.ActivePresentation.PageSetup.SlideHeight

        ' Grid pitch in points; one grid unit is 36 points, half an inch.
        gridsize = 36
        ' Offsets that make a grid line pass through the slide centre. For a 960 by 540 slide,
        ' leftmodulo is 480 Mod 36 = 12 and topmodulo is 270 Mod 36 = 18, so the lines fall at 12,
        ' 48 and so on up to 480, and at 18 up to 270. For a 720-wide slide, leftmodulo is 0.
        leftmodulo = (slideWidth / 2) Mod gridsize
        topmodulo = (slideHeight / 2) Mod gridsize


        Dim ppPres As PowerPoint.Presentation = ppApp.ActivePresentation

        Dim ppLayout As PowerPoint.CustomLayout
        ' Layout 7 is used when the master has at least seven layouts, and layout 1 otherwise. Any
        ' placeholders the layout brings are deleted below, so the layout mainly matters for what
        ' it lets the slide be created from.
        If ppPres.SlideMaster.CustomLayouts.Count >= 7 Then
            ppLayout = ppPres.SlideMaster.CustomLayouts(7)
        Else
            ppLayout = ppPres.SlideMaster.CustomLayouts(1)
        End If 'custom layouts count

        Dim PpSl As PowerPoint.Slide

        'add a slide with the custom layout
        Dim ppSlides As PowerPoint.Slides = ppPres.Slides

        PpSl = Nothing

        ' Inserting after the selected slide fails when the window has no slide selection, for
        ' example in some views, which is why the fallbacks are needed.
        Try
            'try to add a slide in edit mode
            PpSl = ppSlides.AddSlide(ppApp.ActiveWindow.Selection.SlideRange.SlideIndex + 1, ppLayout)
        Catch ex As Exception
            ' The current view is saved so it can be put back after the temporary switch to slide
            ' view.
            Dim ppviewtype As PowerPoint.PpViewType

            'if fails try to add a slide in slide view
            'record current view and turn to slide view
            ppviewtype = ppApp.ActiveWindow.ViewType
            ' Slide view gives the window a slide selection, so SlideIndex can be read there.
            ppApp.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewSlide
            ' A second failure puts the new slide at position 1 instead.
            Try
                PpSl = ppSlides.AddSlide(ppApp.ActiveWindow.Selection.SlideRange.SlideIndex + 1, ppLayout)
            Catch exx As Exception
                'for any reason still not added, add it as the first slide
                PpSl = ppSlides.AddSlide(1, ppLayout)
            End Try
            ' The user's original view is restored whichever of the two insert attempts succeeded.
            ppApp.ActiveWindow.ViewType = ppviewtype
        End Try


        ' Layout placeholders are removed so only the pattern shapes stay on the slide.
        For Each sh As PowerPoint.Shape In PpSl.Shapes
            If sh.Type = MsoShapeType.msoPlaceholder Then
                sh.Delete()
            End If
        Next

        ' The slide gets its own solid background and hides master graphics, so nothing from the
        ' master shows behind the pattern.
        PpSl.FollowMasterBackground = False
        PpSl.Background.Fill.ForeColor.RGB = ConvertToBGR(Color_BGGRay)
        PpSl.DisplayMasterShapes = MsoTriState.msoFalse

        ' Index map: 0 is the full chart, 1 the text ramp, 2 and 3 the grid and fine grid, 4 and 5
        ' the colour bars across and down, 6 and 7 the grey bars across and down, and 8 and 9 the
        ' horizontal and vertical sweeps. All indexes except 0 and 1 add the small lower-right
        ' logo.
        Select Case index
            Case 0
                AddShape_Logo(PpSl, CInt(slideWidth), CInt(slideHeight))

                AddShape_Grid(PpSl)

                ' Bars are inset four grid units from each side and one unit from the top margin.
                ' For 960 by 540 they start at x 156 and y 54, measure 648 by 72, and end at 804,
                ' which is 156 from the right edge, so they sit symmetrically.
                AddShape_ColorBars7(PpSl, leftmodulo + 4 * gridsize, topmodulo + 1 * gridsize, slideWidth - 8 * gridsize - (2 * leftmodulo), 2 * gridsize)
                ' The grey bars mirror the colour bars at the bottom. With topmodulo 18, their top
                ' is 540 - 18 - 108 = 414 and their bottom is 486, which is 54 above the bottom
                ' edge.
                AddShape_GreyBars7(PpSl, leftmodulo + 4 * gridsize, slideHeight - topmodulo - 3 * gridsize, slideWidth - 8 * gridsize - (2 * leftmodulo), 2 * gridsize)

                AddShape_Circle(PpSl)
                AddShape_Cross(PpSl)
                ' The aspect-ratio label sits in the top-left corner, indented by topmodulo on
                ' both axes.
                AddText(PpSl, "Aspect Ratio: " & GetAspectRatioString(slideWidth, slideHeight), topmodulo, topmodulo)
                ' A centred footer line whose top sits two thirds of a grid unit above the bottom
                ' margin.
                AddTextCentre(PpSl, "© 2016 Example Author http//:www.testcard.example", slideHeight - topmodulo - 2 * gridsize / 3)

            Case 1
                AddShape_Text(PpSl, CInt(slideWidth), CInt(slideHeight))

            Case 2
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))
                AddShape_Grid(PpSl)


            Case 3
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))
                AddShape_Grid_Small(PpSl)

            Case 4
                AddShape_ColorBars8H(PpSl, 0, 0, slideWidth, slideHeight)
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))

            Case 5
                AddShape_ColorBars8V(PpSl, 0, 0, slideWidth, slideHeight)
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))

            Case 6
                AddShape_GreyBars8H(PpSl, 0, 0, slideWidth, slideHeight)
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))

            Case 7
                AddShape_GreyBars8V(PpSl, 0, 0, slideWidth, slideHeight)
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))

            Case 8
                AddShape_Sweep(PpSl, CInt(slideWidth), CInt(slideHeight), True)
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))

            Case 9
                AddShape_Sweep(PpSl, CInt(slideWidth), CInt(slideHeight), False)
                AddShape_Logo_LowerRightTrans(PpSl, CInt(slideWidth), CInt(slideHeight))

        End Select

        ' A second pass deletes any placeholder still on the slide after drawing, before the slide
        ' is tagged and grouped.
        For Each sh As PowerPoint.Shape In PpSl.Shapes
            If sh.Type = MsoShapeType.msoPlaceholder Then
                sh.Delete()
            End If
        Next
        ' The pattern index is stored on the slide through SetSlideTagTestPatternType, so other
        ' code can find which pattern the slide holds.
        SetSlideTagTestPatternType(PpSl, index)

        ' All shapes, including the groups already built by the helpers, are merged into one
        ' group. If grouping raises an error, the slide is kept ungrouped as drawn.
        Try
            PpSl.Shapes.Range.Group()
        Catch ex As Exception
            'do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the logo picture at its natural size, scales it to two grid units high with the
    ''' aspect ratio locked, and places its top edge at the slide's vertical middle. It is then
    ''' centred horizontally on the slide.
    ''' </summary>
    Public Sub AddShape_Logo(ByVal ppsl As PowerPoint.Slide, ByVal Width As Integer, ByVal Height As Integer)
        Dim shp02 As PowerPoint.Shape

        ' A width and height of -1 keep the image's own size. The file is embedded rather than
        ' linked and is looked up in the add-in's base directory.
        shp02 = ppsl.Shapes.AddPicture(AppDomain.CurrentDomain.BaseDirectory & "\lanririalogo4.png", MsoTriState.msoFalse, MsoTriState.msoTrue, 0, 0, -1, -1)
        With shp02
            .Name = "Logo"
            .LockAspectRatio = MsoTriState.msoTrue
            .Height = 2 * gridsize
            .Top = Height / 2
        End With

        Dim shapeNames(0) As String
        shapeNames(0) = shp02.Name
        ' Align needs a ShapeRange, so the new shape is fetched by name. The msoTrue argument
        ' aligns it relative to the slide, not to other shapes.
        Dim ppshr As PowerPoint.ShapeRange = ppsl.Shapes.Range(shapeNames)
        ppshr.Align(MsoAlignCmd.msoAlignCenters, MsoTriState.msoTrue)

    End Sub
    ''' <summary>
    ''' Places a smaller copy of the logo one eighth of the slide width across, at the lower-right
    ''' corner.
    ''' </summary>
    Public Sub AddShape_Logo_LowerRightTrans(ByVal ppsl As PowerPoint.Slide, ByVal Width As Integer, ByVal Height As Integer)
        Dim shp02 As PowerPoint.Shape

        shp02 = ppsl.Shapes.AddPicture(AppDomain.CurrentDomain.BaseDirectory & "\lanririalogo4.png", MsoTriState.msoFalse, MsoTriState.msoTrue, 0, 0, -1, -1)
        With shp02
            .Name = "Logo"
            .LockAspectRatio = MsoTriState.msoTrue
            .Width = Width / 8
            ' Height is read after the width change, because the locked aspect ratio has already
            ' rescaled it. The bottom gap is 0.3 logo heights plus leftmodulo.
            .Top = Height - (.Height * 1.3) - leftmodulo
            ' For a 960-wide slide with leftmodulo 12, the logo is 120 wide and its left edge is
            ' 960 - 120 - 12 = 828.
            .Left = Width - .Width - leftmodulo
        End With
    End Sub
    ''' <summary>
    ''' Fills the slide with rows of the repeated alphabet in white. The first row is 18 points, and
    ''' each following row is 5 points larger until the next row would start below the slide.
    ''' </summary>
    Private Sub AddShape_Text(ByVal ppsl As PowerPoint.Slide, ByVal Width As Integer, ByVal Height As Integer)
        Dim shp02 As PowerPoint.Shape
        Dim top As Integer
        Dim fontsize As Integer = 18

        ' top starts at 0 because an Integer defaults to zero, so the first row begins at the
        ' slide top.
        Do While top < Height
            ' The box starts 8 points left of the slide so the first letters touch the left edge.
            ' Its width and height are later set by the text itself.
            shp02 = ppsl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, -8, top, Width, 10)
            With shp02
                .TextFrame.WordWrap = MsoTriState.msoFalse
                .TextFrame.TextRange.Font.Size = fontsize
                .TextFrame.TextRange.Font.Color.RGB = ConvertToBGR(Color.White)
                .TextFrame.TextRange.Text = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                ' With word wrap off, each appended alphabet widens the box. The loop ends once
                ' the right edge passes the slide width, so each row spans the full slide.
                Do While .Left + .Width < Width
                    .TextFrame.TextRange.InsertAfter("ABCDEFGHIJKLMNOPQRSTUVWXYZ")
                Loop
            End With
            ' The next row starts half a font size above this box's bottom, so rows overlap
            ' slightly and the text stays dense.
            top = CInt(shp02.Height + shp02.Top - fontsize / 2)
            fontsize += 5
        Loop
    End Sub

    ''' <summary>
    ''' Covers the given area with a white-to-black gradient rectangle. When horizontal is True, the
    ''' msoGradientVertical style makes the shade change from left to right; when False, it changes
    ''' from top to bottom.
    ''' </summary>
    Private Sub AddShape_Sweep(ByVal ppsl As PowerPoint.Slide, ByVal Width As Integer, ByVal Height As Integer, ByVal horizontal As Boolean)
        Dim shp02 As PowerPoint.Shape

        shp02 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, Width, Height)

        With shp02
            RemoveShapePresets(shp02)
            .Line.Visible = MsoTriState.msoFalse
            .Fill.Visible = MsoTriState.msoTrue
            If horizontal Then
                .Fill.TwoColorGradient(MsoGradientStyle.msoGradientVertical, 1)
            Else
                .Fill.TwoColorGradient(MsoGradientStyle.msoGradientHorizontal, 1)
            End If
            ' Stop 1 is white and stop 2 is black, so the sweep runs from white at the start edge
            ' to black at the far edge.
            .Fill.GradientStops(1).Color.RGB = ConvertToBGR(Color.White)
            .Fill.GradientStops(2).Color.RGB = ConvertToBGR(Color.Black)
            .Name = "Sweep"

        End With
    End Sub

    ''' <summary>
    ''' Inserts a media file named Test.mov, fits it inside the given box while keeping its own
    ''' proportions, sets it to loop, and adds a play effect that starts after the previous one. Any
    ''' failure, including a missing file, is swallowed, and the slide is left as it was from that
    ''' point.
    ''' </summary>
    Private Sub AddShape_Video(ByVal ppsl As PowerPoint.Slide, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer)
        Dim shp02 As PowerPoint.Shape
        ' The box proportions are compared with the media's own width-to-height ratio to pick
        ' which side to fit.
        Dim aspect As Single = CSng(width / height)

        Try
            shp02 = ppsl.Shapes.AddMediaObject2("Test.mov", MsoTriState.msoFalse, MsoTriState.msoTrue, left, top, width, height)

            With shp02
                Dim ratio As Single = .Width / .Height
                .AnimationSettings.PlaySettings.LoopUntilStopped = MsoTriState.msoTrue
                ' Wider media is fitted to the box width and shifted down by half the spare
                ' height. Otherwise it is fitted to the height and shifted right. For example, a
                ' 4:3 clip in a 960 by 540 box becomes 720 by 540 with a left of (960 - 720) / 2 =
                ' 120.
                If ratio > aspect Then
                    .Width = width
                    .Top = (height - .Height) / 2
                Else
                    .Height = height
                    .Left = (width - .Width) / 2
                End If

            End With

            ppsl.TimeLine.MainSequence.AddEffect(shp02, _
            PowerPoint.MsoAnimEffect.msoAnimEffectMediaPlay, _
            PowerPoint.MsoAnimateByLevel.msoAnimateLevelNone, _
            PowerPoint.MsoAnimTriggerType.msoAnimTriggerAfterPrevious, _
            -1)


            ' The background turns black only when the insert and the effect have both succeeded,
            ' because an earlier error jumps past this line.
            ppsl.Background.Fill.ForeColor.RGB = ConvertToBGR(Color.Black)
        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Adds a grey, glowing 14-point line of text on one line. The box is first laid across the
    ''' full slide width at the given top, shrunk to fit the text, and then re-centred.
    ''' </summary>
    Private Sub AddTextCentre(ByVal ppsl As PowerPoint.Slide, ByVal Text As String, ByVal Top As Single)

        Dim shp3 As PowerPoint.Shape

        shp3 = ppsl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 0, Top, slideWidth, gridsize)
        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse
            .Fill.Transparency = 1
            .TextFrame.AutoSize = PowerPoint.PpAutoSize.ppAutoSizeShapeToFitText
            .TextFrame.TextRange.Text = Text
            .TextFrame.HorizontalAnchor = MsoHorizontalAnchor.msoAnchorCenter
            .TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop
            .TextFrame.TextRange.Font.Color.RGB = ConvertToBGR(Color.Gray)
            .TextFrame.TextRange.Font.Size = 14
            .TextFrame.TextRange.Font.Name = "Arial"
            .TextFrame2.TextRange.Font.Glow.Color.RGB = ConvertToBGR(Color_BGGRay)
            .TextFrame2.TextRange.Font.Glow.Radius = 15

            ' AutoSize has already shrunk the box to the text, so this recomputes Left from its
            ' new width to keep it centred.
            .Left = (slideWidth / 2) - (.Width / 2)
        End With

    End Sub

    ''' <summary>
    ''' Adds the same grey, glowing 14-point label style as AddTextCentre at a fixed left and top,
    ''' starting from a box six grid units wide. The anchor is left at none instead of being
    ''' centred.
    ''' </summary>
    Private Sub AddText(ByVal ppSl As PowerPoint.Slide, ByVal Text As String, ByVal Left As Single, ByVal Top As Single)

        Dim shp3 As PowerPoint.Shape

        shp3 = ppSl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, Left, Top, gridsize * 6, gridsize)
        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse
            .Fill.Transparency = 1
            .TextFrame.AutoSize = PowerPoint.PpAutoSize.ppAutoSizeShapeToFitText
            .TextFrame.TextRange.Text = Text
            .TextFrame.HorizontalAnchor = MsoHorizontalAnchor.msoAnchorNone
            .TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop
            .TextFrame.TextRange.Font.Color.RGB = ConvertToBGR(Color.Gray)
            .TextFrame.TextRange.Font.Size = 14
            .TextFrame.TextRange.Font.Name = "Arial"
            .TextFrame2.TextRange.Font.Glow.Color.RGB = ConvertToBGR(Color_BGGRay)
            .TextFrame2.TextRange.Font.Glow.Radius = 15

        End With

    End Sub

    ''' <summary>
    ''' Draws the two slide diagonals as thin white lines, corner to corner, so they cross at the
    ''' slide centre.
    ''' </summary>
    Private Sub AddShape_Cross(ByVal ppSl As PowerPoint.Slide)

        Dim shp As PowerPoint.Shape

        shp = ppSl.Shapes.AddLine(0, 0, slideWidth, slideHeight)
        With shp
            .Line.Weight = 0.5
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
        End With

        shp = ppSl.Shapes.AddLine(0, slideHeight, slideWidth, 0)
        With shp
            .Line.Weight = 0.5
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
        End With


    End Sub


    ''' <summary>
    ''' Adds a white square one grid unit across, centred at three eighths of the slide width on the
    ''' top margin. It gets a path-right motion set to reverse and repeat, so it moves back and
    ''' forth.
    ''' </summary>
    Private Sub AddShape_MovingSquare(ByVal ppsl As PowerPoint.Slide)

        Dim shp3 As PowerPoint.Shape

        ' The left edge is 3 * slideWidth / 8 minus half a grid unit, so the square's centre lies
        ' on the three-eighths line.
        shp3 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 3 * slideWidth / 8 - gridsize / 2, topmodulo, gridsize, gridsize)
        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse
            .Fill.ForeColor.RGB = ConvertToBGR(Color.White)
        End With

        Dim mEffect As PowerPoint.Effect
        With ppsl.TimeLine.MainSequence
            ' The effect starts with the previous one, so it runs as soon as the slide's sequence
            ' begins.
            mEffect = .AddEffect(shp3, _
            PowerPoint.MsoAnimEffect.msoAnimEffectPathRight, _
            PowerPoint.MsoAnimateByLevel.msoAnimateLevelNone, _
            PowerPoint.MsoAnimTriggerType.msoAnimTriggerWithPrevious, _
            1)
            With mEffect.Behaviors(1)

            End With
            ' These timing settings go to the first effect in the main sequence. That is the
            ' effect just added only when the slide had no earlier effects.
            .Item(1).Timing.AutoReverse = MsoTriState.msoTrue
            .Item(1).Timing.Restart = PowerPoint.MsoAnimEffectRestart.msoAnimEffectRestartAlways
            .Item(1).Timing.RepeatCount = 2000000
            .Item(1).Timing.Duration = 1
        End With


    End Sub

    ''' <summary>
    ''' Adds a large white title with zero margins. Its top edge is at the vertical middle of the
    ''' slide and it is centred across the full width, with a tight, slightly transparent grey glow.
    ''' It is named so it can be found later.
    ''' </summary>
    Private Sub AddShape_Test_Pattern_Title(ByVal ppsl As PowerPoint.Slide, ByVal n As String)
        Dim shp02 As PowerPoint.Shape

        shp02 = ppsl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 0, slideHeight / 2, slideWidth, 10)

        With shp02
            RemoveShapePresets(shp02)
            .Fill.Transparency = 1
            .TextFrame.MarginLeft = 0
            .TextFrame.MarginTop = 0
            .TextFrame.MarginRight = 0
            .TextFrame.MarginBottom = 0
            .TextFrame.TextRange.Text = n
            .TextFrame.AutoSize = PowerPoint.PpAutoSize.ppAutoSizeShapeToFitText
            .TextFrame.HorizontalAnchor = MsoHorizontalAnchor.msoAnchorCenter
            .TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop
            .TextFrame.TextRange.Font.Color.RGB = ConvertToBGR(Color.White)
            ' The font size is three grid units, which is 108 points with the 36-point grid.
            .TextFrame.TextRange.Font.Size = 3 * gridsize


            .TextFrame2.TextRange.Font.Glow.Color.RGB = ConvertToBGR(Color_BGGRay)
            .TextFrame2.TextRange.Font.Glow.Radius = 4
            .TextFrame2.TextRange.Font.Glow.Transparency = 0.1


            .Name = "Test_Pattern_Title"
        End With

    End Sub
    ''' <summary>
    ''' Same layout as AddText, but with white text that always shows the aspect-ratio string for
    ''' the shared slide size.
    ''' </summary>
    Private Sub AddAspectRatioText(ByVal ppsl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single)

        Dim shp3 As PowerPoint.Shape

        shp3 = ppsl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, Left, Top, gridsize * 6, gridsize)
        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse
            .Fill.Transparency = 1
            .TextFrame.AutoSize = PowerPoint.PpAutoSize.ppAutoSizeShapeToFitText
            .TextFrame.TextRange.Text = GetAspectRatioString(slideWidth, slideHeight)
            .TextFrame.HorizontalAnchor = MsoHorizontalAnchor.msoAnchorNone
            .TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop
            .TextFrame.TextRange.Font.Color.RGB = ConvertToBGR(Color.White)
            .TextFrame.TextRange.Font.Size = 14
            .TextFrame.TextRange.Font.Name = "Arial"
            .TextFrame2.TextRange.Font.Glow.Color.RGB = ConvertToBGR(Color_BGGRay)
            .TextFrame2.TextRange.Font.Glow.Radius = 15

        End With

    End Sub
    ''' <summary>
    ''' Draws a white circle outline centred on the slide, with its diameter set by the shorter side
    ''' less both margins. When space allows, it repeats the circle outward one diameter at a time
    ''' in mirrored pairs along the longer axis.
    ''' </summary>
    Private Sub AddShape_Circle(ByVal ppsl As PowerPoint.Slide)

        Dim Width As Single
        Dim TopEdge As Single
        Dim LeftEdge As Single


        Dim shp3 As PowerPoint.Shape

        ' For 960 by 540, the diameter is 540 - 2 * 18 = 504, giving a top of 18 and a left of
        ' 228. Neither loop below runs, because 18 and 228 are both less than 504.
        If slideHeight > slideWidth Then
            Width = slideWidth - (2 * leftmodulo)
        Else
            Width = slideHeight - (2 * topmodulo)
        End If

        TopEdge = (slideHeight / 2) - (Width / 2)
        LeftEdge = (slideWidth / 2) - (Width / 2)

        ' The circle is moved 0.25 points right and down and made 0.25 points smaller, so its far
        ' edges stay where the full-size circle's edges would be.
        shp3 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 0.25 + LeftEdge, 0.25 + TopEdge, Width - 0.25, Width - 0.25)
        With shp3
            RemoveShapePresets(shp3)
            .Fill.Transparency = 1
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
            .Line.Weight = 1
        End With

        ' vertical
        Do While TopEdge > Width
            ' Each pass steps one diameter toward the top and adds a circle there plus its mirror
            ' measured from the bottom. It continues while the remaining gap is more than a full
            ' diameter.
            TopEdge -= Width

            shp3 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 0.25 + LeftEdge, 0.25 + TopEdge, Width - 0.25, Width - 0.25)
            With shp3
                RemoveShapePresets(shp3)
                .Fill.Transparency = 1
                .Line.ForeColor.RGB = ConvertToBGR(Color.White)
                .Line.Weight = 1
            End With

            shp3 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 0.25 + LeftEdge, 0.25 + slideHeight - TopEdge - Width, Width - 0.25, Width - 0.25)
            With shp3
                RemoveShapePresets(shp3)
                .Fill.Transparency = 1
                .Line.ForeColor.RGB = ConvertToBGR(Color.White)
                .Line.Weight = 1
            End With

        Loop

        'Horizontal
        Do While LeftEdge > Width
            ' The same stepping is applied across the width, mirroring each new circle from the
            ' right edge. It uses whatever TopEdge the vertical loop left behind.
            LeftEdge -= Width

            shp3 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 0.25 + LeftEdge, 0.25 + TopEdge, Width - 0.25, Width - 0.25)
            With shp3
                RemoveShapePresets(shp3)
                .Fill.Transparency = 1
                .Line.ForeColor.RGB = ConvertToBGR(Color.White)
                .Line.Weight = 1
            End With

            shp3 = ppsl.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 0.25 + slideWidth - LeftEdge - Width, 0.25 + TopEdge, Width - 0.25, Width - 0.25)
            With shp3
                RemoveShapePresets(shp3)
                .Fill.Transparency = 1
                .Line.ForeColor.RGB = ConvertToBGR(Color.White)
                .Line.Weight = 1
            End With

        Loop

    End Sub

    ''' <summary>
    ''' Builds the main grid: two border rectangles plus white lines every grid unit, offset by
    ''' leftmodulo and topmodulo so lines pass through the slide centre. Every part is named and
    ''' then grouped.
    ''' </summary>
    Private Sub AddShape_Grid(ByVal ppSl As PowerPoint.Slide)

        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)

        ' Border 1
        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, slideWidth - 0.5, slideHeight - 0.5)
        ' The outer border is half a point short of the slide size. A second, 2-point border is
        ' inset 3 points on every side. Both have a fully transparent fill, so only the outlines
        ' show.
        With shp3
            RemoveShapePresets(shp3)
            .Fill.Transparency = 1
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
            .Line.Weight = 0.5
            .Name = "Grid1"
            newshapes.Add(.Name)
        End With

        ' Border 2
        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 3, 3, slideWidth - 6 - 0.5, slideHeight - 6 - 0.5)
        With shp3
            RemoveShapePresets(shp3)
            .Fill.Transparency = 1
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
            .Line.Weight = 2
            .Name = "Grid2"
            newshapes.Add(.Name)
        End With

        ' vertical lines
        i = 0
        ' The vertical lines cover the whole width, with the last line at or before the right
        ' edge. For 960 wide with leftmodulo 12, this gives 27 lines from x 12 to 948.
        Do While (leftmodulo + (i * gridsize)) <= slideWidth

            shp3 = ppSl.Shapes.AddLine(leftmodulo + (i * gridsize), 0, leftmodulo + (i * gridsize), slideHeight)
            With shp3

                ' A line within 10 points of the centre is drawn 2 points thick, marking the
                ' centre axis. At 960 wide, that is the line at 12 + 13 * 36 = 480.
                If Math.Abs((leftmodulo + (i * gridsize)) - (slideWidth / 2)) < 10 Then
                    .Line.Weight = 2
                Else
                    .Line.Weight = 0.5
                End If
                .Line.ForeColor.RGB = ConvertToBGR(Color.White)
                ' The v and h suffixes keep vertical and horizontal names apart, so the name list
                ' used for grouping picks out each line once.
                .Name = "Grid3" & i & "v"
                newshapes.Add(.Name)
            End With

            i += 1
        Loop

        shp3.Line.Weight = 1  ' last shape has line width set

        'horizontal lines
        i = 0
        ' The row count depends only on i * gridsize. For 540 high, this gives 15 lines at y 18
        ' through 522, and the line at 270 is the thick one.
        Do While (i * gridsize) < slideHeight

            shp3 = ppSl.Shapes.AddLine(0, topmodulo + (gridsize * i), slideWidth, topmodulo + (gridsize * i))
            With shp3
                If Math.Abs((topmodulo + (i * gridsize)) - (slideHeight / 2)) < 10 Then
                    .Line.Weight = 2
                Else
                    .Line.Weight = 0.5
                End If

                .Line.ForeColor.RGB = ConvertToBGR(Color.White)

                .Name = "Grid3" & i & "h"
                newshapes.Add(.Name)
            End With

            i += 1
        Loop

        shp3.Line.Weight = 1  ' last shape has line width set

        ' The names are collected so Shapes.Range can select just this grid's parts and group
        ' them.
        ppSl.Shapes.Range(newshapes.ToArray).Group()

    End Sub
    ''' <summary>
    ''' Same layout as AddShape_Grid, but with lines every half grid unit, so there are about twice
    ''' as many lines each way. The centre lines are still drawn thicker.
    ''' </summary>
    Private Sub AddShape_Grid_Small(ByVal ppSl As PowerPoint.Slide)

        Dim shp3 As PowerPoint.Shape
        Dim newshapes As New List(Of String)
        Dim gridsize_small As Single

        ' The half pitch is 18 points. On a 960 by 540 slide, this gives 53 vertical lines from x
        ' 12 to 948 and 30 horizontal lines from y 18 to 540, with the thick ones at 480 and 270.
        gridsize_small = gridsize / 2

        Dim j As Integer

        ' Border 1
        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, slideWidth - 0.5, slideHeight - 0.5)
        With shp3
            RemoveShapePresets(shp3)
            .Fill.Transparency = 1
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
            .Line.Weight = 0.5
            .Name = "Grid1"
            newshapes.Add(.Name)
        End With

        ' Border 2
        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 3, 3, slideWidth - 6 - 0.5, slideHeight - 6 - 0.5)
        With shp3
            RemoveShapePresets(shp3)
            .Fill.Transparency = 1
            .Line.ForeColor.RGB = ConvertToBGR(Color.White)
            .Line.Weight = 2
            .Name = "Grid2"
            newshapes.Add(.Name)
        End With


        ' vertical lines
        j = 0
        Do While (leftmodulo + (j * gridsize_small)) <= slideWidth

            shp3 = ppSl.Shapes.AddLine(leftmodulo + (j * gridsize_small), 0, leftmodulo + (j * gridsize_small), slideHeight)
            With shp3

                If Math.Abs((leftmodulo + (j * gridsize_small)) - (slideWidth / 2)) < 10 Then
                    .Line.Weight = 2
                Else
                    .Line.Weight = 0.5
                End If
                .Line.ForeColor.RGB = ConvertToBGR(Color.White)
                .Name = "Grid3" & j
                newshapes.Add(.Name)
            End With

            j += 1
        Loop
        shp3.Line.Weight = 1  ' last shape has line width set

        'horizontal lines
        j = 0
        Do While gridsize_small * j < slideHeight
            shp3 = ppSl.Shapes.AddLine(0, topmodulo + (gridsize_small * j), slideWidth, topmodulo + (gridsize_small * j))
            With shp3
                If Math.Abs((topmodulo + (j * gridsize_small)) - (slideHeight / 2)) < 10 Then
                    .Line.Weight = 2
                Else
                    .Line.Weight = 0.5
                End If

                .Line.ForeColor.RGB = ConvertToBGR(Color.White)

                ' Horizontal names carry a plus suffix, so they cannot clash with the vertical
                ' names, which end in the bare number.
                .Name = "Grid3" & j & "+"
                newshapes.Add(.Name)

            End With
            j += 1
        Loop
        shp3.Line.Weight = 1  ' last shape has line width set
        ppSl.Shapes.Range(newshapes.ToArray).Group()


    End Sub

    ''' <summary>
    ''' Builds a gamma chart inside the given box. The top half is a fine 50 percent black-and-white
    ''' pattern. The bottom half is a row of grey tiles, each labelled with a gamma value from 0.6
    ''' upward in steps of 0.2. Each tile's grey is the level that matches the pattern's average
    ''' brightness at that gamma.
    ''' </summary>
    Private Sub AddShape_Gamma(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)

        Dim shp3 As PowerPoint.Shape
        Dim newshapes As New List(Of String)
        Dim value As Double
        Dim shp0 As PowerPoint.Shape
        Dim alpha As Double
        Dim p As Integer

        ' Moving the start 0.25 points and shrinking the size by the same amount keeps the box's
        ' far edges fixed.
        Left += 0.25
        Top += 0.25
        Width -= 0.25
        Height -= 0.25

        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, Left, Top, Width, Height / 2)
        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse

            ' RemoveShapePresets has already set a solid fill, so setting the pattern afterwards
            ' keeps the pattern.
            .Fill.Patterned(MsoPatternType.msoPattern50Percent)


            .Fill.ForeColor.RGB = ConvertToBGR(Color.White)
            .Fill.BackColor.RGB = ConvertToBGR(Color.Black)

            .Name = "Gamma1"
            newshapes.Add(.Name)
        End With

        For alpha = 0.6 To 3.2 Step 0.2

            ' The tile index is (alpha - 0.6) / 0.2, and each tile is one thirteenth of the width.
            ' For example, alpha 1.0 gives index 2, so that tile sits 2 * Width / 13 from the
            ' left.
            value = Left + ((alpha - 0.6) / 0.2) * Width / 13

            shp0 = ppSl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, CSng(value), Top + Height / 2, Width / 13, Height / 2)
            With shp0
                RemoveShapePresets(shp0)
                .Line.Visible = MsoTriState.msoFalse
                ' The grey level is 255 * 0.5^(1 / alpha). Alpha 1.0 gives 127.5, which CInt
                ' rounds to 128, and alpha 2.2 gives about 186.
                p = CInt(255 * (0.5 ^ (1 / alpha)))
                .Fill.ForeColor.RGB = ConvertToBGR(Color.FromArgb(p, p, p))

                .TextFrame.AutoSize = PowerPoint.PpAutoSize.ppAutoSizeNone
                .TextFrame.TextRange.Text = FormatNumber(alpha, 1)
                .TextFrame.HorizontalAnchor = MsoHorizontalAnchor.msoAnchorCenter
                .TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
                .TextFrame.TextRange.Font.Color.RGB = ConvertToBGR(Color.White)
                ' The label size is 30 percent of the full box height, which is 60 percent of the
                ' tile height.
                .TextFrame.TextRange.Font.Size = Height * 0.3
                .TextFrame.TextRange.Font.Name = "Arial"

                .Name = "Gamma" & FormatNumber(alpha, 1)
                newshapes.Add(.Name)
            End With
        Next
        ppSl.Shapes.Range(newshapes.ToArray).Group()

    End Sub
    ''' <summary>
    ''' Draws seven equal colour bars side by side across the box, in the order white, yellow, cyan,
    ''' green, magenta, red, blue. White is at full level and the others use 191, and the bars are
    ''' grouped.
    ''' </summary>
    Private Sub AddShape_ColorBars7(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)

        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)
        Dim value As Single

        ' The start moves in by the same amount the size shrinks, so the box's right and bottom
        ' edges stay put.
        Left += 0.25
        Top += 0.5
        Width -= 0.25
        Height -= 0.5

        Dim Colors7 As Color() = {Color.FromArgb(255, 255, 255), Color.FromArgb(191, 191, 0),
               Color.FromArgb(0, 191, 191), Color.FromArgb(0, 191, 0),
               Color.FromArgb(191, 0, 191), Color.FromArgb(191, 0, 0),
               Color.FromArgb(0, 0, 191)}

        For i = 0 To 6
            ' Bar i starts at i sevenths of the width. For a 648-wide box, each bar is about 92.6
            ' points wide.
            value = Left + i * (Width) / 7
            shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, value, Top, Width / 7, Height)

            With shp3
                RemoveShapePresets(shp3)
                .Line.Visible = MsoTriState.msoFalse
                .Fill.ForeColor.RGB = ConvertToBGR(Colors7(i))

                .Name = "ColorBars" & i
                newshapes.Add(.Name)
            End With
        Next
        ppSl.Shapes.Range(newshapes.ToArray).Group()

    End Sub

    ''' <summary>
    ''' Eight vertical colour stripes across the box, using the seven-bar colours followed by black.
    ''' The stripes are named and grouped.
    ''' </summary>
    Private Sub AddShape_ColorBars8H(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)


        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)
        Dim value As Single

        Dim Colors8 As Color() = {Color.FromArgb(255, 255, 255), Color.FromArgb(191, 191, 0),
               Color.FromArgb(0, 191, 191), Color.FromArgb(0, 191, 0),
               Color.FromArgb(191, 0, 191), Color.FromArgb(191, 0, 0),
               Color.FromArgb(0, 0, 191), Color.FromArgb(0, 0, 0)}

        For i = 0 To 7
            value = Left + i * (Width) / 8
            shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, value, Top, Width / 8, Height)

            With shp3
                RemoveShapePresets(shp3)
                .Line.Visible = MsoTriState.msoFalse

                .Fill.ForeColor.RGB = ConvertToBGR(Colors8(i))

                .Name = "ColorBars" & i
                newshapes.Add(.Name)
            End With
        Next
        ppSl.Shapes.Range(newshapes.ToArray).Group()

    End Sub
    ''' <summary>
    ''' The same eight colours as AddShape_ColorBars8H, but stacked as horizontal bands from top to
    ''' bottom. Each band is the full box width and one eighth of its height.
    ''' </summary>
    Private Sub AddShape_ColorBars8V(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)

        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)
        Dim value As Single

        Dim Colors8 As Color() = {Color.FromArgb(255, 255, 255), Color.FromArgb(191, 191, 0),
               Color.FromArgb(0, 191, 191), Color.FromArgb(0, 191, 0),
               Color.FromArgb(191, 0, 191), Color.FromArgb(191, 0, 0),
               Color.FromArgb(0, 0, 191), Color.FromArgb(0, 0, 0)}

        For i = 0 To 7
            value = Top + i * (Height) / 8
            shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, Left, value, Width, Height / 8)

            With shp3
                RemoveShapePresets(shp3)
                .Line.Visible = MsoTriState.msoFalse

                .Fill.ForeColor.RGB = ConvertToBGR(Colors8(i))

                .Name = "ColorBars" & i
                newshapes.Add(.Name)
            End With
        Next
        ppSl.Shapes.Range(newshapes.ToArray).Group()

    End Sub
    ''' <summary>
    ''' creates a greybar
    ''' </summary>
    Private Sub AddShape_GreyBars7(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)

        ' Seven bars run from white to black in even steps. Two smaller inner patches are added:
        ' one slightly darker than white on the first bar, and one slightly lighter than black on
        ' the last.
        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)
        Dim value As Single
        Dim stickwidth As Single

        Left += 0.25
        Top += 0.5
        Width -= 0.25
        Height -= 0.5
        Dim c As Single

        For i = 0 To 6
            value = Left + i * (Width) / 7
            shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, value, Top, Width / 7, Height)

            With shp3
                RemoveShapePresets(shp3)
                .Line.Visible = MsoTriState.msoFalse
                ' The levels are 255 - 42.5 * i: 255, 212.5, 170, 127.5, 85, 42.5 and 0. CInt
                ' rounds halves to even, so they become 255, 212, 170, 128, 85, 42 and 0.
                c = CSng(255 - (i * 42.5))
                .Fill.ForeColor.RGB = ConvertToBGR(Color.FromArgb(CInt(c), CInt(c), CInt(c)))
                .Name = "GreyBars" & i
                newshapes.Add(.Name)
            End With
        Next

        ' The patch is inset 30 percent of the bar width on each side and 30 percent of the bar
        ' height top and bottom. This leaves a patch 40 percent of the bar in each direction,
        ' centred on the bar.
        stickwidth = 0.3
        value = Left + (0 * Width / 7) + (stickwidth * Width / 7)
        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, value, Top + (stickwidth * Height), Width / 7 - (2 * stickwidth * Width / 7), Height - (2 * stickwidth * Height))

        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse
            ' 255 * 49 / 51 is exactly 245, which is 10 levels below white.
            c = 255 * 49 / 51
            .Shadow.Visible = MsoTriState.msoFalse

            .Fill.ForeColor.RGB = ConvertToBGR(Color.FromArgb(CInt(c), CInt(c), CInt(c)))
            .Name = "GreyBars-4%"
            newshapes.Add(.Name)
        End With

        value = Left + (6 * Width / 7) + (stickwidth * Width / 7)
        shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, value, Top + (stickwidth * Height), Width / 7 - (2 * stickwidth * Width / 7), Height - (2 * stickwidth * Height))

        With shp3
            RemoveShapePresets(shp3)
            .Line.Visible = MsoTriState.msoFalse
            ' 255 * 2 / 51 is exactly 10, which is 10 levels above black.
            c = 255 * 2 / 51
            .Fill.ForeColor.RGB = ConvertToBGR(Color.FromArgb(CInt(c), CInt(c), CInt(c)))
            .Name = "GreyBars+4%"
            newshapes.Add(.Name)
        End With

        ppSl.Shapes.Range(newshapes.ToArray).Group()
    End Sub


    ''' <summary>
    ''' Adds 8 grey bars side by side across the given area
    ''' </summary>
    Private Sub AddShape_GreyBars8H(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)

        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)
        Dim value As Single
        Dim c As Single


        For i = 0 To 7
            value = Left + i * (Width) / 8
            shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, value, Top, Width / 8, Height)

            With shp3
                RemoveShapePresets(shp3)
                .Line.Visible = MsoTriState.msoFalse
                ' The levels step down by 36: 255, 219, 183, 147, 111, 75 and 39. The eighth bar
                ' is forced to 0 instead of 3, so the ramp ends at true black.
                c = 255 - (36 * i)
                If i = 7 Then c = 0
                .Fill.ForeColor.RGB = ConvertToBGR(Color.FromArgb(CInt(c), CInt(c), CInt(c)))

                .Name = "GreyBars" & i
                newshapes.Add(.Name)
            End With
        Next
        ppSl.Shapes.Range(newshapes.ToArray).Group()
    End Sub

    ''' <summary>
    ''' The same eight grey levels as AddShape_GreyBars8H, stacked as horizontal bands from top to
    ''' bottom over the box.
    ''' </summary>
    Private Sub AddShape_GreyBars8V(ByVal ppSl As PowerPoint.Slide, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single)

        Dim shp3 As PowerPoint.Shape
        Dim i As Integer
        Dim newshapes As New List(Of String)
        Dim value As Single
        Dim c As Single

        For i = 0 To 7
            value = Top + i * (Height) / 8
            shp3 = ppSl.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, Left, value, Width, Height / 8)

            With shp3
                RemoveShapePresets(shp3)
                .Line.Visible = MsoTriState.msoFalse
                c = 255 - (36 * i)
                If i = 7 Then c = 0
                .Fill.ForeColor.RGB = ConvertToBGR(Color.FromArgb(CInt(c), CInt(c), CInt(c)))
                .Name = "GreyBars" & i
                newshapes.Add(.Name)
            End With
        Next

        ppSl.Shapes.Range(newshapes.ToArray).Group()
    End Sub


    ''' <summary>
    ''' removes shadowing etc
    ''' </summary>
    Private Sub RemoveShapePresets(ByRef s As PowerPoint.Shape)
        ' The fill is set to solid and the shadow is hidden. Callers run this first, before their
        ' own fill and line settings, so the solid fill does not replace a pattern or transparency
        ' they set later.
        With s
            .Fill.Solid()
            .Shadow.Visible = MsoTriState.msoFalse
        End With
    End Sub


End Module
