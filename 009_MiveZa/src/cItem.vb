''' <summary>
''' Code and description pair; the shared `Create` factory sets both fields in one call.
''' </summary>
Public Class cItem

    Public Shared Function Create(sCod As String, sDescrip As String) As cItem
        Return New cItem With {.cod = sCod, .descrip = sDescrip}
    End Function

    Property cod As String
    Property descrip As String

End Class
