/*
 * Wraps a single string payload in a Json property while inheriting the status fields, so the
 * payload and its outcome travel together. Constructors take the payload as given, run it through
 * base ApplyCompressEncrypt, or build it from an object with base SerializeWithOptions. The Json
 * setter refuses null or empty values and switches the status to an error instead. Every method
 * that replaces Json goes through that setter, so an empty result keeps the old payload and marks
 * the instance as failed. The parsing methods hand a payload to the base deserializers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

using App.Extensions;

namespace BraneNix.DTO
{
    [DataContract]
    internal sealed class TJsonHelper_DTO : TInfoEstatus_DTO
    {
        /// <summary>
        /// Starts empty without going through the setter, so the default constructor gives Json ""
        /// with a success status.
        /// </summary>
        private string _json = "";
        
        public TJsonHelper_DTO() : base()
        { }
        /// <summary>
        /// With a single string argument C# picks this overload over the one with optional flags,
        /// so the payload is stored unchanged; the transforming constructor is reached only when a
        /// flag is passed explicitly. Null or empty input becomes "", which the setter turns into
        /// an error status.
        /// </summary>
        public TJsonHelper_DTO(string jsonHelper) : base()
        {
            string tmpJson = (ArgumentGuard.IsNullOrEmpty(jsonHelper)) ? "" : jsonHelper;
            Json = tmpJson;
        }
        public TJsonHelper_DTO(string jsonHelper, Boolean isBase64 = true, Boolean isCompress = true) : base()
        {
            string tmpJson = (ArgumentGuard.IsNullOrEmpty(jsonHelper)) ? "" : base.ApplyCompressEncrypt(jsonHelper, isBase64, isCompress);
            Json = tmpJson;
        }        
        public TJsonHelper_DTO(object objHelper, Boolean isBase64 = true, Boolean isCompress = true) : base()
        {             
            // A null object yields "", and so an error status, the same as empty string input.
            Json = (ArgumentGuard.IsNull(objHelper)) ? "" : base.SerializeWithOptions(objHelper, isBase64, isCompress);            
        }
        
        [DataMember(IsRequired = true)]
        public string Json        
        {
            get
            {
                return _json;
            }
            set
            {
                // A rejected value leaves _json as it was and calls the inherited SetError
                // directly, giving Error 500, StatusCode 500 and IsSuccessStatus false.
                bool isValueNull = ArgumentGuard.IsNullOrEmpty(value);                
                if (isValueNull == false) { _json = value; }
                else { base.SetError("No se establecio ningún valor al campo Json."); }
            }
        }
        public String ToJson() => JsonExtensions.ToJson(this, "Json:{Json}");        

        //===[PUBLIC-METHODS]=================================================================
        public T DecryptAndDeserialize<T>(String jsonHelper, Boolean isBase64 = true, Boolean isCompress = true) where T : class
        {
            // Expects the outer wrapper JSON, not the payload: it parses a helper first and
            // decodes that helper's Json. If FromJson yields null, reading helper.Json throws
            // NullReferenceException.
            TJsonHelper_DTO helper = JsonExtensions.FromJson<TJsonHelper_DTO>(jsonHelper); 
            return base.DecryptAndDeserialize<T>(helper.Json, isBase64, isCompress);
        }
        public List<T> DecryptAndDeserializeList<T>(String jsonHelper, Boolean isBase64 = true, Boolean isCompress = true) where T : class
        {
            TJsonHelper_DTO helper = JsonExtensions.FromJson<TJsonHelper_DTO>(jsonHelper);
            return base.DecryptAndDeserializeList<T>(helper.Json, isBase64, isCompress);
        }

        /// <summary>
        /// Unlike the methods above, these decode this instance's own Json without parsing a
        /// wrapper first.
        /// </summary>
        public T ParseAs<T>(Boolean isBase64 = true, Boolean isCompress = true) where T : class => base.DecryptAndDeserialize<T>(Json, isBase64, isCompress);
        public List<T> ParseListAs<T>(Boolean isBase64 = true, Boolean isCompress = true) where T : class => base.DecryptAndDeserializeList<T>(Json, isBase64, isCompress);
        /// <summary>
        /// Each of these reassigns Json through the setter with the result of the base method it
        /// calls; Compress and CompressJson both call base.Encrypt, and Decompress and
        /// DecompressJson both call base.Decrypt, so each pair behaves the same.
        /// </summary>
        public void Compress() => Json = base.Encrypt(Json);
        public void Decompress() => Json = base.Decrypt(Json);
        public void CompressJson() => Json = base.Encrypt(Json);
        public void DecompressJson() => Json = base.Decrypt(Json);
        public void Encrypt() => Json = base.CompressThenEncrypt(Json);
        /// <summary>
        /// Replaces the payload with the result for the given object rather than transforming the
        /// current Json.
        /// </summary>
        public void CompressThenEncryptObject(object objHelper) => Json = base.CompressThenEncryptObject(objHelper);
        public void Decrypt() => Json = base.EncryptThenCompress(Json);
        public void EncryptThenCompressObject(object objHelper) => Json = base.EncryptThenCompressObject(objHelper);
        public void Encode() => Json = base.DecompressThenDecrypt(Json);
        public void Decode() => Json = base.DecryptThenDecompress(Json);
        //===[/PUBLIC-METHODS]================================================================
        //===[DESTRUCTOR]=============================================================
        //Destructor of the class named TJsonHelper_DTO
        ~TJsonHelper_DTO()
        { }
    }
}
