using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Globalization;
using System.Data;
using Newtonsoft.Json;
using TotalApp.Package;

namespace TalteRex.Extensiones
{
    public static class Extensiones
    {
        private static readonly NumberFormatInfo noroundofinfLaptop = new CultureInfo("en-US", false).NumberFormat;
        private static readonly NumberFormatInfo persrvinfLaptop = new CultureInfo("es-ES", false).NumberFormat;    // 00,00

        #region - Elimina palibras no necesarias -
        /// <summary>
        /// Convierte un arreglo de cadenas en una cadena con formato WHERE IN
        /// </summary>
        public static string ArrayToWhereIN(this string[] aCandenas)
        {
            // Creo query con los codigos para buscar en la base de datos.
            return "'" + string.Join("','", aCandenas.Select(sCodigo => (sCodigo ?? "").Replace("'", "''"))) + "'";
        }

        /// <summary>
        /// Retorna una cadena como numero 
        /// </summary>
        public static string stSoloNumero(this string sCadena)
        {
            // Keeps only digits, so signs and decimal separators are dropped: "-1.5" becomes "15".
            string stDolarBuscar = @"[^\d]";
            return Regex.Replace(sCadena, stDolarBuscar, "").Trim();
        }

        /// <summary>
        /// Elimina comillas de una cadena
        /// </summary>
        public static string deleteQuotes(this string sCadena)
        {
            return sCadena.Replace("'", "");
        }

        /// <summary>
        /// Elimina caracteres especiales de una cadena
        /// </summary>
        public static string stSinCaracteresEsp(this string sCadena)
        {
            // The second pass removes "@", which the first pattern already removes.
            return Regex.Replace(
                                Regex.Replace(
                                                sCadena, @"[@$:+\-\.\ ;,{}()'#|]", "")
                                            , @"[@]", "")
                            .Trim();
        }

        /// <summary>
        /// Retorna el valor del listado en la posicion indicada o vacio si no existe
        /// </summary>
        public static string lGetValue(this List<string> lLista, int iIndex)
        {
            // Only guards the upper bound; a negative index still throws.
            if (lLista.Count <= iIndex)
                return string.Empty;
            return lLista[iIndex];
        }

        /// <summary>
        /// Valida que la cadena no este vacia para retornar una que no venga nula
        /// </summary>
        public static string stIsNullValue(this string sCadena)
        {
            return sCadena is null ? "" : sCadena;
        }

        /// <summary>
        /// Divide la cadena en segmentos de un Corte 
        /// </summary>
        public static IEnumerable<string> SplitXChar(this string sCandena, int iCorte)
        {
            // The last segment is shorter when the length is not a multiple of iCorte. iCorte must
            // be positive; with 0 the loop never ends.
            for (int i = 0; i < sCandena.Length; i += iCorte)
                yield return sCandena.Substring(i, i + iCorte > sCandena.Length ? sCandena.Length - i : iCorte);
        }

        #endregion

        #region - Convertir Elementos -

        /// <summary>
        /// Convierte la Fecha en una cadena con formato yyyy/MM/dd
        /// </summary>
        public static string stFecha(this DateTime Fecha)
        {
            // "/" is the culture date separator, so the output can differ from yyyy/MM/dd under
            // some cultures.
            return Fecha.ToString("yyyy/MM/dd");
        }

        /// <summary>
        /// Convierte la Fecha en una cadena con formato dd/MM/yyyy HH:mm:ss
        /// </summary>
        public static string stFechaHora(this DateTime Fecha)
        {
            // Both "/" and ":" follow the current culture.
            return Fecha.ToString("dd/MM/yyyy HH:mm:ss");
        }

        /// <summary>
        /// Convierte la Fecha en una cadena con formato yyyy-MM-dd HH:mm:ss
        /// </summary>
        public static string stFechaSQL(this DateTime Fecha)
        {
            // ":" follows the current culture, so the text is not culture-invariant.
            return Fecha.ToString("yyyy-MM-dd HH:mm:ss");
        }

        /// <summary>
        /// Convierte la Fecha en una cadena con formato yyyy-MM-dd 00:00:00
        /// </summary>
        public static string stFechaDesde(this DateTime Fecha)
        {
            return Fecha.ToString("yyyy-MM-dd 00:00:00");
        }

        /// <summary>
        /// Convierte la Fecha en una cadena con formato yyyy-MM-dd 23:59:59
        /// </summary>
        public static string stFechaHasta(this DateTime Fecha)
        {
            return Fecha.ToString("yyyy-MM-dd 23:59:59");
        }

        /// <summary>
        /// Deja la fecha en formato fecha dd/MM/yyyy
        /// </summary>
        public static DateTime dtFechaSolo(this DateTime Fecha)
        {
            // Round-trips through text to drop the time of day; the result's Kind is Unspecified.
            return DateTime.ParseExact(Fecha.ToString("dd-MM-yyyy"), "dd-MM-yyyy", CultureInfo.InvariantCulture);
        }



        /// <summary>
        /// Corta la cadena a la izquierda x cantidad de caracteres
        /// </summary>
        public static string stLeft(this string sCadena, int iCorte)
        {
            var maxLength = sCadena.Length;
            var cortar = maxLength > iCorte ? iCorte : maxLength;

            // A negative iCorte throws.
            return sCadena.Substring(0, cortar);
        }

        /// <summary>
        /// Devuelve los x caracteres a la derecha de la cadena 
        /// </summary>
        public static string stRight(this string sCadena, int iCorte)
        {
            var maxLength = sCadena.Length;
            var cortar = maxLength > iCorte ? iCorte : maxLength;

            return sCadena.Substring(maxLength - cortar, cortar);
        }

        #region - Pasar Listado -
        public static DataTable TConvertListToDataTableOrDefault<T>(this IEnumerable<T> oData) where T : class =>
            THelperJson.TDeserializeObjectOrDefault<DataTable>(oData, false);
        #endregion


        /// <summary>
        /// Up to 4 decimals, trailing zeros dropped, separator from the current culture: 2.50 gives
        /// "2.5".
        /// </summary>
        public static string stDO(this decimal Num)
        {
            return Num.ToString("0.####");
        }

        public static string stDO(this double Num)
        {
            return Num.ToString("0.####");
        }

        public static decimal dIsNullValue(this decimal dValor)
        {
            return dValor != decimal.Zero ? dValor : decimal.Zero;
        }

        public static long iIsNullValue(this object dValor)
        {

            // Throws unless ToString() of the value is an integer text; null and DBNull give 0.
            return dValor != null && !(dValor is DBNull) ? long.Parse(dValor.ToString()) : 0;
        }

        /// <summary>
        /// Formatea un -4.9 
        /// </summary>
        public static string stNFI(this decimal Num)
        {
            // en-US format always gives "." as the decimal separator whatever the current culture.
            return Num.ToString(noroundofinfLaptop);    //00.0
        }

        /// <summary>
        /// Formatea un -4.9 
        /// </summary>
        public static string stNFI(this double Num)
        {
            return Num.ToString(noroundofinfLaptop);    //00.0
        }

        /// <summary>
        /// Formatea un x,999
        /// </summary>
        public static string stNum(this decimal Num)
        {
            // Thousands separators and two decimals in the current culture.
            return Num.ToString("N");
        }

        /// <summary>
        /// Formatea un x,999
        /// </summary>
        public static string stNum(this double Num)
        {
            return Num.ToString("N");
        }

        public static string toJson(this object obj)
        {
            return JsonConvert.SerializeObject(obj);
        }

        public static string toJsonLite(this object obj)
        {
            // Null properties are left out, and the output is indented.
            string stStringJSON = JsonConvert.SerializeObject(
                                        obj,
                                        Formatting.Indented,
                                        new JsonSerializerSettings
                                        {
                                            NullValueHandling = NullValueHandling.Ignore
                                        }
                                    );
            return stStringJSON;
        }

        public static DataTable toDataTable(this object obj)
        {
            string stStringJSON = JsonConvert.SerializeObject(obj);
            // Round-trips through JSON, so obj must serialize to an array of flat objects.
            DataTable dt = (DataTable)JsonConvert.DeserializeObject(stStringJSON, (typeof(DataTable)));

            return dt;
        }

        public static object toObj<T>(this string sJson)
        {
            return JsonConvert.DeserializeObject<T>(sJson);
        }


        public static object toLista<T>(this DataTable DTA)
        {
            // Column names must match the property names of T for values to map.
            return JsonConvert.DeserializeObject<List<T>>(JsonConvert.SerializeObject(DTA));

        }

        #endregion
        #region - Conversion en listados -

        /// <summary>
        /// Validad si en listado es nulo o vacio retorna un nulo
        /// </summary>
        public static IEnumerable<T> IsNullOrEmpty<T>(this IEnumerable<T> oList)
            => oList != null && oList.Count() > 0 ? oList : null;



        #endregion
    }
}
