' Reads invoice documents dropped as files in an input folder, turns each into a cTransERP
' transaction, and files the outcome back on disk. getEncabezados lists candidate files,
' ObtenerDatos loads one of them, and putRespuesta runs after processing to write a .RES answer
' and move the source file. A loaded file is either an .ENC file, converted to cEncabezado with
' toObj and then by Comun.EncabezadoToTrans, or a pipe-separated text file whose first line is the
' header and whose other lines are items. Settings come from Credenciales: index 0 is the input
' folder, 1 the answer folder and 2 the file-name prefix.
Imports System.IO
Imports System.Linq.Enumerable
Imports System.Text
Imports TalteRex.DocManejosCSV
Imports TalteRex.Extensiones
Imports CydeTra
Imports CydeTra.Extensiones.Extensiones
Imports Formatting = Newtonsoft.Json.Formatting
Imports JsonSerializerSettings = Newtonsoft.Json.JsonSerializerSettings

Public Class ADAPPAN
    ' The file-folder source: file pattern (from the credit-note type), tax codes of the 7/10/15 % rates, the
    ' document codes of column 0 and the TipoFac they give, client classes, date format, defaults, and the
    ' answer folders, paths and lines written back.
    Private Const aPrefijoDevolucion As String = "{0}*"
    Private Const MsgArchivoNoDisponible As String = "Archivo no disponible {0}: {1}"
    Private Const AR10 As String = "1"
    Private Const AR15 As String = "2"
    Private Const AR20 As String = "3"
    Private Const ImpVentas As String = "ITBMS"
    Private Const StringNumero As String = "00001"
    Private Const CodEstaGeneral As String = "001"
    Private Const CodClieGenerico As String = "GENERICO"
    Private Const FactGeneral As String = "FG"
    Private Const FactCredito As String = "FC"
    Private Const FactImpren As String = "FI"
    Private Const fFrmPVE As String = "PVE"
    Private Const fFrmImpren As String = "IMPREN"
    Private Const TipoFactura As String = "F"
    Private Const TipoFacturaCredito As String = "D"
    Private Const TipoFacturaPOS As String = "T"
    Private Const FormatFechaCVS As String = "dd/MM/yyyy"
    Private Const Dir_Ok As String = "\Procesados"
    Private Const Dir_Error As String = "\Errores"
    ''' <summary>
    ''' For the answer folder "...\Procesados" and the file "F1.txt", the answer file is
    ''' "...\Procesados\F1.txt.RES".
    ''' </summary>
    Private Const FORMAT_PATH_CONTIN As String = "{0}\{1}.RES"
    Private Const aOnumero As String = "{0}\{1}"
    Private Const FormatPosteoOk As String = "{0}|{1}|{2}"
    Private Const FormatPosteoError As String = "{0}|ERROR|{1}"

    ''' <summary>
    ''' Builds the item lines and the matching tax lines from every line after the header, using the
    ''' same running line number for both so that each tax line points to its item.
    ''' </summary>
    Public Shared Function getDetallesCVS(ByVal lDatos As List(Of String)) As cTransERP
        Dim Resultado As New cTransERP
        Dim oDatos = lDatos.Skip(1).ToList
        Dim oDetalle As New List(Of cItemTrans)
        Dim oDetalleTax As New List(Of cTax)
        Dim Index As Integer = 0
        For Each oDato In oDatos
            ' Item fields are: 0 code, 1 long description, 2 Descrip10, 3 reference, 4 quantity, 5
            ' price, 6 discount, 8 tax code, 9 unit and an optional 10 InfoAdd. Every field up to
            ' index 9 must be present.
            Dim oDatoCsv = oDato.deleteQuotes.Split("|"c)
            Dim oItem As New cItemTrans
            Dim CodItem As String = oDatoCsv(0)
            Dim Descrip As List(Of String) = oDatoCsv(1).SplitXChar(40).ToList
            Dim Cant As Decimal = Decimal.Parse(oDatoCsv(4))
            Dim Precio As Decimal = Decimal.Parse(oDatoCsv(5))
            Dim Dscto = Decimal.Parse(oDatoCsv(6))
            Dim CodTaxs = oDatoCsv(8)
            ' The string is compared numerically with 0, so "0" and "00" both mean exempt, and a
            ' non-numeric code fails the conversion.
            Dim Grava As Boolean = CodTaxs <> 0
            Dim TipoIVA As Integer = 0
            Dim Tasa As Decimal = 0
            Dim InfoAdd = jGetValue(oDatoCsv, 10, "")
            ' A non-zero code other than 1, 2 or 3 is still taxable, but it keeps TipoIVA 0 and a
            ' 0 % rate.
            Select Case CodTaxs
                Case AR10
                    TipoIVA = 1
                    Tasa = 7
                Case AR15
                    TipoIVA = 2
                    Tasa = 10
                Case AR20
                    TipoIVA = 3
                    Tasa = 15
            End Select

            ' Line numbers start at 1 and count every item line, taxed or not.
            Index += 1
            With oItem
                .CodItem = CodItem
                ' The description is cut into pieces by SplitXChar(40). lGetValue fills up to nine
                ' fields, and any further pieces are dropped.
                .Descrip1 = Descrip.lGetValue(0)
                .Descrip2 = Descrip.lGetValue(1)
                .Descrip3 = Descrip.lGetValue(2)
                .Descrip4 = Descrip.lGetValue(3)
                .Descrip5 = Descrip.lGetValue(4)
                .Descrip6 = Descrip.lGetValue(5)
                .Descrip7 = Descrip.lGetValue(6)
                .Descrip8 = Descrip.lGetValue(7)
                .Descrip9 = Descrip.lGetValue(8)
                .Descrip10 = oDatoCsv(2)
                .Refere = oDatoCsv(3)
                .Cantidad = Cant
                .Precio = Precio
                .Descuento = Dscto
                .NroLinea = Index
                .EsExento = If(Grava, 0, 1)
                .TipoIVA = TipoIVA
                .Unidad = oDatoCsv(9)
                .InfoAdd = InfoAdd
            End With
            oDetalle.Add(oItem)
            If Grava Then
                Dim oTax As New cTax
                With oTax
                    .CodSucu = StringNumero
                    .NroLinea = Index
                    .CodItem = CodItem
                    .CodTaxs = ImpVentas
                    .Monto = 0
                    .MtoTax = Tasa
                    ' The taxable base ignores the discount. For example, 3 units at 2.50 give
                    ' 7.50 even when field 6 holds a discount.
                    .TGravable = Cant * Precio
                    .EsReten = 0
                    .TipoIVA = TipoIVA
                    .EsPorct = 1
                End With
                oDetalleTax.Add(oTax)
            End If
        Next
        Resultado.lItemsTrans = oDetalle
        Resultado.lItemsTax = oDetalleTax
        Return Resultado
    End Function

    ''' <summary>
    ''' Only files that can be opened with FileShare.None are returned. A file that is still being
    ''' written or is locked raises IOException, is only logged, and is picked up on a later call.
    ''' </summary>
    Public Shared Function getEncabezados(ByVal oConfig As cConfig) As List(Of cTransERP)
        Dim Directory As String = oConfig.oOtraFuenteDatos.Credenciales(0)
        Dim TipoNotaCredito As String = oConfig.oOtraFuenteDatos.Credenciales(2)
        Dim dirInfo As New DirectoryInfo(Directory)
        Dim Archivos = dirInfo.GetFiles(String.Format(aPrefijoDevolucion, TipoNotaCredito))

        Dim lArchivosDisponibles = New List(Of FileInfo)
        For Each archivo In Archivos
            Try
                Using stream = archivo.Open(FileMode.Open, FileAccess.Read, FileShare.None)
                    lArchivosDisponibles.Add(archivo)
                End Using
            Catch ex As IOException
                Debug.Print(String.Format(MsgArchivoNoDisponible, archivo.FullName, ex.Message))
            End Try
        Next

        ' At this stage ONumero holds the full path that ObtenerDatos will read, and FechaE is
        ' just the file's last write time.
        Dim ListaTransERP As List(Of cTransERP) = lArchivosDisponibles.Select(Function(x) New cTransERP With {
        .NumeroD = x.Name,
        .ONumero = x.FullName,
        .FechaE = x.LastWriteTime}).ToList

        Return ListaTransERP
    End Function

    ''' <summary>
    ''' Header fields are: 0 document code, 1 number, 2 issue date, 3 due date, 4 name, 5 and 6 tax
    ''' ids, 7 address key, 8 email, 9 phone, 10 address, 11 notes, 12 order, 13 discounts
    ''' (required), 14 freight, 15 to 17 reference, and 20 to 28 client, payments, InfoAdd and
    ''' branch.
    ''' </summary>
    Private Shared Function getEncabezadoCVS(OrigenEncabeSQL As String, encabezadoCVS As String) As cTransERP
        Dim Encabezado = encabezadoCVS.deleteQuotes.Split("|"c)
        Dim Resultado As New cTransERP
        Dim TipoTrans As String = TipoFacturaPOS
        ' Numbers are left-padded with zeros to 10 characters, so "123" becomes "0000000123".
        Dim NumFactu As String = Encabezado(1).PadLeft(10, "0"c)
        Dim aClase As String = ""

        ' PVE and FI keep the POS type "T" and only set the client class. Any unknown code gives
        ' "T" with no class.
        Select Case Encabezado(0)
            Case FactGeneral
                TipoTrans = TipoFactura
            Case FactCredito
                TipoTrans = TipoFacturaCredito
            Case fFrmPVE
                aClase = fFrmPVE
            Case FactImpren
                aClase = fFrmImpren
            Case Else
                TipoTrans = TipoFacturaPOS
                aClase = ""
        End Select

        Dim Fecha = Date.ParseExact(Encabezado(2),
                                         FormatFechaCVS, Nothing)
        ' The file holds only a date, so the current local time of day is appended to make the
        ' issue timestamp.
        Dim hora = TimeOfDay.TimeOfDay
        Fecha = Fecha.AddHours(hora.Hours)
        Fecha = Fecha.AddMinutes(hora.Minutes)
        Fecha = Fecha.AddSeconds(hora.Seconds)

        Dim FechaE = Date.ParseExact(Encabezado(3),
                                          FormatFechaCVS, Nothing)
        ' Trailing fields may be missing and then take these defaults. A field that is present but
        ' empty still goes through Convert.ToDecimal.
        Dim Fletes As Decimal = jGetValue(Encabezado, 14, 0D)
        Dim CodClie As String = jGetValue(Encabezado, 20, CodClieGenerico)
        Dim Credito As Decimal = jGetValue(Encabezado, 21, 0D)
        Dim CanceladoEfec As Decimal = jGetValue(Encabezado, 22, 0D)
        Dim CanceladoChqe As Decimal = jGetValue(Encabezado, 23, 0D)
        Dim CanceladoTarj As Decimal = jGetValue(Encabezado, 24, 0D)
        Dim CanceladoDevoluc As Decimal = jGetValue(Encabezado, 25, 0D)
        Dim CanceladoOtros As Decimal = jGetValue(Encabezado, 26, 0D)
        ' Notes are split by SplitXChar(60), and at most ten pieces are kept.
        Dim NotasUnidas As List(Of String) = Encabezado(11).SplitXChar(60).ToList

        Resultado = New cTransERP With {
            .CodSucu = StringNumero,
            .TipoFac = TipoTrans,
            .NumeroD = NumFactu,
            .ONumero = OrigenEncabeSQL,
            .FechaE = Fecha,
            .FechaV = FechaE,
            .CodClie = CodClie,
            .Descrip = Encabezado(4),
            .ID3 = Encabezado(6),
            .Descuentos = Decimal.Parse(Encabezado(13)),
            .Fletes = Fletes,
            .CodEsta = CodEstaGeneral,
            .OrdenC = Encabezado(12),
            .Notas1 = NotasUnidas.lGetValue(0),
            .Notas2 = NotasUnidas.lGetValue(1),
            .Notas3 = NotasUnidas.lGetValue(2),
            .Notas4 = NotasUnidas.lGetValue(3),
            .Notas5 = NotasUnidas.lGetValue(4),
            .Notas6 = NotasUnidas.lGetValue(5),
            .Notas7 = NotasUnidas.lGetValue(6),
            .Notas8 = NotasUnidas.lGetValue(7),
            .Notas9 = NotasUnidas.lGetValue(8),
            .Notas10 = NotasUnidas.lGetValue(9),
            .Credito = Credito,
            .CancelE = CanceladoEfec,
            .CancelC = CanceladoChqe,
            .CancelT = CanceladoTarj,
            .Contado = CanceladoEfec + CanceladoChqe + CanceladoTarj + CanceladoDevoluc + CanceladoOtros,
            .InfoAdd = jGetValue(Encabezado, 27, ""),
            .FELSucursal = jGetValue(Encabezado, 28, "")
        }

        Dim DirecUnidas As List(Of String) = Encabezado(10).SplitXChar(60).ToList
        ' The client is looked up by fields 5, 6 and 7. Single quotes are doubled so that names
        ' such as O'Neil do not break the filter string.
        Dim ClientePan As cClient = FiscalCatalog.getClienteDatosFiscalesPan($"Id_Numero3 = '{Encabezado(5).Replace("'", "''")}' And Descrip = '{Encabezado(6).Replace("'", "''")}' And Direc1 = '{Encabezado(7).Replace("'", "''")}'")
        Dim ID3Cliente As String = ClientePan.ID3
        Dim oCliente As New cClient With {
            .CodClie = CodClie,
            .Descrip = Encabezado(4),
            .ID3 = ID3Cliente,
            .TipoID3 = ClientePan.TipoID3,
            .TipoCli = ClientePan.TipoCli,
            .DescripExt = "",
            .Direc1 = DirecUnidas.lGetValue(0),
            .Direc2 = DirecUnidas.lGetValue(1),
            .Direc3 = DirecUnidas.lGetValue(2),
            .Clase = aClase,
            .Email = Encabezado(8),
            .ZipCode = "",
            .Telef = Encabezado(9),
            .Fax = "",
            .EstadoCod = ClientePan.EstadoCod,
            .EstadoDescrip = ClientePan.EstadoDescrip,
            .CiudadCod = ClientePan.CiudadCod,
            .CiudadDescrip = ClientePan.CiudadDescrip,
            .MunicipioCod = ClientePan.MunicipioCod,
            .MunicipioDescrip = ClientePan.MunicipioDescrip,
            .DigitoVerificador = ClientePan.DigitoVerificador
        }
        Resultado.oClient = oCliente
        Resultado.Descrip = oCliente.Descrip
        ' ID3 is replaced here by the looked-up client's ID3, which overrides the value taken from
        ' field 6 above.
        Resultado.ID3 = oCliente.ID3
        Resultado.Direc1 = Left(oCliente.Direc1, 60)
        Dim Fact As String() = {TipoFactura, TipoFacturaCredito}
        ' Only the invoice types "F" and "D" carry a reference to another document. For these,
        ' field 16 must exist.
        If Fact.Contains(Resultado.TipoFac) Then
            Dim NumDocRef = jGetValue(Encabezado, 15, "")
            ' A blank reference date falls back to a fixed default date instead of failing to
            ' parse.
            Dim fechaRef = If(String.IsNullOrWhiteSpace(Encabezado(16).Trim), #12/14/2021#, Date.ParseExact(Encabezado(16).Trim, FormatFechaCVS, Nothing))
            Dim AutRef = jGetValue(Encabezado, 17, "")
            Resultado.oReferencia = New cReferencia With {
                .HaciendaRespuesta = AutRef,
                .Fecha = fechaRef,
                .NumeroD = NumDocRef
            }
        End If
        Return Resultado
    End Function

    ''' <summary>
    ''' A present field is converted with the current culture, so the decimal separator in the file
    ''' must match it.
    ''' </summary>
    Private Shared Function jGetValue(Original As String(), indice As Integer, ValorDefault As Decimal) As Decimal
        Return If(Original.Length > indice, Convert.ToDecimal(Original(indice)), ValorDefault)
    End Function

    Private Shared Function jGetValue(Original As String(), indice As Integer, ValorDefault As String) As String
        Return If(Original.Length > indice, Original(indice), ValorDefault)
    End Function

    ''' <summary>
    ''' The extension is taken from the full path that getEncabezados stored. Anything other than
    ''' .ENC is read as pipe-separated text.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        Dim oTransERP As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig

        Dim FileNumber As New FileInfo(oTransERP.ONumero)
        Dim extension As String = FileNumber.Extension.ToString.ToUpper
        Select Case extension
            Case ".ENC"
                Return getArchivoENC(oTransERP)
        End Select
        Return getArchivoCVS(oTransERP)
    End Function

    Private Shared Function getArchivoCVS(OTransERP As cTransERP) As cTransERP
        Dim LineasCSV = getLineasCSV(OTransERP.ONumero)
        ' The bare file name is passed as the new ONumero, because putRespuesta later joins
        ' ONumero with the input and answer folders.
        Dim Resultado = getEncabezadoCVS(OTransERP.NumeroD, LineasCSV.First)
        Dim Detalle = getDetallesCVS(LineasCSV)
        Resultado.lItemsTrans = Detalle.lItemsTrans
        Resultado.lItemsTax = Detalle.lItemsTax
        Return Resultado
    End Function

    Private Shared Function getArchivoENC(OTransERP As cTransERP) As cTransERP
        Dim Resultado As cTransERP
        Dim oENC As cEncabezado = My.Computer.FileSystem.ReadAllText(OTransERP.ONumero).toObj(Of cEncabezado)
        Resultado = Comun.EncabezadoToTrans(oENC, OTransERP.NumeroD)
        Return Resultado
    End Function

    Private Shared Function getLineasCSV(cOnumero As String) As List(Of String)
        Dim FileLine = cOnumero
        ' Encoding.Default is the platform default encoding, so accented text must be saved in
        ' that encoding to read correctly.
        Dim oEncoding = Encoding.Default
        Dim onList = New List(Of String)
        GEtRecordCSV(FileLine, oEncoding, onList)
        Return onList
    End Function

    Private Shared Sub GEtRecordCSV(FileLine As String, oEncoding As Encoding, onList As List(Of String))
        Using objReader = New StreamReader(FileLine, oEncoding)
            Do While objReader.EndOfStream = False
                onList.Add(objReader.ReadLine())
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Nothing is written or moved when the answer folder setting is empty. In every case the
    ''' function returns True.
    ''' </summary>
    Public Shared Function putRespuesta(oTF As cCydeTra)
        Dim oTransERP As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig
        Dim oRespuesta As cRespProv = oTF.oRespProv
        If oConfig.oOtraFuenteDatos.Credenciales(1).Length > 0 Then
            Dim fileNumber As New FileInfo(oTransERP.ONumero)
            Dim directoryName As String = ""
            ' Both subfolders are created up front. The transaction's EsError then picks which one
            ' receives the answer and the source file.
            Dim destFolderPosted As String = oConfig.oOtraFuenteDatos.Credenciales(1) & Dir_Ok
            If Not Directory.Exists(destFolderPosted) Then
                ' Creamos el directorio 
                Dim di As DirectoryInfo = Directory.CreateDirectory(destFolderPosted)
            End If
            Dim destFolderError As String = oConfig.oOtraFuenteDatos.Credenciales(1) & Dir_Error
            If Not Directory.Exists(destFolderError) Then
                Directory.CreateDirectory(destFolderError)
            End If
            directoryName = destFolderPosted
            If oRespuesta.EsError Then
                directoryName = destFolderError
            End If
            Dim extension As String = fileNumber.Extension.ToString.ToUpper
            Select Case extension
                Case ".ENC"
                    ' .ENC sources get the response fields serialized as an object, while text
                    ' sources get a single pipe-separated line.
                    Dim oTxPR = New With {oRespuesta.EsError, oTransERP.OTipo, oRespuesta.Numero, oRespuesta.ExceptionMensaje,
                                          oRespuesta.HaciendaRespuesta, oRespuesta.ProveedorRespuesta, oRespuesta.WSRespuesta,
                                          oRespuesta.XMLBase64Bytes, oRespuesta.TransBase64Bytes}
                    App.SharedServices.TextLogger.Objetos2jsonFiles(String.Format(FORMAT_PATH_CONTIN, directoryName, oTransERP.ONumero), oTxPR)
                Case Else
                    ' A success writes, for example, "0000000123|<Hacienda>|<provider>". An error
                    ' writes "0000000123|ERROR|<WS answer>".
                    Dim Resp As String = String.Format(FormatPosteoOk, oTransERP.NumeroD, oRespuesta.HaciendaRespuesta, oRespuesta.ProveedorRespuesta)
                    If oRespuesta.EsError Then
                        Resp = String.Format(FormatPosteoError, oTransERP.NumeroD, oRespuesta.WSRespuesta)
                    End If
                    App.SharedServices.TextLogger.WriteTextFile(String.Format(FORMAT_PATH_CONTIN, directoryName, oTransERP.ONumero), Resp)
            End Select

            ' The source file is moved from the input folder into the chosen subfolder. Passing
            ' True overwrites a file of the same name left there by an earlier run.
            My.Computer.FileSystem.MoveFile(String.Format(aOnumero, oConfig.oOtraFuenteDatos.Credenciales(0), oTransERP.ONumero),
                             String.Format(aOnumero, directoryName, oTransERP.ONumero), True)
        End If
        Return True
    End Function

End Class
