''' <summary>
''' Carries a branch code, a type and four number strings. The shared `Create` factory sets all six
''' properties in one call but returns the instance typed as `Object`, so callers need a cast to
''' read them.
''' </summary>
Public Class cAuditError
    Property CodSucu As String
    Property Tipo As String
    Property NumD As String
    Property NumP As String
    Property NumF As String
    Property NumZ As String

    Public Shared Function Create(ByVal codSucu As String, ByVal tipo As String, ByVal numD As String, ByVal numP As String, ByVal numF As String, ByVal numZ As String) As Object
        Return New cAuditError With {.CodSucu = codSucu,
                                     .Tipo = tipo,
                                     .NumD = numD,
                                     .NumP = numP,
                                     .NumF = numF,
                                     .NumZ = numZ}


    End Function
End Class
