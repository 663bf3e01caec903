using System;
using System.Collections.Generic;

namespace CydeTra
{
    /// <summary> The document a credit or debit note refers to. </summary>
    public class cReferencia
    {
        public DateTime Fecha { get; set; }
        public string NumeroD { get; set; } = "";
        public string NumeroF { get; set; } = "";
        public string NumeroP { get; set; } = "";
        public string HaciendaRespuesta { get; set; } = "";
        public string ProveedorRespuesta { get; set; } = "";
        public string Notas10 { get; set; } = "";
    }

    /// <summary> Colombian fiscal data of the client. </summary>
    public class cClientInfoCol
    {
        public string TipoIdentificacion { get; set; }
        public string RegimenFiscal { get; set; }
        public string ResponsabilidadesFiscales { get; set; }
        public string ActividadEconomica { get; set; }
        public int DigitoVerificador { get; set; }
    }

    /// <summary> One withholding applied to the document. </summary>
    public class cRetencion
    {
        public decimal Monto { get; set; }
        public decimal Porcentaje { get; set; }
        public decimal BaseReten { get; set; }
    }

    /// <summary> Costa Rica extras of a document. </summary>
    public class cAdicionalesCR
    {
        public string ClienteCodigoTipo { get; set; }
        public List<cCodigoItemCr> lCodigoItemCr { get; set; }
        public cExoneracionClienteCR oExoneracionClienteCR { get; set; }
    }

    /// <summary> The client's exemption row, read with select * from the extra-field table. </summary>
    public class cExoneracionClienteCR
    {
        public string CodClie { get; set; }
    }

    /// <summary> One payment instrument offered to the fiscal printer set-up. </summary>
    public class cIntrPago
    {
        public string Codigo { get; set; }
        public string Instrumento { get; set; }
        public bool Act { get; set; }
        public bool IGTF { get; set; }
        /// <summary> The instrument under the name the ERP query gives it (getSATARJ: CRETAR_DESC as Descrip); also the payment grid's fifth column. </summary>
        public string Descrip { get => Instrumento; set => Instrumento = value; }
    }
}
