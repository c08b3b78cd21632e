/* Stand-in for the Microsoft Access ODBC driver: a shim over Debian's SQLite ODBC driver
 * (libsqliteodbc). The Access driver names its file with DBQ=, SQLite's with Database=, so
 * SQLDriverConnect adds Database=<the DBQ value> and hands the call on; every other ODBC call
 * resolves to the SQLite driver, which this library is linked against. SQLite reads the Access
 * forms the Fairscan classes use ([bracketed names], TRUE/FALSE, nested joins). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

typedef short SQLSMALLINT;
typedef unsigned short SQLUSMALLINT;
typedef short SQLRETURN;
typedef void *SQLHDBC;
typedef void *SQLHWND;
typedef unsigned char SQLCHAR;

typedef SQLRETURN (*connect_fn)(SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT,
                                SQLSMALLINT *, SQLUSMALLINT);

#ifndef SQLITE_ODBC
#define SQLITE_ODBC "libsqlite3odbc.so"
#endif

SQLRETURN SQLDriverConnect(SQLHDBC hdbc, SQLHWND hwnd, SQLCHAR *in, SQLSMALLINT inlen, SQLCHAR *out,
                           SQLSMALLINT outmax, SQLSMALLINT *outlen, SQLUSMALLINT completion)
{
    static connect_fn next;
    char conn[4096];
    size_t n = (in == NULL) ? 0 : (inlen < 0 ? strlen((char *)in) : (size_t)inlen);
    if (next == NULL) {
        void *lib = dlopen(SQLITE_ODBC, RTLD_NOW | RTLD_GLOBAL);
        if (lib == NULL) return -1;
        next = (connect_fn)dlsym(lib, "SQLDriverConnect");
        if (next == NULL) return -1;
    }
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
            if (strcasestr(conn, "Database=") == NULL && strlen(conn) + len + 12 < sizeof(conn)) {
                size_t end = strlen(conn);
                if (end > 0 && conn[end - 1] != ';') strcat(conn, ";");
                strcat(conn, "Database=");
                strcat(conn, file);
                strcat(conn, ";");
            }
            break;
        }
    }
    return next(hdbc, hwnd, (SQLCHAR *)conn, -3 /* SQL_NTS */, out, outmax, outlen, completion);
}
