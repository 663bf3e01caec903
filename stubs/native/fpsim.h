/* The simulated fiscal printer's state, shared by the native printer stand-ins (pnpdll.c, bemafi32.c): the same
 * state.txt / zreports.txt / journal.txt under $FPSIM_DIR (default ./fpsim) as stubs/FiscalSim. Each driver defines
 * FPSIM_DRIVER (its name in the journal) before including this file. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <sys/stat.h>
#include <unistd.h>

#define MAXK 96
static char keys[MAXK][48], vals[MAXK][96];
static int nk;
static const char *fields[] = { "FreeSalesTax", "GeneralRate1Sale", "GeneralRate1Tax", "ReducedRate2Sale", "ReducedRate2Tax",
    "AdditionalRate3Sale", "AdditionalRate3Tax", "FreeTaxDevolution", "GeneralRateDevolution", "GeneralRateTaxDevolution",
    "ReducedRateDevolution", "ReducedRateTaxDevolution", "AdditionalRateDevolution", "AdditionalRateTaxDevolution",
    "IgtfRateTaxSales", "IgtfRateTaxDevolution" };
#define NF (sizeof fields / sizeof *fields)

static void path(char *out, const char *file) {
    const char *d = getenv("FPSIM_DIR");
    char cwd[400];
    if (!d || !*d) { if (!getcwd(cwd, sizeof cwd)) strcpy(cwd, "."); strcat(cwd, "/fpsim"); d = cwd; }
    mkdir(d, 0777);
    snprintf(out, 512, "%s/%s", d, file);
}

static const char *get(const char *k) {
    for (int i = 0; i < nk; i++) if (!strcmp(keys[i], k)) return vals[i];
    return "0";
}

static void set(const char *k, const char *v) {
    int i;
    for (i = 0; i < nk && strcmp(keys[i], k); i++) ;
    if (i == nk) { if (nk == MAXK) return; strncpy(keys[nk++], k, 47); }
    strncpy(vals[i], v, 95);
}

static double num(const char *k) { return atof(get(k)); }
static void setnum(const char *k, double v) { char b[64]; snprintf(b, sizeof b, "%.2f", v); set(k, b); }

static void load_state(const char *defaults[][2], size_t n) {
    char p[512], line[200];
    nk = 0;
    for (size_t i = 0; i < n; i++) set(defaults[i][0], defaults[i][1]);
    path(p, "state.txt");
    FILE *f = fopen(p, "r");
    if (!f) return;
    while (fgets(line, sizeof line, f)) {
        char *eq = strchr(line, '=');
        if (!eq) continue;
        *eq = 0; eq[1 + strcspn(eq + 1, "\r\n")] = 0;
        set(line, eq + 1);
    }
    fclose(f);
}

static void save(void) {
    char p[512];
    path(p, "state.txt");
    FILE *f = fopen(p, "w");
    if (!f) return;
    for (int i = 0; i < nk; i++) fprintf(f, "%s=%s\n", keys[i], vals[i]);
    fclose(f);
}

static void journal(const char *op, const char *args) {
    char p[512], ts[32];
    time_t t = time(NULL);
    strftime(ts, sizeof ts, "%Y-%m-%d %H:%M:%S", localtime(&t));
    path(p, "journal.txt");
    FILE *f = fopen(p, "a");
    if (!f) return;
    fprintf(f, "%s|" FPSIM_DRIVER "|%s|%s\n", ts, op, args ? args : "");
    fclose(f);
}

/* Daily closure: stores the period's accumulators as the next Z (zreports.txt) and clears them. */
static void store_z(void) {
    char p[512], ts[32], n[16];
    time_t t = time(NULL);
    int z = atoi(get("ZCounter")) + 1;
    strftime(ts, sizeof ts, "%Y-%m-%d %H:%M:%S", localtime(&t));
    path(p, "zreports.txt");
    FILE *f = fopen(p, "a");
    if (f) {
        fprintf(f, "%d|%s", z, ts);
        for (size_t i = 0; i < NF; i++) { char k[64]; snprintf(k, sizeof k, "Acc.%s", fields[i]); fprintf(f, "|%.2f", num(k)); setnum(k, 0); }
        fprintf(f, "\n");
        fclose(f);
    }
    snprintf(n, sizeof n, "%d", z); set("ZCounter", n);
    journal("ZStored", n);
}
