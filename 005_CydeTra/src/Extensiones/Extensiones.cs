namespace CydeTra.Extensiones
{
    using Newtonsoft.Json;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Globalization;
    using System.Linq;
    using System.Linq.Expressions;
    using System.Text.RegularExpressions;

    public static class Extensiones
    {
        /// <summary>
        /// Cortamos y devolvemos la cadena del LEFT
        /// </summary>
        /// <param name="sCadena">Cadena a Cortar</param>
        /// <param name="iCorte">Corte a Letras</param>
        /// <returns></returns>
        public static string stLeft(this string sCadena, int iCorte)
        {
            // A negative iCorte reaches Substring and throws ArgumentOutOfRangeException.
            int iLargo = sCadena.Length;
            int iPos = iLargo > iCorte ? iCorte : iLargo;

            return sCadena.Substring(0, iPos);
        }
        /// <summary>
        /// Cortamos y devolvemos la cadena del RIGHT
        /// </summary>
        /// <param name="sCadena">Cadena a Cortar</param>
        /// <param name="iCorte">Corte a Letras</param>
        /// <returns></returns>
        public static string stRight(this string sCadena, int iCorte)
        {
            int iLargo = sCadena.Length;
            int iPos = iLargo > iCorte ? iCorte : iLargo;

            // Example: "ABCDE".stRight(2) gives start 3, length 2, "DE"; a length above Length
            // returns the whole string.
            return sCadena.Substring(iLargo - iPos, iPos);
        }

        /// <summary>
        /// Eliminando todo caracteres especiales
        /// </summary>
        /// <param name="sCadena"></param>
        /// <returns>cadena sin caracters especiales</returns>
        public static string stSinCaracteresEsp(this string sCadena) => Regex.Replace(Regex.Replace(sCadena, @"\.", ""), @"[^0-9a-zA-Z]+", "").Trim();
        /// <summary>
        /// Dejando solo los números
        /// </summary>
        /// <param name="sCadena"></param>
        /// <returns>cadena solo con números</returns>
        public static string stSoloNumero(this string sCadena) => Regex.Replace(sCadena, @"[^0-9]+", "").Trim();
        /// <summary>
        /// Devolvemos el valor del índice, o vacío si no existe
        /// </summary>
        /// <param name="lLista"></param>
        /// <param name="iIndex"></param>
        /// <returns></returns>
        public static string lGetValue(this List<string> lLista, int iIndex) => lLista.Count > iIndex ? lLista[iIndex] : string.Empty;
        /// <summary>
        /// Values are quoted but not escaped; a quote or backslash inside a value breaks the JSON.
        /// </summary>
        public static string ToJsonArray(this List<string> lLista) => "[" + string.Join(",", lLista.Select(x => "\"" + x + "\"")) + "]";
        /// <summary>
        /// Only int is emitted bare; long, decimal and double are quoted as strings.
        /// </summary>
        public static string ToJsonArray(this List<object> lLista) => "[" + string.Join(",", lLista.Select(x => x is int ? x.ToString() : $@"""{x}""")) + "]";
        public static string ToJsonArray(this List<int> lLista) => "[" + string.Join(",", lLista.Select(x => x.ToString())) + "]";

        /// <summary>
        /// Obtenemos el valor de una clave en una cadena "clave:valor" separada por ';'
        /// </summary>
        /// <param name="sCadena"></param>
        /// <param name="sClave"></param>
        /// <returns></returns>
        public static string getInfoAdd(this string sCadena, string sClave)
        {
            // Splits on the first ':' only, so values may contain ':'. Key match ignores case and
            // surrounding spaces; first match wins; missing key gives null.
            return sCadena
                .Split(';')
                .Select(x => x.Split(new char[] { ':' }, 2))
                .FirstOrDefault(x => x.Length == 2 && x[0].Trim().Equals(sClave, StringComparison.OrdinalIgnoreCase))?[1].Trim();
        }

        public static string toJson(this object obj) => JsonConvert.SerializeObject(obj);
        public static string toJsonLite(this object obj)
        {
            string json = JsonConvert.SerializeObject(obj, Formatting.Indented, new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
            return json;
        }
        /// <summary>
        /// Round-trips through JSON, so obj must serialise to an array of flat objects.
        /// </summary>
        public static DataTable toDataTable(this object obj) => (DataTable)JsonConvert.DeserializeObject(JsonConvert.SerializeObject(obj), (typeof(DataTable)));
        public static T toObj<T>(this string sJson) => JsonConvert.DeserializeObject<T>(sJson);

        public static List<T> toLista<T>(this DataTable DTA) => JsonConvert.DeserializeObject<List<T>>(JsonConvert.SerializeObject(DTA));

        /// <summary>
        /// Despite the name, returns null for a null or empty sequence and the sequence otherwise; Count()
        /// may enumerate it fully.
        /// </summary>
        public static IEnumerable<T> IsNullOrEmpty<T>(this IEnumerable<T> oList) => oList != null && oList.Count() > 0 ? oList : null;

        public static string stDO(this decimal Num)
        {
            // Separators and decimal mark follow the current culture, not a fixed one.
            return Num.ToString("###,##0.00");
        }
        public static string stDO(this double Num)
        {
            return Num.ToString("###,##0.00");
        }

        public static string stTri(this decimal Num)
        {
            return Num.ToString("###,##0.000");
        }
        public static string stTri(this double Num)
        {
            return Num.ToString("###,##0.000");
        }

        public static string stQua(this decimal Num)
        {
            return Num.ToString("###,##0.0000");
        }
        public static string stQua(this double Num)
        {
            return Num.ToString("###,##0.0000");
        }

        /// <summary>
        /// Permite evaluar si el decimal tiene mas precisión que el normal (2), y a la vez si el valor viene en 0 de la parte <i>Decimal</i> le aplica el limite de <i>2</i>
        /// </summary>
        /// <param name="num">Evalua y devuelve el valor en formato <b><code>xxx,xxx.xx</code></b> por defecto (2) y si tiene mas precisión un <b><code>xxx,xxx.xxxx</code></b> </param>
        /// <returns>stDO / stQua</returns>
        public static string stAuto(this decimal num)
        {
            // Example: 12.345 differs from its 2-place rounding, so it prints "12.3450"; 12.30
            // prints "12.30".
            if (decimal.Round(num, 2) != num)
                return num.stQua();
            else
                return num.stDO();
        }
        /// <summary>
        /// Permite evaluar si el decimal tiene mas precisión que el normal (2), y a la vez si el valor viene en 0 de la parte <i>Decimal</i> le aplica el limite de <i>2</i>
        /// </summary>
        /// <param name="num">Evalua y devuelve el valor en formato <b><code>xxx,xxx.xx</code></b> por defecto (2) y si tiene mas precisión un <b><code>xxx,xxx.xxxx</code></b> </param>
        /// <returns>stDO / stQua</returns>
        public static string stAuto(this double num)
        {
            // Exact double comparison: values like 0.1+0.2 are not equal to their rounding and
            // print with four places.
            if (Math.Round(num, 2) != num)
                return num.stQua();
            else
                return num.stDO();
        }
        /// <summary>
        /// Retorna en formato <b><code>yyyy-MM-dd</code></b>
        /// </summary>
        /// <param name="Fecha">Fecha a convertir a formato String</param>
        /// <returns>yyyy-MM-dd</returns>
        public static string stFecha(this DateTime Fecha)
        {
            return Fecha.ToString("yyyy-MM-dd");
        }

        /// <summary>
        /// Retorna en formato <b><code>yyyy-MM-dd HH:mm:ss</code></b>
        /// </summary>
        /// <param name="Fecha">Fecha a convertir a formato String</param>
        /// <returns>yyyy-MM-dd HH:mm:ss</returns>
        public static string stFechaHora(this DateTime Fecha)
        {
            return Fecha.ToString("yyyy-MM-dd HH:mm:ss");
        }

        /// <summary>
        /// Retorna en formato <b><code>yyyy-MM-dd</code></b>
        /// </summary>
        /// <param name="Fecha">Fecha a convertir a formato String</param>
        /// <returns>yyyy-MM-dd</returns>
        public static string stFechaSQL(this DateTime Fecha)
        {
            return Fecha.ToString("yyyy-MM-dd");
        }

        /// <summary>
        /// Retorna en formato <b><code>dd-MM-yy</code></b>
        /// </summary>
        /// <param name="Fecha">Fecha a convertir a formato String</param>
        /// <returns>dd-MM-yy</returns>
        public static string stFechaDesde(this DateTime Fecha)
        {
            return Fecha.ToString("dd-MM-yy");
        }

        /// <summary>
        /// Retorna en formato <b><code>dd-MM-yyyy</code></b>
        /// </summary>
        /// <param name="Fecha">Fecha a convertir a formato String</param>
        /// <returns>dd-MM-yyyy</returns>
        public static string stFechaHasta(this DateTime Fecha)
        {
            return Fecha.ToString("dd-MM-yyyy");
        }

        public static DateTime dtFechaSolo(this DateTime Fecha)
        {
            // Keeps only the date part; the result has Kind Unspecified.
            return DateTime.ParseExact(Fecha.ToString("dd/MM/yyyy"), "dd/MM/yyyy", CultureInfo.InvariantCulture);
        }
        /// <summary>
        /// Retorna el monto en letras
        /// </summary>
        /// <param name="number">Monto a convertir a letras</param>
        /// <returns>Monto en letras</returns>
        public static string stMontoLetra(this decimal number)
        {
            if (number == 0) return "cero";
            if (number < 0) return "menos " + stMontoLetra(Math.Abs(number));

            string words = "";

            // Rounded to cents first, so 1.239 yields 24 centavos and 0.999 becomes one whole unit.
            number = Math.Round(number, 2);
            // Cast throws OverflowException above int.MaxValue.
            int intPortion = (int)number;
            decimal fraction = (number - intPortion);

            words = cNumberToWords(intPortion);

            if (fraction > 0)
            {
                // Example: 5.07 becomes "cinco con siete Centavos".
                string fracPart = cNumberToWords((int)(fraction * 100));
                words += " con " + fracPart + " Centavos";
            }

            return words;
        }
        static string cNumberToWords(int number)
        {
            if (number == 0) return "cero";
            if (number < 0) return "menos " + cNumberToWords(Math.Abs(number));

            string words = "";

            // Before "millones" and "mil" a final "uno" is shortened: "un millón", "veintiún mil",
            // and one thousand is just "mil".
            if ((number / 1000000) > 0)
            {
                words += number / 1000000 == 1 ? "un millón " : cApocope(cNumberToWords(number / 1000000)) + " millones ";
                number %= 1000000;
            }
            if ((number / 1000) > 0)
            {
                words += number / 1000 == 1 ? "mil " : cApocope(cNumberToWords(number / 1000)) + " mil ";
                number %= 1000;
            }
            if ((number / 100) > 0)
            {
                var hundredsMap = new[] { "", "ciento", "doscientos", "trescientos", "cuatrocientos", "quinientos", "seiscientos", "setecientos", "ochocientos", "novecientos" };
                // Exactly one hundred is "cien"; 101-199 are "ciento ...".
                words += (number == 100 ? "cien" : hundredsMap[number / 100]) + " ";
                number %= 100;
            }
            if (number > 0)
            {
                var unitsMap = new[] { "cero", "uno", "dos", "tres", "cuatro", "cinco", "seis", "siete", "ocho", "nueve", "diez",
                "once", "doce", "trece", "catorce", "quince", "dieciséis", "diecisiete", "dieciocho", "diecinueve",
                "veinte", "veintiuno", "veintidós", "veintitrés", "veinticuatro", "veinticinco", "veintiséis", "veintisiete", "veintiocho", "veintinueve" };
                var tensMap = new[] { "cero", "diez", "veinte", "treinta", "cuarenta", "cincuenta", "sesenta", "setenta", "ochenta", "noventa" };

                // Values under 30 come straight from unitsMap; above, tens and units are joined
                // with "y": 35 gives "treinta y cinco".
                if (number < 30)
                    words += unitsMap[number];
                else
                {
                    words += tensMap[number / 10];
                    if ((number % 10) > 0)
                        words += " y " + unitsMap[number % 10];
                }
            }
            return words.Trim();
        }
        static string cApocope(string words) => words.EndsWith("veintiuno") ? words.Substring(0, words.Length - 3) + "ún" : words.EndsWith("uno") ? words.Substring(0, words.Length - 1) : words;

    }

}
