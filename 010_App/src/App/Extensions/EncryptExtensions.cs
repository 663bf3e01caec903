/*
 * Adds string and object extension methods that each create a fresh TEncrypt_Compress, pass the
 * input to one of its methods, and return that method's result. The helper is disposed when its
 * using block ends. Every call runs inside a lock on a static object. Calls that share a lock
 * object run one at a time across threads, while calls holding different objects can overlap. The
 * new_id lock is shared by the combined-step and deserialize methods, CompressString and
 * CompressObject share new_set, and the other three single-step methods each hold their own lock.
 * No state is kept between calls apart from these lock objects.
 */
using System.Collections.Generic;
using BraneNix.UTIL;

namespace App.Extensions
{
    internal static class EncryptExtensions
    {
        /// <summary>
        /// Lock shared by the six Sync methods and both deserialize methods, so none of those eight
        /// can run while another of them is in progress.
        /// </summary>
        private static readonly object new_id = new object();
        /// <summary>
        /// Lock shared by CompressString and CompressObject, which keeps the two from overlapping.
        /// </summary>
        private static readonly object new_set = new object();
        /// <summary>
        /// Held only by DecompressString.
        /// </summary>
        private static readonly object new_payload = new object();
        /// <summary>
        /// Held only by EncryptString.
        /// </summary>
        private static readonly object new_payloadsa = new object();
        /// <summary>
        /// Held only by DecryptString.
        /// </summary>
        private static readonly object new_set_get = new object();
        /// <summary>
        /// Encripta el texto contenido en la variable
        /// </summary>
        /// <returns>Cadena de texto encriptado</returns>
        public static string CompressString(this string Texto)
        {
            lock (new_set)
            {
                string TextoEncriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // The result is whatever the helper's Encrypt returns. An exception from it
                    // reaches the caller after the using block disposes the helper and the lock is
                    // released.
                    TextoEncriptado = encript.Encrypt(Texto);
                    encript.Dispose();
                }
                return TextoEncriptado;
            }
        }
        /// <summary>
        /// Object counterpart of CompressString: it passes the object to EncryptObject under the
        /// same new_set lock.
        /// </summary>
        public static string CompressObject(this object Texto)
        {
            lock (new_set)
            {
                string TextoEncriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    TextoEncriptado = encript.EncryptObject(Texto);
                    encript.Dispose();
                }
                return TextoEncriptado;
            }
        }
        public static string DecompressString(this string Texto)
        {
            lock (new_payload)
            {
                string TextoEncriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Passes the string to the helper's Decrypt under the new_payload lock.
                    TextoEncriptado = encript.Decrypt(Texto);
                    encript.Dispose();
                }
                return TextoEncriptado;
            }
        }
        public static string EncryptString(this string Texto)
        {
            lock (new_payloadsa)
            {
                string TextoEncriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Calls the helper's Compress method, and callers get exactly what Compress
                    // returns.
                    TextoEncriptado = encript.Compress(Texto);
                    encript.Dispose();
                }
                return TextoEncriptado;
            }
        }
        public static string DecryptString(this string Texto)
        {
            lock (new_set_get)
            {
                string TextoEncriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Calls the helper's Decompress method under the new_set_get lock.
                    TextoEncriptado = encript.Decompress(Texto);
                    encript.Dispose();
                }
                return TextoEncriptado;
            }
        }
        public static string EncryptObjectSync(this object texto)
        {
            lock (new_id)
            {
                string TextoEncriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Passes the object to CompressThenEncryptObject while holding new_id, so it
                    // waits for any other new_id method still running.
                    TextoEncriptado = encript.CompressThenEncryptObject(texto);
                    encript.Dispose();
                }
                return TextoEncriptado;
            }
        }
        public static string DecryptObjectSync(this object Texto)
        {
            lock (new_id)
            {
                string TextoDesencriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Hands the object to EncryptThenCompressObject and returns the string it
                    // produces.
                    TextoDesencriptado = encript.EncryptThenCompressObject(Texto);
                    encript.Dispose();
                }
                return TextoDesencriptado;
            }
        }
        public static string EncryptTextSync(this string Texto)
        {
            lock (new_id)
            {
                string TextoDesencriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Forwards the text to CompressThenEncrypt under new_id.
                    TextoDesencriptado = encript.CompressThenEncrypt(Texto);
                    encript.Dispose();
                }
                return TextoDesencriptado;
            }
        }

        public static string DecryptTextSync(this string Texto)
        {
            lock (new_id)
            {
                string TextoDesencriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Forwards the text to EncryptThenCompress under new_id.
                    TextoDesencriptado = encript.EncryptThenCompress(Texto);
                    encript.Dispose();
                }
                return TextoDesencriptado;
            }
        }
        public static string CompressTextSync(this string Texto)
        {
            lock (new_id)
            {
                string TextoDesencriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Forwards the text to DecompressThenDecrypt under new_id.
                    TextoDesencriptado = encript.DecompressThenDecrypt(Texto);
                    encript.Dispose();
                }
                return TextoDesencriptado;
            }
        }
        public static string DecompressTextSync(this string Texto)
        {
            lock (new_id)
            {
                string TextoDesencriptado = "";
                using (TEncrypt_Compress encript = new TEncrypt_Compress())
                {
                    // Forwards the text to DecryptThenDecompress under new_id.
                    TextoDesencriptado = encript.DecryptThenDecompress(Texto);
                    encript.Dispose();
                }
                return TextoDesencriptado;
            }
        }
        /// <summary>
        /// Convierte un string JSON en un objeto del tipo indicado
        /// </summary>
        /// <returns>El objeto convertido o null</returns>
        public static T DecryptAndDeserialize<T>(this string jsonString, bool IgnoreError = true, bool ConvertScapes = true) where T : class
        {
            lock (new_id)
            {
                T TT = default(T);
                using (TEncrypt_Compress encript = new TEncrypt_Compress()) // Creamos un nuevo objeto
                {
                    // Both flags default to true and are forwarded unchanged. Any null result
                    // comes from the helper's DecryptAndDeserialize, because this wrapper does no
                    // checking of its own.
                    TT = encript.DecryptAndDeserialize<T>(jsonString, IgnoreError, ConvertScapes);
                    encript.Dispose();
                }
                return TT;
            }
        }

        /// <summary>
        /// Convierte un string JSON en una lista de objetos del tipo indicado
        /// </summary>
        /// <param name="jsonString">String JSON que se quiere convertir</param>
        /// <param name="IgnoreError">Indica si se deben ignorar errores</param>
        /// <param name="ConvertScapes">Indica si se deben convertir caracteres de escape</param>
        /// <returns>Una lista de objetos o null</returns>
        public static List<T> DecryptAndDeserializeList<T>(this string jsonString, bool IgnoreError = true, bool ConvertScapes = true) where T : class
        {
            lock (new_id)
            {
                List<T> LST = null;
                using (var encript = new TEncrypt_Compress()) // Creamos un nuevo objeto para desencriptar
                {
                    // Same forwarding as DecryptAndDeserialize, but through the helper's list
                    // method. LST keeps whatever that method returns, including null.
                    LST = encript.DecryptAndDeserializeList<T>(jsonString, IgnoreError, ConvertScapes);
                    encript.Dispose();
                }
                return LST;
            }
        }
    }
}
