/*
 * Holds twenty-two text values as a plain mutable record, each in a private debugger-hidden field
 * exposed through a get/set property that stores and returns the value untouched. Amounts,
 * weights, counts and dates are all kept as strings, so the class does no parsing, arithmetic or
 * cross-checking. Each total is just another stored value, not something computed from the other
 * properties. Values start as null and can be assigned in any order, and each property changes
 * only its own field.
 */
using System.Diagnostics;

namespace TelteVan.CyneNex
{
    /// <summary>
    /// Only the implicit parameterless constructor exists. A caller fills the properties one by
    /// one, and any property left unset reads back as null.
    /// </summary>
    public class cInformacionesAdicionales
    {
        /// <summary>
        /// As in the other class, DebuggerBrowsable with Never hides each field from debugger
        /// variable views, so every value is shown once, through its property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string fechaEmbarque;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string numeroEmbarque;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string numeroContenedor;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string numeroReferencia;

        /// <summary>
        /// Stored as text, so "12", "12.0" and non-numeric strings are all kept as given. PesoBruto
        /// and PesoNeto are never compared with each other.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string pesoBruto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string pesoNeto;

        /// <summary>
        /// The unit sits in its own field, apart from the amount. Changing PesoBruto leaves
        /// UnidadPesoBruto as it was, and the reverse also holds.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string unidadPesoBruto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string unidadPesoNeto;

        /// <summary>
        /// A count held as a string, with no check that it is a whole number or non-negative.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string cantidadBulto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string unidadBulto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string volumenBulto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string unidadVolumen;

        /// <summary>
        /// One of three separate port fields, together with nombrePuertoSalida and
        /// nombrePuertoDesembarque. None of them is filled from another.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombrePuertoEmbarque;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string condicionesEntrega;

        /// <summary>
        /// Stored as text and never derived: it is not summed from any other field, and setting it
        /// does not update totalCif.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string totalFob;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string seguro;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string flete;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string otrosGastos;

        /// <summary>
        /// Not computed from totalFob, seguro, flete or otrosGastos, so it can fall out of step
        /// with them. For example, setting TotalCif to "110" and then changing Flete still leaves
        /// TotalCif returning "110" until it is assigned again.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string totalCif;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string regimenAduanero;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombrePuertoSalida;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombrePuertoDesembarque;

        public string FechaEmbarque
        {
            get
            {
                return this.fechaEmbarque;
            }
            set
            {
                this.fechaEmbarque = value;
            }
        }

        public string NumeroEmbarque
        {
            get
            {
                return this.numeroEmbarque;
            }
            set
            {
                this.numeroEmbarque = value;
            }
        }

        public string NumeroContenedor
        {
            get
            {
                return this.numeroContenedor;
            }
            set
            {
                this.numeroContenedor = value;
            }
        }

        public string NumeroReferencia
        {
            get
            {
                return this.numeroReferencia;
            }
            set
            {
                this.numeroReferencia = value;
            }
        }

        /// <summary>
        /// Returns exactly the last string assigned, and null if nothing was assigned. No unit is
        /// attached here; that comes from UnidadPesoBruto.
        /// </summary>
        public string PesoBruto
        {
            get
            {
                return this.pesoBruto;
            }
            set
            {
                this.pesoBruto = value;
            }
        }

        public string PesoNeto
        {
            get
            {
                return this.pesoNeto;
            }
            set
            {
                this.pesoNeto = value;
            }
        }

        public string UnidadPesoBruto
        {
            get
            {
                return this.unidadPesoBruto;
            }
            set
            {
                this.unidadPesoBruto = value;
            }
        }

        public string UnidadPesoNeto
        {
            get
            {
                return this.unidadPesoNeto;
            }
            set
            {
                this.unidadPesoNeto = value;
            }
        }

        public string CantidadBulto
        {
            get
            {
                return this.cantidadBulto;
            }
            set
            {
                this.cantidadBulto = value;
            }
        }

        public string UnidadBulto
        {
            get
            {
                return this.unidadBulto;
            }
            set
            {
                this.unidadBulto = value;
            }
        }

        public string VolumenBulto
        {
            get
            {
                return this.volumenBulto;
            }
            set
            {
                this.volumenBulto = value;
            }
        }

        public string UnidadVolumen
        {
            get
            {
                return this.unidadVolumen;
            }
            set
            {
                this.unidadVolumen = value;
            }
        }

        public string NombrePuertoEmbarque
        {
            get
            {
                return this.nombrePuertoEmbarque;
            }
            set
            {
                this.nombrePuertoEmbarque = value;
            }
        }

        public string CondicionesEntrega
        {
            get
            {
                return this.condicionesEntrega;
            }
            set
            {
                this.condicionesEntrega = value;
            }
        }

        /// <summary>
        /// A plain pass-through. Reading it never recalculates anything from the cost fields.
        /// </summary>
        public string TotalFob
        {
            get
            {
                return this.totalFob;
            }
            set
            {
                this.totalFob = value;
            }
        }

        public string Seguro
        {
            get
            {
                return this.seguro;
            }
            set
            {
                this.seguro = value;
            }
        }

        /// <summary>
        /// Changing this value has no effect on TotalCif, which keeps whatever text it last
        /// received.
        /// </summary>
        public string Flete
        {
            get
            {
                return this.flete;
            }
            set
            {
                this.flete = value;
            }
        }

        public string OtrosGastos
        {
            get
            {
                return this.otrosGastos;
            }
            set
            {
                this.otrosGastos = value;
            }
        }

        /// <summary>
        /// Returns the stored text as is. Any agreement with the FOB and cost fields has to be kept
        /// by the caller, who must set it again after changing them.
        /// </summary>
        public string TotalCif
        {
            get
            {
                return this.totalCif;
            }
            set
            {
                this.totalCif = value;
            }
        }

        /// <summary>
        /// Free text with no list of allowed values. Any string, including empty or null, is
        /// stored.
        /// </summary>
        public string RegimenAduanero
        {
            get
            {
                return this.regimenAduanero;
            }
            set
            {
                this.regimenAduanero = value;
            }
        }

        public string NombrePuertoSalida
        {
            get
            {
                return this.nombrePuertoSalida;
            }
            set
            {
                this.nombrePuertoSalida = value;
            }
        }

        /// <summary>
        /// The last pass-through property. Assigning null clears the value, and reading it
        /// afterwards returns null.
        /// </summary>
        public string NombrePuertoDesembarque
        {
            get
            {
                return this.nombrePuertoDesembarque;
            }
            set
            {
                this.nombrePuertoDesembarque = value;
            }
        }
    }
}
