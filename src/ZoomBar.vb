''' <summary>
''' The zoom track bar that the image editor's status strip hosts.
''' </summary>
Public Class ZoomBar
    Inherits TrackBar
End Class
