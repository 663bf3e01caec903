''' <summary>
''' The culture the spooler's threads format amounts and dates with (FrmPpal sets it on the UI and worker threads).
''' The program's other screens use "en-US" (FrmLogin), whose "." decimal separator the printer amounts need.
''' </summary>
Public NotInheritable Class cMoneda
    Public Const CodMoneda As String = "en-US"
End Class
