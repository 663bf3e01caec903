' Property-only classes with no logic: one holds a document identifier with an error flag and
' description, one holds a document's status details and a list of code/description errors, and
' one holds a single message text.
Imports RestSharp
Imports TalteRex


Public Class cRespDocumentId
    Public Property DocumentId As String
    Public Property EsError As Boolean
    Public Property ErrorDescripcion As String

End Class

Public Class cGetDocumentStatus
    ''' <summary>The pending and rejected states of a misFact document (accepted ones are 72-74, 90, 92, 94).</summary>
    Public Enum Status
        NADA = 0
        ENVIADO_A_COLA = 1
        FIRMA_DOCUMENTO = 2
        ENVIADO_A_PARAMETRIZAR = 3
        IMPOSIBLE_DE_CONCLUIR = 4
        APLAZADO_PARA_ENVIO = 5
        REINTENTAR_ENVIO = 6
        ERROR_A_VALIDAR_GARNOVIO = 7
    End Enum
    ''' <summary>
    ''' Declared as Integer rather than Status, so it can hold any code, including values outside
    ''' the enum.
    ''' </summary>
    Public Property DocumentStatus As Integer
    Public Property StatusDate As Date
    Public Property CUFE As String
    Public Property DocumentNumber As String
    Public Property CustomerParty As String
    Public Property CustomerPartyID As String
    Public Property CUDE As String
    ''' <summary>
    ''' Nothing here initializes the list, so it stays Nothing until it is assigned.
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
