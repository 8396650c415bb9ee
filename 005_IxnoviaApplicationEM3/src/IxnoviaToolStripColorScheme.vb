''' <summary>
''' Colour table for the professional ToolStrip renderer; it applies only where passed to a
''' ToolStripProfessionalRenderer. Borders, check backgrounds and strip fills return IxnoviaColor.
''' Button, overflow and menu-item highlight fills return IxnoviaColorLight.
''' </summary>
Public Class IxnoviaToolStripColorScheme
    Inherits ProfessionalColorTable

#Region "Color Config - Properties"

    ''' <summary>
    ''' Returning the base value gives the same result as not overriding at all, so the grip keeps
    ''' the base table's colours.
    ''' </summary>
    Public Overrides ReadOnly Property GripLight As Color
        Get
            Return MyBase.GripLight
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as GripLight, so the grip's two shades stay the base pair.
    ''' </summary>
    Public Overrides ReadOnly Property GripDark As Color
        Get
            Return MyBase.GripDark
        End Get
    End Property

    ''' <summary>
    ''' Begin, middle and end all return IxnoviaColorLight, so the overflow button gradient paints
    ''' as one flat colour; changing only one of the three would bring a visible gradient back.
    ''' </summary>
    Public Overrides ReadOnly Property OverflowButtonGradientBegin As Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientEnd As Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property OverflowButtonGradientMiddle As Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    ''' <summary>
    ''' The checked gradient is flat IxnoviaColorLight, the same as the pressed and selected
    ''' gradients below, so the fill alone does not tell these button states apart.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonCheckedGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientMiddle As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedHighlight As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    ''' <summary>
    ''' Borders take IxnoviaColor while the fills around them take IxnoviaColorLight. Outline and
    ''' fill stand apart only as long as those two colours differ.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonCheckedHighlightBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' Pressed, selected and checked-highlight borders all return IxnoviaColor, so a button's
    ''' outline stays the same as it moves between hover, press and check.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonPressedBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientMiddle As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    ''' <summary>
    ''' The pressed and selected highlight colours repeat their gradient colour, so a pressed or
    ''' hovered button gets the same flat fill whichever of these the renderer uses.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonPressedHighlight As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedHighlightBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlight As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlightBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' A check sits on IxnoviaColor in all three states, so a checked item looks the same whether
    ''' idle, hovered or pressed.
    ''' </summary>
    Public Overrides ReadOnly Property CheckBackground As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get

    End Property

    Public Overrides ReadOnly Property CheckPressedBackground As Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property CheckSelectedBackground As Color
        Get
            Return IxnoviaColor
        End Get

    End Property

    ''' <summary>
    ''' The plain image margin keeps the base gradient; the revealed margin below is a flat
    ''' IxnoviaColor instead.
    ''' </summary>
    Public Overrides ReadOnly Property ImageMarginGradientBegin As System.Drawing.Color
        Get
            Return MyBase.ImageMarginGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientEnd As System.Drawing.Color
        Get
            Return MyBase.ImageMarginGradientEnd
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientMiddle As System.Drawing.Color
        Get
            Return MyBase.ImageMarginGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' Both menu borders use IxnoviaColor, the same colour as the menu strip fill, so a highlighted
    ''' top-level item's outline merges with the strip and only its IxnoviaColorLight fill marks it.
    ''' </summary>
    Public Overrides ReadOnly Property MenuBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemBorder As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' Pressed menu items get the same flat IxnoviaColorLight as hovered ones, so opening a
    ''' top-level menu leaves the item's fill unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    ''' <summary>
    ''' Drop-down items use MenuItemSelected and top-level items use the gradient pair below. All of
    ''' them return IxnoviaColorLight, so hovering looks alike in both places.
    ''' </summary>
    Public Overrides ReadOnly Property MenuItemSelected As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    ''' <summary>
    ''' Menu strip, rafting container, status strip and content panel are flat IxnoviaColor. The
    ''' tool-strip panel further down uses IxnoviaColorLight.
    ''' </summary>
    Public Overrides ReadOnly Property MenuStripGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property RaftingContainerGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property RaftingContainerGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' Separators keep the base shades, whatever IxnoviaColor or IxnoviaColorLight surface they are
    ''' drawn on.
    ''' </summary>
    Public Overrides ReadOnly Property SeparatorDark As System.Drawing.Color
        Get
            Return MyBase.SeparatorDark
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorLight As System.Drawing.Color
        Get
            Return MyBase.SeparatorLight
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' The ToolStrip border stays at the base value, matching the base gradient kept for the
    ''' ToolStrip background.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripBorder As System.Drawing.Color
        Get
            Return MyBase.ToolStripBorder
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColor
        End Get
    End Property

    ''' <summary>
    ''' Drop-down menus keep the base background; only their borders, item highlights and revealed
    ''' image margin take the custom colours of this table.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripDropDownBackground As System.Drawing.Color
        Get
            Return MyBase.ToolStripDropDownBackground
        End Get
    End Property

    ''' <summary>
    ''' The ToolStrip background keeps the base gradient, so a toolbar still differs from the
    ''' IxnoviaColorLight panel it sits in.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripGradientBegin As System.Drawing.Color
        Get
            Return MyBase.ToolStripGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientEnd As System.Drawing.Color
        Get
            Return MyBase.ToolStripGradientEnd
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientMiddle As System.Drawing.Color
        Get
            Return MyBase.ToolStripGradientMiddle
        End Get
    End Property

    ''' <summary>
    ''' Begin and end are equal, so the panel paints as one flat colour rather than a gradient.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripPanelGradientBegin As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripPanelGradientEnd As System.Drawing.Color
        Get
            Return IxnoviaColorLight
        End Get
    End Property

#End Region

End Class
