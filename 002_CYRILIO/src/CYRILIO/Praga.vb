' Declares native report-printing and credential-check entry points in external libraries, plus
' one managed wrapper around a check. The two classes bind the same ImprimirRPT export from a
' debug library and a regular one, with identical string arguments and an Integer result. The
' module's bindings take server, password, user and database separately, and SplitResponse feeds
' them from the shared Database settings.
Imports System.Runtime.InteropServices

Namespace CYRILIO
    Public Class rtm_debug
        <DllImport("prnReports_debug.dll", EntryPoint:="ImprimirRPT")>
        Public Shared Function ImprimirRPT(ByVal sConecction As String, ByVal sTypeRep As String, ByVal sFormatName As String, ByVal sPrinter As String, ByVal sCopy As String, ByVal sfldnames As String, ByVal sfldvalues As String, ByVal sOperadores As String, ByVal sDevice As String) As Integer
        End Function
    End Class

    Public Class ReportPrinter
        <DllImport("prnReports.dll", EntryPoint:="ImprimirRPT")>
        Public Shared Function ImprimirRPT(ByVal sConecction As String, ByVal sTypeRep As String, ByVal sFormatName As String, ByVal sPrinter As String, ByVal sCopy As String, ByVal sfldnames As String, ByVal sfldvalues As String, ByVal sOperadores As String, ByVal sDevice As String) As Integer
        End Function
    End Class
End Namespace

Namespace Licensing
    Friend Module HelpLibrary
        Public Declare Function VerificarDatos Lib "Help.dll" (ByVal server As String, ByVal password As String, ByVal user As String, ByVal database As String) As String    'Validar Datos
        Public Declare Function VerificarUsuario Lib "Help.dll" (ByVal server As String, ByVal password As String, ByVal user As String, ByVal database As String, ByVal userToCheck As String) As String    'Verificar Usuario
        Public Declare Function ImprimirRPT Lib "Help.dll" (ByVal server As String, ByVal password As String, ByVal user As String, ByVal database As String, ByVal reportType As String, ByVal formatName As String, ByVal printer As String, ByVal copies As String, ByVal fieldNames As String, ByVal fieldValues As String, ByVal operators As String) As Double      'Imprimir Con Impresoras vxc

        ''' <summary>
        ''' Unlike ImprimirRPT above, device comes before fieldValues here, so arguments must follow
        ''' this order.
        ''' </summary>
        Public Declare Function PrintRBRPT Lib "PrintRB.dll" (ByVal host As String, ByVal pass As String, ByVal login As String, ByVal dbName As String, ByVal reportType As String, ByVal formatName As String, ByVal printer As String, ByVal copies As String, ByVal fieldNames As String, ByVal device As String, ByVal fieldValues As String) As Double      'Imprimir Formato RB

        Public Function SplitResponse() As String()
            ' This default is what survives if VerificarDatos throws, since the Catch leaves
            ' result untouched.
            Dim result As String() = New String() {"", ""}
            Try
                ' The reply is split into fields on the Chr(254) separator.
                result = Split(VerificarDatos(Database.ServerName, Database.Password, Database.UserName, Database.DatabaseName), Chr(254))
            Catch ex As Exception
            End Try
            ' An empty first field gives the two-element default, so an empty reply, which Split
            ' turns into {""}, returns {"", ""}.
            Return If(result(0).Length > 0, result, New String() {"", ""})
        End Function
    End Module
End Namespace
