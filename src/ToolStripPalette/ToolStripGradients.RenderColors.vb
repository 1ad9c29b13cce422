' Maps a ToolStripRenderMode to a color for each toolstrip part. Every Select function returns a
' fixed SystemColors or named color for System mode and a ProfessionalColors or named color for
' Professional mode. For any other mode it hands back the caller's fallback unchanged. The
' selectors share no state and can be called in any order on any instance, and the SystemColors
' and ProfessionalColors values are read at each call rather than stored. Four selectors return
' Color.Transparent for both named modes, so their result differs from Transparent only when
' another mode supplies a fallback.
Imports System.Drawing

Namespace ToolStripPalette
Partial Module ToolStripGradients


    Partial Friend Class RenderColors
        ''' <summary>
        ''' Each construction, including the module's DefaultInstance initializer, passes the new
        ''' object to RegisterInstance before the caller receives it.
        ''' </summary>
        Public Sub New()
            RegisterInstance(Me)
        End Sub

        ''' <summary>
        ''' Gets the instance while its constructor is still running, so it sees an object with no
        ''' further setup done; as shown it stores nothing.
        ''' </summary>
        Private Shared Sub RegisterInstance(ByVal instance As RenderColors)
        End Sub

        ''' <summary>
        ''' For example, Custom mode with fallback Color.Red returns Color.Red, while System returns
        ''' Transparent whatever fallback is passed.
        ''' </summary>
        Public Function SelectToolStripBorder(mode As ToolStripRenderMode, fallback As Color) As Color
            ' Color is a structure that defaults to Color.Empty, but every branch below assigns
            ' it, so Empty comes back only if the caller passes it as fallback.
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = Color.Transparent
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ToolStripGradientEnd
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Mirrors SelectToolStripBorder, but Professional takes the begin color of the same
        ''' toolstrip gradient whose end color that selector uses.
        ''' </summary>
        Public Function SelectMenuItemBorder(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = Color.Transparent
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ToolStripGradientBegin
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Unlike the two border selectors above, System mode gives an opaque system color here
        ''' rather than Transparent.
        ''' </summary>
        Public Function SelectButtonBorder(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ControlDarkDark
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.GripDark
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Professional mode takes ProfessionalColors.SeparatorDark, not a gradient color, and
        ''' System takes SystemColors.ControlDark.
        ''' </summary>
        Public Function SelectToolStripGradientStart(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ControlDark
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.SeparatorDark
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Shares its System value, ButtonHighlight, with SelectGripShadow, SelectCheckBackground
        ''' and SelectToolStripContentPanelBackground; the four differ only in the Professional
        ''' branch.
        ''' </summary>
        Public Function SelectButtonSelectedHighlight(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ButtonHighlight
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ButtonSelectedGradientBegin
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Pairs with SelectButtonSelectedHighlight: Professional takes the end of the
        ''' selected-button gradient, where that selector takes its beginning.
        ''' </summary>
        Public Function SelectGripShadow(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ButtonHighlight
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ButtonSelectedGradientEnd
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' System uses SystemColors.HotTrack, the same value SelectMenuBorder returns; Professional
        ''' uses the pressed-button border color.
        ''' </summary>
        Public Function SelectOverflowButtonGradientStart(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.HotTrack
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ButtonPressedBorder
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' This selector and the next three all map System to SystemColors.Control, so under System
        ''' they are interchangeable and differ only for Professional.
        ''' </summary>
        Public Function SelectMenuItemPressedHighlight(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.Control
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.MenuItemPressedGradientBegin
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Professional returns the end of the pressed menu item gradient that
        ''' SelectMenuItemPressedHighlight begins.
        ''' </summary>
        Public Function SelectSeparatorShadow(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.Control
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.MenuItemPressedGradientEnd
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' With SelectImageMarginGradientEnd, both ends are Control under System, so a gradient
        ''' drawn between them has one flat color.
        ''' </summary>
        Public Function SelectImageMarginGradientBegin(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.Control
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ToolStripDropDownBackground
            Else
                result = fallback
            End If
            Return result
        End Function

        Public Function SelectImageMarginGradientEnd(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.Control
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = ProfessionalColors.ToolStripGradientMiddle
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Both named modes give Color.Transparent, as in SelectMenuItemSelectedGradientEnd,
        ''' SelectStatusStripGradientBegin and SelectOverflowButtonGradientEnd; a visible color can
        ''' only come from the fallback.
        ''' </summary>
        Public Function SelectMenuStripGradientBegin(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = Color.Transparent
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Transparent
            Else
                result = fallback
            End If
            Return result
        End Function

        Public Function SelectMenuItemSelectedGradientEnd(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = Color.Transparent
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Transparent
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Professional uses the named color WhiteSmoke, which stays the same whatever
        ''' ProfessionalColors reports.
        ''' </summary>
        Public Function SelectCheckBackground(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ButtonHighlight
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.WhiteSmoke
            Else
                result = fallback
            End If
            Return result
        End Function

        Public Function SelectStatusStripGradientBegin(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = Color.Transparent
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Transparent
            Else
                result = fallback
            End If
            Return result
        End Function

        Public Function SelectOverflowButtonGradientEnd(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = Color.Transparent
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Transparent
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Professional returns the fixed Color.LightGray instead of a ProfessionalColors value.
        ''' </summary>
        Public Function SelectToolStripContentPanelBackground(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ButtonHighlight
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.LightGray
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Only System yields an opaque color here; Professional gives Transparent, as
        ''' SelectGripLight does.
        ''' </summary>
        Public Function SelectMenuItemSeparator(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ControlDark
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Transparent
            Else
                result = fallback
            End If
            Return result
        End Function

        Public Function SelectGripLight(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.GrayText
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Transparent
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' This selector and the next two share Color.Gray for Professional and differ only in
        ''' their System color.
        ''' </summary>
        Public Function SelectMenuBorder(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.HotTrack
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Gray
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' System returns ControlText, the same value SelectImageMarginRevealedGradientBegin uses.
        ''' </summary>
        Public Function SelectCheckSelectedBackground(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ControlText
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Gray
            Else
                result = fallback
            End If
            Return result
        End Function

        Public Function SelectToolStripDropDownBorder(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.GrayText
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Gray
            Else
                result = fallback
            End If
            Return result
        End Function

        ''' <summary>
        ''' Professional returns Firebrick, the only fixed named color among these selectors that is
        ''' not white, gray or transparent.
        ''' </summary>
        Public Function SelectImageMarginRevealedGradientBegin(mode As ToolStripRenderMode, fallback As Color) As Color
            Dim result As Color
            If mode = ToolStripRenderMode.System Then
                result = SystemColors.ControlText
            ElseIf mode = ToolStripRenderMode.Professional Then
                result = Color.Firebrick
            Else
                result = fallback
            End If
            Return result
        End Function
    End Class
End Module
End Namespace
