' Holds the program's settings in shared module fields and fills them from two sources: the stored
' SAZ data record and a JSON configuration file found through ConfigPath. LoadSettings copies the
' record's fields and then replaces Config, so the outcome of ValidateLicense depends on whether
' LoadSettings has already run. ValidateLicense uses a Config flag to choose one of two licence
' checks and always returns a response object, even when the check throws. CyclicSubtractKey
' shifts each character of a string down by a repeating key.
Option Explicit On
Imports System.Data.SqlClient
Imports BraneNix

Namespace Licensing

Module AppState

    ''' <summary>
    ''' The path comes from formatting a stored template with the application's startup folder.
    ''' </summary>
    Public ConfigPath As String = String.Format(StringTable.GetString(84142), Application.StartupPath)
    Public Config As CYRILIO.cConfiguracion = New CYRILIO.cConfiguracion
    ''' <summary>
    ''' When True, LoadSettings leaves SazName, SazDirectory and TaxId untouched and updates only
    ''' the other SAZ-derived fields.
    ''' </summary>
    Public KeepExistingPaths As Boolean = False

    Public Version As Integer = 0
    Public SazName As String = ""
    Public SazDirectory As String = ""
    Public TaxId As String = ""
    Public ReservedText As String = ""
    Public ReservedValue As String = ""
    Public ReservedCounter As Integer = 0

    Public DefaultTimeout As Integer = 45
    Public Manufacturer As String = ""
    Public Port As String = ""
    Public ReservedFlag As Boolean = False
    Public RemoteMode As Integer = 0
    Public BranchCode As String = ""
    Public ServerUrl As String = ""
    Public ServerUser As String = ""
    Public ServerPassword As String = ""
    Public ReservedSwitch As Boolean = False
    Public ReservedState As Boolean = False

    Public Sub LoadSettings()

        Dim dt As CYRILIO.SAZDATA = CYRILIO.DataAccess.getSAZDATA()
        ' A record with an empty Name is skipped, so every SAZ-derived field keeps its previous
        ' value.
        If dt.Name.Length > 0 Then
            Version = dt.Version
            If Not KeepExistingPaths Then
                SazName = dt.Name
                SazDirectory = dt.Direc
                TaxId = dt.TaxId
            End If
            RemoteMode = dt.Remoto
            BranchCode = dt.Sucu

            ' RemoteMode decides which server fields are kept: 0 clears all three, 1 copies URL,
            ' user and password, 2 copies only the URL, and any other value leaves all three as
            ' they were.
            Select Case RemoteMode
                Case 0
                    ServerUrl = ""
                    ServerUser = ""
                    ServerPassword = ""
                Case 1
                    ServerUrl = dt.URL
                    ServerUser = dt.UserR
                    ServerPassword = dt.Pass
                Case 2
                    ServerUrl = dt.URL
                    ServerUser = ""
                    ServerPassword = ""
            End Select
        End If

        Config = Nothing
        ' When the file exists, its JSON becomes Config and Manufacturer and Port are copied from
        ' it. Otherwise a blank configuration is used, the configuration form is shown modally and
        ' its result is not checked, and Manufacturer and Port keep their earlier values.
        If System.IO.File.Exists(ConfigPath) Then
            Config = Newtonsoft.Json.JsonConvert.DeserializeObject(Of CYRILIO.cConfiguracion)(My.Computer.FileSystem.ReadAllText(ConfigPath))
            Manufacturer = CStr(Config.Fabricante)
            Port = Config.Puerto
        Else
            Config = New CYRILIO.cConfiguracion
            Dim xRes As DialogResult = CType(My.Forms.FrmConf, Form).ShowDialog()
        End If

    End Sub

    Public Function ValidateLicense(ByVal Path_LicSeriales As String) As CYRILIO.cRespLicencia
        Dim Condona As Boolean = False
        Dim RetCDO As New CYRILIO.cRespLicencia

        Try
            ' When the flag is set, the retry count is 1 and the company list and type-3 data are
            ' loaded. When it is not set, the retry count is 2 and only an argument of exactly 10
            ' characters is checked, so any other length returns the blank response.
            If Config.LicPelvavexPOS Then
                AppGlobals._retryCount = 1
                AppGlobals._dataFolder = StringTable.GetString(84047)
                ' The companies' licences (and their expiry alert) and the type-3 licence data go with
                ' this check; the type-3 form asks for the data when none is stored yet.
                LicenseService.Companies = Database.GetCompanies()
                Dim oLicT3 As New CYRILIO.LicenseData With {.Tier3Data = LicenseService.LoadT3()}
                If String.IsNullOrEmpty(oLicT3.Tier3Data.Id) Then
                    My.Forms.FrmLicT3.dat = oLicT3
                    My.Forms.FrmLicT3.ShowDialog()
                End If
                RetCDO = LicenseService.CheckLicense(oLicT3)
            Else
                AppGlobals._retryCount = 2
                AppGlobals._dataFolder = StringTable.GetString(61197)
                If Path_LicSeriales.Length = 10 Then
                    Dim LD As New CYRILIO.LicenseData With {.sSerialIF = Path_LicSeriales}
                    RetCDO = LicenseService.CheckLicense(LD)
                End If
            End If

        Catch ex As Exception
            ' Any exception is logged at level 1 and replaced by a blank response, so callers
            ' never receive the exception.
            Database.WriteLog(String.Format(StringTable.GetString(84054), ex.Message), 1, True)
            RetCDO = New CYRILIO.cRespLicencia
        End Try

        Return RetCDO

    End Function

    ''' <summary>
    ''' For each character of clave, the code of the next key character is subtracted, and the key
    ''' position wraps back to 1 after its last character. A negative difference gets 245 added: 'A'
    ''' (65) against 'C' (67) gives -2, which becomes 243. The output has the same length as clave.
    ''' </summary>
    Public Function CyclicSubtractKey(ByVal clave As String) As String
        Dim PMK As String, DMK As String
        Dim sRet As String = ""
        Dim TP As String, CP As String
        Dim cc As Integer = 1
        PMK = StringTable.GetString(84081)
        DMK = clave
        Dim val1 As Integer, val2 As Integer
        For i As Integer = 1 To Len(DMK)

            CP = Mid(PMK, cc, 1)
            TP = Mid(DMK, i, 1)
            val1 = Asc(TP)
            val2 = Asc(CP)
            val1 = val1 - val2
            If val1 < 0 Then val1 += 245
            TP = Chr(val1)
            sRet += TP
            cc += 1
            If cc > Len(PMK) Then cc = 1
        Next i

        Return sRet
    End Function

End Module

End Namespace
