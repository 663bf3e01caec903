using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;

namespace TelteVan.DGII
{
    public static class Datos
    {
        // Recibe el código del IVA ("ITB18", "EXE", "ITB16") y retorna el indicador de facturación como string
        public static string getIndicadorFacturacion(string tipoIVA)
        {
            var map = new Dictionary<string, string>
            {
                {"ITB18", "ITB18"},
                {"EXE",   "EXE"},
                {"ITB16", "ITB16"}
            };

            string indicador;
            // Keys are case-sensitive, and a null tipoIVA throws ArgumentNullException.
            if (map.TryGetValue(tipoIVA, out indicador))
                return indicador;

            // Any code not in the map, including an empty string, gets "1".
            return "1";
        }

        /// <summary>
        /// Strings of 13 or more characters come back unchanged. Shorter ones need at least 3
        /// characters, or Substring throws. Zeros go between the 3-character prefix and the rest:
        /// "B011" becomes "B01" + "0000000001" = "B010000000001".
        /// </summary>
        public static string getAjustarNCF(string cadena)
        {
            // Verificar si la cadena tiene menos de 13 caracteres
            if (cadena.Length < 13)
            {
                // Calcular la cantidad de ceros necesarios para completar hasta 13 caracteres
                int cerosNecesarios = 13 - cadena.Length;

                // Extraer los primeros 3 caracteres "B01" o "E31" de la cadena
                string prefijo = cadena.Substring(0, 3);

                // Extraer la parte numérica restante (después del prefijo)
                string numeroRestante = cadena.Substring(3);

                // Completar la parte numérica con los ceros necesarios al principio
                numeroRestante = numeroRestante.PadLeft(cerosNecesarios + numeroRestante.Length, '0');

                // Construir la cadena resultante con el prefijo y la parte numérica completada
                cadena = prefijo + numeroRestante;
            }

            return cadena;
        }

        public static string getFechaVencimientoSecuencia(string datos, string numero)
        {
            // Entradas que se excluyen de la búsqueda
            var excluidos = new HashSet<string> { "Usuario_norte", "Usuario_sur" };

            // The first matching entry with a non-empty value wins, and later duplicates are
            // ignored. A null datos throws.
            foreach (var item in datos.Split(','))
            {
                var partes = item.Split(':');
                // Entries without exactly one colon are skipped, so a value that itself contains
                // ':' is never returned.
                if (partes.Length == 2)
                {
                    var usuario = partes[0].Trim();
                    var valor = partes[1].Trim();

                    // Si la entrada no está excluida, coincide con el número y tiene valor, lo retorna
                    if (!excluidos.Contains(usuario) && usuario == numero && !string.IsNullOrEmpty(valor))
                    {
                        return valor;
                    }
                }
            }

            // Si no se encontró ninguna coincidencia, retorna null
            return null;
        }
    }
}
