using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using System.Text;
using Newtonsoft.Json;
using TalteRex.Licencias;
using TalteRex.TXT;

namespace TalteRex
{
    /// <summary>
    /// The database connector of the programs: the ERP database on SQL Server, reached with the
    /// settings of the UDL connection file (CNXEvrara.UDL in the program folder). When those
    /// settings name SQLite (tipoDB "SQLITE", Provider=SQLite), the same calls go to the SQLite file
    /// named by Data Source. Errors are written to the JSON log and answered with an empty result.
    /// </summary>
    public class Conectar
    {
        /// <summary> The connection file in the program folder (the one 001's btAbrirUDL opens). </summary>
        public const string ArchivoUDL = "CNXEvrara.UDL";
        /// <summary> tipoDB of the SQLite stand-in for the ERP server. </summary>
        public const string SQLITE = "SQLITE";

        cParametrosConexion oParametros;
        readonly Txt oLog = new Txt();

        /// <summary> True when the last Conexion could open the database. </summary>
        public bool Conectado { get; private set; }

        /// <summary> The connection data handed to the licence client: server, database, user, password. </summary>
        public string[] sConexObnolia => new[] { Parametros.server, Parametros.db, Parametros.user, Parametros.pass };

        cParametrosConexion Parametros => oParametros ?? Conexion();
        /// <summary> True when the connection settings name the SQLite stand-in. </summary>
        public bool EsSQLite => string.Equals(Parametros.tipoDB, SQLITE, StringComparison.OrdinalIgnoreCase);

        #region Conexion
        /// <summary> Reads the connection file of the program folder. </summary>
        public cParametrosConexion Conexion() => Conexion(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ArchivoUDL));

        /// <summary>
        /// Reads a UDL connection file ("[oledb]", comments, then the OLE DB init string
        /// Provider=...;Data Source=...;Initial Catalog=...;User ID=...;Password=...) and tries it.
        /// A relative SQLite Data Source is taken from the file's folder.
        /// </summary>
        public cParametrosConexion Conexion(string sArchivo)
        {
            var oP = new cParametrosConexion { udl = true, tipoDB = "SQL" };
            try
            {
                var dValores = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                foreach (string sLinea in File.ReadAllLines(sArchivo).Where(l => l.Trim().Length > 0 && !l.StartsWith("[") && !l.StartsWith(";")))
                    foreach (string sPar in sLinea.Split(';'))
                    {
                        int i = sPar.IndexOf('=');
                        if (i > 0) dValores[sPar.Substring(0, i).Trim()] = sPar.Substring(i + 1).Trim();
                    }
                dValores.TryGetValue("Data Source", out string sServer);
                dValores.TryGetValue("Initial Catalog", out string sDb);
                dValores.TryGetValue("User ID", out string sUser);
                dValores.TryGetValue("Password", out string sPass);
                oP.server = sServer; oP.db = sDb; oP.user = sUser; oP.pass = sPass;
                if (dValores.TryGetValue("Connect Timeout", out string sTimeout)) oP.conexTimeout = int.Parse(sTimeout);
                if (dValores.TryGetValue("Provider", out string sProvider) && sProvider.IndexOf("SQLite", StringComparison.OrdinalIgnoreCase) >= 0)
                {
                    oP.tipoDB = SQLITE;
                    oP.server = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(sArchivo)), sServer);
                }
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.Conexion {sArchivo}: {ex.Message}");
            }
            return Probar(oP);
        }

        /// <summary> Connects to a SQL Server with the given login. </summary>
        public cParametrosConexion Conexion(string sServer, string sDb, string sUser, string sPass)
        {
            var oP = cParametrosConexion.Create(sServer, sDb, sUser, sPass);
            oP.tipoDB = "SQL";
            return Probar(oP);
        }

        cParametrosConexion Probar(cParametrosConexion oP)
        {
            oParametros = oP;
            try
            {
                using (DbConnection oCnx = Abrir()) Conectado = true;
            }
            catch (Exception ex)
            {
                Conectado = false;
                oLog.TXTLogJson($"Conectar: sin conexion a {oP.server} {oP.db}: {ex.Message}");
            }
            return oP;
        }

        /// <summary> An open connection with the current settings. </summary>
        DbConnection Abrir()
        {
            cParametrosConexion oP = Parametros;
            DbConnection oCnx;
            if (EsSQLite)
                oCnx = new SQLiteConnection($"Data Source={oP.server};Version=3;");
            else
                oCnx = new SqlConnection(new SqlConnectionStringBuilder
                {
                    DataSource = oP.server ?? "",
                    InitialCatalog = oP.db ?? "",
                    UserID = oP.user ?? "",
                    Password = oP.pass ?? "",
                    ConnectTimeout = oP.conexTimeout > 0 ? oP.conexTimeout : 15,
                    ApplicationName = DatosExe.GetExeCall
                }.ConnectionString);
            oCnx.Open();
            return oCnx;
        }

        static DbCommand Comando(DbConnection oCnx, string sSql, DbTransaction oTran, params object[] aParams)
        {
            DbCommand oCmd = oCnx.CreateCommand();
            oCmd.CommandText = sSql;
            oCmd.Transaction = oTran;
            for (int i = 0; i < aParams.Length; i += 2)
            {
                DbParameter oPar = oCmd.CreateParameter();
                oPar.ParameterName = (string)aParams[i];
                oPar.Value = aParams[i + 1] ?? DBNull.Value;
                oCmd.Parameters.Add(oPar);
            }
            return oCmd;
        }
        #endregion

        #region Consultas
        /// <summary> Runs a statement (or batch): the rows it changed; -1 when it fails. </summary>
        public int Ejecutar(string sSql) => Ejecutar(sSql, new object[0]);

        /// <summary>
        /// Runs a statement with its values as parameters (name, value, name, value...): the rows it changed
        /// (0 for statements the server counts no rows of, which SQL Server answers with -1); -1 when it fails.
        /// </summary>
        public int Ejecutar(string sSql, params object[] aParams)
        {
            try
            {
                using (DbConnection oCnx = Abrir())
                using (DbCommand oCmd = Comando(oCnx, sSql, null, aParams))
                    return Math.Max(oCmd.ExecuteNonQuery(), 0);
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.Ejecutar: {ex.Message} SQL: {sSql}");
                return -1;
            }
        }

        /// <summary> The rows of a query; an empty table when it fails. </summary>
        public DataTable Tabla(string sSql) => Tabla(sSql, new object[0]);

        DataTable Tabla(string sSql, params object[] aParams)
        {
            var oTabla = new DataTable();
            try
            {
                using (DbConnection oCnx = Abrir())
                using (DbCommand oCmd = Comando(oCnx, sSql, null, aParams))
                using (DbDataReader oRd = oCmd.ExecuteReader())
                    Llenar(oTabla, oRd);
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.Tabla: {ex.Message} SQL: {sSql}");
            }
            return oTabla;
        }

        /// <summary>
        /// Copies the reader's rows. SQLite types each value on its own, so its columns are kept as
        /// object; a repeated column name gets a number.
        /// </summary>
        void Llenar(DataTable oTabla, DbDataReader oRd)
        {
            for (int i = 0; i < oRd.FieldCount; i++)
            {
                string sNombre = oRd.GetName(i);
                while (oTabla.Columns.Contains(sNombre)) sNombre += i;
                oTabla.Columns.Add(sNombre, EsSQLite ? typeof(object) : oRd.GetFieldType(i));
            }
            var aValores = new object[oRd.FieldCount];
            while (oRd.Read())
            {
                oRd.GetValues(aValores);
                oTabla.Rows.Add(aValores);
            }
        }

        static readonly JsonSerializerSettings oJsonLista = new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore };

        /// <summary> The rows of a query as objects, matched to T's members by column name. </summary>
        public List<T> Listas<T>(string sSql) => Listas<T>(Tabla(sSql), sSql);

        List<T> Listas<T>(DataTable oTabla, string sSql)
        {
            try
            {
                return JsonConvert.DeserializeObject<List<T>>(JsonConvert.SerializeObject(oTabla), oJsonLista);
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.Listas<{typeof(T).Name}>: {ex.Message} SQL: {sSql}");
                return new List<T>();
            }
        }

        /// <summary> The first row of a query as an object; a new T when there is none. </summary>
        public T Objeto<T>(string sSql) => Primero<T>(Tabla(sSql), sSql);

        T Primero<T>(DataTable oTabla, string sSql)
        {
            List<T> lista = Listas<T>(oTabla, sSql);
            return lista.Count > 0 ? lista[0] : Activator.CreateInstance<T>();
        }

        /// <summary>
        /// Runs a batch in one transaction: all or nothing. NUMEROD is the value of the first
        /// NUMEROD column the batch selects.
        /// </summary>
        public cRespTran Transaccion(string sSql)
        {
            var oResp = new cRespTran();
            try
            {
                using (DbConnection oCnx = Abrir())
                using (DbTransaction oTran = oCnx.BeginTransaction())
                {
                    try
                    {
                        using (DbCommand oCmd = Comando(oCnx, sSql, oTran))
                        using (DbDataReader oRd = oCmd.ExecuteReader())
                            do
                            {
                                int iCol = Enumerable.Range(0, oRd.FieldCount).FirstOrDefault(i => oRd.GetName(i).Equals("NUMEROD", StringComparison.OrdinalIgnoreCase));
                                if (oResp.NUMEROD.Length == 0 && oRd.FieldCount > 0 && oRd.GetName(iCol).Equals("NUMEROD", StringComparison.OrdinalIgnoreCase) && oRd.Read())
                                    oResp.NUMEROD = Convert.ToString(oRd.GetValue(iCol));
                            } while (oRd.NextResult());
                        oTran.Commit();
                    }
                    catch
                    {
                        oTran.Rollback();
                        throw;
                    }
                }
            }
            catch (Exception ex)
            {
                oResp.EsError = true;
                oResp.ErrorMsg = ex.Message;
                oLog.TXTLogJson($"Conectar.Transaccion: {ex.Message} SQL: {sSql}");
            }
            return oResp;
        }

        /// <summary> True when the table (or view) exists. </summary>
        public bool ExisteTabla(string sTabla)
        {
            string sSql = EsSQLite
                ? "SELECT COUNT(*) FROM sqlite_master WHERE type IN ('table', 'view') AND name = @Tabla COLLATE NOCASE"
                : "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @Tabla";
            DataTable oTabla = Tabla(sSql, "@Tabla", sTabla);
            return oTabla.Rows.Count > 0 && Convert.ToInt64(oTabla.Rows[0][0]) > 0;
        }

        /// <summary> Drops the table when it exists. </summary>
        public bool EliminarTabla(string sTabla) => Eliminar("TABLE", "U", sTabla);

        /// <summary> Drops the view when it exists. </summary>
        public bool EliminarVista(string sVista) => Eliminar("VIEW", "V", sVista);

        bool Eliminar(string sClase, string sTipo, string sNombre)
        {
            string sObjeto = "[" + sNombre.Replace("]", "]]") + "]";
            return (EsSQLite
                ? Ejecutar($"DROP {sClase} IF EXISTS {sObjeto}")
                : Ejecutar($"IF OBJECT_ID(@Nombre, '{sTipo}') IS NOT NULL DROP {sClase} {sObjeto}", "@Nombre", sNombre)) >= 0;
        }

        /// <summary>
        /// Inserts the rows of a table into sTabla (created from its columns first when bCrear and
        /// it is missing). Returns the rows inserted, 0 when it fails.
        /// </summary>
        public long BuilkTb(string sTabla, DataTable oDatos, bool bCrear)
        {
            try
            {
                string sObjeto = "[" + sTabla.Replace("]", "]]") + "]";
                var lColumnas = oDatos.Columns.Cast<DataColumn>().Select(c => "[" + c.ColumnName.Replace("]", "]]") + "]").ToList();
                if (bCrear && !ExisteTabla(sTabla))
                    Ejecutar($"CREATE TABLE {sObjeto} ({string.Join(", ", lColumnas.Select(c => c + (EsSQLite ? "" : " NVARCHAR(MAX)")))})");
                using (DbConnection oCnx = Abrir())
                {
                    if (!EsSQLite)
                    {
                        using (var oBulk = new SqlBulkCopy((SqlConnection)oCnx) { DestinationTableName = sObjeto })
                        {
                            foreach (DataColumn c in oDatos.Columns) oBulk.ColumnMappings.Add(c.ColumnName, c.ColumnName);
                            oBulk.WriteToServer(oDatos);
                        }
                        return oDatos.Rows.Count;
                    }
                    string sInsert = $"INSERT INTO {sObjeto} ({string.Join(", ", lColumnas)}) VALUES ({string.Join(", ", oDatos.Columns.Cast<DataColumn>().Select((c, i) => "@p" + i))})";
                    long iFilas = 0;
                    using (DbTransaction oTran = oCnx.BeginTransaction())
                    {
                        foreach (DataRow oFila in oDatos.Rows)
                            using (DbCommand oCmd = Comando(oCnx, sInsert, oTran, oFila.ItemArray.SelectMany((v, i) => new object[] { "@p" + i, v }).ToArray()))
                                iFilas += oCmd.ExecuteNonQuery();
                        oTran.Commit();
                    }
                    return iFilas;
                }
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.BuilkTb {sTabla}: {ex.Message}");
                return 0;
            }
        }
        #endregion

        #region Usuarios y licencias
        /// <summary> The ERP user with that code; a user with no code when there is none. </summary>
        public cUsuario getUsuario(string sUsuario) => Primero<cUsuario>(Tabla("SELECT CodUsua, Descrip FROM SSUSRS WHERE CodUsua = @Usuario", "@Usuario", sUsuario), "getUsuario");

        /// <summary> The ERP user's password in clear, as the ERP helper (Help.dll VerificarUsuario) gives it; empty when it can't. </summary>
        public string getPasswordReal(string sUsuario)
        {
            try
            {
                cParametrosConexion oP = Parametros;
                return THelperInvocdll.TDllImport_SAINT_User(oP.server, oP.user, oP.pass, oP.db, sUsuario) ?? "";
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.getPasswordReal: {ex.Message}");
                return "";
            }
        }

        /// <summary> The ERP's licence data (serial and company) as the ERP helper (Help.dll VerificarDatos) gives it. </summary>
        public cItemGenerico getDatosLicenciaSA
        {
            get
            {
                cParametrosConexion oP = Parametros;
                string[] aDatos = BraneNix.Package.THelperInvocdll.ValidateLicSAINT(oP.server, oP.user, oP.pass, oP.db);
                return cItemGenerico.ctr(aDatos[0], aDatos[1]);
            }
        }

        /// <summary> The id and company of a type-3 licence (TALICT3). </summary>
        public cLicT3 getLicenciaTipo3() => Objeto<cLicT3>("SELECT Id, Descrip FROM TALICT3");
        #endregion

        #region Version del programa (TAVERSIONPROG)
        /// <summary> The program version stored for this program; 0 when none. </summary>
        public double getVersionPrograma(cDatosPrograma oProg) => Primero<cUpdateApp>(Tabla("SELECT Version, FechaUp FROM TAVERSIONPROG WHERE IdPrograma = @Id", "@Id", oProg.ID_Programa), "getVersionPrograma").Version;

        /// <summary> Stores the program's version with today's date. </summary>
        public bool putVersionPrograma(cDatosPrograma oProg)
        {
            return Ejecutar("DELETE FROM TAVERSIONPROG WHERE IdPrograma = @Id", "@Id", oProg.ID_Programa) >= 0
                && Ejecutar("INSERT INTO TAVERSIONPROG (IdPrograma, Version, FechaUp) VALUES (@Id, @Version, @Fecha)",
                    "@Id", oProg.ID_Programa, "@Version", Convert.ToInt32(Convert.ToDouble(oProg.Version)), "@Fecha", DateTime.Now) > 0;
        }

        /// <summary> "Name version (stored version of date)" for the title bars. </summary>
        public string getVersionProgramaCompleta(cDatosPrograma oProg)
        {
            cUpdateApp oUp = Primero<cUpdateApp>(Tabla("SELECT Version, FechaUp FROM TAVERSIONPROG WHERE IdPrograma = @Id", "@Id", oProg.ID_Programa), "getVersionProgramaCompleta");
            return $"{oProg.Nombre_Programa} {oProg.Version} ({oUp.Version} {oUp.FechaUp:yyyy-MM-dd})";
        }
        #endregion

        #region Report Builder
        /// <summary>
        /// Registers a table in the Report Builder data dictionary (rbTable) under an alias, and
        /// with bCampos its columns (rbField).
        /// </summary>
        public bool putRBDiccionario(string sTabla, string sAlias, bool bCampos)
        {
            bool bOk = Ejecutar("DELETE FROM rbTable WHERE TableName = @Tabla", "@Tabla", sTabla) >= 0
                && Ejecutar("INSERT INTO rbTable (TableName, TableAlias) VALUES (@Tabla, @Alias)", "@Tabla", sTabla, "@Alias", sAlias) > 0;
            if (bOk && bCampos)
                foreach (DataColumn c in Tabla($"SELECT * FROM [{sTabla.Replace("]", "]]")}] WHERE 1 = 0").Columns)
                    bOk &= Ejecutar("INSERT INTO rbField (TableName, FieldName, FieldAlias) VALUES (@Tabla, @Campo, @Campo)", "@Tabla", sTabla, "@Campo", c.ColumnName) > 0;
            return bOk;
        }

        /// <summary>
        /// Stores the report template sPath\sNomRepo.rtm under the report code in SBMREP (adding
        /// the row when bCrear). Returns what its caller (009 FrmCargarFormato) reads: 0 stored, 1 not
        /// stored, 2 the template file is missing.
        /// </summary>
        public long putReportBuilder(string sPath, string sNomRepo, bool bCrear, int iCodigo)
        {
            try
            {
                string sArchivo = Path.Combine(sPath, sNomRepo + ".rtm");
                if (!File.Exists(sArchivo)) return 2;
                byte[] aPlantilla = File.ReadAllBytes(sArchivo);
                using (DbConnection oCnx = Abrir())
                {
                    int iFilas;
                    using (DbCommand oCmd = Comando(oCnx, "UPDATE SBMREP SET Descrip = @Descrip, Template = @Template WHERE Codigo = @Codigo", null, "@Descrip", sNomRepo, "@Template", aPlantilla, "@Codigo", iCodigo.ToString()))
                        iFilas = oCmd.ExecuteNonQuery();
                    if (iFilas == 0 && bCrear)
                        using (DbCommand oCmd = Comando(oCnx, "INSERT INTO SBMREP (Codigo, Descrip, Template) VALUES (@Codigo, @Descrip, @Template)", null, "@Codigo", iCodigo.ToString(), "@Descrip", sNomRepo, "@Template", aPlantilla))
                            iFilas = oCmd.ExecuteNonQuery();
                    return iFilas > 0 ? 0 : 1;
                }
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.putReportBuilder {sNomRepo}: {ex.Message}");
                return 1;
            }
        }

        /// <summary> Runs a report through the ERP's report printer (prnReports.dll ImprimirRPT). Returns its result, -1 when it can't run. </summary>
        public int ReportBuilder(cReporte oRpt)
        {
            cParametrosConexion oP = Parametros;
            Func<object, byte[]> B = v => Encoding.Default.GetBytes(Convert.ToString(v) + "\0");
            try
            {
                string sCnx = $"Provider=SQLOLEDB.1;Data Source={oP.server};Initial Catalog={oP.db};User ID={oP.user};Password={oP.pass};SAVersion={oRpt.SAVersion}";
                return THelperInvocdll.TDllImport_SAINT_RB(B(sCnx), B(oRpt.Tipo), B(oRpt.Rtm), B(oRpt.Dispositivo), B(oRpt.Copias), B(oRpt.Campos), B(oRpt.Filtro), B(oRpt.Operador), B(oRpt.Salida));
            }
            catch (Exception ex)
            {
                oLog.TXTLogJson($"Conectar.ReportBuilder {oRpt.Rtm}: {ex.Message}");
                return -1;
            }
        }

        /// <summary> Shows a report template on screen for the given ERP version. </summary>
        public int ReportBuilder(string sRtm, int iSAVersion) => ReportBuilder(new cReporte { Rtm = sRtm, SAVersion = iSAVersion, Salida = "Pantalla" });
        #endregion
    }
}
