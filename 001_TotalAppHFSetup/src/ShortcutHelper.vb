Imports Microsoft.VisualBasic

Public Class ShortcutHelper
    ''' <summary>
    ''' Builds "&lt;sShortCutName&gt;.lnk" in sShortCutPath through late-bound WScript.Shell COM.
    ''' The shortcut points at sPath\sFile and starts in sPath. Any exception, such as a failure to
    ''' create the COM object, returns False.
    ''' </summary>
    Public Shared Function CreateShortCut(sPath As String, sFile As String, sShortCutPath As String, sShortCutName As String) As Boolean
        Dim sFilePath As String = IO.Path.Combine(sPath, sFile)
        Dim sShortCutFile As String = IO.Path.Combine(sShortCutPath, sShortCutName & ".lnk")
        Dim WSHShell As Object, shellLink As Object

        Try
            WSHShell = CreateObject("WScript.Shell")

            shellLink = WSHShell.CreateShortcut(sShortCutFile)

            With shellLink
                .WorkingDirectory = sPath
                .TargetPath = sFilePath
                ' Setting WindowStyle to 1 opens the target in a normal window.
                .WindowStyle = 1
                .save()
            End With
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
End Class
