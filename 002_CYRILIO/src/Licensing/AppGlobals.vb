' Shared state for the Licensing namespace: session fields, retry and row limits, folder paths
' read from StringTable, status and error text, the main form, and the offline and trial flags.
' The initializers run when the module is first accessed.
Namespace Licensing
Friend Module AppGlobals
    Public _sessionKey As String
    Public _sessionStart As Date
    Public _sessionId As Integer
    Public _retryCount As Integer = 2
    Public _dataFolder As String = StringTable.GetString(61197)
    Public _backupFolder As String = StringTable.GetString(61204)
    Public _logFolder As String = StringTable.GetString(61215)
    ''' <summary>
    ''' This uses the same string entry as _logFolder, so both start out with the same path.
    ''' </summary>
    Public _exportFolder As String = StringTable.GetString(61215)
    Public _reportFolder As String = StringTable.GetString(61246)
    Public _templateFolder As String = StringTable.GetString(61253)
    Public _printFolder As String = StringTable.GetString(61527)
    Public _statusText As String = ""
    Public _maxRows As Integer = 6
    Public _lastError As String = ""
    ''' <summary>
    ''' Binds to the My.Forms default instance of FrmPpal when the module initializes.
    ''' </summary>
    Public _mainForm As System.Windows.Forms.Form = My.Forms.FrmPpal
    Public _isOffline As Boolean = False
    Public _releaseDate As Date = New Date(2018, 12, 30)
    Public _isTrial As Boolean = False
    Public _buildNumber As Integer = 9000603

End Module
End Namespace
