''' <summary>
''' Pairs a `CodSucu` code string with its description text.
''' </summary>
Public Class cSASUCURSAL
    Property CodSucu As String
    Property Descrip As String

End Class
