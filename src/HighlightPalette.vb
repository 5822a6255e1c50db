Public NotInheritable Class HighlightPalette

  Private Shared _DarkGreen As Color
  Private Shared _DarkSelected As Color
  Private Shared _LightSelected As Color
  Private Shared _ButtonShadow As Color
  Private Shared _Inicialized As Boolean = False

  ''' <summary>
  ''' Fills the shared colors on first use only, so later system color changes are not picked up.
  ''' The early exit still calls EndCriticalRegion to keep the calls paired.
  ''' </summary>
  Private Shared Sub SetInitialize()

    System.Threading.Thread.BeginCriticalRegion()
    If _Inicialized Then
      System.Threading.Thread.EndCriticalRegion()
      Exit Sub
    Else
      _Inicialized = True
    End If

    _DarkSelected = ControlPaint.Light(SystemColors.Highlight, 1.6)
    _DarkGreen = ControlPaint.Light(SystemColors.Highlight, 1.3)
    _LightSelected = ControlPaint.Light(SystemColors.Highlight, 1.1)
    _ButtonShadow = SystemColors.ButtonShadow
    System.Threading.Thread.EndCriticalRegion()

  End Sub

  Public Shared Function GetButtonShadow() As Color
    SetInitialize()
    Return _ButtonShadow
  End Function

  ''' <summary>
  ''' Returns the 1.3 shade. GetHighlightLighter returns the 1.6 shade and GetHighlightLightest the
  ''' 1.1 shade.
  ''' </summary>
  Public Shared Function GetHighlightLight() As Color
    SetInitialize()
    Return _DarkGreen
  End Function

  Public Shared Function GetHighlightLighter() As Color
    SetInitialize()
    Return _DarkSelected
  End Function

  Public Shared Function GetHighlightLightest() As Color
    SetInitialize()
    Return _LightSelected
  End Function

End Class
