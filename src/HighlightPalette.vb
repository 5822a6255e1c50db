''' <summary>
''' Computes three lighter tints of the system highlight colour, plus the button-shadow colour, on
''' the first call to any getter, and caches them in shared fields. Later changes to the system
''' colours are not picked up.
''' </summary>
Public NotInheritable Class HighlightPalette

  Private Shared _HighlightLight As Color
  Private Shared _HighlightLighter As Color
  Private Shared _HighlightLightest As Color
  Private Shared _ButtonShadow As Color
  Private Shared _Initialized As Boolean = False

  Private Shared Sub SetInitialize()

    System.Threading.Thread.BeginCriticalRegion()
    If _Initialized Then
      System.Threading.Thread.EndCriticalRegion()
      Exit Sub
    Else
      ' The flag is set before the colours are computed, so later calls return at once; both paths
      ' end the critical region before leaving.
      _Initialized = True
    End If

    _HighlightLighter = ControlPaint.Light(SystemColors.Highlight, 1.6)
    _HighlightLight = ControlPaint.Light(SystemColors.Highlight, 1.3)
    _HighlightLightest = ControlPaint.Light(SystemColors.Highlight, 1.1)
    _ButtonShadow = SystemColors.ButtonShadow
    System.Threading.Thread.EndCriticalRegion()

  End Sub

  Public Shared Function GetButtonShadow() As Color
    SetInitialize()
    Return _ButtonShadow
  End Function

  Public Shared Function GetHighlightLight() As Color
    SetInitialize()
    Return _HighlightLight
  End Function

  Public Shared Function GetHighlightLighter() As Color
    SetInitialize()
    Return _HighlightLighter
  End Function

  Public Shared Function GetHighlightLightest() As Color
    SetInitialize()
    Return _HighlightLightest
  End Function

End Class
