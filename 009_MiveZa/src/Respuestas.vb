Imports RestSharp
Imports TalteRex


Public Class cRespDocumentId
    Public Property DocumentId As String
    Public Property EsError As Boolean
    Public Property ErrorDescripcion As String

End Class

Public Class cGetDocumentStatus
    Public Property DocumentStatus As Integer
    ''' <summary>
    ''' Stays Date.MinValue when never assigned.
    ''' </summary>
    Public Property StatusDate As Date
    Public Property CUFE As String
    Public Property DocumentNumber As String
    Public Property CustomerParty As String
    Public Property CustomerPartyID As String
    Public Property CUDE As String
    ''' <summary>
    ''' Defaults to Nothing rather than an empty list, so callers must check it before looping over
    ''' errors.
    ''' </summary>
    Public Property DIANErrors As List(Of cDianerror)
End Class

Public Class cDianerror
    Public Property Code As String
    Public Property Description As String
End Class

Public Class cMessage
    Public Property Message As String
End Class
