''' <summary>
''' The licence data APITAPP.getToken posts as its JSON body: the licence and the type-3 licence id and
''' description.
''' </summary>
Public Class CustomerLicense(Of T1, T2, T3)
    Public Property Licencia As T1
    Public Property Id As T2
    Public Property Descrip As T3

    Public Sub New(oLicencia As T1, oId As T2, oDescrip As T3)
        Licencia = oLicencia
        Id = oId
        Descrip = oDescrip
    End Sub
End Class
