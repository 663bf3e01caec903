/*
 * Wraps a List<T> payload in a data contract that inherits TInfoEstatus_DTO. Data starts as an
 * empty list and is marked optional, unlike the single-object wrapper. ToSerializedString hands
 * the whole wrapper and EmbeddedStringReader.ReadString(6780) to JsonExtensions.ToJson, and each
 * Get method returns inherited encrypt or compress output for this wrapper.
 */
using App.Extensions;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace BraneNix.DTO
{
    [DataContractAttribute()]
    sealed class TBaseListCG_DTO<T> : TInfoEstatus_DTO
        where T : class, new()
    {

        public TBaseListCG_DTO() { }
        public TBaseListCG_DTO(List<T> p_InfoEstatus) { Data = p_InfoEstatus; }
        #region Propiedades y Metodos privados
        // [6] Creamos el atributo privado sobre el que definiremos las propiedades
        List<T> _data = new List<T>();
        #endregion
        //[8] Declaramos y definimos las propiedades
        [DataMemberAttribute(IsRequired = false)]
        public List<T> Data
        {
            get { return _data; }
            set { _data = value; }
        }

        public string ToSerializedString()
        {
            return JsonExtensions.ToJson(this, EmbeddedStringReader.ReadString(6780));
        }

        /// <summary>
        /// Parses the text into one T, not a List&lt;T&gt;, and does not store the result in Data.
        /// </summary>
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
