/* Stand-in for Help.dll, the ERP's helper library. Its two called entry points read the ERP's own secrets, which
 * can't be had here and are not invented:
 * - VerificarDatos (the ERP database's server, login and name): the ERP's licence data (company and serial). A licence
 *   check: this stand-in REFUSES, it returns no data (NULL), so ValidateLicSAINT / SplitResponse / getDatosLicenciaSA
 *   get two empty strings (no licence).
 * - VerificarUsuario (the same, and a user code): that user's ERP password in clear, which the
 *   real library decrypts from the ERP database (unknowable here). Returns no answer (NULL): Conectar.getPasswordReal
 *   gives "" and TaLicense's user check fails. */
#include <stddef.h>

char *VerificarDatos(const char *server, const char *user, const char *pass, const char *db) { return NULL; }

char *VerificarUsuario(const char *server, const char *user, const char *pass, const char *db, const char *user_to_check) {
    return NULL;
}
