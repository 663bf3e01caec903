/*
 * Holds one line's data as plain string properties plus two nested lists, and defines the
 * three-string record used by the second list; nothing here converts or validates any value.
 */
using System.Collections.Generic;

namespace GarreTec.TFVeImpD
{
    public class cDetallesitem
    {
        public string numeroLinea { get; set; }
        public string codigoCIIU { get; set; }
        public string codigoPLU { get; set; }
        public string indicadorBienoServicio { get; set; }
        public string descripcion { get; set; }
        public string cantidad { get; set; }
        public string unidadMedida { get; set; }
        public string precioUnitario { get; set; }
        public string precioUnitarioDescuento { get; set; }
        public string montoBonificacion { get; set; }
        public string descripcionBonificacion { get; set; }
        public string descuentoMonto { get; set; }
        public string precioItem { get; set; }
        public string codigoImpuesto { get; set; }
        public string tasaIVA { get; set; }
        public string valorIVA { get; set; }
        public string valorTotalItem { get; set; }
        /// <summary>
        /// Both lists lack initializers, so each is null until assigned; readers must handle null
        /// as well as an empty list.
        /// </summary>
        public List<cInfoadicional> infoAdicionalItem { get; set; }
        public List<cListaitemoti> listaItemOTI { get; set; }
    }

    /// <summary>
    /// Element type of listaItemOTI: three strings kept exactly as given, with no link back to the
    /// line that holds it.
    /// </summary>
    public class cListaitemoti
    {
        public string tasaOTI { get; set; }
        public string codigoOTI { get; set; }
        public string valorOTI { get; set; }
    }
}
