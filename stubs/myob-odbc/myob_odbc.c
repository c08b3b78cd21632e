/* Stand-in for MYOB AccountRight 19's ODBC driver: a shim over Debian's MariaDB ODBC driver (odbc-mariadb).
 * MYOB's driver reads the Access/SQL Server forms that the CYMELIA classes write, which MariaDB does not:
 * "SELECT TOP n ..." and [bracketed names], and its import switches UPDATE DUPLICATES and REJECT DUPLICATES.
 * SQLExecDirect(W) and SQLPrepare(W) rewrite them to "SELECT ... LIMIT n", `quoted names` (outside '...'
 * literals) and a no-op SET (the switches only steer MYOB's handling of repeated records, which MariaDB has none of)
 * and hand the call on; every other ODBC call resolves to the MariaDB driver, which this library is linked
 * against. */
#define _GNU_SOURCE
#include <ctype.h>
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef short SQLRETURN;
typedef int SQLINTEGER;
typedef void *SQLHSTMT;
typedef unsigned char SQLCHAR;
typedef unsigned short SQLWCHAR;
typedef SQLRETURN (*exec_fn)(SQLHSTMT, void *, SQLINTEGER);

#ifndef MARIADB_ODBC
#define MARIADB_ODBC "libmaodbc.so"
#endif
#define SQL_NTS (-3)

static exec_fn next_fn(const char *name)
{
    void *lib = dlopen(MARIADB_ODBC, RTLD_NOW | RTLD_GLOBAL);
    return lib == NULL ? NULL : (exec_fn)dlsym(lib, name);
}

/* Rewrites n units of in (ASCII in 8 or 16-bit units) into a new buffer; returns its length. */
static int rewrite(const unsigned *in, int n, unsigned *out)
{
    int i = 0, o = 0, top = -1, quote = 0, k;
    const char *sw[] = {"UPDATE DUPLICATES", "REJECT DUPLICATES"};
    for (int w = 0; w < 2; w++) {
        for (k = 0; k < n && sw[w][k] && in[k] < 128 && toupper((int)in[k]) == sw[w][k]; k++);
        if (sw[w][k] == 0) {
            const char *noop = "SET @myob_import = 0";
            for (k = 0; noop[k]; k++) out[k] = (unsigned char)noop[k];
            return k;
        }
    }
    while (i < n && isspace((int)in[i])) out[o++] = in[i++];
    if (n - i > 11) {
        const char *kw = "SELECT TOP ";
        k = 0;
        while (k < 11 && in[i + k] < 128 && toupper((int)in[i + k]) == kw[k]) k++;
        if (k == 11 && in[i + 11] < 128 && isdigit((int)in[i + 11])) {
            for (k = 0; k < 7; k++) out[o++] = in[i + k];
            i += 11;
            top = 0;
            while (i < n && in[i] < 128 && isdigit((int)in[i])) top = top * 10 + (int)(in[i++] - '0');
            while (i < n && isspace((int)in[i])) i++;
        }
    }
    for (; i < n; i++) {
        unsigned c = in[i];
        if (c == '\'') quote = !quote;
        else if (!quote && (c == '[' || c == ']')) c = '`';
        out[o++] = c;
    }
    if (top >= 0) {
        char limit[32];
        int end = o;
        while (end > 0 && (out[end - 1] == ';' || isspace((int)out[end - 1]))) end--;
        int len = snprintf(limit, sizeof(limit), " LIMIT %d", top);
        memmove(out + end + len, out + end, (size_t)(o - end) * sizeof(unsigned));
        for (k = 0; k < len; k++) out[end + k] = (unsigned char)limit[k];
        o += len;
    }
    return o;
}

static SQLRETURN call(const char *name, SQLHSTMT stmt, void *text, SQLINTEGER len, int wide)
{
    exec_fn next = next_fn(name);
    if (next == NULL) return -1;
    if (text == NULL) return next(stmt, text, len);
    int n = len;
    if (n == SQL_NTS) {
        n = 0;
        if (wide) while (((SQLWCHAR *)text)[n]) n++;
        else n = (int)strlen((char *)text);
    }
    unsigned *in = malloc(sizeof(unsigned) * (n + 1)), *out = malloc(sizeof(unsigned) * (n + 40));
    for (int k = 0; k < n; k++) in[k] = wide ? ((SQLWCHAR *)text)[k] : ((SQLCHAR *)text)[k];
    int m = rewrite(in, n, out);
    void *buf = malloc((size_t)(m + 1) * (wide ? sizeof(SQLWCHAR) : 1));
    for (int k = 0; k <= m; k++) {
        unsigned c = k < m ? out[k] : 0;
        if (wide) ((SQLWCHAR *)buf)[k] = (SQLWCHAR)c;
        else ((SQLCHAR *)buf)[k] = (SQLCHAR)c;
    }
    SQLRETURN r = next(stmt, buf, m);
    free(in);
    free(out);
    free(buf);
    return r;
}

SQLRETURN SQLExecDirect(SQLHSTMT s, SQLCHAR *t, SQLINTEGER n) { return call("SQLExecDirect", s, t, n, 0); }
SQLRETURN SQLExecDirectW(SQLHSTMT s, SQLWCHAR *t, SQLINTEGER n) { return call("SQLExecDirectW", s, t, n, 1); }
SQLRETURN SQLPrepare(SQLHSTMT s, SQLCHAR *t, SQLINTEGER n) { return call("SQLPrepare", s, t, n, 0); }
SQLRETURN SQLPrepareW(SQLHSTMT s, SQLWCHAR *t, SQLINTEGER n) { return call("SQLPrepareW", s, t, n, 1); }
