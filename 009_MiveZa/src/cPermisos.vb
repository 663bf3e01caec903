''' <summary>
''' Holds one Boolean property, Save, and has no behavior of its own.
''' </summary>
Public Class cPermisos
	Public Property Save As Boolean
End Class
