Imports System.ComponentModel.Design

''' <summary>
''' The designer that the <see cref="AeroGlassExtender"/> component names in its Designer attribute.
''' It adds nothing to the standard component designer.
''' </summary>
Public NotInheritable Class AeroGlassDesigner
    Inherits ComponentDesigner
End Class
