/*
 * Carries two payloads on top of TInfoEstatus_DTO: Info of type T, marked required, and Data of
 * type U, marked optional. Both start as fresh instances, so neither is null unless a constructor
 * argument or setter supplies null. ToSerializedString hands the wrapper and
 * EmbeddedStringReader.ReadString(6780) to JsonExtensions.ToJson, and each Get method returns
 * inherited encrypt or compress output for this wrapper.
 */
using App.Extensions;
using Newtonsoft.Json;
using System.Runtime.Serialization;

namespace BraneNix.DTO
{
    [DataContractAttribute()]
    sealed class TClassGeneric_DTO<T,U> : TInfoEstatus_DTO
        where T : class, new()
        where U : class, new()
    {

        public TClassGeneric_DTO() { }
        public TClassGeneric_DTO(T p_InfoEstatus, U p_Consumer) { Info = p_InfoEstatus; Data = p_Consumer; }
        #region Propiedades y Metodos privados
        // [6] Creamos el atributo privado sobre el que definiremos las propiedades
        T _info = new T();
        U _data = new U();             
        #endregion
        //[8] Declaramos y definimos las propiedades
        [DataMemberAttribute(IsRequired = true )]
        public T Info
        {
            get { return _info; }
            set { _info = value; }
        }

        [DataMemberAttribute(IsRequired = false)]
        public U Data
        {
            get { return _data; }
            set { _data = value; }
        }

        public string ToSerializedString()
        {
            return JsonExtensions.ToJson(this, EmbeddedStringReader.ReadString(6780));
        }

        /// <summary>
        /// Parses the text into the Info type T, never U, and assigns the result to neither
        /// property.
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
