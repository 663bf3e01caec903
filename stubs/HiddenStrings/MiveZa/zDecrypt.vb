' Placeholder stand-in for zDecrypt, the hidden-string reader ZohoApi calls with an encoded id (its decoder is not
' in the sources). It decodes nothing: it returns the id itself (distinct per id and plainly not the hidden text).
' Jobs whose result depends on the hidden text run as far as they go.
Friend Module ZohoHiddenStrings
    Friend Function zDecrypt(id As String) As String
        Return id
    End Function
End Module
