' Checks the application's license through the BraneNix.TaLicense held in CurrentLicense and turns
' its state into a cRespLicencia. Online, CheckLicense must run first, because ApplyLicense,
' PostLicenseData, SubmitKeyCode and CheckForUpdate all work on the instance it creates.
' AppGlobals._retryCount picks which verification or post variant runs. Each license call ends
' with a log line through Database.WriteLog. The remaining routines run SQL through Database to
' record companies, prepare startup, and store or load a LicenseType.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports TfhkaNet.IF.VE
Imports DevComponents.Editors
Imports Newtonsoft.Json

Namespace Licensing
Module LicenseService
    ''' <summary>
    ''' Nothing until the online path of CheckLicense assigns it, and replaced on each such call.
    ''' </summary>
    Public CurrentLicense As BraneNix.TaLicense
    ''' <summary>
    ''' LogCompanies runs one command per entry; with an empty list it only logs the count.
    ''' </summary>
    Public Companies As New List(Of CYRILIO.cEmpresas)


    ''' <summary>
    ''' Offline it returns the empty cRespLicencia created below and only recomputes the day window.
    ''' </summary>
    Public Function CheckLicense(oLicDat As CYRILIO.LicenseData) As CYRILIO.cRespLicencia
        CheckLicense = New CYRILIO.cRespLicencia
        If Not AppGlobals._isOffline Then
            CurrentLicense = New BraneNix.TaLicense(Database.ConnectionParts, AppGlobals._templateFolder, "", False)
            If CurrentLicense.Error = 0 Then
                CheckLicense = ApplyLicense(oLicDat)

            Else
                ' A nonzero construction error shows the message, and End then terminates the
                ' whole process.
                MsgBox(String.Format(StringTable.GetString(1750), CurrentLicense.Error, CurrentLicense.Mensaje), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
                End
            End If
        Else
            ' Whole days from now until _releaseDate: a release date 10 days ahead gives 10, and
            ' one in the past gives a negative count.
            AppGlobals._sessionId = CInt(DateDiff(DateInterval.Day, Now, AppGlobals._releaseDate))
            AppGlobals._releaseDate = Now.AddDays(AppGlobals._sessionId)
            ' A count outside 0 to 45 is reset to 0, so the release date becomes now.
            If AppGlobals._sessionId < 0 Or AppGlobals._sessionId > 45 Then
                Dim u = MsgBox(StringTable.GetString(26596), MsgBoxStyle.Information, StringTable.GetString(26653))
                AppGlobals._sessionId = 0
                AppGlobals._releaseDate = Now.AddDays(AppGlobals._sessionId)

            End If

        End If
    End Function

    ''' <summary>
    ''' Requires CurrentLicense to exist. _retryCount values other than 1 or 2 skip verification and
    ''' report the instance's existing state.
    ''' </summary>
    Public Function ApplyLicense(oLicDat As CYRILIO.LicenseData) As CYRILIO.cRespLicencia
        Dim bRes() As String = Nothing
        Select Case AppGlobals._retryCount
            Case 1
                CurrentLicense.VerificarLicencia(AppGlobals._retryCount, AppGlobals._dataFolder, AppGlobals._backupFolder, AppGlobals._printFolder, "", "", oLicDat.bVeriLic, "", "", oLicDat.CodSucu, "")
            Case 2
                ' Mode 2 verifies only a serial of exactly 10 characters, and sSerialIF must not
                ' be Nothing here.
                If oLicDat.sSerialIF.Length = 10 Then
                    ' This mode takes the branch code from the string table, not from
                    ' oLicDat.CodSucu.
                    CurrentLicense.VerificarLicencia(AppGlobals._retryCount, AppGlobals._dataFolder, AppGlobals._backupFolder, AppGlobals._printFolder, "", oLicDat.sSerialIF, oLicDat.bVeriLic, "", "", StringTable.GetString(26698), "")
                    If CurrentLicense.Error < 0 Then
                        Database.WriteLog(String.Format(StringTable.GetString(26709), CurrentLicense.Error, AppGlobals._retryCount, AppGlobals._dataFolder, AppGlobals._backupFolder, AppGlobals._printFolder, StringTable.GetString(8269), oLicDat.sSerialIF, oLicDat.bVeriLic), 1, True)
                    End If
                End If

        End Select

        ' NroEstacionesActivas counts only stations with status 1, and StationList must be
        ' non-null.
        ApplyLicense = New CYRILIO.cRespLicencia With {.Error = CurrentLicense.Error,
                      .Mensaje = CurrentLicense.Mensaje, .Country = CurrentLicense.Country, .IsDemo = CurrentLicense.IsDemo, .Licencia = CurrentLicense.Licencia,
                      .RazonSocial = CurrentLicense.RazonSocial, .TaData = CurrentLicense.TaData, .LicCountry = CurrentLicense.LicCountry, .FechaReg = CurrentLicense.FechaReg,
                      .StationList = CurrentLicense.StationList, .NroEstacionesActivas = CurrentLicense.StationList.Where(Function(p) p.status = 1).ToList.Count}
        ' Resets the session to zero days; on success, case 0 overwrites _sessionStart with the
        ' expiry.
        AppGlobals._sessionId = 0
        AppGlobals._releaseDate = Now.AddDays(AppGlobals._sessionId)
        AppGlobals._sessionStart = AppGlobals._releaseDate
        Dim cMsgLic As String = ""

        Select Case CurrentLicense.Error
            Case 0
                ' One extra day is added when FechaVenc is later than the cutoff literal: 30 days
                ' with a later expiry gives 31, and FechaVenc becomes now plus 31 days.
                ApplyLicense.DiasLicencia = CurrentLicense.DiasLicencia + If(CurrentLicense.FechaVenc > #1/1/2005#, 1, 0)
                ApplyLicense.FechaVenc = Now.AddDays(ApplyLicense.DiasLicencia)
                AppGlobals._sessionStart = ApplyLicense.FechaVenc
            Case 1

                ' Opens the activation form modally only in mode 1 and while ActivarLicencia is
                ' True.
                If AppGlobals._retryCount = 1 And oLicDat.ActivarLicencia = True Then
                    Dim oAct = My.Forms.FrmLic.ShowDialog
                End If
            Case 2

                cMsgLic = String.Format(StringTable.GetString(26822), CurrentLicense.Error, CurrentLicense.Mensaje, StringTable.GetString(3196), CurrentLicense.RazonSocial, StringTable.GetString(3196), CurrentLicense.Licencia, StringTable.GetString(3196), CurrentLicense.FechaVenc, CurrentLicense.DiasLicencia)
            Case Else
                ' Positive codes above 2 build no message, so nothing is shown for them.
                If CurrentLicense.Error < 0 Then 'Falla Técnica
                    ' The split response must have at least two elements for ad(0) and ad(1).
                    Dim ad = HelpLibrary.SplitResponse()
                    cMsgLic = String.Format(StringTable.GetString(26943), CurrentLicense.Error, CurrentLicense.Mensaje, StringTable.GetString(3196), Now, StringTable.GetString(3196), ad(1), StringTable.GetString(3196), oLicDat.DBLic, ad(0))
                End If

        End Select

        If cMsgLic.Length > 0 Then MsgBox(cMsgLic, MsgBoxStyle.OkOnly, AppGlobals._logFolder & StringTable.GetString(27048))

        ' Error, message and demo flag as strings, used for the log entry below.
        bRes = New String() {CStr(CurrentLicense.Error), CurrentLicense.Mensaje, CStr(CurrentLicense.IsDemo)}
        Database.WriteLog(String.Format(StringTable.GetString(27079), bRes(0), bRes(1), CurrentLicense.RazonSocial, CurrentLicense.Licencia, AppGlobals._retryCount, AppGlobals._dataFolder, AppGlobals._backupFolder, AppGlobals._printFolder, oLicDat.sSerialIF, oLicDat.bVeriLic), 1, True)


    End Function


    ''' <summary>
    ''' Mode 1 posts only the access code, mode 2 adds serial, record id and description, and mode 3
    ''' uses PostLicenseTa. Any other mode posts nothing but still returns the current error and
    ''' message.
    ''' </summary>
    Public Function PostLicenseData(oLicDat As CYRILIO.LicenseData) As String()
        Dim bRes() As String = Nothing

        Select Case AppGlobals._retryCount
            Case 1
                CurrentLicense.PostLicense(oLicDat.AccessCode)
            Case 2
                CurrentLicense.PostLicense(oLicDat.AccessCode, oLicDat.sSerialIF, oLicDat.RecordId, oLicDat.sDescrip)
            Case 3
                CurrentLicense.PostLicenseTa(oLicDat.AccessCode)
        End Select

        bRes = New String() {CStr(CurrentLicense.Error), CurrentLicense.Mensaje}
        Database.WriteLog(String.Format(StringTable.GetString(27158), bRes(0), bRes(1)), 1, True)
        Return bRes
    End Function

    ''' <summary>
    ''' Returns {error, message} in the same shape as PostLicenseData.
    ''' </summary>
    Public Function SubmitKeyCode(oLicDat As CYRILIO.LicenseData) As String()
        Dim bRes() As String = Nothing
        CurrentLicense.PostKeyCode(oLicDat.sKeyAC, "")
        bRes = New String() {CStr(CurrentLicense.Error), CurrentLicense.Mensaje}
        Database.WriteLog(String.Format(StringTable.GetString(27158), bRes(0), bRes(1)), 1, True)
        Return bRes
    End Function

    Public Sub CheckForUpdate()
        ' The path is built from the current working directory, so it depends on where the process
        ' was started.
        Dim sFileUpdateDB As String = IO.Directory.GetCurrentDirectory() & StringTable.GetString(419) & AppGlobals._backupFolder & StringTable.GetString(27173)
        Dim oUpDb As New CYRILIO.cUpdateApp
        ' With no file, Version stays 0, so any positive _printFolder counts as newer.
        If IO.File.Exists(sFileUpdateDB) Then oUpDb = JsonConvert.DeserializeObject(Of CYRILIO.cUpdateApp)(My.Computer.FileSystem.ReadAllText(sFileUpdateDB))
        ' For example, a stored Version 5 with _printFolder 6 reports 6 through PutAppVers and
        ' writes a fresh record with the current time.
        If AppGlobals._printFolder > oUpDb.Version Then
            CurrentLicense.PutAppVers(AppGlobals._printFolder)
            Dim fh As New CYRILIO.cUpdateApp With {.FechaUp = Now, .Version = AppGlobals._printFolder}
            UtilityModule.WriteLogFile(JsonConvert.SerializeObject(fh), AppGlobals._backupFolder & StringTable.GetString(27194), True)
        End If
    End Sub

    Public Sub LogCompanies()
        Database.WriteLog(String.Format(StringTable.GetString(27205), Companies.Count), 1, True)
        For Each em As CYRILIO.cEmpresas In Companies
            ' Single quotes are doubled before the value is placed in the SQL text, so O'Neil
            ' becomes O''Neil.
            Database.Sql = String.Format(StringTable.GetString(27254), Replace(em.Sucu, "'", "''"), AppGlobals._dataFolder)
            Dim n = Database.ExecuteCommand(Database.Sql, False)
            Database.WriteLog(String.Format(StringTable.GetString(27361), em.DescripSucu, em.Sucu), 1, True)

        Next
    End Sub

    Public Sub ValidateStartup()
        ' Runs the fixed command only when QueryFlag returns False.
        If Not Database.QueryFlag(StringTable.GetString(27426), "") Then
            Database.Sql = StringTable.GetString(27455)
            Dim n = Database.ExecuteCommand(Database.Sql, False)
        End If
    End Sub

    Public Sub LogT3Entry(oT3 As CYRILIO.LicenseType)
        ' Both fields are quote-escaped the same way as in LogCompanies.
        Database.Sql = String.Format(StringTable.GetString(27751), Replace(oT3.Id, "'", "''"), Replace(oT3.Descrip, "'", "''"))
        Dim n = Database.ExecuteCommand(Database.Sql, False)
    End Sub

    ''' <summary>
    ''' Returns whatever single object QuerySingleObject maps from the fixed query.
    ''' </summary>
    Public Function LoadT3() As CYRILIO.LicenseType
        Database.Sql = StringTable.GetString(27899)
        Return Database.QuerySingleObject(Of CYRILIO.LicenseType)(Database.Sql)
    End Function

End Module
End Namespace
