' Carries an error flag, message and line number alongside a NUMEROD value.
Namespace CYRILIO
Public Class RespTran
    Public Property EsError As Boolean
    Public Property ErrorMsg As String
    Public Property ErrorLine As Int32

    Public Property NUMEROD As String
End Class
End Namespace
