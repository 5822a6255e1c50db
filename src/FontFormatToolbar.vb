''' <summary>
''' Shows and edits the font and antialias setting of an ImageEditor from a toolbar. The constructor
''' copies the editor's font name, size and style into the combo boxes and style buttons while a
''' busy flag keeps the change handlers from acting. After that, any font, size or style change
''' builds a whole new font from all of the controls and assigns it to the editor. The antialias
''' check box writes directly to the editor and to the saved settings.
''' </summary>
Public NotInheritable Class FontFormatToolbar
    Inherits System.Windows.Forms.UserControl

    'Class private data
    Private mobjCurrentEditingPanel As ImageEditor


    ''' <summary>
    ''' True while the constructor loads the initial values, so events raised by that loading do not
    ''' call ApplyFont and push a font back onto the editor.
    ''' </summary>
    Private mbBusy As Boolean = False


    'Constructor
    Public Sub New(ByVal ObjCurrentPanel As ImageEditor)
        MyBase.New()
        mbBusy = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        AeroGlassExtender.ApplyRenderer(ToolStrip1)

        'Set the properties for this object from that which is passed in        

        mobjCurrentEditingPanel = ObjCurrentPanel

        Dim CurrentFont As System.Drawing.Font
        CurrentFont = ObjCurrentPanel.Font

        ToolStripFontCombo1.SelectedFont = CurrentFont
        ToolStripFontSizeCombo1.FontSize = CurrentFont.Size

        ' Each style is tested by masking, so a Bold plus Italic font checks those two buttons and
        ' leaves Underline unchecked.
        ToolStripButtonBold.Checked = (CurrentFont.Style And FontStyle.Bold) <> 0
        ToolStripButtonItalics.Checked = (CurrentFont.Style And FontStyle.Italic) <> 0
        ToolStripButtonUnderline.Checked = (CurrentFont.Style And FontStyle.Underline) <> 0

        ' The antialias handler does not check mbBusy, so if this changes the box, the value is
        ' also written to the editor and to My.Settings.
        CheckBoxAntiAlias.Checked = mobjCurrentEditingPanel.Antialias

        'Ok after setting those values turn off the busy flag
        mbBusy = False

    End Sub

    Private Sub ApplyFont()
        If mbBusy Then
            Exit Sub
        End If

        'Compose a new font.
        'First work out the new style
        Dim FS As FontStyle = FontStyle.Regular

        If ToolStripButtonBold.Checked Then
            FS = FS Or FontStyle.Bold
        End If

        If ToolStripButtonItalics.Checked Then
            FS = FS Or FontStyle.Italic
        End If

        If ToolStripButtonUnderline.Checked Then
            FS = FS Or FontStyle.Underline
        End If

        Dim NewFont As System.Drawing.Font
        NewFont = New Font(Me.ToolStripFontCombo1.SelectedFont.Name, _
                ToolStripFontSizeCombo1.FontSize, _
                FS)

        'Now set the new font in the OBJECT
        mobjCurrentEditingPanel.Font = NewFont

    End Sub

    Public Function GetFontComboBoxes() As ComboBox()
        ' Declaring with upper bound 1 gives two slots: the font name combo at index 0 and the
        ' size combo at index 1.
        Dim comboBoxes(1) As ComboBox

        comboBoxes(0) = ToolStripFontCombo1.ComboBox
        comboBoxes(1) = ToolStripFontSizeCombo1.ComboBox

        Return comboBoxes
    End Function

    Private Sub ToolStripFontCombo1_SelectedFontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripFontCombo1.SelectedFontChanged
        ApplyFont()
    End Sub

    Private Sub ToolStripFontSizeCombo1_SelectedFontSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripFontSizeCombo1.SelectedFontSizeChanged
        ApplyFont()
    End Sub

    Private Sub ToolStripButtonItalics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonItalics.Click
        Me.ApplyFont()
    End Sub

    Private Sub ToolStripButtonUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonUnderline.Click
        Me.ApplyFont()
    End Sub

    Private Sub ToolStripButtonBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonBold.Click
        Me.ApplyFont()
    End Sub

    Private Sub CheckBoxAntiAlias_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAntiAlias.CheckedChanged
        Me.mobjCurrentEditingPanel.Antialias = Me.CheckBoxAntiAlias.Checked

        ' Also saves the choice in the user settings.
        My.Settings.ImageEditAntiAlias = Me.CheckBoxAntiAlias.Checked
    End Sub

End Class
