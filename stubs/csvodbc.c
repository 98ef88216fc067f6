/* STAND-IN for the Windows "Microsoft Text Driver (*.txt; *.csv)": a small ODBC driver for unixODBC that
 * does what Form1.ReadCsvFile asks of it. Dbq=<folder>; the one statement SELECT * FROM [<file>] reads
 * <folder>/<file>: the first line gives the column names, fields are comma-separated and may be double-quoted
 * ("" inside), lines end in LF or CRLF, an empty field is NULL, every column is text.
 * Built and registered by stubs/setup.sh. */
#include <sql.h>
#include <sqlext.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct { char state[6]; char msg[512]; int set; } Diag;
typedef struct { Diag diag; char dir[1024]; } Dbc;
typedef struct {
    Diag diag;
    Dbc *dbc;
    int ncols, nrows, row;    /* row: the current row, -1 before the first fetch */
    char **cells;             /* (nrows + 1) * ncols cells, the header first; NULL for an empty field */
    size_t *done;             /* bytes of each column of the current row already given by SQLGetData */
} Stmt;

static SQLRETURN fail(Diag *d, const char *state, const char *fmt, const char *arg)
{
    strcpy(d->state, state);
    snprintf(d->msg, sizeof d->msg, fmt, arg);
    d->set = 1;
    return SQL_ERROR;
}

static void close_cursor(Stmt *s)
{
    for (int i = 0; i < (s->nrows + 1) * s->ncols; i++) free(s->cells[i]);
    free(s->cells); free(s->done);
    s->cells = NULL; s->done = NULL; s->ncols = s->nrows = 0; s->row = -1;
}

/* Parse the CSV text into rows of cells; the first row sets the column count */
#define ADD_CELL(v) do { if (n == cap) cells = realloc(cells, (cap = cap * 2 + 16) * sizeof *cells); cells[n++] = (v); } while (0)
static void parse_csv(Stmt *s, const char *p)
{
    size_t cap = 0, n = 0, len = 0;
    char **cells = NULL, *field = malloc(strlen(p) + 1);
    int col = 0, quoted = 0, any = 0;

    for (;; p++) {
        if (quoted) {
            if (*p == '"' && p[1] == '"') { field[len++] = '"'; p++; }
            else if (*p == '"') quoted = 0;
            else if (*p) field[len++] = *p;
            if (*p) continue;
        }
        if (*p == '"') { quoted = any = 1; continue; }
        if (*p == '\r' && p[1] == '\n') continue;
        if (*p != ',' && *p != '\n' && *p) { field[len++] = *p; any = 1; continue; }

        if (*p == ',' || any || col) {          /* the end of a field; a blank line has none */
            field[len] = '\0';
            if (!s->ncols || col < s->ncols) ADD_CELL(len ? strdup(field) : NULL);   /* a long row's extra fields are dropped */
            col++;
        }
        if (*p != ',' && col) {                 /* the end of a row: a short row's missing fields are NULL */
            if (!s->ncols) s->ncols = col;
            for (; col < s->ncols; col++) ADD_CELL(NULL);
            col = 0;
        }
        len = 0; any = 0;
        if (!*p) break;
    }
    free(field);
    s->cells = cells;
    s->nrows = s->ncols ? (int)(n / s->ncols) - 1 : 0;
    s->done = calloc(s->ncols ? s->ncols : 1, sizeof *s->done);
    s->row = -1;
}

static SQLRETURN put_str(const char *v, SQLPOINTER buf, SQLLEN size, SQLSMALLINT *outlen)
{
    if (outlen) *outlen = (SQLSMALLINT)strlen(v);
    if (buf && size > 0) snprintf(buf, size, "%s", v);
    return (SQLLEN)strlen(v) < size ? SQL_SUCCESS : SQL_SUCCESS_WITH_INFO;
}

SQLRETURN SQL_API SQLAllocHandle(SQLSMALLINT type, SQLHANDLE in, SQLHANDLE *out)
{
    if (type == SQL_HANDLE_ENV) *out = calloc(1, sizeof(Diag));
    else if (type == SQL_HANDLE_DBC) *out = calloc(1, sizeof(Dbc));
    else if (type == SQL_HANDLE_STMT) {
        Stmt *s = calloc(1, sizeof(Stmt));
        s->dbc = in; s->row = -1;
        *out = s;
    } else return SQL_ERROR;
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLFreeHandle(SQLSMALLINT type, SQLHANDLE h)
{
    if (type == SQL_HANDLE_STMT) close_cursor(h);
    free(h);
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLFreeStmt(SQLHSTMT h, SQLUSMALLINT option)
{
    if (option == SQL_CLOSE) close_cursor(h);
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLCloseCursor(SQLHSTMT h) { close_cursor(h); return SQL_SUCCESS; }
SQLRETURN SQL_API SQLSetEnvAttr(SQLHENV h, SQLINTEGER a, SQLPOINTER v, SQLINTEGER l) { return SQL_SUCCESS; }
SQLRETURN SQL_API SQLSetConnectAttr(SQLHDBC h, SQLINTEGER a, SQLPOINTER v, SQLINTEGER l) { return SQL_SUCCESS; }
SQLRETURN SQL_API SQLSetStmtAttr(SQLHSTMT h, SQLINTEGER a, SQLPOINTER v, SQLINTEGER l) { return SQL_SUCCESS; }
SQLRETURN SQL_API SQLDisconnect(SQLHDBC h) { return SQL_SUCCESS; }
SQLRETURN SQL_API SQLMoreResults(SQLHSTMT h) { return SQL_NO_DATA; }
SQLRETURN SQL_API SQLRowCount(SQLHSTMT h, SQLLEN *count) { *count = -1; return SQL_SUCCESS; }

SQLRETURN SQL_API SQLDriverConnect(SQLHDBC h, SQLHWND w, SQLCHAR *in, SQLSMALLINT inlen, SQLCHAR *out,
                                   SQLSMALLINT outmax, SQLSMALLINT *outlen, SQLUSMALLINT completion)
{
    Dbc *d = h;
    char conn[2048];
    snprintf(conn, sizeof conn, "%.*s", inlen == SQL_NTS ? (int)strlen((char *)in) : inlen, (char *)in);

    /* Dbq=<folder>: the folder of the CSV files, with or without a trailing "\" or "/" */
    for (char *p = conn; *p; p++)
        if ((p == conn || p[-1] == ';') && strncasecmp(p, "dbq=", 4) == 0) {
            snprintf(d->dir, sizeof d->dir, "%.*s", (int)strcspn(p + 4, ";"), p + 4);
            size_t n = strlen(d->dir);
            while (n > 1 && (d->dir[n - 1] == '\\' || d->dir[n - 1] == '/')) d->dir[--n] = '\0';
        }
    if (!d->dir[0]) return fail(&d->diag, "08001", "%sNo Dbq (folder) in the connection string", "");
    put_str(conn, out, outmax, outlen);
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLGetInfo(SQLHDBC h, SQLUSMALLINT type, SQLPOINTER value, SQLSMALLINT size, SQLSMALLINT *outlen)
{
    switch (type) {
    case SQL_DRIVER_ODBC_VER: return put_str("03.00", value, size, outlen);
    case SQL_DBMS_NAME: return put_str("CSV", value, size, outlen);
    case SQL_DBMS_VER: case SQL_DRIVER_VER: return put_str("01.00.0000", value, size, outlen);
    case SQL_DRIVER_NAME: return put_str("libcsvodbc.so", value, size, outlen);
    }
    if (value) memset(value, 0, sizeof(SQLUINTEGER));
    if (outlen) *outlen = sizeof(SQLUINTEGER);
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLExecDirect(SQLHSTMT h, SQLCHAR *sql, SQLINTEGER len)
{
    Stmt *s = h;
    char text[2048], name[1024], path[2100], tail[2];
    snprintf(text, sizeof text, "%.*s", len == SQL_NTS ? (int)strlen((char *)sql) : (int)len, (char *)sql);
    close_cursor(s);
    s->diag.set = 0;

    if (sscanf(text, " %*1[Ss]%*1[Ee]%*1[Ll]%*1[Ee]%*1[Cc]%*1[Tt] * %*1[Ff]%*1[Rr]%*1[Oo]%*1[Mm] [%1023[^]]] %1s", name, tail) != 1)
        return fail(&s->diag, "42000", "Only SELECT * FROM [file] is supported: %s", text);

    snprintf(path, sizeof path, "%s/%s", s->dbc->dir, name);
    FILE *f = fopen(path, "rb");
    if (!f) return fail(&s->diag, "42S02", "The CSV file could not be opened: %s", path);
    fseek(f, 0, SEEK_END);
    long size = ftell(f);
    char *data = calloc(size + 1, 1);
    fseek(f, 0, SEEK_SET);
    size = (long)fread(data, 1, size, f);
    fclose(f);
    parse_csv(s, data);
    free(data);
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLNumResultCols(SQLHSTMT h, SQLSMALLINT *count) { *count = ((Stmt *)h)->ncols; return SQL_SUCCESS; }

SQLRETURN SQL_API SQLColAttribute(SQLHSTMT h, SQLUSMALLINT col, SQLUSMALLINT field, SQLPOINTER str,
                                  SQLSMALLINT size, SQLSMALLINT *outlen, SQLLEN *num)
{
    Stmt *s = h;
    if (col < 1 || col > s->ncols) return fail(&s->diag, "07009", "%sInvalid column number", "");
    const char *name = s->cells[col - 1] ? s->cells[col - 1] : "";
    SQLLEN n = 0;
    switch (field) {
    case SQL_DESC_NAME: case SQL_COLUMN_NAME: case SQL_DESC_LABEL: case SQL_DESC_BASE_COLUMN_NAME:
        return put_str(name, str, size, outlen);
    case SQL_DESC_TYPE: case SQL_DESC_CONCISE_TYPE: n = SQL_VARCHAR; break;
    case SQL_DESC_LENGTH: case SQL_DESC_OCTET_LENGTH: case SQL_DESC_DISPLAY_SIZE:
    case SQL_COLUMN_LENGTH: case SQL_COLUMN_PRECISION: case SQL_DESC_PRECISION: n = 255; break;
    case SQL_DESC_NULLABLE: case SQL_COLUMN_NULLABLE: n = SQL_NULLABLE; break;
    case SQL_DESC_SEARCHABLE: n = SQL_PRED_SEARCHABLE; break;
    case SQL_DESC_UNSIGNED: case SQL_DESC_CASE_SENSITIVE: n = SQL_TRUE; break;
    case SQL_DESC_UPDATABLE: n = SQL_ATTR_READONLY; break;
    default:
        if (str) put_str("", str, size, outlen);
    }
    if (num) *num = n;
    return SQL_SUCCESS;
}

SQLRETURN SQL_API SQLFetch(SQLHSTMT h)
{
    Stmt *s = h;
    if (s->row + 1 >= s->nrows) return SQL_NO_DATA;
    s->row++;
    memset(s->done, 0, s->ncols * sizeof *s->done);
    return SQL_SUCCESS;
}

/* One UTF-8 character at p into *cp; a byte that is no UTF-8 stands for itself. Returns the bytes taken */
static int utf8(const unsigned char *p, unsigned *cp)
{
    int n = *p < 0xC0 ? 1 : *p < 0xE0 ? 2 : *p < 0xF0 ? 3 : 4;
    *cp = *p & (0xFF >> (n == 1 ? 0 : n + 1));
    for (int i = 1; i < n; i++) {
        if ((p[i] & 0xC0) != 0x80) { *cp = *p; return 1; }
        *cp = *cp << 6 | (p[i] & 0x3F);
    }
    return n;
}

/* Give the cell as text (SQL_C_WCHAR: UTF-16), in parts when the buffer is too small */
SQLRETURN SQL_API SQLGetData(SQLHSTMT h, SQLUSMALLINT col, SQLSMALLINT ctype, SQLPOINTER buf, SQLLEN size, SQLLEN *ind)
{
    Stmt *s = h;
    if (s->row < 0 || s->row >= s->nrows) return fail(&s->diag, "24000", "%sNo row fetched", "");
    if (col < 1 || col > s->ncols) return fail(&s->diag, "07009", "%sInvalid column number", "");
    const char *v = s->cells[(s->row + 1) * s->ncols + col - 1];
    if (!v) { if (ind) *ind = SQL_NULL_DATA; return SQL_SUCCESS; }

    const unsigned char *p = (const unsigned char *)v + s->done[col - 1];
    if (!*p) return SQL_NO_DATA;
    int wide = ctype == SQL_C_WCHAR, unit = wide ? sizeof(SQLWCHAR) : 1;
    size_t room = buf && size > 0 ? size / unit : 0, k = 0, units = 0;
    unsigned cp;
    for (const unsigned char *q = p; *q; units += wide && cp > 0xFFFF ? 2 : 1) q += wide ? utf8(q, &cp) : 1;
    if (ind) *ind = units * unit;
    while (*p) {
        int n = wide ? utf8(p, &cp) : 1, need = wide && cp > 0xFFFF ? 2 : 1;
        if (k + need >= room) break;
        if (!wide) ((char *)buf)[k++] = *p;
        else if (need == 2) { ((SQLWCHAR *)buf)[k++] = 0xD7C0 + (cp >> 10); ((SQLWCHAR *)buf)[k++] = 0xDC00 + (cp & 0x3FF); }
        else ((SQLWCHAR *)buf)[k++] = cp;
        p += n;
    }
    if (room && wide) ((SQLWCHAR *)buf)[k] = 0;
    else if (room) ((char *)buf)[k] = 0;
    s->done[col - 1] = p - (const unsigned char *)v;
    if (!*p) return SQL_SUCCESS;
    strcpy(s->diag.state, "01004"); strcpy(s->diag.msg, "String data, right truncated"); s->diag.set = 1;
    return SQL_SUCCESS_WITH_INFO;
}

/* The handle's error, once (ODBC 2's error call, which unixODBC asks a driver that has no diagnostic fields) */
SQLRETURN SQL_API SQLError(SQLHENV env, SQLHDBC dbc, SQLHSTMT stmt, SQLCHAR *state, SQLINTEGER *native,
                           SQLCHAR *msg, SQLSMALLINT size, SQLSMALLINT *outlen)
{
    Diag *d = stmt ? stmt : dbc ? dbc : env;   /* every handle starts with its Diag */
    if (!d || !d->set) return SQL_NO_DATA;
    d->set = 0;
    if (state) strcpy((char *)state, d->state);
    if (native) *native = 0;
    return put_str(d->msg, msg, size, outlen);
}
