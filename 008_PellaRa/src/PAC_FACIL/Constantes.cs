namespace PAC_FACIL
{
    /// <summary>
    /// Codes Procesar uses to build the FacturaFacil document: environment, receiver type,
    /// payment form, tax rate and ID type.
    /// </summary>
    public static class Constantes
    {
        // Environment sent in the header.
        public const string PRODUCCION = "1";
        public const string PRUEBAS = "2";

        // Receiver and payment codes ("0N"): FP0002 final consumer / cash, FP0003 debit card,
        // FP0004 credit card and the debit-note type with a reference.
        public const string FP0002 = "02";
        public const string FP0003 = "03";
        public const string FP0004 = "04";
        public const string FDGUBERNAMENTAL = "03";
        public const string FDEXTRANJERO = "04";

        // ITBMS rate codes: exempt, 7 %, 10 %, 15 %.
        public const string F0007 = "00";
        public const string FC0E05 = "01";
        public const string FC0E15 = "02";
        public const string FC0E20 = "03";

        // ID type of the receiver: legal-entity RUC or personal ID card.
        public const string FDCEDULA = "1";
        public const string FDRUC = "2";
    }

    /// <summary>
    /// A value that may be sent empty: wraps it as { "value": ... } in the JSON.
    /// </summary>
    public class cNullable<T>
    {
        public cNullable(T value)
        {
            this.value = value;
        }

        public T value { get; set; }
    }
}
