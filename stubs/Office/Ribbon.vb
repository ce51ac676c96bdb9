' Stand-in for the Office tools runtime (Microsoft.Office.Tools): the factory it hands an add-in
' and the ribbon parts that the add-in's designer code builds. Only what the add-in calls, plus
' PerformLoad and PerformClick, through which the host raises the ribbon's events.
Imports System.Drawing

Namespace Microsoft.Office.Tools

    Public Class Factory
        Private ReadOnly ribbonFactory As New Ribbon.RibbonFactory()

        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return ribbonFactory
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Enum RibbonControlIdType
        Office
    End Enum

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Creates the ribbon parts and remembers each ribbon built with it.
    ''' </summary>
    Public Class RibbonFactory
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Public ReadOnly Property RibbonPosition As New RibbonPosition("")

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonGallery() As RibbonGallery
            Return New RibbonGallery()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonDropDownItem() As RibbonDropDownItem
            Return New RibbonDropDownItem()
        End Function
    End Class

    Public Class RibbonPosition
        Private ReadOnly text As String

        Public Sub New(text As String)
            Me.text = text
        End Sub

        Public Function AfterOfficeId(officeId As String) As RibbonPosition
            Return New RibbonPosition("after " & officeId)
        End Function

        Public Overrides Function ToString() As String
            Return text
        End Function
    End Class

    Public Class RibbonBase
        Inherits ComponentModel.Component

        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Public ReadOnly Property Factory As RibbonFactory
        Public Property Name As String
        Public Property RibbonType As String
        Public ReadOnly Property Tabs As New List(Of RibbonTab)

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
            factory.Ribbons.Add(Me)
        End Sub

        Public Sub PerformLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class

    Public Class RibbonCollectionBase
        Private ReadOnly factory As RibbonFactory

        Public Sub New(factory As RibbonFactory)
            Me.factory = factory
        End Sub

        ''' <summary>
        ''' The ribbon of that type that was created with this collection's factory.
        ''' </summary>
        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return factory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

    Public Class RibbonComponent
        Public Property Name As String
        Public Property Label As String

        ''' <summary>
        ''' SuspendLayout, ResumeLayout and PerformLayout do nothing in this stub. In the Office
        ''' tools runtime they defer and then apply layout of the ribbon's controls. Here, changes
        ''' to a component's properties are kept at once, whatever their order.
        ''' </summary>
        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
        Public Property OfficeId As String
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly Property ControlId As New RibbonControlId
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Property Items As New List(Of RibbonComponent)
        Public Property Position As RibbonPosition
    End Class

    Public Class RibbonButton
        Inherits RibbonComponent

        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        Public Property OfficeImageId As String
        Public Property ShowImage As Boolean

        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs())
        End Sub
    End Class

    Public Class RibbonGallery
        Inherits RibbonButton
        Public ReadOnly Property Buttons As New List(Of RibbonButton)
        Public ReadOnly Property Items As New List(Of RibbonDropDownItem)
        Public Property ColumnCount As Integer
        Public Property ControlSize As Core.RibbonControlSize
        Public Property Image As Image
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property SelectedItemIndex As Integer
    End Class

    Public Class RibbonDropDownItem
        Public Property Image As Image
        Public Property Label As String
    End Class

End Namespace
