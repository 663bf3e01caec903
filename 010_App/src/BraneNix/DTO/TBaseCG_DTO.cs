/*
 * Wraps a single payload of type T in a data contract that inherits TInfoEstatus_DTO. Data starts
 * as a new T, so it is non-null until a caller assigns null. ToSerializedString passes the whole
 * wrapper and EmbeddedStringReader.ReadString(6780) to JsonExtensions.ToJson. ParseData builds a
 * separate T from text without changing Data, and each Get method returns an inherited encrypt or
 * compress routine's output for this wrapper.
 */
using App.Extensions;
using Newtonsoft.Json;
using System.Runtime.Serialization;

namespace BraneNix.DTO
{
    [DataContractAttribute()]
    sealed class TBaseCG_DTO<T> : TInfoEstatus_DTO
        where T : class, new()        
    {

        public TBaseCG_DTO() { }
        public TBaseCG_DTO(T p_InfoEstatus) { Data = p_InfoEstatus; }
        #region Propiedades y Metodos privados
        
        //[7] Creamos el atributo privado sobre el que definiremos las propiedades             
        T _data = new T();
        #endregion

        //[8] Declaramos y definimos las propiedades
        [DataMemberAttribute(IsRequired = true)]
        public T Data
        {
            get { return _data; }
            set { _data = value; }
        }

        public string ToSerializedString()
        {
            return JsonExtensions.ToJson(this, EmbeddedStringReader.ReadString(6780));
        }

        public T ParseData(string sJson)
        {
            return JsonExtensions.FromJson<T>(sJson);
        }

        public string GetStatusMessage()
        {
            return base.EncryptObject(this);
        }

        public string GetErrorText()
        {
            return base.CompressObject(this);
        }

        public string GetDebugInfo()
        {
            return base.CompressThenEncryptObject(this);
        }

        public string GetFullDescription()
        {
            return base.EncryptThenCompressObject(this);
        }
    }
}
