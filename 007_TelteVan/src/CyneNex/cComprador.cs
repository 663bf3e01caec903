/*
 * Holds twenty text values as a plain mutable record, each kept in a private field and read or
 * written through a matching public property that hands the value back exactly as stored. There is
 * no constructor logic, validation, trimming or conversion, so every value is null until assigned
 * and any string, including null or empty, is accepted. Properties are independent: they can be
 * set in any order, and setting one never changes another. Each field is hidden from debugger
 * variable windows, so a value shows up once, under its property.
 */
using System.Diagnostics;

namespace TelteVan.CyneNex
{
    /// <summary>
    /// Only the implicit parameterless constructor exists, and instances are reference objects, so
    /// every holder of the same instance sees a property change made through any one of them.
    /// </summary>
    public class cComprador
    {
        /// <summary>
        /// DebuggerBrowsable with Never keeps this field out of the debugger's variable views, so
        /// the value is shown once, through RNC, instead of twice. The same attribute is applied
        /// the same way to every field below.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string rnc;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string identificacionExtranjero;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string razonSocial;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string contacto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string correo;

        /// <summary>
        /// Kept as a string rather than a bool, so the class accepts any text here and gives no
        /// meaning to particular values.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string envioMail;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string direccion;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string municipio;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string provincia;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string pais;

        /// <summary>
        /// Kept as text, like the other Fecha fields, so the class neither parses nor checks a date
        /// format. Sorting or comparing these values needs a conversion by the caller first.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string fechaEntrega;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string fechaOrdenCompra;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string contactoEntrega;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string direccionEntrega;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string telefonoAdicional;

        /// <summary>
        /// A separate field from fechaOrdenCompra: the two are stored and returned independently,
        /// and neither is filled from the other.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string fechaOrden;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string numeroOrden;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string codigoInterno;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string responsablePago;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string informacionAdicional;

        /// <summary>
        /// The getter returns the stored reference unchanged, and gives null if nothing was ever
        /// assigned.
        /// </summary>
        public string RNC
        {
            get
            {
                return this.rnc;
            }
            set
            {
                this.rnc = value;
            }
        }

        /// <summary>
        /// Independent of RNC: nothing here requires exactly one of the two to be filled, so both
        /// can hold values or both can stay null.
        /// </summary>
        public string IdentificacionExtranjero
        {
            get
            {
                return this.identificacionExtranjero;
            }
            set
            {
                this.identificacionExtranjero = value;
            }
        }

        public string RazonSocial
        {
            get
            {
                return this.razonSocial;
            }
            set
            {
                this.razonSocial = value;
            }
        }

        public string Contacto
        {
            get
            {
                return this.contacto;
            }
            set
            {
                this.contacto = value;
            }
        }

        /// <summary>
        /// No format check is made on the text, so a malformed value is stored and returned as
        /// given.
        /// </summary>
        public string Correo
        {
            get
            {
                return this.correo;
            }
            set
            {
                this.correo = value;
            }
        }

        public string EnvioMail
        {
            get
            {
                return this.envioMail;
            }
            set
            {
                this.envioMail = value;
            }
        }

        public string Direccion
        {
            get
            {
                return this.direccion;
            }
            set
            {
                this.direccion = value;
            }
        }

        public string Municipio
        {
            get
            {
                return this.municipio;
            }
            set
            {
                this.municipio = value;
            }
        }

        public string Provincia
        {
            get
            {
                return this.provincia;
            }
            set
            {
                this.provincia = value;
            }
        }

        public string Pais
        {
            get
            {
                return this.pais;
            }
            set
            {
                this.pais = value;
            }
        }

        public string FechaEntrega
        {
            get
            {
                return this.fechaEntrega;
            }
            set
            {
                this.fechaEntrega = value;
            }
        }

        public string FechaOrdenCompra
        {
            get
            {
                return this.fechaOrdenCompra;
            }
            set
            {
                this.fechaOrdenCompra = value;
            }
        }

        /// <summary>
        /// Kept apart from Contacto. Reading it never falls back to Contacto when this one is
        /// unset, so an unset value reads as null even if Contacto has text.
        /// </summary>
        public string ContactoEntrega
        {
            get
            {
                return this.contactoEntrega;
            }
            set
            {
                this.contactoEntrega = value;
            }
        }

        /// <summary>
        /// Likewise independent of Direccion, with no fallback between the two addresses.
        /// </summary>
        public string DireccionEntrega
        {
            get
            {
                return this.direccionEntrega;
            }
            set
            {
                this.direccionEntrega = value;
            }
        }

        public string TelefonoAdicional
        {
            get
            {
                return this.telefonoAdicional;
            }
            set
            {
                this.telefonoAdicional = value;
            }
        }

        public string FechaOrden
        {
            get
            {
                return this.fechaOrden;
            }
            set
            {
                this.fechaOrden = value;
            }
        }

        public string NumeroOrden
        {
            get
            {
                return this.numeroOrden;
            }
            set
            {
                this.numeroOrden = value;
            }
        }

        public string CodigoInterno
        {
            get
            {
                return this.codigoInterno;
            }
            set
            {
                this.codigoInterno = value;
            }
        }

        public string ResponsablePago
        {
            get
            {
                return this.responsablePago;
            }
            set
            {
                this.responsablePago = value;
            }
        }

        /// <summary>
        /// The last of the twenty pass-through properties. It keeps whatever was assigned most
        /// recently, overwriting any earlier value without a trace.
        /// </summary>
        public string InformacionAdicional
        {
            get
            {
                return this.informacionAdicional;
            }
            set
            {
                this.informacionAdicional = value;
            }
        }
    }
}
