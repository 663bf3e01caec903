using System;

namespace App.Extensions
{           
    /// <summary>
    /// 32-bit FNV-1a hash over the UTF-16 code units of a string.
    /// </summary>
    internal sealed class Checksum
    {
        //Metodo Hash de 32-bits, otros como CRC menor que 32bits pueden no ser unicos
        internal static UInt32 ComputeChecksum(string value)
        {          
            UInt32 hash = 0;

            // Null hashes to 0, while an empty string hashes to the offset basis 2166136261.
            if (value != null)
            {
                hash = 2166136261;
                // Multiplication wraps modulo 2^32 unless the build checks overflow, where it
                // would throw.
                for (int i = 0; i < value.Length; i++) { hash = ((uint)value[i] ^ hash) * 16777619; }
            }
                        
            return hash;
        }
    }
}
