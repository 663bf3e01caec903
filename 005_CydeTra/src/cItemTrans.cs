using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Dynamic;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace CydeTra
{
    /// <summary>
    /// One line of an invoice or credit note. Serials and taxes are kept in separate lists and are
    /// linked to this line through the pair CodItem and NroLinea.
    /// </summary>
    public class cItemTrans
    {
        /// <summary>
        /// FACTURA O NOTA DE CREDITO
        /// </summary>
        public string TipoFac { get; set; } = "";

        /// <summary>
        /// NÚMERO DEL DOCUMENTO
        /// </summary>
        public string Numerod { get; set; } = "";

        /// <summary>
        /// CÓDIGO DEL ITEM
        /// </summary>
        public string CodItem { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 1)
        /// </summary>
        public string Descrip1 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 2)
        /// </summary>
        public string Descrip2 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 3)
        /// </summary>
        public string Descrip3 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 4)
        /// </summary>
        public string Descrip4 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 5)
        /// </summary>
        public string Descrip5 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 6)
        /// </summary>
        public string Descrip6 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 7)
        /// </summary>
        public string Descrip7 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 8)
        /// </summary>
        public string Descrip8 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 9)
        /// </summary>
        public string Descrip9 { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DEL ITEM (LÍNEA 10)
        /// </summary>
        public string Descrip10 { get; set; } = "";

        /// <summary>
        /// REFERENCIA DEL ITEM
        /// </summary>
        public string Refere { get; set; } = "";

        /// <summary>
        /// NÚMERO DE LOTE DEL ITEM
        /// </summary>
        public string NroLote { get; set; } = "";

        /// <summary>
        /// CÓDIGO DE UBICACIÓN
        /// </summary>
        public string PuestoI { get; set; } = "";

        /// <summary>
        /// CANTIDAD
        /// </summary>
        public decimal Cantidad { get; set; }

        /// <summary>
        /// PRECIO
        /// </summary>
        public decimal Precio { get; set; }

        /// <summary>
        /// PORCENTAJE DE DESCUENTO
        /// </summary>
        public decimal DescuentoPorc { get; set; }

        /// <summary>
        /// DESCUENTO
        /// </summary>
        public decimal Descuento { get; set; }

        /// <summary>
        /// PRECIO ORIGINAL
        /// </summary>
        public decimal PriceO { get; set; }

        /// <summary>
        /// TOTAL DEL ITEM
        /// </summary>
        public decimal TotalItem { get; set; }

        /// <summary>
        /// MONTO DEL IMPUESTO
        /// </summary>
        public decimal MtoTax { get; set; }

        /// <summary>
        /// CÓDIGO DEL IMPUESTO QUE SE ESTÁ APLICANDO [CÓDIGO DEL IMPUESTO SEGÚN LO PROPORCIONADO POR PRIVIFEN]
        /// </summary>
        public string CodTaxs { get; set; } = "";

        /// <summary>
        /// TOTAL GRAVADO
        /// </summary>
        public decimal TGravable { get; set; }

        /// <summary>
        /// MONTO DEL IMPUESTO
        /// </summary>
        public decimal MontoImp { get; set; }

        /// <summary>
        /// EXISTENCIA DEL ITEM
        /// </summary>
        public decimal Existen { get; set; }

        /// <summary>
        /// TIPO DE IVA
        /// </summary>
        public short TipoIVA { get; set; }

        /// <summary>
        /// ES SERVICIO
        /// </summary>
        public short EsServ { get; set; }

        /// <summary>
        /// ES EXENTO
        /// </summary>
        public short EsExento { get; set; }

        /// <summary>
        /// MANEJA SERIAL (SI/NO)
        /// </summary>
        public short DEsSeri { get; set; }

        /// <summary>
        /// NÚMERO DE LÍNEA
        /// </summary>
        public short NroLinea { get; set; }

        /// <summary>
        /// CÓDIGO DE MECANOGRAFÍA 
        /// </summary>
        public string MecaCod { get; set; } = "";

        /// <summary>
        /// DESCRIPCIÓN DE MECANOGRAFÍA 
        /// </summary>
        public string MecaDescrip { get; set; } = "";

        /// <summary>
        /// UNIDAD DE MEDIDA
        /// </summary>
        public string Unidad { get; set; } = "";

        /// <summary>
        /// FECHA DE VENCIMIENTO
        /// </summary>
        public DateTime FechaV { get; set; }

        /// <summary>
        /// Permite especificar informaciones adicionales para el comprobante fiscal en la certificadora digital usada por PriviFen. <b><i>La sintaxis de estos campos NO debe ser modificada</i></b>
        /// </summary>
        public string InfoAdd { get; set; } = "";

        /// <summary>
        /// Retorna el valor especificado en una propiedad del objeto 'infoAdd' - Si no existe ninguna clave en el 'infoAdd' con dicha información, se retorna vacío  
        /// </summary>
        /// <param name="sClave"></param>
        /// <returns></returns>
        public string getValueInfoAdd(string sClave)
        {
            // InfoAdd is read as "key:value" pairs separated by ';'. It defaults to empty, but if
            // it is set to null the Split call throws a NullReferenceException instead of
            // returning empty.
            string sInfoAdd = this.InfoAdd;
            // Each entry is split only at its first ':', so a value may itself contain colons.
            // Keys are trimmed and compared without regard to case, and only the first matching
            // entry counts if a key repeats. Entries with no ':' are skipped. For example, with
            // "lote: A1 ; ref:x:y", the key "REF" returns "x:y" and the key "color" returns empty.
            return sInfoAdd.Split(';') // SEPARAMOS TODAS LAS PROPS
                          .Select(s => s.Split(new[] { ':' }, 2)) // SEPARAMOS CADA PROP EN NOMBRE PROP : VALOR
                          .FirstOrDefault(p => p.Length == 2 && p[0].Trim().Equals(sClave, StringComparison.OrdinalIgnoreCase)) // CONSEGUIMOS LA PROP QUE NOS INTERESA
                          ?[1].Trim() ?? string.Empty; // RETORNAR EL VALOR
                           
        }

        /// <summary>
        /// Esta función retorna una descripción completa del cuerpo de la factura, uniendo todas las líneas de la descripción que no estén vacías y separándolas con un whitespace. Útil para realizar una búsqueda en el cuerpo de la factura por un valor específico.
        /// </summary>
        /// <returns></returns>
        public string DescripCompleta
        {
            // A null line interpolates as empty, so it adds only a separator, and that extra
            // separator is then collapsed away.
            get
            {
                // The ten lines are joined with tabs. Then every run of whitespace becomes a
                // single tab, which also removes the extra tabs left by empty lines. Trim drops
                // any leading or trailing tab. Spaces inside a line are turned into tabs as well.
                // For example, Descrip1 "Caja  roja", Descrip2 "" and Descrip3 "XL" give
                // "Caja\troja\tXL".
                return Regex.Replace(
                    $"{this.Descrip1}{"\u0009"}{this.Descrip2}{"\u0009"}{this.Descrip3}{"\u0009"}{this.Descrip4}{"\u0009"}{this.Descrip5}{"\u0009"}{this.Descrip6}{"\u0009"}{this.Descrip7}{"\u0009"}{this.Descrip8}{"\u0009"}{this.Descrip9}{"\u0009"}{this.Descrip10}",
                    "\\s+",
                    "\u0009"
                    ).Trim(); // SEPARAMOS LOS HORIZONTAL TAB CHARACTER, QUE ES EL SÍMBOLO QUE PRIVIFEN USA PARA SEPARAR LAS DESCRIPCIONES ADICIONALES DEL MISMO ARTÍCULO
            }
        }

        /// <summary>
        /// Obtener todos los seriales inherentes a este item
        /// </summary>
        /// <param name="listaItemSerial">Toda la lista de seriales del objeto Transaccion</param>
        /// <returns></returns>
        public List<string> getSeriales(List<cItemSerial> listaItemSerial)
        {
            // A serial belongs to this item only when both the item code and the line number
            // match, so the same item on two lines keeps separate serials. The code comparison is
            // ordinal and case-sensitive. The list order is kept, and an empty list is returned
            // when nothing matches.
            return listaItemSerial.Where(serial => serial.CodItem == this.CodItem && serial.NroLinea == this.NroLinea).Select(serial => serial.NroSerial).ToList();
        }

        /// <summary>
        /// Obtener todos los objetos cTax que se aplican a este item
        /// </summary>
        /// <param name="lTaxes">Todos los objetos cTax en la lista Taxs del objeto Transaccion</param>
        /// <returns></returns>
        public List<cTax> getTaxes(List<cTax> lTaxes)
        {
            // Taxes are matched by both item code and line number, in the same way as the serials.
            // An item can receive several taxes, or none at all.
            return lTaxes.Where(taxo => taxo.CodItem == this.CodItem && taxo.NroLinea == this.NroLinea).ToList();
        }
    }
}
