/*
 * Pairs one info object of type TI with a list of TD items and the inherited status fields. The
 * new() constraints let both fields start as a fresh TI and an empty list, so a default instance
 * has no null members. The encoding methods pass the whole instance to base methods and return
 * their string. ParseItem builds a standalone TI from JSON and does not touch Info.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

using App.Extensions;

namespace BraneNix.DTO
{
    [DataContract]
    internal sealed class TListGeneric_DTO<TI,TD> : TInfoEstatus_DTO 
        where TI : class, new()
        where TD : class, new()
    {        
        /// <summary>
        /// Created up front so Info is never null unless a caller assigns null; neither setter
        /// checks its value.
        /// </summary>
        private TI _info = new TI();        
        private List<TD> _data = new List<TD>();
        
        public TListGeneric_DTO() : base()
        { }
        /// <summary>
        /// Assigns the arguments as given, so a null info or data replaces the defaults.
        /// </summary>
        public TListGeneric_DTO(TI info, List<TD> data) : base()
        {
            Info = info;
            Data = data;
        }

        [DataMember(IsRequired=true)]
        public TI Info
        {
            get
            {
                return _info;
            }
            set
            {
                _info = value;
            }
        }
        [DataMember(IsRequired = false)]
        public List<TD> Data
        {
            get
            {
                return _data;
            }
            set
            {
                _data = value;
            }
        }
        public String ToJson() => JsonExtensions.ToJson(this, "Json:{Json}");

        //===[PUBLIC-METHODS]=================================================================
        public TI ParseItem(string jsonHelper) => JsonExtensions.FromJson<TI>(jsonHelper);
        /// <summary>
        /// Each passes this entire object to the base method it calls and returns that string
        /// without storing it; DecodeSelf calls CompressObject.
        /// </summary>
        public string EncodeSelf() => EncryptObject(this);
        public string DecodeSelf() => CompressObject(this);
        public string Serialize() => CompressThenEncryptObject(this);
        public string SerializeValue() => EncryptThenCompressObject(this);
        //===[/PUBLIC-METHODS]================================================================

        //===[DESTRUCTOR]=============================================================
        //Destructor of the class named TListGeneric_DTO
        ~TListGeneric_DTO()
        { }
    }
}
