/* Stand-in for prnReports.dll, the ERP's report printer host (ImprimirRPT renders a Report Builder template and sends
 * it to a printer, a file or the screen): the renderer can't be had here, so the request is spooled instead: each
 * call appends one line to prnreports.txt in the working folder (or the file $PRNREPORTS_JOURNAL names) with the
 * report type, template, printer, copies, field names, field values (the filter), operators, output device and the
 * connection (its Password value masked). Returns 1 when the request was spooled, 0 when the journal can't be
 * written (the caller, TalteRex.Conectar.ReportBuilder, returns -1 itself when the library can't be called). */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

/* Writes a value on one line: line breaks and tabs become spaces. */
static void put(FILE *f, const char *k, const char *v) {
    fprintf(f, "\t%s=", k);
    for (; v && *v; v++) fputc(*v == '\r' || *v == '\n' || *v == '\t' ? ' ' : *v, f);
}

/* The connection text without the password's value. */
static void put_cnx(FILE *f, const char *v) {
    fputs("\tCnx=", f);
    while (v && *v) {
        const char *end = strchr(v, ';');
        size_t n = end ? (size_t)(end - v + 1) : strlen(v);
        if (!strncasecmp(v, "Password=", 9)) fputs(end ? "Password=***;" : "Password=***", f);
        else fwrite(v, 1, n, f);
        v += n;
    }
}

int ImprimirRPT(const char *cnx, const char *type, const char *format, const char *printer, const char *copies,
                const char *fldnames, const char *fldvalues, const char *operators, const char *device) {
    const char *p = getenv("PRNREPORTS_JOURNAL");
    FILE *f = fopen(p && *p ? p : "prnreports.txt", "a");
    if (!f) return 0;
    char now[32];
    time_t t = time(NULL);
    strftime(now, sizeof now, "%Y-%m-%d %H:%M:%S", localtime(&t));
    fputs(now, f);
    put(f, "Type", type); put(f, "Format", format); put(f, "Printer", printer); put(f, "Copies", copies);
    put(f, "Fields", fldnames); put(f, "Values", fldvalues); put(f, "Operators", operators); put(f, "Device", device);
    put_cnx(f, cnx);
    fputc('\n', f);
    return fclose(f) == 0;
}
