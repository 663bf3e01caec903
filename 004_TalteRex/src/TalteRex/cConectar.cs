namespace TalteRex
{
    /// <summary> Result of Conectar.Transaccion: the error flag and message, and the NUMEROD the batch selected. </summary>
    public class cRespTran
    {
        public bool EsError { get; set; }
        public string ErrorMsg { get; set; } = "";
        public string NUMEROD { get; set; } = "";
    }

    /// <summary> A code and its description. </summary>
    public class cItemGenerico
    {
        public string Cod { get; set; }
        public string Descrip { get; set; }
        public static cItemGenerico ctr(string sCod, string sDescrip) => new cItemGenerico { Cod = sCod, Descrip = sDescrip };
    }

    /// <summary> A code and its description with a number. </summary>
    public class cItemGenericoPlus : cItemGenerico
    {
        public decimal ValorD { get; set; }
        public static cItemGenericoPlus ctr(string sCod, string sDescrip, decimal dValorD) => new cItemGenericoPlus { Cod = sCod, Descrip = sDescrip, ValorD = dValorD };
    }

    /// <summary> A user of the ERP (SSUSRS). </summary>
    public class cUsuario
    {
        public string CodUsua { get; set; }
        public string Descrip { get; set; }
    }

    /// <summary> A report run: template (Rtm), type, output, copies, fields, operators, filter, device and ERP version. </summary>
    public class cReporte
    {
        public string Rtm { get; set; } = "";
        public int Tipo { get; set; }
        public string Salida { get; set; } = "";
        public int Copias { get; set; } = 1;
        public string Campos { get; set; } = "";
        public string Operador { get; set; } = "";
        public string Filtro { get; set; } = "";
        public string Dispositivo { get; set; } = "";
        public int SAVersion { get; set; }
    }
}
