''' <summary>
''' Handles the ribbon's events: the Load handler does nothing, the website button opens a web
''' address through Process.Start and ignores any exception, and a gallery click passes the selected
''' item index to modTestPattern.AddSlide_TestPattern.
''' </summary>
Public Class Ribbon1

    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_Website_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_Website.Click
        Try
            Process.Start("http://www.lanriria.co.uk/testpatterns.html")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub gallery_TestPattern_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles gallery_TestPattern.Click

        Call modTestPattern.AddSlide_TestPattern( _
                                            Me.gallery_TestPattern.SelectedItemIndex)

    End Sub
End Class
