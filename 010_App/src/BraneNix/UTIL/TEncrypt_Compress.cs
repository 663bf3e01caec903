using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security.Cryptography;
using System.IO.Compression;
using System.IO;
using System.Runtime.Serialization;
using App.Extensions;

namespace BraneNix.UTIL
{
    /// <summary>
    /// Encrypting/Compressing Functions
    /// </summary>
    [DataContract]
    internal class TEncrypt_Compress : IDisposable
    {
        private string _sEncryptDecORG;

        // Flag: Has Dispose already been called?
        bool Disposed = false;

        /// <summary>
        /// Creates an empty instance
        /// </summary>
        public TEncrypt_Compress()
        {
            _sEncryptDecORG = "";
            Disposed = false;
        }

        /// <summary>
        /// Creates an instance from a decrypted or decompressed data string
        /// </summary>
        /// <param name="cDataString"></param>
        public TEncrypt_Compress(string cDataString, bool ClearToDecrypt = true, bool ClearToDecompress = true)
        {
            _sEncryptDecORG = "";

            Text = cDataString;

            if (ClearToDecrypt)
                Text = Decrypt(Text);

            if (ClearToDecompress)
                Text = Decompress(Text);
        }

        /// <summary>
        /// Decrypted or decompressed text
        /// </summary>
        public virtual string Text
        {
            get { return _sEncryptDecORG; }
            set { _sEncryptDecORG = value; }
        }

        /// <summary>
        /// Encrypts a string with a random key
        /// </summary>
        /// <param name="cDataString">String to Encrypt to convert to array of bytes</param>
        private string EncryptString(string cDataString)
        {
            // Test for empty or null string
            if (String.IsNullOrEmpty(cDataString)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            Random RandomObj = new Random();
            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
            TripleDESCryptoServiceProvider tripDES = new TripleDESCryptoServiceProvider();

            string cDumyKeyValue = RandomObj.Next(1000).ToString();

            try
            {

                // Get the bytes to encrypt
                byte[] resultsArray;
                byte[] byteValues = UTF8Encoding.UTF8.GetBytes(cDataString);

                // Step 1. We hash the passphrase using MD5
                // We use the MD5 hash generator as the result is a 128 bit byte array
                // which is a valid length for the TripleDES encoder we use below
                resultsArray = md5.ComputeHash(UTF8Encoding.UTF8.GetBytes(cDumyKeyValue));
                md5.Clear();

                //Step 2. Set the key of the Triple DES encryption

                tripDES.Key = resultsArray;

                //run the encryption algorithm on the source (bytes[]) using the key
                //and the encryptor block transform 
                tripDES.Mode = CipherMode.ECB;
                tripDES.Padding = PaddingMode.PKCS7;
                ICryptoTransform cryptoTransform = tripDES.CreateEncryptor();

                byte[] DesOutputByte = cryptoTransform.TransformFinalBlock(byteValues, 0, byteValues.Length);
                tripDES.Clear();

                // Step 3. Return the encrypted string as a base64 encoded string
                cDataString = Convert.ToBase64String(DesOutputByte, 0, DesOutputByte.Length);
            }
            catch (Exception)
            {
                cDataString = String.Empty;
            }
            finally
            {
                RandomObj = null;
                tripDES = null;
                md5 = null;
            }

            return cDataString;
        }

        /// <summary>
        /// Decrypt Implementation
        /// </summary>
        /// <param name="cDataString"></param>
        /// <param name="cDumyKeyValue"></param>
        private string DecryptString(string cDataString, string cDumyKeyValue)
        {
            // Test for empty or null string
            if (String.IsNullOrEmpty(cDataString)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            if (String.IsNullOrEmpty(cDumyKeyValue)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
            TripleDESCryptoServiceProvider tripDES = new TripleDESCryptoServiceProvider();

            try
            {
                byte[] resultsArray;
                byte[] byteValues = Convert.FromBase64String(cDataString);

                // Step 1. We hash the passphrase using MD5
                // We use the MD5 hash generator as the result is a 128 bit byte array
                // which is a valid length for the TripleDES encoder we use below
                resultsArray = md5.ComputeHash(UTF8Encoding.UTF8.GetBytes(cDumyKeyValue));
                md5.Clear();

                //Step 2. Set the key of the Triple DES decryption
                tripDES.Key = resultsArray;

                //run the decryption algorithm on the source (bytes[]) using the key
                //and the decryptor block transform 

                tripDES.Mode = CipherMode.ECB;
                tripDES.Padding = PaddingMode.PKCS7;
                ICryptoTransform cryptoTransform = tripDES.CreateDecryptor();

                byte[] DesOutputByte = cryptoTransform.TransformFinalBlock(byteValues, 0, byteValues.Length);
                tripDES.Clear();

                // Step 3. Return the decrypted string as a string
                cDataString = UTF8Encoding.UTF8.GetString(DesOutputByte);
            }
            catch (Exception)
            {
                cDataString = String.Empty;
            }
            finally
            {
                tripDES = null;
                md5 = null;
            }

            return cDataString;
        }

        /// <summary>
        /// Encrypts a string with a generated key that is appended to the result
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string Encrypt(string cDataString)
        {
            // Test for empty or null string
            if (String.IsNullOrEmpty(cDataString)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
            TripleDESCryptoServiceProvider tripDES = new TripleDESCryptoServiceProvider();

            try
            {
                // Generate the key
                string cDumyKeyValue = EncryptString(Guid.NewGuid().ToString());
                byte[] resultsArray;
                byte[] byteValues = UTF8Encoding.UTF8.GetBytes(cDataString);

                // Hash the key using MD5 for the TripleDES encoder
                resultsArray = md5.ComputeHash(UTF8Encoding.UTF8.GetBytes(cDumyKeyValue));
                md5.Clear();

                tripDES.Key = resultsArray;
                tripDES.Mode = CipherMode.ECB;
                tripDES.Padding = PaddingMode.PKCS7;
                ICryptoTransform cryptoTransform = tripDES.CreateEncryptor();

                byte[] DesOutputByte = cryptoTransform.TransformFinalBlock(byteValues, 0, byteValues.Length);
                tripDES.Clear();

                // Return the encrypted base64 string followed by the key
                cDataString = Convert.ToBase64String(DesOutputByte, 0, DesOutputByte.Length);
                cDataString = cDataString + EmbeddedStringReader.ReadString(18639) + cDumyKeyValue;
                cDataString = cDataString.Replace(EmbeddedStringReader.ReadString(18642), EmbeddedStringReader.ReadString(18645));
                cDataString = cDataString.Replace(EmbeddedStringReader.ReadString(18648), EmbeddedStringReader.ReadString(18651));
            }
            catch (Exception)
            {
                cDataString = String.Empty;
            }
            finally
            {
                tripDES = null;
                md5 = null;
            }

            return cDataString;
        }

        /// <summary>
        /// Decrypts a string produced by Encrypt
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string Decrypt(string cDataString)
        {
            // Test for empty or null string
            if (String.IsNullOrEmpty(cDataString)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            char[] separators = new char[] { (char)EmbeddedDataReader.ReadInt32(5842) };

            cDataString = cDataString.Replace(EmbeddedStringReader.ReadString(18645), EmbeddedStringReader.ReadString(18642));
            cDataString = cDataString.Replace(EmbeddedStringReader.ReadString(18651), EmbeddedStringReader.ReadString(18648));

            // Split into encrypted text and key
            string[] parts = cDataString.Split(separators);
            cDataString = DecryptString(parts[0], parts[1]);

            return cDataString;
        }

        /// <summary>
        /// Converts object to JSON and encrypts it
        /// </summary>
        public virtual string EncryptObject(object oDataString)
        {
            return Encrypt(JsonExtensions.ToJson(oDataString, ErrorMsgs.TEncrypt_Compress.DefaultOutXML));
        }

        /// <summary>
        /// Compresses a string (GZip, Base64)
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string Compress(string cDataString)
        {
            // Test for empty or null string
            if (String.IsNullOrEmpty(cDataString)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            MemoryStream ms = new MemoryStream();
            byte[] b = null;
            try
            {

                byte[] by = UTF8Encoding.UTF8.GetBytes(cDataString);

                Stream z = new GZipStream(ms, CompressionMode.Compress, true);
                z.Write(by, 0, by.Length);
                z.Flush();
                z.Dispose();
                z.Close();
                z = null;

                ms.Position = 0;
                b = new byte[ms.Length + 3];
                int cnt = ms.Read(b, 0, (int)ms.Length);
            }
            catch (Exception)
            {
                b = null;
            }
            finally
            {
                ms.Flush();
                ms.Dispose();
                ms.Close();
                ms = null;
            }

            return Convert.ToBase64String(b);
        }

        /// <summary>
        /// Decompresses a string produced by Compress
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string Decompress(string cDataString)
        {
            // Test for empty or null string
            if (String.IsNullOrEmpty(cDataString)) ExceptionFactory.ArgumentNullError(ErrorMsgs.ErrorChecking.EmptyValueOrNull);

            MemoryStream ms = new MemoryStream();
            byte[] b = null;
            try
            {
                ms = new MemoryStream(Convert.FromBase64String(cDataString));
                Stream z = new GZipStream(ms, CompressionMode.Decompress);
                ms = new MemoryStream();
                z.CopyTo(ms);
                b = ms.ToArray();
                z.Flush();
                z.Dispose();
                z.Close();
                z = null;
            }
            catch (Exception)
            {
                b = null;
            }
            finally
            {
                ms.Flush();
                ms.Dispose();
                ms.Close();
                ms = null;
            }

            return Encoding.UTF8.GetString(b, 0, b.Length);
        }

        /// <summary>
        /// Converts object to JSON and compresses it
        /// </summary>
        public virtual string CompressObject(object oDataString)
        {
            return Compress(JsonExtensions.ToJson(oDataString, ErrorMsgs.TEncrypt_Compress.DefaultOutXML));
        }

        /// <summary>
        /// Compresses then encrypts a string
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string CompressThenEncrypt(string cDataString)
        {
            return Encrypt(Compress(cDataString));
        }

        /// <summary>
        /// Converts object to JSON, compresses then encrypts it
        /// </summary>
        public virtual string CompressThenEncryptObject(object oDataString)
        {
            return Encrypt(Compress(JsonExtensions.ToJson(oDataString, ErrorMsgs.TEncrypt_Compress.DefaultOutXML)));
        }

        /// <summary>
        /// Encrypts then compresses a string
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string EncryptThenCompress(string cDataString)
        {
            return Compress(Encrypt(cDataString));
        }

        /// <summary>
        /// Converts object to JSON, encrypts then compresses it
        /// </summary>
        public virtual string EncryptThenCompressObject(object oDataString)
        {
            return Compress(Encrypt(JsonExtensions.ToJson(oDataString, ErrorMsgs.TEncrypt_Compress.DefaultOutXML)));
        }

        /// <summary>
        /// Decompresses then decrypts a string
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string DecompressThenDecrypt(string cDataString)
        {
            return Decrypt(Decompress(cDataString));
        }

        /// <summary>
        /// Decrypts then decompresses a string
        /// </summary>
        /// <param name="cDataString"></param>
        public virtual string DecryptThenDecompress(string cDataString)
        {
            return Decompress(Decrypt(cDataString));
        }

        /// <summary>
        /// Converts object to JSON, optionally compresses and encrypts it
        /// </summary>
        public virtual string SerializeWithOptions(object oDataString, bool bEncrypt = true, bool bCompress = true)
        {
            string odString = JsonExtensions.ToJson(oDataString, ErrorMsgs.TEncrypt_Compress.DefaultOutXML);

            if(bCompress)
                odString = Compress(odString);
            
            if(bEncrypt)
                odString = Encrypt(odString);

            return odString;
        }

        /// <summary>
        /// Optionally compresses and encrypts a string
        /// </summary>
        public virtual string ApplyCompressEncrypt(string cDataString, bool bEncrypt = true, bool bCompress = true)
        {

            if (bCompress)
                cDataString = Compress(cDataString);

            if (bEncrypt)
                cDataString = Encrypt(cDataString);
            
            return cDataString;
        }

        /// <summary>
        /// Decrypts and decompresses a string, then converts JSON to an object
        /// </summary>
        /// <param name="cDataString"></param>
        /// <param name="bDecrypt"></param>
        /// <param name="bDecompress"></param>
        public virtual T DecryptAndDeserialize<T>(string cDataString, bool bDecrypt = true, bool bDecompress = true) where T : class
        {

            if (bDecrypt)
                cDataString = Decrypt(cDataString);

            if (bDecompress)
                cDataString = Decompress(cDataString);

            return JsonExtensions.FromJson<T>(cDataString);
        }

        /// <summary>
        /// Decrypts and decompresses a string, then converts JSON to a list of objects
        /// </summary>
        /// <param name="cDataString"></param>
        /// <param name="bDecrypt"></param>
        /// <param name="bDecompress"></param>
        public virtual List<T> DecryptAndDeserializeList<T>(string cDataString, bool bDecrypt = true, bool bDecompress = true) where T : class
        {
            //Decrypt
            if (bDecrypt)
                cDataString = Decrypt(cDataString);

            //Decompress
            if (bDecompress)
                cDataString = Decompress(cDataString);

            return JsonExtensions.ListFromJson<T>(cDataString);
        }

        #region Dispose

        /// <summary>
        /// Dispose class
        /// </summary>
        public void Dispose()
        {
            // Do not change this code. Put cleanup code in Dispose4(bool disposing).
            Dispose4(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Disposes the object.
        /// </summary>
        protected void Dispose4(bool disposing)
        {
            // Check to see if Dispose has already been called.
            if (!this.Disposed)
            {
                if (disposing)
                {
                    //Cleanup
                }
            }

            Disposed = false;
        }

        /// <summary>
        /// Finalizes the object.
        /// </summary>
        ~TEncrypt_Compress()
        {
            // Do cleanup
            Dispose4(false);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
