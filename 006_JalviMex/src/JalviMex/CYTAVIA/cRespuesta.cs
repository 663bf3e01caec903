/*
 * Defines plain data holders with no logic beyond two computed strings. cRespuesta carries a code,
 * result and message text, company identifiers, a list of cNumeracion entries and a list of error
 * strings. Each cNumeracion describes one numbering range: resolution data, number bounds,
 * validity dates and establishment details.
 */
using System;
using System.Collections.Generic;

namespace JalviMex.CytaviaProvider
{
    public class cRespuesta
    {
        public int Codigo { get; set; }
        public String Resultado { get; set; }
        public String Mensaje { get; set; }
        public String Nit { get; set; }
        public String IdEmpresa { get; set; }
        public String Plataforma { get; set; }
        public List<cNumeracion> Numeraciones { get; set; }
        public List<string> Errores { get; set; }

        
    }

    public class cNumeracion
    {
        public int IdNumeracion { get; set; }
        public String NumeroResolucion { get; set; }
        public DateTime FechaResolucion { get; set; }
        public String Prefijo { get; set; }
        public Int64 NumeroDesde { get; set; }
        public Int64 NumeroHasta { get; set; }
        public Int64 NumeroInicial { get; set; }
        public DateTime FechaDesde { get; set; }
        public DateTime FechaHasta { get; set; }
        public String ClaveTecnica { get; set; }
        public String TipoDocumento { get; set; }
        public Int32 IdEstablecimiento { get; set; }
        public String CodigoEstablecimiento { get; set; }
        public String DescripcionEstablecimiento { get; set; }
        public String DireccionEstablecimiento { get; set; }
        public Int32 TipoServicio { get; set; }
        public Int32 Modalidad { get; set; }
        public Int32 TipoAmbienteSecuencial { get; set; }
        public String TestSetId { get; set; }
        public Int32 EnvioDian { get; set; }
        public Int32 Activo { get; set; }
        /// <summary>
        /// Only Activo equal to 1 gives "Activo"; 0, 2 or any other value gives "Inactivo".
        /// </summary>
        public String ActivoDescrip { 
            get {
                return (Activo == 1) ? "Activo":"Inactivo" ;
            } }
        /// <summary>
        /// Recomputed against the local clock on every read, so the result can change over time. A
        /// FechaHasta equal to or before now, including an unset DateTime.MinValue, gives
        /// "Vencido"; a later one gives an empty string.
        /// </summary>
        public String Vencido
        {
            get
            {
                return (FechaHasta > DateTime.Now) ? "" : "Vencido";
            }
        }
        public String Seleccionado { get; set; }
    }
}
