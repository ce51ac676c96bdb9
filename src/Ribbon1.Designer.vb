Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()


        Dim RibbonDropDownItemImpl1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl3 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl4 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl5 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl6 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl7 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl8 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl9 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Dim RibbonDropDownItemImpl10 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.gallery_TestPattern = Me.Factory.CreateRibbonGallery
        Me.btn_Website = Me.Factory.CreateRibbonButton
        Me.Tab1.SuspendLayout()
        Me.Group1.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.ControlId.OfficeId = "TabHome"
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Label = "TabHome"
        Me.Tab1.Name = "Tab1"
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.gallery_TestPattern)
        Me.Group1.Label = "Test Pattern"
        Me.Group1.Name = "Group1"
        Me.Group1.Position = Me.Factory.RibbonPosition.AfterOfficeId("GroupSlides")
        '
        'gallery_TestPattern
        '
        Me.gallery_TestPattern.Buttons.Add(Me.btn_Website)
        Me.gallery_TestPattern.ColumnCount = 2
        Me.gallery_TestPattern.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.gallery_TestPattern.Image = My.Resources.Resources.colourbars
        RibbonDropDownItemImpl1.Image = My.Resources.Resources.thumb_testpattern
        RibbonDropDownItemImpl1.Label = "Test Pattern"
        RibbonDropDownItemImpl2.Image = My.Resources.Resources.thumb_text
        RibbonDropDownItemImpl2.Label = "Text"
        RibbonDropDownItemImpl3.Image = My.Resources.Resources.thumb_grid
        RibbonDropDownItemImpl3.Label = "Grid (large)"
        RibbonDropDownItemImpl4.Image = My.Resources.Resources.thumb_grid_small
        RibbonDropDownItemImpl4.Label = "Grid (small)"
        RibbonDropDownItemImpl5.Image = My.Resources.Resources.thumb_colourbars
        RibbonDropDownItemImpl5.Label = "Colour Bars (vertical)"
        RibbonDropDownItemImpl6.Image = My.Resources.Resources.thumb_colourbarsV
        RibbonDropDownItemImpl6.Label = "Colour Bars (horizontal)"
        RibbonDropDownItemImpl7.Image = My.Resources.Resources.thumb_greyscale
        RibbonDropDownItemImpl7.Label = "Greyscale (vertical)"
        RibbonDropDownItemImpl8.Image = My.Resources.Resources.thumb_greyscaleV
        RibbonDropDownItemImpl8.Label = "Greyscale (horizontal)"
        RibbonDropDownItemImpl9.Image = My.Resources.Resources.thumb_horizontalsweep
        RibbonDropDownItemImpl9.Label = "Sweep (vertical)"
        RibbonDropDownItemImpl10.Image = My.Resources.Resources.thumb_verticalsweep
        RibbonDropDownItemImpl10.Label = "Sweep (horizontal)"
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl1)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl2)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl3)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl4)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl5)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl6)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl7)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl8)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl9)
        Me.gallery_TestPattern.Items.Add(RibbonDropDownItemImpl10)
        Me.gallery_TestPattern.Label = "New Slide"
        Me.gallery_TestPattern.Name = "gallery_TestPattern"
        Me.gallery_TestPattern.ScreenTip = "New Test Pattern Slide"
        Me.gallery_TestPattern.ShowImage = True
        Me.gallery_TestPattern.SuperTip = "Add a test pattern slide of selected type to the presentation"
        '
        'btn_Website
        '
        Me.btn_Website.Label = "Test Patterns by Lanriria. Click to visit website."
        Me.btn_Website.Name = "btn_Website"
        Me.btn_Website.OfficeImageId = "Info"
        Me.btn_Website.ShowImage = True
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.PowerPoint.Presentation"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents gallery_TestPattern As Microsoft.Office.Tools.Ribbon.RibbonGallery
    Friend WithEvents btn_Website As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
