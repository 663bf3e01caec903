/*
 * Gives the shape of one validation error in the list that codigo_txt holds. Envio reads only ID,
 * resultado_validacion and extra from it, joined as "ID;resultado_validacion;extra".
 */
namespace PellaRa.Torrinia
{
   public class cError
    {
        public string iderror { get; set; }
        public string ID { get; set; }
        public string codigo { get; set; }
        public string Campo { get; set; }
        public string resultado_validacion { get; set; }
        public string observaciones { get; set; }
        public string E { get; set; }
        public string version { get; set; }
        public string solucion_cliente { get; set; }
        public string extra { get; set; }
        public string codigo_buscado { get; set; }

    }
}
