''' <summary>
''' Supplies the colours for Windows Forms tool strips, menus and buttons by overriding properties
''' of ProfessionalColorTable, the table a ToolStripProfessionalRenderer reads while painting.
''' Backgrounds come from SystemColors, so they follow the user's Windows colour scheme at run time.
''' Every selected, pressed and checked state returns the fixed Color.LightSteelBlue instead.
''' Properties not overridden here keep the base table's colours.
''' </summary>
Public Class IDERenderer
    Inherits ProfessionalColorTable



    ''' <summary>
    ''' Begin and middle are both ControlLight and only the end is ControlDark, so a tool strip
    ''' looks flat and light over most of its height and darkens only near its far edge.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
        Get
            Return SystemColors.ControlDark
        End Get
    End Property

    ''' <summary>
    ''' Control fading to ControlLight gives the menu bar a faint gradient that is lighter than the
    ''' tool strip's dark end.
    ''' </summary>
    Public Overrides ReadOnly Property MenuStripGradientBegin() As Color
        Get
            Return SystemColors.Control
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientEnd() As Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    ''' <summary>
    ''' Returning the base value gives the same colour as leaving this property alone, so status
    ''' strips keep the stock professional gradient.
    ''' </summary>
    Public Overrides ReadOnly Property StatusStripGradientBegin() As Color
        Get
            Return MyBase.StatusStripGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property StatusStripGradientEnd() As Color
        Get
            Return MyBase.StatusStripGradientEnd
        End Get
    End Property

    ''' <summary>
    ''' The margin behind menu item images starts at a fixed WhiteSmoke, which does not change with
    ''' the system scheme, and then moves to the system colours.
    ''' </summary>
    Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
        Get
            Return Color.WhiteSmoke
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
        Get
            Return SystemColors.Control
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
        Get
            Return SystemColors.ControlDark
        End Get
    End Property

    ''' <summary>
    ''' Begin, middle and end all return the same blue, so the highlights render as a flat fill;
    ''' changing only one of them would turn that highlight into a visible gradient.
    ''' </summary>
    Public Overrides ReadOnly Property MenuItemSelected() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    ''' <summary>
    ''' MenuItemPressedGradientEnd is not overridden, so the gradient on a pressed menu item runs
    ''' from this blue to the base table's end colour.
    ''' </summary>
    Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientBegin() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientMiddle() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientEnd() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientMiddle() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    ''' <summary>
    ''' A pressed check mark's background uses the same blue as checked buttons, so the two states
    ''' cannot be told apart by colour.
    ''' </summary>
    Public Overrides ReadOnly Property CheckPressedBackground() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedHighlight() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientBegin() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientMiddle() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientEnd() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedHighlight() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedHighlight() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property

End Class
