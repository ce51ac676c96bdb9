' Helpers for a PowerPoint add-in. GetApplicationVersion reads the running Office version, and
' GetDefaultFileLocation uses it to build the registry path to PowerPoint's default folder. Other
' helpers name a slide aspect ratio, convert colors into Office byte order and query the active
' presentation and window through Globals.ThisAddIn.Application, so they need an open presentation
' or window. A nested progress bar paints a percentage or custom label over itself on every
' WM_PAINT.
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Module modHelper
    Function GetApplicationVersion() As Integer
        'version numbers        office version     PPT version numbers
        '          15               2013               15.0
        '          14               2010               14.0
        '          12               2007               12.0
        '          11               2003               11.0
        Dim version As String = Globals.ThisAddIn.Application.ProductCode
        Dim returnVersion As Integer
        ' Parses the two characters starting at index 3 of the product code, so "15" there yields
        ' 15; non-digits make Decimal.Parse throw, uncaught here.
        returnVersion = Decimal.Parse(version.Substring(3, 2))
        'check if 64bit version
        Dim is64bit = False
        If version.Substring(20, 1) = "1" Then
            is64bit = True
        End If
        ' get the app version here
        Return returnVersion
    End Function

    Function GetDefaultFileLocation() As String
        Dim defaultFileLocation As String = ""
        Try
            ' The version becomes the "NN.0" key segment, so 15 reads Office\15.0\PowerPoint. Any
            ' exception, including a parse error from GetApplicationVersion, is swallowed and
            ' leaves the empty string; a missing key makes GetValue return Nothing instead.
            defaultFileLocation = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" + CStr(GetApplicationVersion()) + ".0\PowerPoint\RecentFolderList", "Default", Nothing)
        Catch ex As Exception
        End Try
        Return defaultFileLocation
    End Function

    Function GetAspectRatioString(ByVal slideWidth As Single, ByVal slideHeight As Single) As String
        Dim arList As New List(Of KeyValuePair(Of String, Single))
        arList.Add(New KeyValuePair(Of String, Single)("16:9", 1.777777778))
        arList.Add(New KeyValuePair(Of String, Single)("5:4", 1.25))
        arList.Add(New KeyValuePair(Of String, Single)("4:3", 1.333333333))
        arList.Add(New KeyValuePair(Of String, Single)("16:10", 1.6))
        arList.Add(New KeyValuePair(Of String, Single)("A4(1.41:1)", 1.41))
        arList.Add(New KeyValuePair(Of String, Single)("Letter(1.29:1)", 1.2941))
        arList.Add(New KeyValuePair(Of String, Single)("3:2", 1.5))
        arList.Add(New KeyValuePair(Of String, Single)("5:3", 1.6666666))
        arList.Add(New KeyValuePair(Of String, Single)("17:9", 1.8888888))
        arList.Add(New KeyValuePair(Of String, Single)("21:9", 2.3333333))
        arList.Add(New KeyValuePair(Of String, Single)("Ledger (1.55:1)", 1.5454545))

        Dim myAspectRatio As Single = slideWidth / slideHeight
        Dim AspectRatioTolerance As Single = 0.0001
        For Each kvPair As KeyValuePair(Of String, Single) In arList
            ' The first entry within 0.0001 wins: a 960 x 540 slide gives 1.77778, which matches
            ' "16:9". The listed ratios are far more than the tolerance apart, so list order does
            ' not change the result.
            If Math.Abs(kvPair.Value - myAspectRatio) < AspectRatioTolerance Then
                Return kvPair.Key
            End If
        Next
        ' With no match the ratio is shown to two decimals, e.g. 900 x 500 returns "1.80:1".
        Return FormatNumber(myAspectRatio, 2) + ":1"
    End Function

    Function ConvertToBGR(ByVal col As Color) As Integer
        ' Swaps red and blue so red lands in the lowest byte, the order Office colors use: pure
        ' red becomes &HFF0000FF. The three-argument FromArgb sets alpha to 255, so the result is
        ' negative.
        Return Color.FromArgb(col.B, col.G, col.R).ToArgb()
    End Function

    Function GetActivePresentationAR()
        With Globals.ThisAddIn.Application
            Dim w As Single = .ActivePresentation.PageSetup.SlideWidth
            Dim h As Single = .ActivePresentation.PageSetup.SlideHeight
            Return w / h
        End With
    End Function

    Function GetActivePresentation() As PowerPoint.Presentation
        Return Globals.ThisAddIn.Application.ActivePresentation
    End Function

    Function GetActivePresentationFilename() As String
        Return Globals.ThisAddIn.Application.ActivePresentation.FullName
    End Function

    Function GetActiveSlideIndex() As Integer
        With Globals.ThisAddIn.Application
            Dim oViewType As PowerPoint.PpViewType = .ActiveWindow.ViewType
            ' In slide view the selection is read directly; any other view is switched to slide
            ' view for the read and then set back to the saved view type.
            If oViewType = PowerPoint.PpViewType.ppViewSlide Then
                Return .ActiveWindow.Selection.SlideRange.SlideIndex
            Else
                .ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewSlide
                Dim si As Integer = .ActiveWindow.Selection.SlideRange.SlideIndex
                .ActiveWindow.ViewType = oViewType
                Return si
            End If
        End With

    End Function

    Function IsPPTX(pres As PowerPoint.Presentation) As Boolean
        ' A FullName with no extension, such as an unsaved presentation, counts as .pptx;
        ' otherwise ".pptx" is matched anywhere in the path, case-sensitively, so "deck.PPTX"
        ' returns False.
        If Not IO.Path.HasExtension(pres.FullName) Then
            Return True
        Else
            If pres.FullName.Contains(".pptx") Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Progress bar with percent label.
    ''' </summary>
    Public Class CustomProgress
        Inherits ProgressBar

#Region " Constants "

        '''<summary>
        ''' The WM_PAINT message.
        '''</summary>
        Private Const WmPaint As Integer = 15

#End Region

#Region " Properties "

        '''<summary>
        ''' Determines if the percent value is visible on the progress bar.
        '''</summary>
        Public Property ShowPercents As Boolean

        '''<summary>
        ''' Determines the string format to avoid the repetition.
        '''</summary>
        Public Property LabelFormat As String

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            ' The base paint runs first so the label is drawn on top of the bar instead of under
            ' it.
            MyBase.WndProc(m)

            If m.Msg = CustomProgress.WmPaint Then
                Me.UpdateText()
            End If
        End Sub

#End Region

        '''<summary>
        ''' Draws the percent into the progress bar.
        '''</summary>
        Private Sub UpdateText()
            Dim text As String

            If Me.ShowPercents Then
                ' "/" divides as Double and the result is rounded into the Integer: range 0 to 3
                ' at value 1 gives 33.33, shown as 33. Maximum must differ from Minimum, or the
                ' division gives NaN and the conversion throws.
                Dim procent As Integer = ((Me.Value - Me.Minimum) * 100) / (Me.Maximum - Me.Minimum)

                If String.IsNullOrEmpty(Me.LabelFormat) Then
                    text = procent.ToString() + "%"
                Else
                    ' The percent fills {0}, so "Loaded {0}%" at 25 shows "Loaded 25%".
                    text = String.Format(Me.LabelFormat, procent)
                End If
            ElseIf String.IsNullOrEmpty(Me.LabelFormat) Then
                Return
            Else
                ' With percents off, LabelFormat is drawn literally rather than used as a format
                ' string.
                text = Me.LabelFormat
            End If

            Using g As Graphics = Me.CreateGraphics()
                Dim textSize As SizeF = g.MeasureString(text, Me.Font)

                Using fontBrush As New SolidBrush(Me.ForeColor)
                    g.DrawString(text,
                                 Me.Font,
                                 fontBrush,
                                 (Me.Width / 2D) - (textSize.Width / 2F),
                                 (Me.Height / 2D) - (textSize.Height / 2F))
                End Using
            End Using
        End Sub

    End Class

End Module
