/* Stand-in for BemaFI32.DLL, the Bematech fiscal-printer driver (maker code BE of 009's BematechVE): the device
 * is not to be had here, so every entry point BematechVE calls works on the simulated printer of stubs/FiscalSim
 * (the same state.txt / zreports.txt / journal.txt under $FPSIM_DIR, default ./fpsim). Returns 1 when the command
 * was done, 0 when nothing answered (printer off line); the status bytes tell a refused command. Outputs are
 * written into the caller's string buffers (VB passes ByVal String as a buffer), never past their length. */
#define FPSIM_DRIVER "BemaFI32"
#include "fpsim.h"

static int refused;

static void bump(const char *k) { char b[32]; snprintf(b, sizeof b, "%d", atoi(get(k)) + 1); set(k, b); }

static const char *defaults[][2] = { {"Online","1"}, {"Serial","SIM0000001"}, {"RIF","J000000001"}, {"Firmware","1.0"},
        {"ZCounter","0"}, {"LastInvoice","0"}, {"LastCreditNote","0"}, {"LastNonFiscal","0"}, {"Tax1","16.00"}, {"Tax2","8.00"},
        {"Tax3","31.00"}, {"Error","0"}, {"DocOpen","0"}, {"DocAmount","0"}, {"DocIsCredit","0"}, {"Drawer","0"} };
static void load(void) { load_state(defaults, sizeof defaults / sizeof *defaults); }

/* Common start of a command: 0 when the printer is off line. */
static int ready(const char *op, const char *args) {
    load();
    journal(op, args);
    return !strcmp(get("Online"), "1");
}

static int done(int ok) { refused = !ok; save(); return 1; }

/* Copies text into the caller's buffer of the given length, right-aligned and zero-padded for numbers. */
static void put(char *buf, const char *text) { if (buf) { size_t n = strlen(buf), t = strlen(text); memcpy(buf, text, t < n ? t : n); } }
static void putnum(char *buf, long v) {
    if (!buf) return;
    size_t n = strlen(buf); char b[64];
    snprintf(b, sizeof b, "%0*ld", (int)(n < 60 ? n : 60), v);
    memcpy(buf, b + strlen(b) - n, n);
}

/* Amount text without decimal point: hundredths (or thousandths), thousand separators ignored. */
static double digits(const char *s, double scale) {
    char b[64]; size_t j = 0;
    for (; *s && j < sizeof b - 1; s++) if (*s >= '0' && *s <= '9') b[j++] = *s;
    b[j] = 0;
    return atof(b) / scale;
}

static int open_doc(const char *op, const char *args, int credit) {
    if (!ready(op, args)) return 0;
    if (!strcmp(get("DocOpen"), "1")) return done(0);
    set("DocOpen", "1"); set("DocIsCredit", credit ? "1" : "0"); set("DocAmount", "0");
    return done(1);
}

int Bematech_FI_AbreComprobanteDeVentaEx(const char *rif, const char *nombre, const char *dir) {
    char a[400]; snprintf(a, sizeof a, "%s;%s;%s", rif, nombre, dir);
    return open_doc("AbreComprobanteDeVentaEx", a, 0);
}

int Bematech_FI_AbreNotaDeCredito(const char *nombre, const char *serie, const char *rif, const char *d, const char *m,
                                  const char *y, const char *hh, const char *mm, const char *ss, const char *coo) {
    char a[400]; snprintf(a, sizeof a, "%s;%s;%s;%s%s%s;%s%s%s;%s", nombre, serie, rif, d, m, y, hh, mm, ss, coo);
    return open_doc("AbreNotaDeCredito", a, 1);
}

int Bematech_FI_AumentaDescricaoItem(const char *desc) { if (!ready("AumentaDescricaoItem", desc)) return 0; return done(!strcmp(get("DocOpen"), "1")); }

/* Item: alicuota "I" exempt or the rate in hundredths ("01600"); quantity in thousandths, unit price in hundredths. */
int Bematech_FI_VendeArticulo(const char *cod, const char *desc, const char *alicuota, const char *tipoCant, const char *cant,
                              int dec, const char *precio, const char *tipoDesc, const char *descuento) {
    char a[400]; snprintf(a, sizeof a, "%s;%s;%s;%s;%s", cod, desc, alicuota, cant, precio);
    if (!ready("VendeArticulo", a)) return 0;
    if (strcmp(get("DocOpen"), "1")) return done(0);
    static const char *sale[] = { "FreeSalesTax", "GeneralRate1Sale", "ReducedRate2Sale", "AdditionalRate3Sale" };
    static const char *tax[] = { "", "GeneralRate1Tax", "ReducedRate2Tax", "AdditionalRate3Tax" };
    static const char *dsale[] = { "FreeTaxDevolution", "GeneralRateDevolution", "ReducedRateDevolution", "AdditionalRateDevolution" };
    static const char *dtax[] = { "", "GeneralRateTaxDevolution", "ReducedRateTaxDevolution", "AdditionalRateTaxDevolution" };
    int rate = 0, dev = !strcmp(get("DocIsCredit"), "1");
    if (alicuota[0] != 'I') {
        long h = (long)digits(alicuota, 1);
        for (int i = 1; i <= 3; i++) { char k[8]; snprintf(k, sizeof k, "Tax%d", i); if ((long)(num(k) * 100 + 0.5) == h) rate = i; }
    }
    double amount = digits(precio, 100) * digits(cant, 1000), t = 0;
    char k[64];
    if (rate) { char tk[8]; snprintf(tk, sizeof tk, "Tax%d", rate); t = amount * num(tk) / 100; }
    snprintf(k, sizeof k, "Acc.%s", dev ? dsale[rate] : sale[rate]); setnum(k, num(k) + amount);
    if (rate) { snprintf(k, sizeof k, "Acc.%s", dev ? dtax[rate] : tax[rate]); setnum(k, num(k) + t); }
    setnum("DocAmount", num("DocAmount") + amount + t);
    return done(1);
}

int Bematech_FI_IniciaCierreCupon(const char *a1, const char *a2, const char *a3) {
    char a[200]; snprintf(a, sizeof a, "%s;%s;%s", a1, a2, a3);
    if (!ready("IniciaCierreCupon", a)) return 0;
    return done(!strcmp(get("DocOpen"), "1"));
}

int Bematech_FI_IniciaCierreCuponIGTF(const char *igtf) {
    if (!ready("IniciaCierreCuponIGTF", igtf)) return 0;
    return done(!strcmp(get("DocOpen"), "1"));
}

int Bematech_FI_EfectuaFormaPago(const char *forma, const char *valor) {
    char a[200]; snprintf(a, sizeof a, "%s;%s", forma, valor);
    if (!ready("EfectuaFormaPago", a)) return 0;
    return done(!strcmp(get("DocOpen"), "1"));
}

/* Closes the open receipt: the invoice or credit-note counter moves on. */
int Bematech_FI_FinalizarCierreCupon(const char *msg) {
    if (!ready("FinalizarCierreCupon", msg)) return 0;
    if (strcmp(get("DocOpen"), "1")) return done(0);
    int credit = !strcmp(get("DocIsCredit"), "1");
    bump(credit ? "LastCreditNote" : "LastInvoice");
    set("LastDocIsCredit", credit ? "1" : "0");
    set("DocOpen", "0"); set("DocAmount", "0"); set("DocIsCredit", "0");
    return done(1);
}

int Bematech_FI_AnulaCupon(void) {
    if (!ready("AnulaCupon", "")) return 0;
    set("DocOpen", "0"); set("DocAmount", "0"); set("DocIsCredit", "0");
    return done(1);
}

int Bematech_FI_AccionaGaveta(void) { if (!ready("AccionaGaveta", "")) return 0; bump("Drawer"); return done(1); }
int Bematech_FI_CambiaSimboloMoneda(const char *s) { if (!ready("CambiaSimboloMoneda", s)) return 0; return done(1); }
int Bematech_FI_LecturaX(void) { if (!ready("LecturaX", "")) return 0; return done(1); }
int Bematech_FI_LecturaXSerial(void) { if (!ready("LecturaXSerial", "")) return 0; return done(1); }

int Bematech_FI_InformeGerencial(const char *text) {
    if (!ready("InformeGerencial", text)) return 0;
    if (!strcmp(get("DocOpen"), "1")) return done(0);
    set("NonFiscalOpen", "1");
    return done(1);
}

int Bematech_FI_CierraInformeGerencial(void) {
    if (!ready("CierraInformeGerencial", "")) return 0;
    if (strcmp(get("NonFiscalOpen"), "1")) return done(0);
    set("NonFiscalOpen", "0"); bump("LastNonFiscal");
    return done(1);
}

/* Daily closure: stores the period's accumulators as the next Z (zreports.txt) and clears them. */
int Bematech_FI_ReduccionZ(const char *fecha, const char *hora) {
    char a[100]; snprintf(a, sizeof a, "%s;%s", fecha, hora);
    if (!ready("ReduccionZ", a)) return 0;
    store_z();
    return done(1);
}

/* Number of the last fiscal document closed (invoice or credit note). */
int Bematech_FI_NumeroComprobanteFiscal(char *numero) {
    if (!ready("NumeroComprobanteFiscal", "")) return 0;
    putnum(numero, atol(get(!strcmp(get("LastDocIsCredit"), "1") ? "LastCreditNote" : "LastInvoice")));
    return done(1);
}

int Bematech_FI_NumeroReducciones(char *numero) { if (!ready("NumeroReducciones", "")) return 0; putnum(numero, atol(get("ZCounter"))); return done(1); }
int Bematech_FI_NumeroSerie(char *serie) { if (!ready("NumeroSerie", "")) return 0; put(serie, get("Serial")); return done(1); }
int Bematech_FI_CGC_IE(char *cgc, char *ie) { if (!ready("CGC_IE", "")) return 0; put(cgc, get("RIF")); put(ie, get("Serial")); return done(1); }
int Bematech_FI_VersionDll(char *version) { put(version, "1.0"); return 1; }
int Bematech_FI_VersionFirmware(char *version) { if (!ready("VersionFirmware", "")) return 0; put(version, get("Firmware")); return done(1); }

/* Status bytes: st1 4 = last command refused, 8 = communication error (Error set); st2 32 = receipt open,
 * 64 = non-fiscal report open. */
int Bematech_FI_VerificaEstadoImpresora(int *ack, int *st1, int *st2) {
    if (!ready("VerificaEstadoImpresora", "")) return 0;
    *ack = 6;
    *st1 = (refused ? 4 : 0) | (strcmp(get("Error"), "0") ? 8 : 0);
    *st2 = (!strcmp(get("DocOpen"), "1") ? 32 : 0) | (!strcmp(get("NonFiscalOpen"), "1") ? 64 : 0);
    return 1;
}

/* Reply of the last command: ack 6, st1 4 when it was refused. */
int Bematech_FI_RetornoImpresora(int *ack, int *st1, int *st2) {
    *ack = 6; *st1 = refused ? 4 : 0; *st2 = 0;
    return 1;
}
