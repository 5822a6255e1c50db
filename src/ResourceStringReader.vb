''' <summary>
''' Stand-in for the program's hidden string table, whose data is not part of the project. Each id
''' returns its own decimal text as a placeholder; nothing is decoded.
''' </summary>
Friend NotInheritable Class ResourceStringReader

    Private Sub New()
    End Sub

    Public Shared Function LookupString(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
