' Stand-in for PowerPoint's object model (Microsoft.Office.Interop.PowerPoint) and the Office types
' it uses (Microsoft.Office.Core): only what the add-in calls, plus the constructors through which
' the host opens a presentation. It keeps the state it is given and computes geometry from it.
Imports System.Drawing
Imports System.IO
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

    Public Enum MsoShapeType
        msoAutoShape
        msoLine
        msoTextBox
        msoPicture
        msoMedia
        msoPlaceholder
        msoGroup
    End Enum

    Public Enum MsoAutoShapeType
        msoShapeRectangle
        msoShapeOval
    End Enum

    Public Enum MsoTextOrientation
        msoTextOrientationHorizontal
    End Enum

    Public Enum MsoAlignCmd
        msoAlignCenters
    End Enum

    Public Enum MsoGradientStyle
        msoGradientHorizontal = 1
        msoGradientVertical
    End Enum

    Public Enum MsoHorizontalAnchor
        msoAnchorNone
        msoAnchorCenter
    End Enum

    Public Enum MsoVerticalAnchor
        msoAnchorTop
        msoAnchorMiddle
    End Enum

    Public Enum MsoPatternType
        msoPattern50Percent = 1
    End Enum

    Public Enum RibbonControlSize
        RibbonControlSizeLarge
    End Enum

End Namespace

Namespace Microsoft.Office.Interop.PowerPoint

    Public Enum PpViewType
        ppViewNormal
        ppViewSlide
    End Enum

    Public Enum PpAutoSize
        ppAutoSizeNone
        ppAutoSizeShapeToFitText
    End Enum

    Public Enum MsoAnimEffect
        msoAnimEffectPathRight
        msoAnimEffectMediaPlay
    End Enum

    Public Enum MsoAnimateByLevel
        msoAnimateLevelNone
    End Enum

    Public Enum MsoAnimTriggerType
        msoAnimTriggerWithPrevious
        msoAnimTriggerAfterPrevious
    End Enum

    Public Enum MsoAnimEffectRestart
        msoAnimEffectRestartAlways
    End Enum

    ''' <summary>
    ''' A list read from 1, as Office's collections are. For Each walks a copy, so it goes on while
    ''' items are deleted.
    ''' </summary>
    Public Class OfficeList(Of T)
        Implements IEnumerable(Of T)

        Friend ReadOnly Items As New List(Of T)

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return Items(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function

        Private Function GetUntypedEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Application
        Public ReadOnly Property ActivePresentation As Presentation
        Public ReadOnly Property ActiveWindow As DocumentWindow
        ''' <summary>
        ''' Nothing unless the host sets it, whereas PowerPoint's ProductCode always gives the
        ''' installed product's code.
        ''' </summary>
        Public Property ProductCode As String

        Public Sub New(presentation As Presentation)
            ActivePresentation = presentation
            ActiveWindow = New DocumentWindow(presentation)
        End Sub
    End Class

    Public Class DocumentWindow
        Private ReadOnly presentation As Presentation
        Private view As PpViewType

        Public ReadOnly Property Selection As New Selection

        Friend Sub New(presentation As Presentation)
            Me.presentation = presentation
        End Sub

        Public Property ViewType As PpViewType
            Get
                Return view
            End Get
            Set(value As PpViewType)
                view = value
                ' Slide view always shows a slide: where none is selected, the first.
                If value = PpViewType.ppViewSlide AndAlso Selection.Slide Is Nothing AndAlso presentation.Slides.Count > 0 Then
                    Selection.Slide = presentation.Slides(1)
                End If
            End Set
        End Property
    End Class

    Public Class Selection
        ''' <summary>
        ''' The selected slide; Nothing where no slide is selected.
        ''' </summary>
        Public Property Slide As Slide

        ''' <summary>
        ''' Raises, as PowerPoint does, where no slide is selected.
        ''' </summary>
        Public ReadOnly Property SlideRange As Slide
            Get
                If Slide Is Nothing Then Throw New InvalidOperationException("No slide is selected.")
                Return Slide
            End Get
        End Property
    End Class

    Public Class Presentation
        Public ReadOnly Property FullName As String
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property SlideMaster As New Master
        Public ReadOnly Property Slides As Slides

        ''' <param name="fullName">A new, unsaved presentation's name, which has no extension.</param>
        Public Sub New(fullName As String, slideWidth As Single, slideHeight As Single, ParamArray layouts As CustomLayout())
            Me.FullName = fullName
            PageSetup.SlideWidth = slideWidth
            PageSetup.SlideHeight = slideHeight
            SlideMaster.CustomLayouts.Items.AddRange(layouts)
            Slides = New Slides(Me)
        End Sub
    End Class

    Public Class PageSetup
        Public Property SlideWidth As Single
        Public Property SlideHeight As Single
    End Class

    Public Class Master
        Public ReadOnly Property CustomLayouts As New OfficeList(Of CustomLayout)
    End Class

    ''' <summary>
    ''' A layout: the names of the placeholders that a slide made with it receives.
    ''' </summary>
    Public Class CustomLayout
        Public ReadOnly Property Placeholders As String()

        Public Sub New(ParamArray placeholders As String())
            Me.Placeholders = placeholders
        End Sub
    End Class

    Public Class Slides
        Inherits OfficeList(Of Slide)

        Private ReadOnly presentation As Presentation

        Friend Sub New(presentation As Presentation)
            Me.presentation = presentation
        End Sub

        ''' <summary>
        ''' Inserts at the 1-based index a slide that holds the layout's placeholders.
        ''' </summary>
        Public Function AddSlide(index As Integer, layout As CustomLayout) As Slide
            Dim slide As New Slide(presentation)
            Items.Insert(index - 1, slide)
            For Each name In layout.Placeholders
                slide.Shapes.Add(New Shape(MsoShapeType.msoPlaceholder, 0, 0, presentation.PageSetup.SlideWidth, presentation.PageSetup.SlideHeight), name)
            Next
            Return slide
        End Function
    End Class

    Public Class Slide
        Private ReadOnly presentation As Presentation

        Public ReadOnly Property Shapes As Shapes
        Public ReadOnly Property Tags As New Tags
        Public ReadOnly Property Background As New Shape(MsoShapeType.msoAutoShape, 0, 0, 0, 0)
        Public Property FollowMasterBackground As MsoTriState = MsoTriState.msoTrue
        Public Property DisplayMasterShapes As MsoTriState = MsoTriState.msoTrue
        Public ReadOnly Property TimeLine As New TimeLine

        Friend Sub New(presentation As Presentation)
            Me.presentation = presentation
            Shapes = New Shapes(presentation.PageSetup)
            Background.Fill.ForeColor.RGB = &HFFFFFF
        End Sub

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return presentation.Slides.Items.IndexOf(Me) + 1
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Tag names are case-insensitive; a tag never set reads "".
    ''' </summary>
    Public Class Tags
        Inherits Dictionary(Of String, String)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Default Public Shadows ReadOnly Property Item(name As String) As String
            Get
                Dim value As String = ""
                TryGetValue(name, value)
                Return value
            End Get
        End Property

        Public Shadows Sub Add(name As String, value As String)
            ' The name keeps the case it is given. PowerPoint stores tag names in upper case, so a
            ' listing of this stub's tags can show names in a different case than PowerPoint
            ' would.
            MyBase.Item(name) = value
        End Sub
    End Class

    Public Class Shapes
        Inherits OfficeList(Of Shape)

        Friend ReadOnly PageSetup As PageSetup
        Private lastId As Integer

        Friend Sub New(pageSetup As PageSetup)
            Me.PageSetup = pageSetup
        End Sub

        ''' <summary>
        ''' Adds the shape on top, named by its kind and a number that is new on the slide.
        ''' </summary>
        Friend Function Add(shape As Shape, Optional kind As String = Nothing) As Shape
            lastId += 1
            shape.Name = If(kind, shape.Type.ToString().Substring(3)) & " " & lastId
            shape.Parent = Me
            Items.Add(shape)
            Return shape
        End Function

        Public Function AddShape(type As MsoAutoShapeType, left As Single, top As Single, width As Single, height As Single) As Shape
            Return Add(New Shape(MsoShapeType.msoAutoShape, left, top, width, height), type.ToString().Substring(8))
        End Function

        Public Function AddLine(beginX As Single, beginY As Single, endX As Single, endY As Single) As Shape
            Return Add(New Shape(MsoShapeType.msoLine, Math.Min(beginX, endX), Math.Min(beginY, endY), Math.Abs(endX - beginX), Math.Abs(endY - beginY)))
        End Function

        Public Function AddTextbox(orientation As MsoTextOrientation, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim shape As New Shape(MsoShapeType.msoTextBox, left, top, width, height)
            shape.TextFrame.AutoSize = PpAutoSize.ppAutoSizeShapeToFitText
            Return Add(shape)
        End Function

        ''' <summary>
        ''' A width or height of -1 takes the picture's own, its pixels at 96 dpi in points. The file
        ''' is read through a stream, so that a path with backslashes goes through MONO_IOMAP.
        ''' </summary>
        Public Function AddPicture(fileName As String, linkToFile As MsoTriState, saveWithDocument As MsoTriState, left As Single, top As Single, Optional width As Single = -1, Optional height As Single = -1) As Shape
            ' linkToFile and saveWithDocument are ignored here. PowerPoint uses them to choose
            ' between linking to the file and embedding it in the presentation. Only the picture's
            ' size is taken from the file.
            Using stream = File.OpenRead(fileName), picture = Image.FromStream(stream)
                If width = -1 Then width = picture.Width * 72 / 96
                If height = -1 Then height = picture.Height * 72 / 96
            End Using
            Return Add(New Shape(MsoShapeType.msoPicture, left, top, width, height))
        End Function

        ''' <summary>
        ''' The file is never opened or checked here, and linkToFile and saveWithDocument are
        ''' ignored, so a missing file still gives a media shape. PowerPoint inserts the media from
        ''' the file instead.
        ''' </summary>
        Public Function AddMediaObject2(fileName As String, linkToFile As MsoTriState, saveWithDocument As MsoTriState, left As Single, top As Single, width As Single, height As Single) As Shape
            Return Add(New Shape(MsoShapeType.msoMedia, left, top, width, height))
        End Function

        ''' <summary>
        ''' The shapes of those names, or all shapes where none are named; raises for a name that the
        ''' slide lacks.
        ''' </summary>
        Public Function Range(Optional names As String() = Nothing) As ShapeRange
            If names Is Nothing Then Return New ShapeRange(Me, Items)
            Dim members As New List(Of Shape)
            For Each name In names
                Dim shape = Items.Find(Function(s) s.Name = name)
                If shape Is Nothing Then Throw New ArgumentException("No shape on the slide is named " & name & ".")
                members.Add(shape)
            Next
            Return New ShapeRange(Me, members)
        End Function

        ''' <summary>
        ''' Replaces the members by one group shape, on top, that holds them and spans them.
        ''' </summary>
        Friend Function Group(members As List(Of Shape)) As Shape
            If members.Count < 2 Then Throw New InvalidOperationException("A group needs at least two shapes.")
            Dim left = members.Min(Function(s) s.Left), top = members.Min(Function(s) s.Top)
            Dim grouped As New Shape(MsoShapeType.msoGroup, left, top, members.Max(Function(s) s.Left + s.Width) - left, members.Max(Function(s) s.Top + s.Height) - top)
            grouped.GroupItems.AddRange(members)
            Items.RemoveAll(AddressOf members.Contains)
            Return Add(grouped)
        End Function
    End Class

    Public Class ShapeRange
        Inherits OfficeList(Of Shape)

        Private ReadOnly shapes As Shapes

        Friend Sub New(shapes As Shapes, members As IEnumerable(Of Shape))
            Me.shapes = shapes
            Items.AddRange(members)
        End Sub

        Public Function Group() As Shape
            Return shapes.Group(Items)
        End Function

        ''' <summary>
        ''' Centres the shapes across the slide, or across their own span where relativeTo is false.
        ''' </summary>
        Public Sub Align(alignCmd As MsoAlignCmd, relativeTo As MsoTriState)
            Dim centre = shapes.PageSetup.SlideWidth / 2
            If relativeTo = MsoTriState.msoFalse Then centre = (Items.Min(Function(s) s.Left) + Items.Max(Function(s) s.Left + s.Width)) / 2
            For Each shape In Items
                shape.Left = centre - shape.Width / 2
            Next
        End Sub
    End Class

    Public Class Shape
        Private widthValue As Single
        Private heightValue As Single
        Friend Parent As Shapes

        Public Property Name As String
        Public ReadOnly Property Type As MsoShapeType
        Public Property Left As Single
        Public Property Top As Single
        Public Property LockAspectRatio As MsoTriState = MsoTriState.msoFalse
        Public ReadOnly Property Fill As New FillFormat
        Public ReadOnly Property Line As New LineFormat
        Public ReadOnly Property Shadow As New ShadowFormat
        Public ReadOnly Property TextFrame As New TextFrame
        Public ReadOnly Property AnimationSettings As New AnimationSettings

        ''' <summary>
        ''' The members of a group shape.
        ''' </summary>
        Public ReadOnly Property GroupItems As New List(Of Shape)

        Public Sub New(type As MsoShapeType, left As Single, top As Single, width As Single, height As Single)
            Me.Type = type
            Me.Left = left
            Me.Top = top
            widthValue = width
            heightValue = height
            Fill.Visible = If(type = MsoShapeType.msoAutoShape, MsoTriState.msoTrue, MsoTriState.msoFalse)
            Line.Visible = If(type = MsoShapeType.msoAutoShape OrElse type = MsoShapeType.msoLine, MsoTriState.msoTrue, MsoTriState.msoFalse)
        End Sub

        ''' <summary>
        ''' A text box that fits its text takes its width from the text while word wrap is off.
        ''' </summary>
        Public Property Width As Single
            Get
                If TextFrame.AutoSize = PpAutoSize.ppAutoSizeShapeToFitText AndAlso TextFrame.WordWrap = MsoTriState.msoFalse Then Return TextFrame.TextWidth()
                Return widthValue
            End Get
            Set(value As Single)
                If LockAspectRatio = MsoTriState.msoTrue Then heightValue *= value / widthValue
                widthValue = value
            End Set
        End Property

        ''' <summary>
        ''' A text box that fits its text takes its height from the text's lines.
        ''' </summary>
        Public Property Height As Single
            Get
                If TextFrame.AutoSize = PpAutoSize.ppAutoSizeShapeToFitText Then Return TextFrame.TextHeight()
                Return heightValue
            End Get
            Set(value As Single)
                If LockAspectRatio = MsoTriState.msoTrue Then widthValue *= value / heightValue
                heightValue = value
            End Set
        End Property

        ''' <summary>
        ''' The same frame as TextFrame, whose font also holds the glow.
        ''' </summary>
        Public ReadOnly Property TextFrame2 As TextFrame
            Get
                Return TextFrame
            End Get
        End Property

        Public Sub Delete()
            Parent.Items.Remove(Me)
        End Sub
    End Class

    Public Class ColorFormat
        Public Property RGB As Integer
    End Class

    Public Class FillFormat
        Public Property Visible As MsoTriState
        Public Property Transparency As Single
        Public ReadOnly Property ForeColor As New ColorFormat With {.RGB = &HC47244}
        Public ReadOnly Property BackColor As New ColorFormat
        Public Property Pattern As MsoPatternType
        Public Property GradientStyle As MsoGradientStyle
        Public ReadOnly Property GradientStops As New OfficeList(Of GradientStop)

        ''' <summary>
        ''' Fills with the fore colour alone, ending any pattern or gradient.
        ''' </summary>
        Public Sub Solid()
            Visible = MsoTriState.msoTrue
            Pattern = Nothing
            GradientStyle = Nothing
            GradientStops.Items.Clear()
        End Sub

        Public Sub Patterned(pattern As MsoPatternType)
            Solid()
            Me.Pattern = pattern
        End Sub

        ''' <summary>
        ''' A gradient whose two stops are the fore and the back colour.
        ''' </summary>
        Public Sub TwoColorGradient(style As MsoGradientStyle, variantIndex As Integer)
            ' variantIndex is ignored here, and the gradient always has exactly the two stops for
            ' fore and back colour. PowerPoint uses variantIndex to pick which variant of the
            ' style is applied.
            Solid()
            GradientStyle = style
            GradientStops.Items.Add(New GradientStop With {.Color = ForeColor})
            GradientStops.Items.Add(New GradientStop With {.Color = BackColor})
        End Sub
    End Class

    Public Class GradientStop
        Public Property Color As ColorFormat
    End Class

    Public Class LineFormat
        Public Property Visible As MsoTriState
        Public Property Weight As Single = 0.75
        Public ReadOnly Property ForeColor As New ColorFormat With {.RGB = &HC47244}
    End Class

    Public Class ShadowFormat
        Public Property Visible As MsoTriState
    End Class

    ''' <summary>
    ''' Fits text taking a line as 1.2 font sizes high and a character as 0.6 font sizes wide.
    ''' </summary>
    Public Class TextFrame
        Public Property AutoSize As PpAutoSize
        Public Property WordWrap As MsoTriState = MsoTriState.msoTrue
        Public Property HorizontalAnchor As MsoHorizontalAnchor
        Public Property VerticalAnchor As MsoVerticalAnchor
        Public Property MarginLeft As Single = 7.2
        Public Property MarginRight As Single = 7.2
        Public Property MarginTop As Single = 3.6
        Public Property MarginBottom As Single = 3.6
        Public ReadOnly Property TextRange As New TextRange

        Friend Function TextWidth() As Single
            Return MarginLeft + MarginRight + TextRange.Text.Split(ControlChars.Cr).Max(Function(line) line.Length) * 0.6F * TextRange.Font.Size
        End Function

        Friend Function TextHeight() As Single
            Return MarginTop + MarginBottom + TextRange.Text.Split(ControlChars.Cr).Length * 1.2F * TextRange.Font.Size
        End Function
    End Class

    Public Class TextRange
        Public Property Text As String = ""
        Public ReadOnly Property Font As New Font

        Public Sub InsertAfter(text As String)
            Me.Text &= text
        End Sub
    End Class

    Public Class Font
        Public Property Size As Single = 18
        Public Property Name As String
        Public ReadOnly Property Color As New ColorFormat
        Public ReadOnly Property Glow As New GlowFormat
    End Class

    Public Class GlowFormat
        Public ReadOnly Property Color As New ColorFormat
        Public Property Radius As Single
        Public Property Transparency As Single
    End Class

    Public Class AnimationSettings
        Public ReadOnly Property PlaySettings As New PlaySettings
    End Class

    Public Class PlaySettings
        Public Property LoopUntilStopped As MsoTriState
    End Class

    Public Class TimeLine
        Public ReadOnly Property MainSequence As New Sequence
    End Class

    Public Class Sequence
        Inherits OfficeList(Of Effect)

        ''' <summary>
        ''' Inserts the effect at the 1-based index, or last for -1.
        ''' </summary>
        Public Function AddEffect(shape As Shape, effectId As MsoAnimEffect, level As MsoAnimateByLevel, trigger As MsoAnimTriggerType, index As Integer) As Effect
            Dim effect As New Effect With {.Shape = shape, .EffectType = effectId}
            effect.Timing.TriggerType = trigger
            Items.Insert(If(index = -1, Items.Count, index - 1), effect)
            Return effect
        End Function
    End Class

    Public Class Effect
        Public Property Shape As Shape
        Public Property EffectType As MsoAnimEffect
        Public ReadOnly Property Timing As New Timing
        Public ReadOnly Property Behaviors As New OfficeList(Of AnimationBehavior)
    End Class

    Public Class AnimationBehavior
    End Class

    Public Class Timing
        Public Property TriggerType As MsoAnimTriggerType
        Public Property AutoReverse As MsoTriState
        Public Property Restart As MsoAnimEffectRestart
        Public Property RepeatCount As Integer
        Public Property Duration As Single
    End Class

End Namespace
