' Keeps per-slide flags (bookmark, placeholder, test pattern) and a test-pattern number as
' PowerPoint slide tags, where the string "True" means set. Setters write through Tags.Add and
' getters compare against "True", so both sides must use the same tag names.
Imports Microsoft.Office.Interop
Module modPlaceHolders
    Enum tagType
        PlaceHolder = 0
        Bookmark = 1
        TestPattern = 2
        TestPatternType = 3
    End Enum

    ''' <summary>
    ''' Returns an Object holding a Boolean; TestPatternType has no case here and gives False, since
    ''' its number is read through GetSlideTagTestPattern.
    ''' </summary>
    Public Function GetSlideTag(ByVal slide As PowerPoint.Slide, ByVal tagType As tagType)
        Select Case tagType
            Case tagType.Bookmark
                ' check for bookmark
                If slide.Tags("Bookmark") = "True" Then
                    Return True
                End If
            Case tagType.PlaceHolder
                If slide.Tags("PlaceHolder") = "True" Then
                    Return True
                End If
            Case tagType.TestPattern
                If slide.Tags("TestPattern") = "True" Then
                    Return True
                End If
        End Select
        Return False
    End Function

    Public Sub SetSlideTagTestPatternType(ByVal slide As PowerPoint.Slide, ByVal type As Integer)
        slide.Tags.Add("TestPattern", "True")
        ' The Integer is stored as the tag's text and converted back to Integer by
        ' GetSlideTagTestPattern.
        slide.Tags.Add("TestPatternType", type)
    End Sub
    Public Function GetSlideTagTestPattern(ByVal slide As PowerPoint.Slide) As Integer
        If slide.Tags("TestPattern") = "True" Then
            ' The -1 below means no test pattern. If the flag was set only through SetSlideTag,
            ' the type tag is empty and converting it to Integer throws.
            Return slide.Tags("TestPatternType")
        Else
            Return -1
        End If
    End Function

    Public Sub SetSlideTag(ByVal slide As PowerPoint.Slide, ByVal tagType As tagType, Optional ByVal Remove As Boolean = False)
        Select Case Remove
            Case False
                Select Case tagType
                    Case tagType.Bookmark
                        slide.Tags.Add("Bookmark", "True")
                    Case tagType.PlaceHolder
                        slide.Tags.Add("PlaceHolder", "True")
                    Case tagType.TestPattern
                        slide.Tags.Add("TestPattern", "True")
                End Select

            Case True
                Select Case tagType
                    Case tagType.Bookmark
                        ' Clearing writes an empty value instead of "True", so GetSlideTag then
                        ' reads the flag as unset.
                        slide.Tags.Add("Bookmark", "")
                    Case tagType.PlaceHolder
                        slide.Tags.Add("PlaceHolder", "")
                    Case tagType.TestPattern

                        slide.Tags.Add("TestPattern", "")
                End Select
        End Select

    End Sub
    Public Sub ToggleBookmark(ByVal slide As PowerPoint.Slide)
        ' Reads the current bookmark flag and writes its opposite.
        If GetSlideTag(slide, tagType.Bookmark) Then
            SetSlideTag(slide, tagType.Bookmark, True)
        Else
            SetSlideTag(slide, tagType.Bookmark, False)
        End If

    End Sub


End Module
