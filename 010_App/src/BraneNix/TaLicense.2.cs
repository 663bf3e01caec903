/*
 * Fills the licensing state of TaLicense from user input and from a remote lookup. Each setter
 * rejects blank input by sending an error code and message through SetMessage, which records them
 * in ActivationState and lastMessage and may log. Otherwise most setters store the value in a
 * class field, sometimes after a length check or reformatting. FetchCountryStatus downloads and
 * parses a JSON geolocation reply and reduces it to one of three embedded strings. The remaining
 * helpers build strings from the embedded string table, either by joining fixed segments or by
 * cutting chunks out of an input.
 */
using App.Extensions;
using Newtonsoft.Json;

namespace BraneNix
{   
    public partial class TaLicense
    {
        /// <summary>
        /// Returns one of three embedded strings: one when the looked-up country code equals the
        /// embedded comparison value, another when it differs, and a third when anything in the
        /// lookup throws. It also sets countryName as a side effect.
        /// </summary>
        private string FetchCountryStatus()
        {
            string strResult = string.Empty;
          
            // The client is created outside the try, so a failure in its constructor is not caught
            // here.
            LicenseWebClient objClient = new LicenseWebClient();
            try
            {
                string strMyTalURL = EmbeddedStringReader.ReadString(410);
                var strResultCountry = objClient.DownloadString(strMyTalURL);
                // This instance is replaced on the next line, so only the deserialized object is
                // used.
                GeoLocationResponse objDte = new GeoLocationResponse();
                // If the reply is the JSON literal null, objDte becomes null and the next line
                // throws NullReferenceException. The catch below handles it like a network or
                // parse error.
                objDte = JsonConvert.DeserializeObject<GeoLocationResponse>(strResultCountry);
                countryName = objDte.countryCode;
                // The match result is the comparison string itself, so a caller can tell a match
                // by comparing against the same embedded value.
                if(objDte.countryCode == EmbeddedStringReader.ReadString(455))
                {  strResult = EmbeddedStringReader.ReadString(455); } else { strResult = EmbeddedStringReader.ReadString(460); }             
                  
            }
            catch(System.Exception)
            {
                // On any failure, countryName and the result are both set to the same fallback
                // string. Callers therefore never see a stale country code from an earlier call.
                countryName = EmbeddedStringReader.ReadString(467);
                strResult = EmbeddedStringReader.ReadString(467);  
            }            
            return strResult;
        }
        
        /// <summary>
        /// Builds a string by appending fixed-length substrings of str taken at regularly spaced
        /// offsets. The start offset, chunk length, both step sizes and the loop test all come from
        /// EmbeddedDataReader.
        /// </summary>
        private string DecodeChunks(string str)
        {          
            string strResult = string.Empty;
            
            // The loop continues while the truth of PC1 > limit, as 0 or 1, equals the embedded
            // flag. Depending on that flag, the loop runs either up to or down to the limit. All
            // these values are re-read on every pass.
            for(int PC1 = EmbeddedDataReader.ReadInt32(88); (PC1 > EmbeddedDataReader.ReadInt32(104) ? 1 : 0) == EmbeddedDataReader.ReadInt32(108); PC1 += EmbeddedDataReader.ReadInt32(100))
            {
                // Substring throws ArgumentOutOfRangeException if the chunk reaches past the end
                // of str. The input must therefore be long enough for the final offset the loop
                // reaches.
                strResult += str.Substring(PC1, EmbeddedDataReader.ReadInt32(92));
                // PC1 advances here and again in the loop's step clause, so the real stride
                // between chunks is the sum of the two embedded steps.
                PC1 += EmbeddedDataReader.ReadInt32(96);
            }
            return strResult;  
        }
              
        /// <summary>
        /// Sets both status fields on every call, overwriting any earlier state. The fourth
        /// argument, not strErr, is what gets logged, and every caller in this file passes an empty
        /// string for it.
        /// </summary>
        private void SetMessage(int intAddend, string strErr, bool blnShowDialog = false, string CheckNumResult = "" )
        {
            ActivationState = intAddend;
            lastMessage = strErr;
            if(blnShowDialog)
           {
               Logger.Write(logSource, CheckNumResult, EmbeddedDataReader.ReadInt32(112) != 0, "", EmbeddedStringReader.ReadString(124));
           }
        }
        
        /// <summary>
        /// Returns strDte unchanged when it passes, and an empty string when it fails. The failure
        /// is also recorded through SetMessage, with strLeft as the message for blank input and
        /// strRight for a failed length check.
        /// </summary>
        private string ValidateInput(string strDte, string strLeft = "", int intNumMatch = 0, string strRight = "" )
        {
            string CheckNumResult = "";
            if (ArgumentGuard.IsNullOrWhiteSpace(strDte))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(116), strLeft, EmbeddedDataReader.ReadInt32(120) != 0, "");
                return CheckNumResult;
            }
            else
            {
                // The length check applies only when intNumMatch exceeds an embedded threshold, so
                // the default of 0 can skip it.
                if (intNumMatch > EmbeddedDataReader.ReadInt32(124))
                {
                    // The embedded flag decides whether an exact length match or a mismatch counts
                    // as failure.
                    if ((strDte.Length == intNumMatch ? 1 : 0) == EmbeddedDataReader.ReadInt32(128))
                    {
                        SetMessage(EmbeddedDataReader.ReadInt32(132), strRight, EmbeddedDataReader.ReadInt32(136) != 0, "");
                        return CheckNumResult;
                    }
                }
                CheckNumResult = strDte;
                return CheckNumResult;
            }
        }
        
        internal void SetUserName(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(140), EmbeddedStringReader.ReadString(474), EmbeddedDataReader.ReadInt32(144) != 0, "");
                // Only this setter also sets hasError on blank input. The other setters record the
                // failure only through SetMessage.
                hasError = EmbeddedDataReader.ReadInt32(148) != 0;
            }
            else
                AccessToken = data;
            
        }
        
        internal void SetCompanyName(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(152), EmbeddedStringReader.ReadString(521), EmbeddedDataReader.ReadInt32(156) != 0, "");
            }
            else
                companyName2 = data;
            
        }
                
        internal void SetEmailAddress(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(160), EmbeddedStringReader.ReadString(606), EmbeddedDataReader.ReadInt32(164) != 0, "");
            }
            else
                appId = data;
              
        }
        
        internal void SetCountryCode(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(168), EmbeddedStringReader.ReadString(673), EmbeddedDataReader.ReadInt32(172) != 0, "");
            }
            else
                appName = data.ToUpper();
               
        }
        
        internal void SetPhoneNumber(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(176), EmbeddedStringReader.ReadString(748), EmbeddedDataReader.ReadInt32(180) != 0, "");
            } else
                if((data.Length == EmbeddedDataReader.ReadInt32(184) ? 1 : 0) == EmbeddedDataReader.ReadInt32(188))
            {
                // The rejection message embeds the raw input between two fixed segments.
                SetMessage(EmbeddedDataReader.ReadInt32(192), EmbeddedStringReader.ReadString(839) + data + EmbeddedStringReader.ReadString(934), EmbeddedDataReader.ReadInt32(196) != 0, "");
            }
            else
                licenseKey = EmbeddedStringReader.ReadString(1003) + data + EmbeddedStringReader.ReadString(1006);
             
        }
        
        internal void SetAddressLine1(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(200), EmbeddedStringReader.ReadString(1023), EmbeddedDataReader.ReadInt32(204) != 0, "");
            }
            else
                addressLine1 = data;
          
        }
              
        internal void SetAddressLine2(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(208), EmbeddedStringReader.ReadString(1088), EmbeddedDataReader.ReadInt32(212) != 0, "");
            }
            else
                companyName = data;
         
        }
                       
        internal void SetPostalCode(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(216), EmbeddedStringReader.ReadString(1173), EmbeddedDataReader.ReadInt32(220) != 0, "");
            } else
                if((data.Length == EmbeddedDataReader.ReadInt32(224) ? 1 : 0) == EmbeddedDataReader.ReadInt32(228))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(232), EmbeddedStringReader.ReadString(1256), EmbeddedDataReader.ReadInt32(236) != 0, "");
            }
            else
                appPrefix = data;
            
        }
                
        internal void SetCity(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(240), EmbeddedStringReader.ReadString(1333), EmbeddedDataReader.ReadInt32(244) != 0, "");
            }
            else
                appVersion = data;
        }
        
        internal void SetRegion(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(248), EmbeddedStringReader.ReadString(1414), EmbeddedDataReader.ReadInt32(252) != 0, "");
            } else
                if((data.Length == EmbeddedDataReader.ReadInt32(256) ? 1 : 0) == EmbeddedDataReader.ReadInt32(260))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(264), EmbeddedStringReader.ReadString(1574), EmbeddedDataReader.ReadInt32(268) != 0, "");
            }
            else
                licenseKey2 = data;
    
        }
                
        /// <summary>
        /// Only validates the input: a non-blank value is accepted but not stored anywhere.
        /// </summary>
        internal void SetNotes(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(272), EmbeddedStringReader.ReadString(1699), EmbeddedDataReader.ReadInt32(276) != 0, "");
            }
                               
        }
    
        /// <summary>
        /// Like SetNotes, this only reports blank input and stores nothing.
        /// </summary>
        internal void SetReference(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(280), EmbeddedStringReader.ReadString(1766), EmbeddedDataReader.ReadInt32(284) != 0, "");
            }
                               
        }
    
        /// <summary>
        /// Like SetNotes, this only reports blank input and stores nothing.
        /// </summary>
        internal void SetDescription(string data)
        {
            if (ArgumentGuard.IsNullOrWhiteSpace(data))
            {
                SetMessage(EmbeddedDataReader.ReadInt32(288), EmbeddedStringReader.ReadString(1827), EmbeddedDataReader.ReadInt32(292) != 0, "");
            }
                               
        }
   
        /// <summary>
        /// Concatenates seventeen embedded segments in a fixed order. Changing or reordering any
        /// offset changes the resulting text.
        /// </summary>
        private string BuildTermsText()
        {
            string sMyBody = "";
            sMyBody = EmbeddedStringReader.ReadString(1876);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(1988);
            sMyBody += EmbeddedStringReader.ReadString(2047);
            sMyBody += EmbeddedStringReader.ReadString(2058);
            sMyBody += EmbeddedStringReader.ReadString(2161);
            sMyBody += EmbeddedStringReader.ReadString(2264);
            sMyBody += EmbeddedStringReader.ReadString(2367);
            sMyBody += EmbeddedStringReader.ReadString(2470);
            sMyBody += EmbeddedStringReader.ReadString(2573);
            sMyBody += EmbeddedStringReader.ReadString(2676);
            sMyBody += EmbeddedStringReader.ReadString(2779);
            sMyBody += EmbeddedStringReader.ReadString(2882);
            sMyBody += EmbeddedStringReader.ReadString(2977);
            sMyBody += EmbeddedStringReader.ReadString(3072);
            sMyBody += EmbeddedStringReader.ReadString(3167);
            sMyBody += EmbeddedStringReader.ReadString(3178);
            return sMyBody;
        }
        
        /// <summary>
        /// The body alternates content segments with the same two repeated segments, offsets 1971
        /// and 3552, which appear as separators between the sections.
        /// </summary>
        private string BuildPrivacyText()
        {
            string sMyBody = "";
            sMyBody = EmbeddedStringReader.ReadString(3185);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(3439);
            sMyBody += EmbeddedStringReader.ReadString(3552);
            sMyBody += EmbeddedStringReader.ReadString(3565);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(3817);
            sMyBody += EmbeddedStringReader.ReadString(3552);
            sMyBody += EmbeddedStringReader.ReadString(3934);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(4182);
            sMyBody += EmbeddedStringReader.ReadString(3552);
            sMyBody += EmbeddedStringReader.ReadString(4295);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(4553);
            sMyBody += EmbeddedStringReader.ReadString(3552);
            sMyBody += EmbeddedStringReader.ReadString(4664);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(4922);
            sMyBody += EmbeddedStringReader.ReadString(3552);
            sMyBody += EmbeddedStringReader.ReadString(5033);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(5291);
            sMyBody += EmbeddedStringReader.ReadString(3552);
            return sMyBody;
        }
      
        /// <summary>
        /// Uses the same pattern as BuildPrivacyText on a smaller scale: two content sections, each
        /// followed by the repeated segments at 1971 and 5637.
        /// </summary>
        private string BuildContactText()
        {
            string sMyBody = "";
            sMyBody = EmbeddedStringReader.ReadString(5406);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(5507);
            sMyBody += EmbeddedStringReader.ReadString(5637);
            sMyBody += EmbeddedStringReader.ReadString(5648);
            sMyBody += EmbeddedStringReader.ReadString(1971);
            sMyBody += EmbeddedStringReader.ReadString(5755);
            sMyBody += EmbeddedStringReader.ReadString(5637);
            return sMyBody;
        }
    }
}
