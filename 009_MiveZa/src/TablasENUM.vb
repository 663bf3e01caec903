''' <summary>
''' Member names FrmBuscarTransaccion binds: the code and description of a cItemGenerico (the type list), and the
''' client name, date, total and additional info of a cTransERP shown in the labels' Text.
''' </summary>
Public Class TablasENUM
    Public Const Name As String = "Text"
    Public Const clave As String = "Cod"
    Public Const campo As String = "Descrip"
    Public Const fecha As String = "FechaE"
    Public Const monto As String = "MtoTotal"
    Public Const info_adicional As String = "InfoAdd"
End Class
