namespace PellaRa.WSTFHKAPan
{
    using System.Runtime.Serialization;
    using System;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.CollectionDataContractAttribute(ItemName="descuentoBonificacion", Namespace="http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name="listaDescBonificacion")]
    public class listaDescBonificacion : System.Collections.Generic.List<PellaRa.WSTFHKAPan.DescuentoBonificacion>
    {
    }
}
