/*
 * Checks the CydeTra model classes through their computed members, with each expected value
 * written into the assertion. cTransERP is tested for merged notes, day count, document type text,
 * payments and exchange factor. cItemTrans is tested for its joined description and for picking
 * taxes and serials by item code and line, and all four model classes for InfoAdd key lookup. The
 * cRespProv factory overloads, the Spanish amount-in-words and number formatting extensions, and a
 * cConfig JSON round trip with a legacy key complete the set.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using Newtonsoft.Json;
using Xunit;

namespace CydeTra.Tests
{
    public class ModelTests
    {
        [Fact]
        public void TransERP_notes_days_and_descriptions()
        {
            var t = new cTransERP { Notas1 = "a\tb", Notas2 = "", Notas3 = "c\r\nd", TipoFac = "N", Pais = "VE",
                FechaE = new DateTime(2024, 1, 10, 23, 0, 0), FechaV = new DateTime(2024, 1, 12, 1, 0, 0),
                Descrip = "Doc", oClient = new cClient { Descrip = "Responsable de X", DescripExt = "Doc Largo" } };
            // The expected text has one space for the tab, two between b and c where the empty
            // Notas2 sits, and two for the CR LF pair.
            Assert.Equal("a b  c  d", t.NotasCompleta);
            // The list keeps each note with its own tabs and line breaks and leaves out the empty
            // Notas2.
            Assert.Equal(new List<string> { "a\tb", "c\r\nd" }, t.NotasCompletaLista);
            // From 23:00 on the 10th to 01:00 on the 12th is only 26 hours, yet Dias is 2, so the
            // count goes by calendar dates, not elapsed time.
            Assert.Equal(2, t.Dias);
            Assert.Equal("Nota crédito", t.TipoDesc);
            // With both set, getClieDescrip gives DescripExt rather than Descrip.
            Assert.Equal("Doc Largo", t.getClieDescrip);
            t.FechaV = t.FechaE.AddDays(-1);
            // A due date before the issue date gives 0, not -1.
            Assert.Equal(0, t.Dias);
            t.Pais = "CL"; t.NumeroD = "33-100";
            // For country CL the text comes from NumeroD: "33-100" gives "33-".
            Assert.Equal("33-", t.TipoDesc);
        }

        [Fact]
        public void TransERP_payments_and_factor()
        {
            var t = new cTransERP { CancelE = 10, CancelC = 0, Credito = 5, Factor = 4,
                lPays = new List<cPay> { cPay.ctr("X", 0, "Tarjeta", 7), cPay.ctr("Y", 99, "Otro", 3) } };
            var all = t.lPaysAll;
            // CancelE and Credito come first, as entries with TipoIns -1 and -4, then the two
            // lPays. CancelC, being 0, has no entry, so there are four in all.
            Assert.Equal(new[] { -1, -4, 0, 99 }, all.Select(p => p.TipoIns));
            Assert.Equal(new[] { 10m, 5m, 7m, 3m }, all.Select(p => p.PagoMonto));
            Assert.Equal(cPay.TipoPay[0], all[2].Tipo);
            // TipoIns 0 takes its Tipo from TipoPay[0] and TipoIns 99 shows CREDITO; the texts
            // given to ctr are not kept.
            Assert.Equal("CREDITO", all[3].Tipo);
            Assert.Equal(4, t.getFactor("*").Factor);
            // With Factor 4, "*" gives Factor 4, "/" gives FactorOtraM 0.25 (1/4), and a null
            // operator gives FactorOtraM 1.
            Assert.Equal(0.25m, t.getFactor("/").FactorOtraM);
            Assert.Equal(1, t.getFactor(null).FactorOtraM);
        }

        [Fact]
        public void ItemTrans_description_taxes_and_serials_match_by_code_and_line()
        {
            var it = new cItemTrans { CodItem = "A", NroLinea = 2, Descrip1 = "Caja  roja", Descrip3 = "XL" };
            // The double space inside Descrip1 becomes one tab, the parts are joined by tabs, and
            // the unset Descrip2 adds none.
            Assert.Equal("Caja\troja\tXL", it.DescripCompleta);
            var taxes = new List<cTax> { new cTax { CodItem = "A", NroLinea = 2, Monto = 1 }, new cTax { CodItem = "A", NroLinea = 3 }, new cTax { CodItem = "B", NroLinea = 2 } };
            Assert.Equal(1m, it.getTaxes(taxes).Single().Monto);
            var serials = new List<cItemSerial> { new cItemSerial { CodItem = "A", NroLinea = 2, NroSerial = "S1" }, new cItemSerial { CodItem = "A", NroLinea = 1, NroSerial = "S2" } };
            Assert.Equal(new List<string> { "S1" }, it.getSeriales(serials));
        }

        [Fact]
        public void GetValueInfoAdd_first_match_ignoring_case_and_keeping_colons()
        {
            const string info = "Ruta: 5 ;ruta:7; Hora:10:30;sinvalor";
            // Keys match without regard to case, and the value is everything after the first
            // colon, trimmed, so "Hora:10:30" gives "10:30". Of the two ruta entries the first, "
            // 5 ", wins as "5", and an entry without a colon gives "". All four classes answer
            // alike.
            Assert.Equal("10:30", new cTransERP { InfoAdd = info }.getValueInfoAdd("hora"));
            Assert.Equal("5", new cItemTrans { InfoAdd = info }.getValueInfoAdd("RUTA"));
            Assert.Equal("5", new cClient { InfoAdd = info }.getValueInfoAdd("ruta"));
            Assert.Equal("", new cConfig { InfoAdd = info }.getValueInfoAdd("sinvalor"));
        }

        [Fact]
        public void RespProv_ctr_variants()
        {
            var ok = cRespProv.ctr("0001", "SER", "12");
            Assert.False(ok.EsError);
            Assert.True(ok.Apertura && ok.Detalle && ok.Cierre);
            Assert.Null(ok.item);
            // ctr with only a text is an error whose item is already Procesado. ctr with a number
            // is an error carrying that number as TopeImpresora. The five-argument form is an
            // error even with all three stages true, and keeps the list in WSObjeto.
            var err = cRespProv.ctr("fallo");
            Assert.True(err.EsError);
            Assert.Equal("fallo", err.ExceptionMensaje);
            Assert.True(err.item.Procesado);
            var tope = cRespProv.ctr(1500);
            Assert.True(tope.EsError);
            Assert.Equal(1500m, tope.TopeImpresora);
            var stages = cRespProv.ctr(true, true, true, cRespItem.ctr("X", 3), new List<string> { "cmd" });
            Assert.True(stages.EsError);
            Assert.False(stages.item.Procesado);
            Assert.IsType<List<string>>(stages.WSObjeto);
        }

        [Theory]
        [InlineData("100", "cien")]
        [InlineData("101", "ciento uno")]
        [InlineData("500", "quinientos")]
        [InlineData("21", "veintiuno")]
        [InlineData("35", "treinta y cinco")]
        [InlineData("1000", "mil")]
        [InlineData("21000", "veintiún mil")]
        [InlineData("2500", "dos mil quinientos")]
        [InlineData("1000000", "un millón")]
        [InlineData("1.239", "uno con veinticuatro Centavos")]
        [InlineData("-5.07", "menos cinco con siete Centavos")]
        public void MontoLetra_spanish(string amount, string words)
        {
            // The amount is parsed with the invariant culture so "." is the decimal point on any
            // machine. Cents are rounded, so 1.239 reads as twenty-four Centavos. 21000 uses the
            // short form veintiún, and a negative amount starts with menos.
            Assert.Equal(words, decimal.Parse(amount, CultureInfo.InvariantCulture).stMontoLetra());
        }

        [Fact]
        public void StDO_and_StAuto_format_with_current_culture()
        {
            var prev = CultureInfo.CurrentCulture;
            try
            {
                // The culture is pinned so the separators in the expected strings hold, and it is
                // restored in finally so later tests see the original. stAuto gives four places
                // for 12.345 but two for 12.3.
                CultureInfo.CurrentCulture = CultureInfo.InvariantCulture;
                Assert.Equal("1,234.50", 1234.5m.stDO());
                Assert.Equal("0.00", 0m.stDO());
                Assert.Equal("12.3450", 12.345m.stAuto());
                Assert.Equal("12.30", 12.3m.stAuto());
            }
            finally { CultureInfo.CurrentCulture = prev; }
        }

        [Fact]
        public void Config_round_trips_through_json_as_ConfigStore_saves_it()
        {
            var c = new cConfig
            {
                Save = true, CodPais = "VEN", CodEsta = new List<string> { "A", "B" }, Decim = 2, EstaSuper = true,
                LImp = new List<cImprimir> { new cImprimir { id = "FA", act = true } },
                oFactElec = new cFacturacionElectronica { Proveedor = "P", Credenciales = new List<string> { "u", "p" } },
                oOtraFuenteDatos = new cOtraFuenteDatos { FuenteDatos = "SQL" },
                topesIF = cTopes.ctr(1, 2, 3), MaxSt = new cMaxString { iItem = 40 }
            };
            string json = JsonConvert.SerializeObject(c, Formatting.Indented);
            var r = JsonConvert.DeserializeObject<cConfig>(json);
            // Serializing again gives the same text, so every property set above survives the
            // load.
            Assert.Equal(json, JsonConvert.SerializeObject(r, Formatting.Indented));
            // CodEstaSQL joins the codes with quote, comma, quote between them.
            Assert.Equal("A','B", r.CodEstaSQL);
            Assert.Equal(2, r.oFactElec.Credenciales.Count);

            // The legacy key FactElec still loads, for ConfigStore to move into oFactElec.
            var legacy = JsonConvert.DeserializeObject<cConfig>("{\"FactElec\":{\"Proveedor\":\"Q\"}}");
            // With only the legacy key, oFactElec stays null, FactElec holds the data, and the
            // missing BaseDatos loads as an empty string.
            Assert.Null(legacy.oFactElec);
            Assert.Equal("Q", legacy.FactElec.Proveedor);
            Assert.Equal("", legacy.BaseDatos);
        }
    }
}
