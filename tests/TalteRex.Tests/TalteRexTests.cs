/*
 * Integration tests for TalteRex: the Conectar database layer over SQLite opened through a UDL
 * file, the JSON log and its viewer form, Excel reading and writing, report requests, the licence
 * check, URL fetches and FTP upload. Each test makes its own folder with NuevaCarpeta so files
 * never collide. Tests that move the working directory restore it in a finally block, and the
 * assembly attribute runs the tests one at a time because of that shared directory. Network tests
 * run their own loopback HTTP listener or a local python FTP server process.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using ClosedXML.Excel;
using CydeTra;
using TalteRex;
using TalteRex.Licencias;
using TalteRex.TXT;
using TalteRex.TXT.VerLog.Formulario;
using Xunit;

// The log tests move the working directory, where Txt writes.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TalteRex.Tests
{
    public class TalteRexTests
    {
        static string NuevaCarpeta()
        {
            // The "N" Guid format gives 32 hex digits with no hyphens, so each call yields a new
            // folder name.
            string s = Path.Combine(Path.GetTempPath(), "talterex-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(s);
            return s;
        }

        /// <summary> A Conectar on a fresh ERP stand-in file, reached through a UDL file as the programs do. </summary>
        static Conectar ErpSQLite()
        {
            string sDir = NuevaCarpeta();
            string sUdl = Path.Combine(sDir, Conectar.ArchivoUDL);
            // The UDL is written as UTF-16 with the [oledb] header; its relative "erp.db" is
            // resolved against the UDL's folder, as the server assertion below checks.
            File.WriteAllText(sUdl, "[oledb]\r\n; Everything after this line is an OLE DB initstring\r\nProvider=SQLite;Data Source=erp.db\r\n", System.Text.Encoding.Unicode);
            var oCnx = new Conectar();
            var oP = oCnx.Conexion(sUdl);
            Assert.True(oCnx.Conectado);
            Assert.Equal(Conectar.SQLITE, oP.tipoDB);
            Assert.Equal(Path.Combine(sDir, "erp.db"), oP.server);
            // The schema script is read from the test output folder; Ejecutar signals failure with
            // a negative count rather than an exception.
            Assert.True(oCnx.Ejecutar(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "erp_schema.sql"))) >= 0);
            return oCnx;
        }

        [Fact]
        public void Conectar_reads_and_writes_the_erp_stand_in()
        {
            Conectar oCnx = ErpSQLite();
            Assert.True(oCnx.ExisteTabla("SAFACT"));
            Assert.False(oCnx.ExisteTabla("NOEXISTE"));
            Assert.Equal(1, oCnx.Ejecutar("INSERT INTO SAFACT (NroUnico, CodSucu, TipoFac, NumeroD, Monto, FechaE, Notas1) VALUES (7, '00000', 'A', '0001', 12.5, '2024-03-05 10:00:00', 'n0')"));
            // Parameters are passed as name/value pairs; only row 7 exists, so one row changes
            // although the WHERE names two ids.
            Assert.Equal(1, oCnx.Ejecutar("UPDATE SAFACT SET Notas1 = @Notas WHERE NroUnico = 7 OR NroUnico = 8", "@Notas", "n1"));
            Assert.True(oCnx.Ejecutar("INSERT INTO NOEXISTE VALUES (1)") < 0);

            DataTable oTabla = oCnx.Tabla("SELECT NumeroD, Monto FROM SAFACT");
            Assert.Equal("0001", oTabla.Rows.Cast<DataRow>().Single()["NumeroD"]);
            // A failing query yields an empty table instead of throwing.
            Assert.Equal(0, oCnx.Tabla("SELECT * FROM NOEXISTE").Rows.Count);

            // Listas maps columns to cTransERP properties by name, converting Monto to decimal and
            // FechaE text to DateTime.
            cTransERP oTran = oCnx.Listas<cTransERP>("SELECT * FROM SAFACT").Single();
            Assert.Equal(7, oTran.NroUnico);
            Assert.Equal(12.5m, oTran.Monto);
            Assert.Equal(new DateTime(2024, 3, 5, 10, 0, 0), oTran.FechaE);
            Assert.Equal("n1", oCnx.Objeto<cTransERP>("SELECT * FROM SAFACT WHERE NroUnico = 7").Notas1);
            // With no matching row Objeto still returns an object, whose NumeroD is empty.
            Assert.Equal("", oCnx.Objeto<cTransERP>("SELECT * FROM SAFACT WHERE NroUnico = 8").NumeroD);
        }

        [Fact]
        public void Conectar_transaction_commits_or_rolls_back_whole()
        {
            Conectar oCnx = ErpSQLite();
            // The batch runs as one transaction, and NUMEROD is taken from the final SELECT's
            // column of that name.
            cRespTran oOk = oCnx.Transaccion("INSERT INTO SSUSRS (CodUsua, Descrip) VALUES ('ANA', 'Ana'); SELECT '0042' AS NUMEROD;");
            Assert.False(oOk.EsError);
            Assert.Equal("0042", oOk.NUMEROD);
            Assert.Equal("ANA", oCnx.getUsuario("ANA").CodUsua);

            // The second statement fails, so the first insert is rolled back as well; getUsuario
            // then returns an object with a null CodUsua.
            cRespTran oMal = oCnx.Transaccion("INSERT INTO SSUSRS (CodUsua) VALUES ('LUIS'); INSERT INTO NOEXISTE VALUES (1);");
            Assert.True(oMal.EsError);
            Assert.Contains("NOEXISTE", oMal.ErrorMsg);
            Assert.Null(oCnx.getUsuario("LUIS").CodUsua);
        }

        [Fact]
        public void Conectar_bulk_load_drop_and_program_version()
        {
            Conectar oCnx = ErpSQLite();
            var oDatos = new DataTable();
            oDatos.Columns.Add("FechaMSG"); oDatos.Columns.Add("Mensaje");
            oDatos.Rows.Add("2024-01-01", "uno"); oDatos.Rows.Add("2024-01-02", "dos");
            // BuilkTb returns the number of rows loaded, here 2.
            Assert.Equal(2, oCnx.BuilkTb("SAAuditErr", oDatos, true));
            // SQLite returns COUNT(*) as a 64-bit integer, hence 2L.
            Assert.Equal(2L, oCnx.Tabla("SELECT COUNT(*) FROM SAAuditErr").Rows[0][0]);
            Assert.True(oCnx.EliminarTabla("SAAuditErr"));
            Assert.False(oCnx.ExisteTabla("SAAuditErr"));

            var oProg = new cDatosPrograma { ID_Programa = "MZ", Nombre_Programa = "MiveZa", Version = "9000603" };
            // Before any version is stored the reported version is 0.
            Assert.Equal(0, oCnx.getVersionPrograma(oProg));
            Assert.True(oCnx.putVersionPrograma(oProg));
            Assert.Equal(9000603, oCnx.getVersionPrograma(oProg));
            // The full text starts with the name, the version, then the version again in
            // parentheses followed by further text.
            Assert.StartsWith("MiveZa 9000603 (9000603 ", oCnx.getVersionProgramaCompleta(oProg));
        }

        [Fact]
        public void Json_log_is_listed_by_the_viewer()
        {
            string sPrevio = Directory.GetCurrentDirectory();
            // Txt writes under "log" in the current directory, so a fresh folder isolates this
            // test's log.
            Directory.SetCurrentDirectory(NuevaCarpeta());
            try
            {
                new Txt().TXTLogJson("primero");
                new Txt().TXTLogJson("segundo");
                // Both entries go into the same single file, which is read back as a list in write
                // order.
                string sArchivo = Directory.GetFiles("log").Single();
                Assert.Equal(new[] { "primero", "segundo" }, new Txt().jsonFiles2Objeto<System.Collections.Generic.List<LogEntry>>(sArchivo).Select(x => x.Mensaje));

                using (var oFrm = new FrmLog { sArchivoVer = Path.GetFullPath(sArchivo) })
                {
                    oFrm.Show();
                    // The grid is private to FrmLog, so it is read by reflection after Show; row
                    // 1, column 1 holds the second message.
                    var oGrid = (DataGridView)typeof(FrmLog).GetField("entriesGrid", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(oFrm);
                    Assert.Equal(2, oGrid.Rows.Count);
                    Assert.Equal("segundo", oGrid.Rows[1].Cells[1].Value);
                }
            }
            finally { Directory.SetCurrentDirectory(sPrevio); }
        }

        [Fact]
        public void Excel_export_then_import_of_a_sheet()
        {
            string sDir = NuevaCarpeta();
            using (var wb = new XLWorkbook())
            {
                var ws = wb.Worksheets.Add("Clientes");
                // Row 1 is the header whose names match cItemTrans properties; rows 2 and 3 are
                // data.
                ws.Cell(1, 1).Value = "CodItem"; ws.Cell(1, 2).Value = "Descrip1"; ws.Cell(1, 3).Value = "Cantidad";
                ws.Cell(2, 1).Value = "C1"; ws.Cell(2, 2).Value = "Uno"; ws.Cell(2, 3).Value = 1;
                ws.Cell(3, 1).Value = "C2"; ws.Cell(3, 2).Value = "Dos"; ws.Cell(3, 3).Value = 2.5;
                wb.SaveAs(Path.Combine(sDir, "libro.xlsx"));
            }
            string sLibro = Path.Combine(sDir, "libro.xlsx");
            Assert.Equal(new[] { "Clientes" }, TalteRex.Excel.Excel.GetHojas(sLibro));
            var lItems = TalteRex.Excel.Excel.Listas<cItemTrans>(sLibro, "Clientes");
            Assert.Equal(new[] { "C1", "C2" }, lItems.Select(c => c.CodItem));
            // The numeric cell 2.5 arrives as a decimal in Cantidad.
            Assert.Equal(2.5m, lItems[1].Cantidad);
            // With the arguments 0 and 1, only one of the two data rows comes back.
            Assert.Single(TalteRex.Excel.Excel.GetTablas(sLibro, "Clientes", 0, 1).Rows);

            var oVentas = new DataTable("Ventas");
            oVentas.Columns.Add("Numero", typeof(string)); oVentas.Columns.Add("Monto", typeof(decimal));
            oVentas.Rows.Add("0001", 10.5m);
            // Writing to "libro" in the same folder adds a sheet named after the DataTable to the
            // existing workbook, giving two sheets; the tuple's first item is false here.
            Assert.False(TalteRex.Excel.Excel.PutLibros(oVentas, "libro", sDir).Item1);
            DataTable oLeida = TalteRex.Excel.Excel.GetTablas(sLibro, "Ventas");
            // Monto reads back as a double, not the decimal that was written.
            Assert.Equal(10.5, oLeida.Rows[0]["Monto"]);
            Assert.Equal(2, TalteRex.Excel.Excel.GetHojas(sLibro).Count);
        }

        [Fact]
        public void Report_request_reaches_the_report_printer()
        {
            Conectar oCnx = ErpSQLite();
            string sDir = NuevaCarpeta(), sAntes = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(sDir);
            try
            {
                // ReportBuilder returns 1 and writes prnreports.txt to the current directory,
                // hence the temporary move.
                Assert.Equal(1, oCnx.ReportBuilder(new cReporte { Tipo = 2, Rtm = "LIBRO", Dispositivo = "PDF", Copias = 3, Campos = "Serial", Filtro = "Z1", Operador = "=", Salida = "Pantalla" }));
            }
            finally { Directory.SetCurrentDirectory(sAntes); }
            // Each cReporte field becomes a tab-separated Key=Value pair: Tipo→Type, Rtm→Format,
            // Dispositivo→Printer, Copias→Copies, Campos→Fields, Filtro→Values, Operador→Operators
            // (so "Operators==" is the value "="), Salida→Device.
            Assert.Contains("\tType=2\tFormat=LIBRO\tPrinter=PDF\tCopies=3\tFields=Serial\tValues=Z1\tOperators==\tDevice=Pantalla\t", File.ReadAllLines(Path.Combine(sDir, "prnreports.txt")).Single());
        }

        [Fact]
        public void Licence_check_is_refused_by_the_client()
        {
            var oLic = new cLicDat { DatosProg = new cDatosPrograma { demo = false, Tipo_Licencia = 1, sApiKey = "KEY", sConexObnolia = new[] { "srv", "db", "user", "pwd" } } };
            // The check is expected to fail with TypeInitializationException, which .NET raises
            // when a type's static initialization throws.
            Assert.Throws<TypeInitializationException>(() => new Licencia().fnObnoLiaLic(oLic));
        }

        [Fact]
        public void Url_fetch_from_loopback_and_error()
        {
            var oListener = new HttpListener();
            // Random.Next excludes its upper bound, so the port lies in 20000–39999.
            int iPuerto = new Random().Next(20000, 40000);
            oListener.Prefixes.Add($"http://127.0.0.1:{iPuerto}/");
            oListener.Start();
            // The thread serves exactly one request, answering with JSON whose CodUsua is the
            // request path without slashes.
            var oHilo = new Thread(() =>
            {
                var ctx = oListener.GetContext();
                byte[] b = System.Text.Encoding.UTF8.GetBytes("{\"CodUsua\":\"" + ctx.Request.Url.AbsolutePath.Trim('/') + "\"}");
                ctx.Response.OutputStream.Write(b, 0, b.Length);
                ctx.Response.Close();
            });
            oHilo.Start();
            try
            {
                // Path "/ANA" becomes CodUsua "ANA", deserialized into cUsuario.
                Assert.Equal("ANA", TalteRex.Funciones.Url.Objeto<cUsuario>($"http://127.0.0.1:{iPuerto}/ANA").CodUsua);
            }
            finally { oHilo.Join(5000); oListener.Stop(); }
            // With the listener stopped the request fails, and json returns an empty string
            // instead of throwing.
            Assert.Equal("", TalteRex.Funciones.Url.json($"http://127.0.0.1:{iPuerto}/"));
        }
    

        [Fact]
        public void Ftp_upload_reaches_the_server_or_reports_the_failure()
        {
            string sLocal = NuevaCarpeta(), sServidor = NuevaCarpeta();
            File.WriteAllText(Path.Combine(sLocal, "error.log"), "E1");
            // The FTP server (pyftpdlib) takes the user and password the upload sends: here the hidden strings' stand-in ids.
            var oServidor = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("/usr/bin/python3",
                $"-m pyftpdlib -i 127.0.0.1 -p 47625 -w -d {sServidor} -u 31828 -P 31889") { UseShellExecute = false, RedirectStandardError = true });
            var lMensajes = new System.Collections.Generic.List<string>();
            // upFTP shows a blocking message box; this Windows Forms timer keeps ticking inside
            // that box's message loop, records its text from the private msgbox_text field and
            // closes it.
            var oCerrar = new System.Windows.Forms.Timer { Interval = 100 };
            oCerrar.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToList())
                {
                    lMensajes.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    f.Close();
                }
            };
            try
            {
                // Waits up to 50 × 100 ms = 5 s for the FTP server to accept connections.
                for (int i = 0; i < 50 && !Puerto(47625); i++) Thread.Sleep(100);
                oCerrar.Start();
                // The first upload succeeds and the second fails because noexiste.log is absent,
                // so lMensajes[0] and lMensajes[1] hold their messages in that order.
                new TalteRex.Funciones.FTP().upFTP("error.log", sLocal);
                new TalteRex.Funciones.FTP().upFTP("noexiste.log", sLocal);
            }
            finally { oCerrar.Dispose(); oServidor.Kill(); }
            Assert.Equal("E1", File.ReadAllText(Path.Combine(sServidor, "error.log")));
            Assert.Contains("Archivo error.log se envio correctamente", lMensajes[0]);
            Assert.Contains("Archivo noexiste.log problemas al envio", lMensajes[1]);
        }

        /// <summary>
        /// Returns true if a TCP connection to the loopback port opens, false if the socket
        /// refuses.
        /// </summary>
        static bool Puerto(int iPuerto)
        {
            try { using (new System.Net.Sockets.TcpClient("127.0.0.1", iPuerto)) return true; }
            catch (System.Net.Sockets.SocketException) { return false; }
        }
    }
}
