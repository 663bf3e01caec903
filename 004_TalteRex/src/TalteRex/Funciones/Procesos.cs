/*
 * Counts running processes of one program in one of two ways: grouped by executable path (first
 * overload, via WMI), or matching one given path (second overload, via each process's main
 * module). Both write failures to the Txt log, tagged with the step held in stFuncion, and return
 * an empty list or 0 instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Management;
using TalteRex.TXT;

namespace TalteRex.Funciones
{
    #region - Acciones con procesos -
    public class procesos
    {
        #region - Listado de procesos segun nombre -
        public static List<cProcesos> p32(string sProgram)
        {
            string stFuncion = "Empieza a obtener los procesos...";
            try
            {
                using (var searcher = new ManagementObjectSearcher("SELECT * FROM Win32_Process"))
                using (ManagementObjectCollection moc = searcher.Get())
                {
                    stFuncion = "Transforma el listado de procesos para enviar...";

                    var processes = Process.GetProcesses();

                    // The query is lazy and only runs at ToList below, so a join or cast failure
                    // is logged under the last step text. ProcessId arrives boxed as uint, so it
                    // is unboxed to uint before the int cast. ProcessName must match exactly,
                    // including case.
                    var prefixes = (from p in processes
                                    join mo in moc.Cast<ManagementObject>() on p.Id equals (int)(uint)mo["ProcessId"]
                                    select new { p, mo })
                                    .Where(proceso => proceso.p.ProcessName == sProgram)
                                .Select(proceso => new
                                {
                                    p = proceso.p,
                                    Path = (string)proceso.mo["ExecutablePath"],
                                    CommandLine = (string)proceso.mo["CommandLine"]
                                });
                    stFuncion = "Retorna el resultado...";
                    // Processes whose ExecutablePath is null share one group; for example, three
                    // matches, two at one path and one with no readable path, yield counts of 2
                    // and 1.
                    return prefixes.GroupBy(proceso => proceso.Path)
                            .Select(grupo => new cProcesos { Conteo = grupo.Count(), Ruta = grupo.First().Path } ).ToList();
                }
            }
            catch (Exception ex)
            {
                string stMessageError = ex.Message;
                Txt oTxt = new Txt();
                oTxt.TXTLogJson("Error en metodo: " + stFuncion + " - " + stMessageError);
                return new List<cProcesos>(); ;
            }
        }
        #endregion

        #region - Verifica la cantidad de procesos por nombre y ruta -
        public static int p32(string sProgram, string sPath)
        {
            string stFuncion = "";
            try
            {
                List<Process> listaProcesos = Process.GetProcessesByName(sProgram).ToList();
                stFuncion = "Empieza a obtener los procesos...";
                // Reading MainModule throws for a process this one cannot access, and that makes
                // the whole call log the error and return 0.
                List<string> PPath = listaProcesos.Select(proceso => proceso.MainModule.FileName).ToList();
                stFuncion = "Transforma el listado de procesos para enviar...";

                // The comparison ignores case and surrounding spaces on both sides.
                int iCoincidencias = PPath.Where(ruta => ruta.ToString().Trim().ToUpper() == sPath.Trim().ToUpper()).Count();

                stFuncion = "Retorna el resultado...";
                return iCoincidencias;
            }
            catch (Exception ex)
            {
                string stMessageError = ex.Message;
                Txt oTxt = new Txt();
                oTxt.TXTLogJson("Error en metodo: " + stFuncion + " no es: " + stMessageError);
                return 0;
            }
        }
        #endregion
    }
    #endregion
}
