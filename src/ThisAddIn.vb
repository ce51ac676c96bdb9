''' <summary>
''' The add-in's start: the host creates it with PowerPoint's Application and the Office tools
''' factory, and takes its ribbon from CreateRibbonObjects.
''' </summary>
Public Class ThisAddIn

    Public ReadOnly Property Application As Microsoft.Office.Interop.PowerPoint.Application

    Public Sub New(ByVal application As Microsoft.Office.Interop.PowerPoint.Application, ByVal factory As Microsoft.Office.Tools.Factory)
        Me.Application = application
        Globals.ThisAddIn = Me
        Globals.Factory = factory
    End Sub

    Public Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Return {New Ribbon1()}
    End Function

End Class

Friend NotInheritable Class Globals

    Friend Shared Property ThisAddIn As ThisAddIn

    Friend Shared Property Factory As Microsoft.Office.Tools.Factory

    Friend Shared ReadOnly Property Ribbons As ThisRibbonCollection
        Get
            Return New ThisRibbonCollection(Factory.GetRibbonFactory())
        End Get
    End Property

End Class
