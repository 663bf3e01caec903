-- Stand-in for the ERP database on SQL Server (the Saint-style company database that 002 and 009 read
-- through TalteRex.Conectar). SQL Server can't be had here: this script creates, in a SQLite file, the
-- tables and columns that the visible SQL of 002 and 009 reads (hidden statements can't be known), plus
-- the tables Conectar's own calls use (versions, type-3 licence, Report Builder dictionary).
-- Point a program at it with a CNXEvrara.UDL in its folder:
--   [oledb]
--   ; Everything after this line is an OLE DB initstring
--   Provider=SQLite;Data Source=erp.db
-- and create erp.db with:  sqlite3 erp.db < erp_schema.sql
-- The given T-SQL stays as written: a statement SQLite can't parse fails and is logged by Conectar.

-- Company settings per branch (SpoolerQueries.getSACONF, getSAIPAVTA).
CREATE TABLE IF NOT EXISTS SACONF (CodSucu TEXT PRIMARY KEY, Descrip TEXT, Direc TEXT, Telef TEXT, Email TEXT,
  idVersion INTEGER, idFiscal TEXT, Factor NUMERIC, FactorM NUMERIC, Observa TEXT);
CREATE TABLE IF NOT EXISTS SASUCURSAL (CodSucu TEXT PRIMARY KEY, Descrip TEXT, Observa TEXT);

-- Sales documents: header, lines, taxes, payments, serials (read into CydeTra.cTransERP and its lists).
CREATE TABLE IF NOT EXISTS SAFACT (NroUnico INTEGER PRIMARY KEY, CodSucu TEXT, TipoFac TEXT, Tipo TEXT, OTipo TEXT, NumeroD TEXT,
  FechaE DATETIME, ID3 TEXT, Descrip TEXT, Direc1 TEXT, Direc2 TEXT, Direc3 TEXT, Telef TEXT, NroCtrol TEXT, NumeroR TEXT,
  Monto NUMERIC, MontoItems NUMERIC, MontoOri NUMERIC, MontoItemsOri NUMERIC, DescuentosOri NUMERIC, Descuentos NUMERIC,
  DescuentosPorc NUMERIC, DescuentosParcial NUMERIC, TGravable NUMERIC, TExento NUMERIC, MontoImp NUMERIC, RetenIVA NUMERIC,
  Fletes NUMERIC, TGravableIGTF NUMERIC, MtoIGTF NUMERIC, MtoTotal NUMERIC, MtoTGrav NUMERIC, V TEXT, CodClie TEXT, CodUsua TEXT,
  CodVend TEXT, DescVend TEXT, CancelE NUMERIC, CancelT NUMERIC, CancelC NUMERIC, CancelI NUMERIC, CancelA NUMERIC,
  Contado NUMERIC, Credito NUMERIC, ONumero TEXT, CodEsta TEXT, Notas1 TEXT, Notas2 TEXT, Notas3 TEXT, Notas4 TEXT, Notas5 TEXT,
  Notas6 TEXT, Notas7 TEXT, Notas8 TEXT, Notas9 TEXT, Notas10 TEXT, RespuestaError TEXT, FELSucursal TEXT, NumeroRef TEXT,
  Moneda TEXT, Pais TEXT, ProveedorRespuesta TEXT, HaciendaRespuesta TEXT, Factor NUMERIC, ReEnvio INTEGER, FechaV DATETIME,
  OrdenC TEXT, OrdenZ TEXT DEFAULT '     ', OrdenL TEXT, EsPuntoVentas INTEGER, ImprimirMerchant TEXT, InfoAdd TEXT,
  codmodel TEXT, EmailFEL TEXT, CodTUsua TEXT, REFERE TEXT, ObjetoU TEXT, ObjetoR TEXT, EsMonedaTran INTEGER, nume00 INTEGER,
  Referen TEXT);
CREATE TABLE IF NOT EXISTS SAITEMFAC (CodSucu TEXT, TipoFac TEXT, NumeroD TEXT, CodItem TEXT, Descrip1 TEXT, Descrip2 TEXT,
  Descrip3 TEXT, Descrip4 TEXT, Descrip5 TEXT, Descrip6 TEXT, Descrip7 TEXT, Descrip8 TEXT, Descrip9 TEXT, Descrip10 TEXT,
  Refere TEXT, NroLote TEXT, PuestoI TEXT, Cantidad NUMERIC, Precio NUMERIC, DescuentoPorc NUMERIC, Descuento NUMERIC,
  PriceO NUMERIC, TotalItem NUMERIC, MtoTax NUMERIC, CodTaxs TEXT, TGravable NUMERIC, MontoImp NUMERIC, Existen NUMERIC,
  TipoIVA INTEGER, EsServ INTEGER, EsExento INTEGER, DEsSeri INTEGER, NroLinea INTEGER, MecaCod TEXT, MecaDescrip TEXT,
  Unidad TEXT, FechaV DATETIME, InfoAdd TEXT, RENGL_ITEM INTEGER);
-- Taxes of the document and of its lines (SpoolerQueries.getSATAXVTA / getSATAXITF, read by code, description, rate,
-- base, amount and line number).
CREATE TABLE IF NOT EXISTS SATAXVTA (CodSucu TEXT, TipoFac TEXT, NumeroD TEXT, TAXVTA_CODI TEXT, TAXVTA_DESC TEXT,
  TAXVTA_PORC NUMERIC, TAXVTA_BASE NUMERIC, TAXVTA_MONT NUMERIC, TAXVTA_NUME INTEGER);
CREATE TABLE IF NOT EXISTS SATAXITF (CodSucu TEXT, TipoFac TEXT, NumeroD TEXT, TAX_CODI TEXT, TAX_DESC TEXT, TAX_PORC NUMERIC,
  TAX_BASE NUMERIC, TAX_MONT NUMERIC, TAX_NUME INTEGER);
CREATE TABLE IF NOT EXISTS SAIPAVTA (CodSucu TEXT, TipoFac TEXT, NumeroD TEXT, PagoNro INTEGER, PagoCod TEXT, PagoDescrip TEXT,
  PagoMonto NUMERIC, IGTF INTEGER, Factor NUMERIC, MontoMEx NUMERIC, IntPDescrip TEXT, TipoIns INTEGER);
CREATE TABLE IF NOT EXISTS SASERIALES (CodSucu TEXT, TipoFac TEXT, NumeroD TEXT, NroLinea INTEGER, NroSerial TEXT, CodItem TEXT,
  CodUbic TEXT);

-- Clients (CydeTra.cClient).
CREATE TABLE IF NOT EXISTS SACLIE (CodClie TEXT PRIMARY KEY, Descrip TEXT, TipoID INTEGER, ID3 TEXT, TipoID3 INTEGER,
  TipoCli INTEGER, DescripExt TEXT, Clase TEXT, Direc1 TEXT, Direc2 TEXT, Direc3 TEXT, Email TEXT, EmailFEL TEXT, ZipCode TEXT,
  Telef TEXT, Fax TEXT, EstadoCod INTEGER, CiudadCod INTEGER, MunicipioCod INTEGER, DigitoVerificador INTEGER,
  EsMoneda INTEGER, Observa TEXT, InfoAdd TEXT, Rif TEXT, Inactivo INTEGER DEFAULT 0, Estado INTEGER, Ciudad INTEGER,
  Municipio INTEGER, Telef1 TEXT, CodPostal TEXT);

-- Numbering, groups, stations (SpoolerQueries getSACORRELSIS / getSAAGRUPOSAliasGrp / getEsta / Lote).
CREATE TABLE IF NOT EXISTS CORRELSIS (CodSucu TEXT, TipoFac TEXT, Correl_Prefij TEXT, Correl_Inici INTEGER,
  Correl_Final INTEGER, CorrelInt INTEGER, Correl_Ultim INTEGER, TipoTR TEXT);
CREATE TABLE IF NOT EXISTS SAAGRUPOS (CodGrup TEXT, Seudonimo TEXT, ObjetoU TEXT, TablaAdic INTEGER, TitGrid TEXT, CRECOR INTEGER);
CREATE TABLE IF NOT EXISTS APPSALTO (APP TEXT, LETRA TEXT, Codigo TEXT, "Estación" TEXT, Act INTEGER, Vacio TEXT);
CREATE TABLE IF NOT EXISTS int_usuaempr (codsucu TEXT, codTUsua TEXT, codcaja TEXT);

-- Users (Conectar.getUsuario), report templates (ADRTM, Conectar.putReportBuilder) and the
-- Report Builder data dictionary (Conectar.putRBDiccionario).
CREATE TABLE IF NOT EXISTS SSUSRS (CodUsua TEXT PRIMARY KEY, Descrip TEXT);
CREATE TABLE IF NOT EXISTS SBMREP (Codigo TEXT, Descrip TEXT, Template BLOB, Largo_Columna INTEGER, Filas_Maxima INTEGER,
  Ancho_Columna TEXT, Tipo_Reporte INTEGER, Origen_Datos INTEGER);
CREATE TABLE IF NOT EXISTS rbTable (TableName TEXT, TableAlias TEXT);
CREATE TABLE IF NOT EXISTS rbField (TableName TEXT, FieldName TEXT, FieldAlias TEXT);

-- Conectar's own: the stored program version and the type-3 licence data.
CREATE TABLE IF NOT EXISTS TAVERSIONPROG (IdPrograma TEXT PRIMARY KEY, Version INTEGER, FechaUp DATETIME);
CREATE TABLE IF NOT EXISTS TALICT3 (Id TEXT, Descrip TEXT);

-- 002 FP Manager: its company and remote-server settings (SAZDATA, written by FrmConf "Aceptar") and the store
-- of the printers' Z reports (FPZRP, the name of putRPTFPZRPRetenIVA / oRptfpzrp: the table the sales book
-- reports; its own queries are hidden), written by the Z report form.
CREATE TABLE IF NOT EXISTS SAZDATA (Version INTEGER, Name TEXT, Direc TEXT, TaxId TEXT, Remoto INTEGER, Sucu TEXT, URL TEXT,
  UserR TEXT, Pass TEXT);
CREATE TABLE IF NOT EXISTS FPZRP (Serial TEXT, NroZ INTEGER, FechaZ DATETIME, FreeSalesTax NUMERIC, GeneralRate1Sale NUMERIC,
  GeneralRate1Tax NUMERIC, ReducedRate2Sale NUMERIC, ReducedRate2Tax NUMERIC, AdditionalRate3Sale NUMERIC,
  AdditionalRate3Tax NUMERIC, FreeTaxDevolution NUMERIC, GeneralRateDevolution NUMERIC, GeneralRateTaxDevolution NUMERIC,
  ReducedRateDevolution NUMERIC, ReducedRateTaxDevolution NUMERIC, AdditionalRateDevolution NUMERIC,
  AdditionalRateTaxDevolution NUMERIC, PRIMARY KEY (Serial, NroZ));

-- 009 spooler, the pending-document pipeline (SpoolerQueries getSAFACT / getClient / getITEMFAC / getSASEPRFAC /
-- getSAIPAVTA, FiscalDataLoader): the document-type calendar joined to SAFACT, the client master, the document lines
-- (GRAVADO is read as EsExento), lot serials and the payment tables; and the central audit store of the fiscal
-- transactions (ADIFTrans, ADHibrid.putTotalApp_IFTrans / syncTotalApp_IFTrans).
CREATE TABLE IF NOT EXISTS STOCALDE (CodCalDe TEXT);
CREATE TABLE IF NOT EXISTS int_cliemae (CodClie TEXT PRIMARY KEY, Descrip TEXT, TipoID INTEGER, ID3 TEXT, TipoID3 INTEGER,
  TipoCli INTEGER, DescripExt TEXT, Clase TEXT, Direc1 TEXT, Direc2 TEXT, Direc3 TEXT, Email TEXT, ZipCode TEXT, Telef TEXT,
  Fax TEXT, EstadoCod INTEGER, CiudadCod INTEGER, MunicipioCod INTEGER, DigitoVerificador INTEGER, EsMoneda INTEGER,
  CodClieAlt TEXT);
CREATE TABLE IF NOT EXISTS ITEMFAC (CodSucu TEXT, TipoFac TEXT, NumeroD TEXT, NroLinea INTEGER, CodItem TEXT, Descrip1 TEXT,
  GRAVADO INTEGER, Cantidad NUMERIC, Precio NUMERIC, PriceO NUMERIC, Descuento NUMERIC, TotalItem NUMERIC, MtoTax NUMERIC,
  TipoIVA INTEGER, EsServ INTEGER, Unidad TEXT);
CREATE TABLE IF NOT EXISTS SASEPRFAC (NumeroD TEXT, CodSucu TEXT, CodTUsua TEXT, CodItem TEXT, CodUnid TEXT, RenglonD INTEGER,
  CodLote TEXT, Cantidad NUMERIC, FechaR DATETIME);
CREATE TABLE IF NOT EXISTS FACAFO (IDREFER TEXT, IDPAGO TEXT, FC_CODI TEXT, FC_NUME INTEGER, FC_DESC TEXT, FC_MONT NUMERIC,
  FC_FCPI TEXT, FC_INST INTEGER, FC_FCTC NUMERIC, FC_FCMX NUMERIC);
CREATE TABLE IF NOT EXISTS FACAVT (FCAVT_CODS TEXT, FCAV_TIPOC TEXT, FCAVTA_CODI TEXT, FCAVTA_NUME TEXT, FCAVT_DESC TEXT,
  FCAVT_MONT NUMERIC, FCAVT_FCPI TEXT, FCAVT_INST INTEGER, FCAVT_FCTC NUMERIC, FCAVT_FCMX NUMERIC);
CREATE TABLE IF NOT EXISTS TOTALAPP_IFTRANS (FECHATICKS INTEGER, ESTACION TEXT, DATOS TEXT);
-- The documents' application records (Apps, keyed by nrounico: the pending screen's void putAnularTransaccion, FrmPpal's
-- putResetNoEnviada, the QR image putTotalApp_SAFACT_Imagen) and the pending screen's amounts update (amerga,
-- putSafactMontoActualizar).
CREATE TABLE IF NOT EXISTS Apps (nrounico INTEGER, codsucu TEXT, update03 TEXT, Num01 INTEGER, Image04 BLOB);
CREATE TABLE IF NOT EXISTS amerga (formato TEXT, numeroD1 TEXT, nume00 INTEGER);
-- Supervisor node commands to the stations (SpoolerQueries putCmdControl / getControlIF / getControlIFPut, cControlIF).
CREATE TABLE IF NOT EXISTS IFFACT (APP TEXT, Comando TEXT, NumeroD TEXT, CodSucu TEXT, codTUsua TEXT, numero TEXT,
  orden INTEGER, orden2 INTEGER, FechaE DATETIME, Estacion TEXT, Tipo TEXT, Fecha DATETIME, NFact INTEGER, NNC INTEGER,
  NError INTEGER, Total NUMERIC);
-- Payment instruments and taxes (SpoolerQueries getSATARJ / getTaxes / getSATAXES: FrmPanelMetodosPagos, FrmAjusteIF).
CREATE TABLE IF NOT EXISTS SATARJ (CODCLIE TEXT, CRETAR_CODI TEXT, CRETAR_NUME TEXT, CRETAR_DESC TEXT, CRETAR_ACTI INTEGER);
CREATE TABLE IF NOT EXISTS SATAXES (CodTaxs TEXT, Descrip TEXT, Descri TEXT, MtoTax NUMERIC);
-- Withholding taxes per client (SpoolerQueries get/putClientesRetenciones: FrmColClientesRetenciones) and per client type
-- (get/putClientesTipoReten, read as cClientesReten: FrmPanelClientesTipoReten); the saves insert only the ticked taxes
-- and name no Activo, so a stored row reads back active. The Colombian document's withholdings (getRetenciones).
CREATE TABLE IF NOT EXISTS CLIENTAX (CodClie TEXT, CodTaxs TEXT, Activo INTEGER DEFAULT 1);
CREATE TABLE IF NOT EXISTS CLITIPTAX (TipoCli INTEGER, CodTaxs TEXT, Descrip TEXT, Activo INTEGER DEFAULT 1, Extra TEXT);
CREATE TABLE IF NOT EXISTS SARETIVA (REFERE TEXT, NOMBRE TEXT, NUMERO TEXT, RET_BASE NUMERIC, RET_POR1 NUMERIC, RET_MONT NUMERIC);
-- Point-of-sale prefix (SpoolerQueries.getPrefijoFacturaPuntoVentas: the settings panel's save).
CREATE TABLE IF NOT EXISTS SACENTROS (CodSucu TEXT, Observa TEXT);
CREATE TABLE IF NOT EXISTS SACONTABLES (NOMBRE TEXT, COMENTARIO TEXT);
-- Point-of-sale texts printed as non-fiscal documents by the spooler's timer pass, and the POS printer of a document (ADVPos).
CREATE TABLE IF NOT EXISTS taVposAdmin (Id INTEGER);
CREATE TABLE IF NOT EXISTS taVposAdminDET (Adm_IdReg INTEGER, Adm_Id INTEGER, Adm_Accion TEXT, Text TEXT);
CREATE TABLE IF NOT EXISTS saspvpos (CodSucu TEXT, TipoFac TEXT, DocOrigen TEXT, DllPosfis TEXT);
-- Report formats by code (SpoolerQueries.getRpt: the first column is the format ReportPrinter prints).
CREATE TABLE IF NOT EXISTS SAASENTDIA (Formato TEXT, GuidD TEXT);
-- Audit copy of each Sage 50 document read by the SAGE_ODBC source (SageOdbcGateway put/getGarnoVio_SAGE50Audit):
-- Datos is the header as Base64 of its JSON, FechaTick the ticks also written into the document's Notas10.
CREATE TABLE IF NOT EXISTS GarnoVio_SAGE50Audit (PostOrder INTEGER, FechaTick INTEGER, Fecha DATETIME, Datos TEXT);
