' Supplies the colors that a ToolStripProfessionalRenderer uses to paint tool strips and menus, by
' overriding ProfessionalColorTable properties with fixed system colors. Tool strips and menus get
' WhiteSmoke and LightGray gradients and the image margin gets Silver to White. Every selected,
' pressed or checked state of menu items and buttons is LightSteelBlue. Status strip colors fall
' through to the base table. The class is a color table rather than a renderer, so it takes effect
' once it is given to a ToolStripProfessionalRenderer.
Imports System.Windows.Forms
Imports System.Drawing

Public Class SilverRenderer
    Inherits ProfessionalColorTable

    ''' <summary>
    ''' Tool strips fade from WhiteSmoke into LightGray; because Middle and End are both LightGray,
    ''' the gradient has only one change of color.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
        Get
            Return Color.WhiteSmoke
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
        Get
            Return Color.LightGray
        End Get
    End Property
    Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
        Get
            Return Color.LightGray
        End Get
    End Property
    ''' <summary>
    ''' Menu strips run the other way, from LightGray to WhiteSmoke, so a menu strip and a tool
    ''' strip placed together meet on matching shades.
    ''' </summary>
    Public Overrides ReadOnly Property MenuStripGradientBegin() As Color
        Get
            Return Color.LightGray
        End Get
    End Property
    Public Overrides ReadOnly Property MenuStripGradientEnd() As Color
        Get
            Return Color.WhiteSmoke
        End Get
    End Property
    ''' <summary>
    ''' Both status strip colors return the base values, so status strips keep the default
    ''' professional look.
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
    ''' The image margin behind menu item icons shades from Silver through WhiteSmoke to White,
    ''' lightening toward the item text.
    ''' </summary>
    Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
        Get
            Return Color.Silver
        End Get
    End Property
    Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
        Get
            Return Color.WhiteSmoke
        End Get
    End Property
    Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
        Get
            Return Color.White
        End Get
    End Property
    ''' <summary>
    ''' Selected and pressed menu items use LightSteelBlue at every gradient stop, so they show a
    ''' flat color rather than a gradient.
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
    Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
        Get
            Return Color.LightSteelBlue
        End Get
    End Property
    ''' <summary>
    ''' All button states (pressed, checked, selected and their highlights) return the same
    ''' LightSteelBlue, so these states cannot be told apart by color alone.
    ''' </summary>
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
    ''' The background of a pressed check mark matches the button colors, so checked menu items
    ''' blend in with the highlight.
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
