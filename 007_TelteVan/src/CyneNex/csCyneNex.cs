/*
 * Defines six plain data classes, each exposing string properties over private backing fields. No
 * class calls another or shares state, and a new instance starts with every value null until a
 * caller assigns it. No property converts, trims or validates what it receives, so amounts, dates
 * and line numbers are kept as whatever text was assigned. Backing fields are hidden from debugger
 * views, so inspecting an object shows each value once, under its property.
 */
using System.Diagnostics;
using System.Xml.Serialization;
using RestSharp;
namespace TelteVan.CyneNex
{
    public class cRetencion
    {
        /// <summary>
        /// Keeps this field out of the debugger's variable view so the value appears only under
        /// IndicadorAgente; every backing field below carries the same attribute for the same
        /// reason.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string indicadorAgente;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string montoITBIS;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string montoISR;
        /// <summary>
        /// Assigns nothing, so all three values stay null until set.
        /// </summary>
        public cRetencion()
        {
        }

        public string IndicadorAgente { get => indicadorAgente; set => indicadorAgente = value; }

        /// <summary>
        /// Held as text, so a value such as "1,250.00" is stored exactly as given and any parsing
        /// is left to whoever reads it.
        /// </summary>
        public string MontoITBIS { get => montoITBIS; set => montoITBIS = value; }

        public string MontoISR { get => montoISR; set => montoISR = value; }
    }

    public class cObservacione
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string valor;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string campo;
        public cObservacione()
        {
        }

        /// <summary>
        /// Valor and Campo are independent; nothing pairs a value with a field name or rejects null
        /// or empty input.
        /// </summary>
        public string Valor { get => valor; set => valor = value; }

        public string Campo { get => campo; set => campo = value; }
    }

    public class cCuota
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string numCuota;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string monto;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string fechaVencimiento;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string descripcion;
        public cCuota()
        {
        }

        /// <summary>
        /// Because this is a string, ordering installments by it compares text: "10" sorts before
        /// "2".
        /// </summary>
        public string NumCuota { get => numCuota; set => numCuota = value; }

        public string Monto { get => monto; set => monto = value; }

        /// <summary>
        /// Stored as free text with no date format check.
        /// </summary>
        public string FechaVencimiento { get => fechaVencimiento; set => fechaVencimiento = value; }

        public string Descripcion { get => descripcion; set => descripcion = value; }
    }

    public class cDescuentosORecargos
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string numeroLinea;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string tipoAjuste;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string descripcion;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string tipoValor;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string valor;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string monto;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string indicadorFacturacion;
        public cDescuentosORecargos()
        {
        }

        public string NumeroLinea { get => numeroLinea; set => numeroLinea = value; }

        public string TipoAjuste { get => tipoAjuste; set => tipoAjuste = value; }

        public string Descripcion { get => descripcion; set => descripcion = value; }

        public string TipoValor { get => tipoValor; set => tipoValor = value; }

        public string Valor { get => valor; set => valor = value; }

        /// <summary>
        /// Monto is not computed from Valor or TipoValor; each of the three is assigned separately
        /// and nothing keeps them consistent.
        /// </summary>
        public string Monto { get => monto; set => monto = value; }

        public string IndicadorFacturacion { get => indicadorFacturacion; set => indicadorFacturacion = value; }
    }


    public class cTablaSubDescuento
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string tipo;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string monto;
        public cTablaSubDescuento()
        {
        }

        /// <summary>
        /// Tipo and Monto accept any string, including null.
        /// </summary>
        public string Tipo { get => tipo; set => tipo = value; }

        public string Monto { get => monto; set => monto = value; }
    }

    public class cInformacionReferencia
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string ncfModificado;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string fechaNCFModificado;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string codigoModificacion;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string razonModificacion;
        public cInformacionReferencia()
        {
        }

        /// <summary>
        /// Each of the four values is set on its own, so an instance can carry NCFModificado while
        /// FechaNCFModificado is still null.
        /// </summary>
        public string NCFModificado { get => ncfModificado; set => ncfModificado = value; }

        public string FechaNCFModificado { get => fechaNCFModificado; set => fechaNCFModificado = value; }

        public string CodigoModificacion { get => codigoModificacion; set => codigoModificacion = value; }

        public string RazonModificacion { get => razonModificacion; set => razonModificacion = value; }
    }
}
