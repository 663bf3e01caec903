' Stand-in for Licensing.StringTable of 002_CYRILIO, whose string tables are not in the sources.
' It decodes nothing: for every id it returns the id's number as text (distinct per id, plainly not the
' hidden text), so the code runs as far as a placeholder lets it.
Namespace Licensing
    Friend NotInheritable Class StringTable
        Public Shared Function GetString(ByVal id As Integer) As String
            Return id.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
