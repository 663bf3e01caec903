''' <summary>
''' Reply values of the PnP driver (pnpdll.dll) that RigaVe compares with: ack is the reply of a command the
''' printer accepted.
''' </summary>
Friend Class Util
    Public Const ack As String = "OK"
End Class
