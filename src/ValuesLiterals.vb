''' <summary>
''' Stand-ins for the obfuscator's hidden-string holders Values and Literals, whose data is not
''' part of the project. Each member returns a placeholder made of its own name; nothing is
''' decoded.
''' </summary>
Friend NotInheritable Class Values

    Private Sub New()
    End Sub

    Public Shared Function HelpText() As String
        Return "Values.HelpText"
    End Function

    Public Shared Function HelpTextBeforeCursor() As String
        Return "Values.HelpTextBeforeCursor"
    End Function

End Class

''' <summary>
''' Stand-in for the hidden-string holder Literals; see Values.
''' </summary>
Friend NotInheritable Class Literals

    Private Sub New()
    End Sub

    Public Shared Function FormName() As String
        Return "Literals.FormName"
    End Function

End Class
