/* Stand-in for the Microsoft Access ODBC driver: a shim over Debian's SQLite ODBC driver
 * (libsqliteodbc). The Access driver names its file with DBQ=, SQLite's with Database=, so
 * SQLDriverConnect adds Database=<the DBQ value> and NoCreat=1 (Access opens only a file that
 * exists) and hands the call on. SQLExecDirect and SQLPrepare rewrite the Access forms that SQLite
 * lacks, outside '...' literals and [names]: "SELECT TOP n ..." to "SELECT ... LIMIT n",
 * "DELETE * FROM" to "DELETE FROM", and the counter column types AUTOINCREMENT and COUNTER to
 * INTEGER ("INTEGER PRIMARY KEY AUTOINCREMENT" when the column is the primary key). Every other
 * ODBC call resolves to the SQLite driver, which this library is linked against. SQLite itself
 * reads the other Access forms the Fairscan classes use ([bracketed names], TRUE/FALSE, nested
 * joins). */
#define _GNU_SOURCE
#include <ctype.h>
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef short SQLSMALLINT;
typedef unsigned short SQLUSMALLINT;
typedef short SQLRETURN;
typedef int SQLINTEGER;
typedef void *SQLHDBC;
typedef void *SQLHSTMT;
typedef void *SQLHWND;
typedef unsigned char SQLCHAR;

typedef SQLRETURN (*connect_fn)(SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT,
                                SQLSMALLINT *, SQLUSMALLINT);
typedef SQLRETURN (*exec_fn)(SQLHSTMT, SQLCHAR *, SQLINTEGER);

#ifndef SQLITE_ODBC
#define SQLITE_ODBC "libsqlite3odbc.so"
#endif
#define SQL_NTS (-3)

static void *next_fn(const char *name)
{
    void *lib = dlopen(SQLITE_ODBC, RTLD_NOW | RTLD_GLOBAL);
    return lib == NULL ? NULL : dlsym(lib, name);
}

SQLRETURN SQLDriverConnect(SQLHDBC hdbc, SQLHWND hwnd, SQLCHAR *in, SQLSMALLINT inlen, SQLCHAR *out,
                           SQLSMALLINT outmax, SQLSMALLINT *outlen, SQLUSMALLINT completion)
{
    static connect_fn next;
    char conn[4096];
    size_t n = (in == NULL) ? 0 : (inlen < 0 ? strlen((char *)in) : (size_t)inlen);
    if (next == NULL && (next = (connect_fn)next_fn("SQLDriverConnect")) == NULL) return -1;
    if (n >= sizeof(conn) - 1) n = sizeof(conn) - 1;
    memcpy(conn, in == NULL ? (SQLCHAR *)"" : in, n);
    conn[n] = '\0';
    /* Find DBQ=<file> at the start of a key and append Database=<file> unless one is given. */
    for (char *p = conn; *p; p++) {
        if ((p == conn || p[-1] == ';') && strncasecmp(p, "DBQ=", 4) == 0) {
            char file[2048];
            size_t len = strcspn(p + 4, ";");
            if (len >= sizeof(file)) len = sizeof(file) - 1;
            memcpy(file, p + 4, len);
            file[len] = '\0';
            if (strcasestr(conn, "Database=") == NULL && strlen(conn) + len + 24 < sizeof(conn)) {
                size_t end = strlen(conn);
                if (end > 0 && conn[end - 1] != ';') strcat(conn, ";");
                strcat(conn, "Database=");
                strcat(conn, file);
                strcat(conn, ";NoCreat=1;");
            }
            break;
        }
    }
    return next(hdbc, hwnd, (SQLCHAR *)conn, SQL_NTS, out, outmax, outlen, completion);
}

static int ident(int c) { return isalnum(c) || c == '_'; }

/* Length of the keywords kw at s[i] (a space in kw stands for a run of white space), as whole words; else 0. */
static int word(const char *s, int n, int i, const char *kw)
{
    int k = i, spaced = kw[strlen(kw) - 1] == ' ';
    if (i > 0 && ident((unsigned char)s[i - 1])) return 0;
    for (; *kw; kw++) {
        if (*kw == ' ') {
            if (k >= n || !isspace((unsigned char)s[k])) return 0;
            while (k < n && isspace((unsigned char)s[k])) k++;
        } else if (k < n && toupper((unsigned char)s[k]) == *kw) k++;
        else return 0;
    }
    return (!spaced && k < n && ident((unsigned char)s[k])) ? 0 : k - i;
}

/* Rewrites the n bytes of in into out (room for 2n + 32); returns the new length. */
static int rewrite(const char *in, int n, char *out)
{
    int i = 0, o = 0, top = -1, m;
    char close = 0;
    while (i < n && isspace((unsigned char)in[i])) out[o++] = in[i++];
    if ((m = word(in, n, i, "SELECT TOP ")) > 0 && i + m < n && isdigit((unsigned char)in[i + m])) {
        o += sprintf(out + o, "SELECT ");
        for (i += m, top = 0; i < n && isdigit((unsigned char)in[i]); i++) top = top * 10 + in[i] - '0';
        while (i < n && isspace((unsigned char)in[i])) i++;
    }
    while (i < n) {
        char c = in[i];
        if (close) {
            if (c == close) close = 0;
        } else if (c == '\'' || c == '[' || c == '`' || c == '"') {
            close = (c == '[') ? ']' : c;
        } else if ((m = word(in, n, i, "DELETE *")) > 0) {
            o += sprintf(out + o, "DELETE");
            i += m;
            continue;
        } else if ((m = word(in, n, i, "AUTOINCREMENT PRIMARY KEY")) > 0 || (m = word(in, n, i, "COUNTER PRIMARY KEY")) > 0) {
            o += sprintf(out + o, "INTEGER PRIMARY KEY AUTOINCREMENT");
            i += m;
            continue;
        } else if ((m = word(in, n, i, "AUTOINCREMENT")) > 0 || (m = word(in, n, i, "COUNTER")) > 0) {
            o += sprintf(out + o, "INTEGER");
            i += m;
            continue;
        }
        out[o++] = c;
        i++;
    }
    if (top >= 0) {
        while (o > 0 && (out[o - 1] == ';' || isspace((unsigned char)out[o - 1]))) o--;
        o += sprintf(out + o, " LIMIT %d", top);
    }
    return o;
}

static SQLRETURN call(const char *name, SQLHSTMT stmt, SQLCHAR *text, SQLINTEGER len)
{
    exec_fn next = (exec_fn)next_fn(name);
    if (next == NULL) return -1;
    if (text == NULL) return next(stmt, text, len);
    int n = (len == SQL_NTS) ? (int)strlen((char *)text) : len;
    char *out = malloc((size_t)n * 2 + 32);
    int m = rewrite((char *)text, n, out);
    out[m] = '\0';
    SQLRETURN r = next(stmt, (SQLCHAR *)out, m);
    free(out);
    return r;
}

SQLRETURN SQLExecDirect(SQLHSTMT s, SQLCHAR *t, SQLINTEGER n) { return call("SQLExecDirect", s, t, n); }
SQLRETURN SQLPrepare(SQLHSTMT s, SQLCHAR *t, SQLINTEGER n) { return call("SQLPrepare", s, t, n); }
