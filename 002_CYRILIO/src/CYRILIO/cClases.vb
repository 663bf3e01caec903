' Plain data holders for licensing: an id/description pair, the request passed to the license
' checks, and an update record with a date and an integer version.
Namespace CYRILIO
Public Class LicenseType
    Public Property Id As String
    Public Property Descrip As String
End Class

Public Class LicenseData

    Public Property sSerialIF As String
    Public Property sDescrip As String
    Public Property RecordId As String

    Public Property AccessCode As String
    Public Property sKeyAC As String

    Public Property bVeriLic As Boolean

    Public Property Tier3Data As LicenseType
    ''' <summary>
    ''' Defaults come from the string table and Database, so a new LicenseData carries a branch
    ''' code, a database name and activation enabled.
    ''' </summary>
    Public Property CodSucu As String = Licensing.StringTable.GetString(26698)
    Public Property DBLic As String = Licensing.Database.DatabaseName
    Public Property ActivarLicencia As Boolean = True

End Class

Public Class cUpdateApp
    Public Property FechaUp As Date
    Public Property Version As Integer
End Class

End Namespace
