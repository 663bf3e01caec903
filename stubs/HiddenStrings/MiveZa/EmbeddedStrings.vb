' Placeholder stand-in for the hidden-string table App.EmbeddedStrings of 009_MiveZa, whose table is not in
' the sources. It decodes nothing: for every id it returns the id's number as text (distinct per id and plainly
' not the hidden text). Jobs whose result depends on the hidden text run as far as they go.
Namespace Global.App
    Friend NotInheritable Class EmbeddedStrings
        Private Sub New()
        End Sub

        Public Shared Function ReadString(id As Integer) As String
            Return id.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Shared Function GetText(id As Integer) As String
            Return id.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
