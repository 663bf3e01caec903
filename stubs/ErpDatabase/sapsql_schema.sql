-- Stand-in for the database of the SAPSQL data source (009 ADSAPSQL, FuenteDatos "SAPSQL"): a SQL Server database
-- of its own, reached through the connection file named by My.Resources.Auxiliares.archVMAX (CNXVMAX.UDL in the
-- working folder). Its queries are the project's resx My/ADSAPSQL.resx, whose text the sources do not hold; they
-- and these tables were written from their callers: document headers of sales (DACABE) and of returned delivery
-- notes (DVCABE) with their payments and the answer columns putRespuesta writes (FechaRespDoc / FechaRespError mark
-- a document answered; a document with no FechaRespDoc is pending), their lines (DADETA, DVDETA) and the clients.
-- Point a UDL at it as for erp_schema.sql (Provider=SQLite;Data Source=sap.db).
CREATE TABLE IF NOT EXISTS DACABE (NroUnico INTEGER, CodUsua TEXT, TipoFac TEXT, NumeroD TEXT, FechaE DATETIME, CodClie TEXT,
  Descrip TEXT, Direc1 TEXT, Telef TEXT, ID3 TEXT, Monto NUMERIC, MontoImp NUMERIC, MtoTotal NUMERIC, Contado NUMERIC,
  Credito NUMERIC, CancelE NUMERIC, CancelT NUMERIC, CancelC NUMERIC, FechaRespDoc DATETIME, FechaRespError DATETIME,
  HaciendaRespuesta TEXT, XMLBase64 TEXT, TransBase64 TEXT, ProveedorRespuesta TEXT, WSRespuesta TEXT,
  PRIMARY KEY (NroUnico, CodUsua));
CREATE TABLE IF NOT EXISTS DVCABE (NroUnico INTEGER, CodUsua TEXT, TipoFac TEXT, NumeroD TEXT, FechaE DATETIME, CodClie TEXT,
  Descrip TEXT, Direc1 TEXT, Telef TEXT, ID3 TEXT, Monto NUMERIC, MontoImp NUMERIC, MtoTotal NUMERIC, Contado NUMERIC,
  Credito NUMERIC, CancelE NUMERIC, CancelT NUMERIC, CancelC NUMERIC, FechaRespDoc DATETIME, FechaRespError DATETIME,
  HaciendaRespuesta TEXT, XMLBase64 TEXT, TransBase64 TEXT, ProveedorRespuesta TEXT, WSRespuesta TEXT,
  PRIMARY KEY (NroUnico, CodUsua));
CREATE TABLE IF NOT EXISTS DADETA (NroUnico INTEGER, CodUsua TEXT, NroLinea INTEGER, CodItem TEXT, Descrip1 TEXT,
  Cantidad NUMERIC, Precio NUMERIC, TotalItem NUMERIC, CodTaxs TEXT, EsExento INTEGER);
CREATE TABLE IF NOT EXISTS DVDETA (NroUnico INTEGER, CodUsua TEXT, NroLinea INTEGER, CodItem TEXT, Descrip1 TEXT,
  Cantidad NUMERIC, Precio NUMERIC, TotalItem NUMERIC, CodTaxs TEXT, EsExento INTEGER);
-- TipoCli: 1 final consumer, 2 special regime, 3 legal person, 4 government, 5 VIP consumer (ADSAPSQL.getCliente).
CREATE TABLE IF NOT EXISTS DACLIE (CodClie TEXT PRIMARY KEY, Descrip TEXT, ID3 TEXT, TipoCli INTEGER, Direc1 TEXT,
  Direc2 TEXT, Telef TEXT, Email TEXT);
