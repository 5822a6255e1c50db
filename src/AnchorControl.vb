' Lets the user pick one of nine ContentAlignment values from a three-by-three grid of buttons,
' and signals each pick made by a click. The chosen value lives in buttonAlign. InitializeButtons
' redraws every button image around that cell whenever setAlignment changes it. A click finds the
' button's index in GetButtons and looks up the alignment at the same index in ButtonAlignments.
' It then sets that alignment and raises AnchorChanged, so handlers can already read the new value
' through getAlignment.
#Region " Imports "
Imports System.Drawing
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

#End Region


#Region " AnchorControl Control "
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class AnchorControl
    Inherits System.Windows.Forms.UserControl

#Region "Private Fields"
    ''' <summary>
    ''' Container for designer components; Dispose releases it only when disposing is true.
    ''' </summary>
    Private resources As System.ComponentModel.IContainer

    ''' <summary>
    ''' Button1 to Button9 are the grid row by row, and GetButtons returns them in that order.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button

    ''' <summary>
    ''' Starts at MiddleCenter, so the first layout puts imageCenter on Button5 and a direction
    ''' image on each of the other eight buttons.
    ''' </summary>
    Private buttonAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Private imageCenter As System.Drawing.Image
    Private imageUpLeft As System.Drawing.Image
    Private imageUp As System.Drawing.Image
    Private imageUpRight As System.Drawing.Image
    Private imageLeft As System.Drawing.Image
    Private imageRight As System.Drawing.Image
    Private imageDownLeft As System.Drawing.Image
    Private imageDown As System.Drawing.Image
    Private imageDownRight As System.Drawing.Image
    ''' <summary>
    ''' Combined invocation list behind AnchorChanged; it is Nothing while no handler is attached.
    ''' </summary>
    Private anchorChangedHandler As ClickHandler
#End Region

    Public Delegate Sub ClickHandler(ByVal sender As Object, ByVal e As EventArgs)


    ''' <summary>
    ''' The images are loaded before InitializeButtons, because InitializeButtons reads the image
    ''' fields and assigns them to the buttons.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' The following code initializes the button control appearance,
        'to be same as the Capture control bar.
        Me.imageCenter = ResourceStrings.GetBitmapResource02()
        Me.imageUpLeft = ResourceStrings.GetBitmapResource08()
        Me.imageUp = ResourceStrings.GetBitmapResource10()
        Me.imageUpRight = ResourceStrings.GetBitmapResource07()
        Me.imageLeft = ResourceStrings.GetBitmapResource05()
        Me.imageRight = ResourceStrings.GetBitmapResource03()
        Me.imageDownLeft = ResourceStrings.GetBitmapResource04()
        Me.imageDown = ResourceStrings.GetBitmapResource06()
        Me.imageDownRight = ResourceStrings.GetBitmapResource09()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The following code is to load the buttons
        InitializeButtons()

    End Sub

    ''' <summary>
    ''' The alignment of each button, Button1 to Button9, row by row.
    ''' </summary>
    Private Shared ReadOnly ButtonAlignments() As ContentAlignment = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight, ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}

    ''' <summary>
    ''' Raised when a button is clicked, after the alignment has changed; setAlignment does not raise it.
    ''' </summary>
    Public Custom Event AnchorChanged As ClickHandler
        AddHandler(ByVal value As ClickHandler)
            ' Combine with a Nothing list returns value itself, so the first handler needs no
            ' special case.
            Me.anchorChangedHandler = CType([Delegate].Combine(Me.anchorChangedHandler, value), ClickHandler)
        End AddHandler
        RemoveHandler(ByVal value As ClickHandler)
            ' Removing the last handler leaves Nothing, which RaiseEvent checks for.
            Me.anchorChangedHandler = CType([Delegate].Remove(Me.anchorChangedHandler, value), ClickHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            If Me.anchorChangedHandler IsNot Nothing Then
                Me.anchorChangedHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' The array order must match ButtonAlignments, because index i links a button to its
    ''' alignment.
    ''' </summary>
    Private Function GetButtons() As Button()
        Return New Button() {Me.Button1, Me.Button2, Me.Button3, Me.Button4, Me.Button5, Me.Button6, Me.Button7, Me.Button8, Me.Button9}
    End Function

    ''' <summary>
    ''' Shows imageCenter on the button of the current alignment and, on each of its neighbours,
    ''' the image of the direction from it (the eight images in row order around the middle);
    ''' buttons further away show none.
    ''' </summary>
    Private Sub InitializeButtons()
        Dim buttons() As Button = Me.GetButtons()
        Dim directions() As Image = {Me.imageUpLeft, Me.imageUp, Me.imageUpRight, Me.imageLeft, Me.imageCenter, Me.imageRight, Me.imageDownLeft, Me.imageDown, Me.imageDownRight}
        Dim selected As Integer = Array.IndexOf(ButtonAlignments, Me.buttonAlign)
        For i As Integer = 0 To 8
            ' For example, with TopRight selected (index 2, row 0, column 2), Button2 gets row
            ' offset 0 and column offset -1, so it shows directions(3), imageLeft. Button6 gets
            ' offsets 1 and 0, so it shows directions(7), imageDown. Button1 is two columns away
            ' and gets no image.
            Dim rowOffset As Integer = i \ 3 - selected \ 3
            Dim columnOffset As Integer = i Mod 3 - selected Mod 3
            If Math.Abs(rowOffset) <= 1 AndAlso Math.Abs(columnOffset) <= 1 Then
                buttons(i).Image = directions((rowOffset + 1) * 3 + columnOffset + 1)
            Else
                buttons(i).Image = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Redraws the grid without raising AnchorChanged.
    ''' </summary>
    Public Sub setAlignment(ByVal alignment As ContentAlignment)
        Me.buttonAlign = alignment
        Me.InitializeButtons()
    End Sub

    Public Function getAlignment() As ContentAlignment
        Return Me.buttonAlign
    End Function

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click
        ' The sender's position among the nine buttons selects the matching alignment.
        Me.setAlignment(ButtonAlignments(Array.IndexOf(Me.GetButtons(), sender)))
        RaiseEvent AnchorChanged(Me, EventArgs.Empty)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso resources IsNot Nothing Then
                resources.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if resources.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
#End Region
