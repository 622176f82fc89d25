''' <summary>
''' Stand-in for the program's hidden string table, which is not part of these sources.
''' Each id answers with its own decimal text, so that distinct ids stay distinct INI keys.
''' </summary>
Friend NotInheritable Class StringResources

    Private Sub New()
    End Sub

    Public Shared Function GetString(ByVal id As Integer) As String
        Return id.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
