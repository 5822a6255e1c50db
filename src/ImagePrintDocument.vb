Imports System.Drawing
Imports System.Drawing.Printing

#Region "ImagePrintDocument"

''' <summary>
''' Specifies the image displayed on a printed document.
''' </summary>
Public NotInheritable Class ImagePrintDocument
    Inherits PrintDocument

#Region "Fields"

    Private PrtImage As Image

#End Region ' Fields 

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of ImagePrintDocument class.
    ''' </summary>
    ''' <param name="image">The <see cref="Image"/> to be drawn.</param>
    Public Sub New(ByVal image As Image)
        Me.PrtImage = image
    End Sub

#End Region

    ''' <summary>
    ''' Raises the <see cref="PrintDocument.PrintPage"/> event.
    ''' </summary>
    ''' <param name="e">A <see cref="PrintPageEventArgs"/> that contains the event data.</param>
    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        MyBase.OnPrintPage(e)

        Dim g As Graphics = e.Graphics

        ' The image starts at the margin's top-left corner, with its pixel size taken as page
        ' units.
        Dim rect As New RectangleF(e.MarginBounds.Location, Me.PrtImage.Size)

        ' scale the image if too wide for the margins
        Dim zoom As Double = 1.0
        If (rect.Width > e.MarginBounds.Width) Then
            ' A 1600-by-900 image with 650-by-900 margins gives zoom 650 / 1600 = 0.40625, making
            ' the image 650 by about 366.
            zoom = e.MarginBounds.Width / rect.Width
        End If

        ' scale the image if too tall for the margins
        If (rect.Height > e.MarginBounds.Height) Then
            ' Taking the smaller factor makes both sides fit and keeps the aspect ratio.
            zoom = Math.Min(zoom, e.MarginBounds.Height / rect.Height)
        End If

        ' shrink (we never make them larger) the image if needed
        If (zoom < 1) Then
            rect.Width = CType(rect.Width * zoom, Single)
            rect.Height = CType(rect.Height * zoom, Single)
        End If

        ' Exactly one page is printed, since HasMorePages is never set.
        g.DrawImage(Me.PrtImage, rect)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        ' The document owns the image and disposes it here, so callers must not use it after
        ' disposing the document.
        If (Not (Me.PrtImage Is Nothing)) Then
            Me.PrtImage.Dispose()
        End If
        Me.PrtImage = Nothing
    End Sub

End Class

#End Region ' ImagePrintDocument
