' Stands in for the obfuscator's hidden holders that ImageEditor calls. Their data is not part of
' the project: each string member returns a placeholder made from its own name, and the resources
' opened under those names ship as blank placeholders (Resources\Cursors\Class15.smethod_16.cur to
' Class15.smethod_24.cur, Resources\Blank.png).

''' <summary>
''' Hidden strings: the editor's cursor resource names and its messages.
''' </summary>
Friend NotInheritable Class Class15
    Public Shared Function smethod_16() As String
        Return "Class15.smethod_16"
    End Function
    Public Shared Function smethod_17() As String
        Return "Class15.smethod_17"
    End Function
    Public Shared Function smethod_18() As String
        Return "Class15.smethod_18"
    End Function
    Public Shared Function smethod_19() As String
        Return "Class15.smethod_19"
    End Function
    Public Shared Function smethod_20() As String
        Return "Class15.smethod_20"
    End Function
    Public Shared Function smethod_21() As String
        Return "Class15.smethod_21"
    End Function
    Public Shared Function smethod_22() As String
        Return "Class15.smethod_22"
    End Function
    Public Shared Function smethod_23() As String
        Return "Class15.smethod_23"
    End Function
    Public Shared Function smethod_24() As String
        Return "Class15.smethod_24"
    End Function
    Public Shared Function smethod_25() As String
        Return "Class15.smethod_25"
    End Function
    Public Shared Function smethod_26() As String
        Return "Class15.smethod_26"
    End Function
    Public Shared Function smethod_27() As String
        Return "Class15.smethod_27"
    End Function
    Public Shared Function smethod_28() As String
        Return "Class15.smethod_28"
    End Function
End Class

''' <summary>
''' Hidden resources: the text marker image.
''' </summary>
Friend NotInheritable Class Class11
    Public Shared Function smethod_59() As Image
        Return Image.FromStream(GetType(Class11).Assembly.GetManifestResourceStream("Class11.smethod_59"))
    End Function
End Class

''' <summary>
''' Hooks around the editor's WndProc whose purpose is hidden: the first consumes no message, the
''' second does nothing.
''' </summary>
Friend NotInheritable Class GClass28
    Public Shared Function smethod_1(ByVal control As Control, ByRef m As Message) As Boolean
        Return False
    End Function
    Public Shared Sub smethod_2(ByVal control As Control, ByVal m As Message)
    End Sub
End Class

''' <summary>
''' The trial check: without a valid licence the editor turns a new image to grey.
''' </summary>
Friend NotInheritable Class h
    Public Shared Function smethod_2() As Boolean
        Return LicenseValidator.IsCurrentLicenseValid()
    End Function
End Class
