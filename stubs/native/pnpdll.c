/* Stand-in for pnpdll.dll, the PnP fiscal-printer driver (makers 3/4 of 002, RigaVe of 009): the device is
 * not available here, so every entry point works on the simulated printer of stubs/FiscalSim (the same
 * state.txt / zreports.txt / journal.txt under $FPSIM_DIR, default ./fpsim). Replies: "OK" done, "ER"
 * rejected, "TO" no answer (port closed or printer off line). PFultimo gives the fields of the last reply,
 * comma separated. Returned strings are malloc'ed: Mono frees them after marshalling. */
#define FPSIM_DRIVER "pnpdll"
#include "fpsim.h"

static int port_open;
static char last[512] = "0,0";

static const char *defaults[][2] = { {"Online","1"}, {"Serial","SIM0000001"}, {"RIF","J000000001"}, {"Model","SIMULATED"},
        {"ZCounter","0"}, {"LastInvoice","0"}, {"LastCreditNote","0"}, {"LastNonFiscal","0"}, {"Tax1","16.00"}, {"Tax2","8.00"},
        {"Tax3","31.00"}, {"PrinterStatus","0"}, {"FiscalStatus","0"}, {"Error","0"}, {"DocOpen","0"}, {"DocAmount","0"},
        {"DocIsCredit","0"}, {"Drawer","0"} };
static void load(void) { load_state(defaults, sizeof defaults / sizeof *defaults); }

static char *reply(const char *r) { char *s = malloc(strlen(r) + 1); strcpy(s, r); return s; }

/* Common start of a command: the port must be open and the printer on line. */
static int ready(const char *op, const char *args) {
    load();
    if (!port_open || strcmp(get("Online"), "1")) { strcpy(last, "0,0"); return 0; }
    journal(op, args);
    return 1;
}

static char *done(int ok) {
    snprintf(last, sizeof last, "%s,%s", get("PrinterStatus"), get("FiscalStatus"));
    save();
    return reply(ok ? "OK" : "ER");
}

static void bump(const char *k) { char b[32]; snprintf(b, sizeof b, "%d", atoi(get(k)) + 1); set(k, b); }

/* Item of the open document: rate code 0 exempt, 1-3 the state's rates; amounts as text. */
static void item(int rate, double price, double qty, int dev) {
    static const char *sale[] = { "FreeSalesTax", "GeneralRate1Sale", "ReducedRate2Sale", "AdditionalRate3Sale" };
    static const char *tax[] = { "", "GeneralRate1Tax", "ReducedRate2Tax", "AdditionalRate3Tax" };
    static const char *dsale[] = { "FreeTaxDevolution", "GeneralRateDevolution", "ReducedRateDevolution", "AdditionalRateDevolution" };
    static const char *dtax[] = { "", "GeneralRateTaxDevolution", "ReducedRateTaxDevolution", "AdditionalRateTaxDevolution" };
    char k[64], tk[8];
    if (rate < 0 || rate > 3) rate = 0;
    double amount = price * qty, t = 0;
    snprintf(tk, sizeof tk, "Tax%d", rate);
    if (rate) t = amount * num(tk) / 100;
    snprintf(k, sizeof k, "Acc.%s", dev ? dsale[rate] : sale[rate]); setnum(k, num(k) + amount);
    if (rate) { snprintf(k, sizeof k, "Acc.%s", dev ? dtax[rate] : tax[rate]); setnum(k, num(k) + t); }
    set("DocOpen", "1"); set("DocIsCredit", dev ? "1" : "0");
    setnum("DocAmount", num("DocAmount") + amount + t);
}

char *PFabrepuerto(const char *port) {
    load();
    port_open = !strcmp(get("Online"), "1");
    journal("PFabrepuerto", port);
    strcpy(last, port_open ? "0,0" : "0,0");
    return reply(port_open ? "OK" : "TO");
}

char *PFcierrapuerto(void) { if (port_open) journal("PFcierrapuerto", ""); port_open = 0; return reply("OK"); }

char *PFSerial(void) {
    if (!ready("PFSerial", "")) return reply("TO");
    char *r = done(1);
    snprintf(last, sizeof last, "%s,%s,%s,%s", get("PrinterStatus"), get("FiscalStatus"), get("Serial"), get("RIF"));
    return r;
}

/* Status reply: 0-1 status bytes, 2 last invoice, 3 last credit note, 4 last non-fiscal, 5 date, 6 time,
 * 7-9 tax rates, 10 serial, 11 last Z number. */
char *PFestatus(const char *type) {
    if (!ready("PFestatus", type)) return reply("TO");
    char *r = done(1), d[16], t[16];
    time_t now = time(NULL);
    strftime(d, sizeof d, "%y%m%d", localtime(&now)); strftime(t, sizeof t, "%H%M", localtime(&now));
    /* The "S" (status) and "R" (counters) queries of 009's RigaVe: field 3 is the status word (80000 ready, 80004
     * fiscal document open, 84000 printer error); "S" has 12 fields (9 last invoice, 11 last Z), "R" 8 (6 last
     * invoice, 7 last credit note). */
    const char *word = strcmp(get("Error"), "0") ? "84000" : !strcmp(get("DocOpen"), "1") ? "80004" : "80000";
    if (!strcmp(type, "S")) {
        snprintf(last, sizeof last, "%s,%s,%s,%s,%s,%s,%s,%s,%s,%s,%s,%s", get("PrinterStatus"), get("FiscalStatus"), get("LastNonFiscal"),
                 word, get("LastCreditNote"), d, t, get("Tax1"), get("Tax2"), get("LastInvoice"), get("Serial"), get("ZCounter"));
        return r;
    }
    if (!strcmp(type, "R")) {
        snprintf(last, sizeof last, "%s,%s,%s,%s,%s,%s,%s,%s", get("PrinterStatus"), get("FiscalStatus"), d, word,
                 get("LastNonFiscal"), t, get("LastInvoice"), get("LastCreditNote"));
        return r;
    }
    snprintf(last, sizeof last, "%s,%s,%s,%s,%s,%s,%s,%s,%s,%s,%s,%s", get("PrinterStatus"), get("FiscalStatus"), get("LastInvoice"),
             get("LastCreditNote"), get("LastNonFiscal"), d, t, get("Tax1"), get("Tax2"), get("Tax3"), get("Serial"), get("ZCounter"));
    return r;
}

char *PFultimo(void) { return reply(last); }

char *PFrepx(void) { if (!ready("PFrepx", "")) return reply("TO"); return done(1); }

char *PFrepz(void) {
    if (!ready("PFrepz", "")) return reply("TO");
    store_z();
    return done(1);
}

/* Reprints the stored Z reports numbered start..end: "ER" when none is stored. */
char *PFRepMemoriaNumero(const char *start, const char *end, const char *type) {
    char a[128]; snprintf(a, sizeof a, "%s-%s %s", start, end, type);
    if (!ready("PFRepMemoriaNumero", a)) return reply("TO");
    char p[512], line[1024]; int found = 0, from = atoi(start), to = atoi(end);
    path(p, "zreports.txt");
    FILE *f = fopen(p, "r");
    if (f) { while (fgets(line, sizeof line, f)) { int z = atoi(line); if (z >= from && z <= to) found++; } fclose(f); }
    return done(found > 0);
}

/* Reprints the stored Z reports of the dates start..end (yymmdd): "ER" when none is stored. */
char *PFrepMemNF(const char *start, const char *end, const char *type) {
    char a[128]; snprintf(a, sizeof a, "%s-%s %s", start, end, type);
    if (!ready("PFrepMemNF", a)) return reply("TO");
    char p[512], line[1024], d[8]; int found = 0;
    path(p, "zreports.txt");
    FILE *f = fopen(p, "r");
    if (f) {
        while (fgets(line, sizeof line, f)) {
            char *bar = strchr(line, '|');
            if (!bar || strlen(bar) < 11) continue;
            snprintf(d, sizeof d, "%.2s%.2s%.2s", bar + 3, bar + 6, bar + 9);
            if (strcmp(d, start) >= 0 && strcmp(d, end) <= 0) found++;
        }
        fclose(f);
    }
    return done(found > 0);
}

char *PFCancelaDoc(const char *text, const char *amount) {
    char a[128]; snprintf(a, sizeof a, "%s %s", text, amount);
    if (!ready("PFCancelaDoc", a)) return reply("TO");
    set("DocOpen", "0"); set("DocAmount", "0"); set("DocIsCredit", "0"); set("NonFiscalOpen", "0");
    return done(1);
}

char *PFreset(void) { if (!ready("PFreset", "")) return reply("TO"); set("DocOpen", "0"); set("NonFiscalOpen", "0"); return done(1); }

char *PFAbreNF(void) {
    if (!ready("PFAbreNF", "")) return reply("TO");
    if (!strcmp(get("NonFiscalOpen"), "1") || !strcmp(get("DocOpen"), "1")) return done(0);
    set("NonFiscalOpen", "1");
    return done(1);
}

char *PFLineaNF(const char *text) { if (!ready("PFLineaNF", text)) return reply("TO"); return done(!strcmp(get("NonFiscalOpen"), "1")); }

char *PFCierraNF(void) {
    if (!ready("PFCierraNF", "")) return reply("TO");
    if (strcmp(get("NonFiscalOpen"), "1")) return done(0);
    set("NonFiscalOpen", "0"); bump("LastNonFiscal");
    return done(1);
}

char *PFGaveta(void) { if (!ready("PFGaveta", "")) return reply("TO"); bump("Drawer"); return done(1); }

/* Rates as 4-digit hundredths ("1600"). */
char *PFcambiatasa(const char *r1, const char *r2, const char *r3) {
    char a[128]; snprintf(a, sizeof a, "%s,%s,%s", r1, r2, r3);
    if (!ready("PFcambiatasa", a)) return reply("TO");
    const char *r[] = { r1, r2, r3 };
    for (int i = 0; i < 3; i++) if (strlen(r[i]) != 4 || strspn(r[i], "0123456789") != 4) return done(0);
    setnum("Tax1", atoi(r1) / 100.0); setnum("Tax2", atoi(r2) / 100.0); setnum("Tax3", atoi(r3) / 100.0);
    return done(1);
}

char *PFabrefiscal(const char *name, const char *id) {
    char a[256]; snprintf(a, sizeof a, "%s,%s", name, id);
    if (!ready("PFabrefiscal", a)) return reply("TO");
    if (!strcmp(get("DocOpen"), "1")) return done(0);
    set("DocOpen", "1"); set("DocIsCredit", "0");
    return done(1);
}

/* Item: quantity in thousandths, amount (unit price) in hundredths, tax rate code 0-3 (or its hundredths). */
char *PFrenglon(const char *desc, const char *qty, const char *amount, const char *tax) {
    char a[256]; snprintf(a, sizeof a, "%s,%s,%s,%s", desc, qty, amount, tax);
    if (!ready("PFrenglon", a)) return reply("TO");
    int rate = atoi(tax);
    if (rate > 3) rate = atoi(tax) == (int)(num("Tax1") * 100) ? 1 : atoi(tax) == (int)(num("Tax2") * 100) ? 2 : 3;
    item(rate, atof(amount) / 100, atof(qty) / 1000, !strcmp(get("DocIsCredit"), "1"));
    return done(1);
}

char *PFDevolucion(const char *v1, const char *v2, const char *v3, const char *v4, const char *v5, const char *v6) {
    char a[400]; snprintf(a, sizeof a, "%s,%s,%s,%s,%s,%s", v1, v2, v3, v4, v5, v6);
    if (!ready("PFDevolucion", a)) return reply("TO");
    set("DocOpen", "1"); set("DocIsCredit", "1");
    return done(1);
}

char *PFtotal(void) {
    if (!ready("PFtotal", "")) return reply("TO");
    if (strcmp(get("DocOpen"), "1")) return done(0);
    bump(!strcmp(get("DocIsCredit"), "1") ? "LastCreditNote" : "LastInvoice");
    set("DocOpen", "0"); set("DocAmount", "0"); set("DocIsCredit", "0");
    return done(1);
}

char *PFparcial(void) { if (!ready("PFparcial", "")) return reply("TO"); return done(1); }
char *PFTfiscal(const char *text) { if (!ready("PFTfiscal", text)) return reply("TO"); return done(1); }
