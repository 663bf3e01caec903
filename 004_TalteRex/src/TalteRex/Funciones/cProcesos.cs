/*
 * Holds an export path and a count as two plain read/write properties, with no checks or other
 * behavior.
 */
namespace TalteRex.Funciones
{
    public class cProcesos
    {

        string srutaexport;
        int ticonteo;

        public cProcesos()
        { 
        
        }

        public string Ruta
        {
            get { return srutaexport; }
            set { srutaexport = value; }
        }

        public int Conteo
        {
            get { return ticonteo; }
            set { ticonteo = value; }
        }
    }
}
