''' <summary>
''' Colour table for every tool strip: menus and tool strips take the splash screen's light yellow.
''' </summary>
Public Class CustomProfessionalColorTable
  Inherits ProfessionalColorTable

  ''' <summary>
  ''' Built with the three-argument FromArgb, so alpha is 255 and the colour is opaque. Being Shared
  ''' ReadOnly, one value serves every instance and every override below, so changing it here
  ''' recolours all of them at once.
  ''' </summary>
  Private Shared ReadOnly LIGHT_YELLOW As Color = Color.FromArgb(255, 255, 191)

  ''' <summary>
  ''' Each gradient's Begin, Middle and End return the same colour, so the renderer paints a flat
  ''' fill rather than a gradient. Colours not overridden here, such as borders and selected-item
  ''' highlights, keep the ProfessionalColorTable defaults.
  ''' </summary>
  Public Overrides ReadOnly Property MenuStripGradientBegin() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property MenuStripGradientEnd() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ToolStripDropDownBackground() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property StatusStripGradientBegin() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

  Public Overrides ReadOnly Property StatusStripGradientEnd() As Color
    Get
      Return LIGHT_YELLOW
    End Get
  End Property

End Class
