/*
 * accessodbc.c - stands in for the Microsoft Access ODBC driver
 * ("Microsoft Access Driver (*.mdb)") and the Jet engine behind it, which
 * clsDBAccess reaches through System.Data.Odbc with
 * "driver={Microsoft Access Driver (*.mdb)};dbq=<file>".
 *
 * Each .mdb file is a SQLite database.  This is a small unixODBC driver
 * over Debian's SQLite ODBC driver (libsqlite3odbc.so): it is linked
 * against it, so the driver manager finds every ODBC call not defined here
 * in that library.  What is done here:
 *  - SQLDriverConnect(W): DBQ=<file> (backslashes allowed) becomes the
 *    SQLite driver's Database=<file>.  A zero-byte file is an empty
 *    database.
 *  - SQLExecDirect(W), SQLPrepare(W): the Jet SQL that SQLite lacks is
 *    carried out as Jet would:
 *      ALTER TABLE t ALTER [COLUMN] <definition>, and
 *      ALTER TABLE t ADD [COLUMN] <definition> with Not Null, UNIQUE or
 *      PRIMARY KEY, by rebuilding the table (new table with the new
 *      definition, rows copied, old one dropped, new one renamed, its
 *      indexes made again), all or nothing;
 *      the Jet type word LONG (Long Integer) is stored as INTEGER in
 *      column definitions, so numbers come back as numbers.
 *    Everything else goes to SQLite unchanged.
 *  - Text: the SQLite driver stores UTF-8 and has no W calls.  The program
 *    uses only W calls (UTF-16), and unixODBC would convert them through
 *    the locale's code page (Shift-JIS here), byte by byte for the
 *    connection string.  So the W calls the program makes are defined
 *    here, converting between UTF-16 and UTF-8 (see "the other W calls");
 *    data values are converted by the SQLite driver itself (SQL_C_WCHAR).
 *  - SQLAllocHandle/SQLAllocStmt/SQLFreeHandle/SQLFreeStmt, only to know
 *    the connection of a statement (the rebuild needs a second statement).
 */
#include <dlfcn.h>
#include <pthread.h>
#include <stdlib.h>
#include <string.h>
#include <sql.h>
#include <sqlext.h>

#ifndef SQLITE_DRIVER
#define SQLITE_DRIVER "libsqlite3odbc.so"
#endif

#define TMP_TABLE "jet_rebuild_tmp"

/* ---- the SQLite driver's own functions ---- */

static void *real(const char *name)
{
    static void *lib;

    if (lib == NULL)
        lib = dlopen(SQLITE_DRIVER, RTLD_NOW);
    return lib ? dlsym(lib, name) : NULL;
}

#define REAL(name, args) \
    static SQLRETURN (*real_##name) args; \
    if (real_##name == NULL) \
        *(void **)&real_##name = real(#name)

static void close_cursor(SQLHSTMT stmt)
{
    REAL(SQLFreeStmt, (SQLHSTMT, SQLUSMALLINT));

    real_SQLFreeStmt(stmt, SQL_CLOSE);
}

static SQLRETURN exec_sql(SQLHSTMT stmt, const char *sql)
{
    REAL(SQLExecDirect, (SQLHSTMT, SQLCHAR *, SQLINTEGER));

    close_cursor(stmt);
    return real_SQLExecDirect(stmt, (SQLCHAR *)sql, SQL_NTS);
}

/* ---- small helpers ---- */

struct str {
    char *s;
    size_t len, cap;
};

static void put(struct str *b, const char *s, size_t n)
{
    if (b->len + n + 1 > b->cap) {
        b->cap = (b->len + n + 1) * 2;
        b->s = realloc(b->s, b->cap);
    }
    memcpy(b->s + b->len, s, n);
    b->len += n;
    b->s[b->len] = '\0';
}

static void puts_(struct str *b, const char *s)
{
    put(b, s, strlen(s));
}

static int lower(int c)
{
    return c >= 'A' && c <= 'Z' ? c + 'a' - 'A' : c;
}

static int same(const char *a, size_t n, const char *b)
{
    size_t i;

    if (strlen(b) != n)
        return 0;
    for (i = 0; i < n; i++)
        if (lower((unsigned char)a[i]) != lower((unsigned char)b[i]))
            return 0;
    return 1;
}

/* UTF-16 (SQLWCHAR) to a malloc'd UTF-8 string. */
static char *from_w(const SQLWCHAR *w, SQLINTEGER len)
{
    struct str b = { 0 };
    SQLINTEGER i;

    if (len == SQL_NTS)
        for (len = 0; w[len]; len++)
            ;
    put(&b, "", 0);
    for (i = 0; i < len; i++) {
        unsigned long c = w[i];
        char u[4];
        int n;

        if (c >= 0xD800 && c < 0xDC00 && i + 1 < len && w[i + 1] >= 0xDC00 && w[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) {
            u[0] = c;
            n = 1;
        } else if (c < 0x800) {
            u[0] = 0xC0 | (c >> 6);
            u[1] = 0x80 | (c & 0x3F);
            n = 2;
        } else if (c < 0x10000) {
            u[0] = 0xE0 | (c >> 12);
            u[1] = 0x80 | ((c >> 6) & 0x3F);
            u[2] = 0x80 | (c & 0x3F);
            n = 3;
        } else {
            u[0] = 0xF0 | (c >> 18);
            u[1] = 0x80 | ((c >> 12) & 0x3F);
            u[2] = 0x80 | ((c >> 6) & 0x3F);
            u[3] = 0x80 | (c & 0x3F);
            n = 4;
        }
        put(&b, u, n);
    }
    return b.s;
}

/*
 * UTF-8 to UTF-16 into w (room for max units, NUL included when max > 0).
 * Returns the number of units the whole text needs, without the NUL.
 */
static SQLINTEGER to_w(const char *s, SQLWCHAR *w, SQLINTEGER max)
{
    const unsigned char *p = (const unsigned char *)s;
    SQLINTEGER n = 0, cut = -1;

    while (*p) {
        unsigned long c = *p++;
        int more = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;

        if (more)
            c &= 0x3F >> more;
        for (; more && (*p & 0xC0) == 0x80; more--)
            c = (c << 6) | (*p++ & 0x3F);
        if (cut < 0 && n + (c >= 0x10000 ? 2 : 1) >= max)
            cut = n;                    /* no room for it and the NUL */
        if (c >= 0x10000) {
            if (cut < 0) {
                w[n] = 0xD800 + ((c - 0x10000) >> 10);
                w[n + 1] = 0xDC00 + ((c - 0x10000) & 0x3FF);
            }
            n += 2;
        } else {
            if (cut < 0)
                w[n] = c;
            n++;
        }
    }
    if (max > 0)
        w[cut < 0 ? n : cut] = 0;
    return n;
}

/* ---- which connection a statement belongs to ---- */

struct link {
    SQLHSTMT stmt;
    SQLHDBC dbc;
    struct link *next;
};

static struct link *links;
static pthread_mutex_t links_lock = PTHREAD_MUTEX_INITIALIZER;

static void remember(SQLHSTMT stmt, SQLHDBC dbc)
{
    struct link *l = malloc(sizeof *l);

    l->stmt = stmt;
    l->dbc = dbc;
    pthread_mutex_lock(&links_lock);
    l->next = links;
    links = l;
    pthread_mutex_unlock(&links_lock);
}

static void forget(SQLHSTMT stmt)
{
    struct link **p, *l;

    pthread_mutex_lock(&links_lock);
    for (p = &links; *p; p = &(*p)->next)
        if ((*p)->stmt == stmt) {
            l = *p;
            *p = l->next;
            free(l);
            break;
        }
    pthread_mutex_unlock(&links_lock);
}

static SQLHDBC dbc_of(SQLHSTMT stmt)
{
    struct link *l;
    SQLHDBC dbc = NULL;

    pthread_mutex_lock(&links_lock);
    for (l = links; l; l = l->next)
        if (l->stmt == stmt) {
            dbc = l->dbc;
            break;
        }
    pthread_mutex_unlock(&links_lock);
    return dbc;
}

/* The last message read on each handle (see SQLGetDiagRecW). */
struct diag {
    SQLHANDLE h;
    char state[6];
    SQLINTEGER native;
    char msg[1024];
};

static struct diag diags[16];
static int next_diag;

static struct diag *find_diag(SQLHANDLE h)
{
    int i;

    for (i = 0; i < 16; i++)
        if (diags[i].h == h)
            return &diags[i];
    return NULL;
}

static void forget_diag(SQLHANDLE h)
{
    struct diag *d;

    pthread_mutex_lock(&links_lock);
    if ((d = find_diag(h)) != NULL)
        d->h = NULL;
    pthread_mutex_unlock(&links_lock);
}

SQLRETURN SQL_API SQLAllocHandle(SQLSMALLINT type, SQLHANDLE in, SQLHANDLE *out)
{
    SQLRETURN rc;
    REAL(SQLAllocHandle, (SQLSMALLINT, SQLHANDLE, SQLHANDLE *));

    rc = real_SQLAllocHandle(type, in, out);
    if (SQL_SUCCEEDED(rc) && type == SQL_HANDLE_STMT)
        remember(*out, in);
    return rc;
}

SQLRETURN SQL_API SQLAllocStmt(SQLHDBC dbc, SQLHSTMT *stmt)
{
    SQLRETURN rc;
    REAL(SQLAllocStmt, (SQLHDBC, SQLHSTMT *));

    rc = real_SQLAllocStmt(dbc, stmt);
    if (SQL_SUCCEEDED(rc))
        remember(*stmt, dbc);
    return rc;
}

SQLRETURN SQL_API SQLFreeHandle(SQLSMALLINT type, SQLHANDLE h)
{
    REAL(SQLFreeHandle, (SQLSMALLINT, SQLHANDLE));

    if (type == SQL_HANDLE_STMT)
        forget(h);
    forget_diag(h);
    return real_SQLFreeHandle(type, h);
}

SQLRETURN SQL_API SQLFreeStmt(SQLHSTMT stmt, SQLUSMALLINT option)
{
    REAL(SQLFreeStmt, (SQLHSTMT, SQLUSMALLINT));

    if (option == SQL_DROP) {
        forget(stmt);
        forget_diag(stmt);
    }
    return real_SQLFreeStmt(stmt, option);
}

/* ---- connecting ---- */

/* "dbq=C:\x\a.mdb" becomes "Database=C:/x/a.mdb"; other pairs stay. */
static char *connect_string(const char *in)
{
    struct str b = { 0 };
    const char *p = in;

    put(&b, "", 0);
    while (*p) {
        const char *key, *eq, *val, *end;
        size_t klen;

        while (*p == ';' || *p == ' ')
            p++;
        if (*p == '\0')
            break;
        key = p;
        eq = strchr(p, '=');
        if (eq == NULL) {
            puts_(&b, p);
            break;
        }
        val = eq + 1;
        end = *val == '{' ? strchr(val, '}') : NULL;
        end = strchr(end ? end : val, ';');
        if (end == NULL)
            end = val + strlen(val);
        for (klen = eq - key; klen > 0 && key[klen - 1] == ' '; klen--)
            ;
        if (b.len > 0)
            puts_(&b, ";");
        if (same(key, klen, "dbq")) {
            const char *v = val, *ve = end;

            if (*v == '{' && ve > v + 1 && ve[-1] == '}') {
                v++;
                ve--;
            }
            puts_(&b, "Database=");
            for (; v < ve; v++)
                put(&b, *v == '\\' ? "/" : v, 1);
        } else {
            put(&b, key, end - key);
        }
        p = end;
    }
    return b.s;
}

/* in is UTF-8 and NUL-terminated. */
static SQLRETURN driver_connect(SQLHDBC dbc, SQLHWND hwnd, const char *in, SQLCHAR *out,
                                SQLSMALLINT outmax, SQLSMALLINT *outlen, SQLUSMALLINT completion)
{
    char *conn = connect_string(in);
    SQLRETURN rc;
    REAL(SQLDriverConnect, (SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                            SQLSMALLINT, SQLSMALLINT *, SQLUSMALLINT));

    rc = real_SQLDriverConnect(dbc, hwnd, (SQLCHAR *)conn, SQL_NTS, out, outmax, outlen,
                               completion);
    free(conn);
    return rc;
}

SQLRETURN SQL_API SQLDriverConnect(SQLHDBC dbc, SQLHWND hwnd, SQLCHAR *in, SQLSMALLINT inlen,
                                   SQLCHAR *out, SQLSMALLINT outmax, SQLSMALLINT *outlen,
                                   SQLUSMALLINT completion)
{
    struct str b = { 0 };
    SQLRETURN rc;

    put(&b, (const char *)in, inlen == SQL_NTS ? strlen((const char *)in) : (size_t)inlen);
    rc = driver_connect(dbc, hwnd, b.s, out, outmax, outlen, completion);
    free(b.s);
    return rc;
}

/* ---- reading Jet SQL ---- */

struct tok {
    const char *p;
    size_t n;
};

static int word_char(int c)
{
    return (c >= 'a' && c <= 'z') || (c >= 'A' && c <= 'Z') || (c >= '0' && c <= '9')
        || c == '_' || c >= 0x80;
}

/* Reads the token at s (before end); t->n is 0 at the end. */
static const char *next_tok(const char *s, const char *end, struct tok *t)
{
    for (;;) {
        while (s < end && (*s == ' ' || *s == '\t' || *s == '\r' || *s == '\n'))
            s++;
        if (s + 1 < end && s[0] == '-' && s[1] == '-') {
            while (s < end && *s != '\n')
                s++;
        } else if (s + 1 < end && s[0] == '/' && s[1] == '*') {
            for (s += 2; s + 1 < end && !(s[0] == '*' && s[1] == '/'); s++)
                ;
            s = s + 2 < end ? s + 2 : end;
        } else {
            break;
        }
    }
    t->p = s;
    if (s >= end) {
        t->n = 0;
        return s;
    }
    if (*s == '\'' || *s == '"' || *s == '`' || *s == '[') {
        char close = *s == '[' ? ']' : *s;

        for (s++; s < end; s++)
            if (*s == close) {
                if (close != ']' && s + 1 < end && s[1] == close)
                    s++;
                else
                    break;
            }
        s = s < end ? s + 1 : end;
    } else if (word_char((unsigned char)*s)) {
        while (s < end && word_char((unsigned char)*s))
            s++;
    } else {
        s++;
    }
    t->n = s - t->p;
    return s;
}

static int is(const struct tok *t, const char *word)
{
    return same(t->p, t->n, word);
}

/* A name without its quotes, malloc'd. */
static char *unquote(const struct tok *t)
{
    struct str b = { 0 };
    const char *p = t->p, *e = t->p + t->n;

    put(&b, "", 0);
    if (t->n >= 2 && (*p == '"' || *p == '`' || *p == '[' || *p == '\'')) {
        char close = *p == '[' ? ']' : *p;

        for (p++, e--; p < e; p++) {
            put(&b, p, 1);
            if (*p == close && p + 1 < e && p[1] == close)
                p++;
        }
    } else {
        put(&b, p, t->n);
    }
    return b.s;
}

static int is_constraint(const struct tok *t)
{
    return is(t, "constraint") || is(t, "primary") || is(t, "unique") || is(t, "check")
        || is(t, "foreign");
}

/* Copies the column definition s..end, with the type word LONG as INTEGER. */
static void put_def(struct str *b, const char *s, const char *end)
{
    struct tok name, type;
    const char *p = next_tok(s, end, &name);

    next_tok(p, end, &type);
    if (name.n > 0 && !is_constraint(&name) && is(&type, "long")) {
        put(b, s, type.p - s);
        puts_(b, "integer");
        put(b, type.p + type.n, end - (type.p + type.n));
    } else {
        put(b, s, end - s);
    }
}

/* Does s..end have the word (followed by the word next, unless NULL)? */
static int has_words(const char *s, const char *end, const char *word, const char *next)
{
    struct tok t, u;
    const char *p = next_tok(s, end, &t);

    for (; t.n > 0; t = u) {
        p = next_tok(p, end, &u);
        if (is(&t, word) && (next == NULL || is(&u, next)))
            return 1;
    }
    return 0;
}

/* The items of "( item, item, ... )"; open points at the '('. */
struct items {
    const char *start[256], *end[256];
    int n;
    const char *close;          /* the ')' */
};

static int split_items(const char *open, const char *end, struct items *it)
{
    struct tok t;
    const char *p = open + 1, *item = p;
    int depth = 1;

    it->n = 0;
    while (depth > 0) {
        p = next_tok(p, end, &t);
        if (t.n == 0 || it->n == 256)
            return 0;
        if (t.n == 1 && *t.p == '(')
            depth++;
        if ((t.n == 1 && *t.p == ')' && --depth == 0) || (depth == 1 && t.n == 1 && *t.p == ',')) {
            it->start[it->n] = item;
            it->end[it->n++] = t.p;
            item = p;
            if (depth == 0)
                it->close = t.p;
        }
    }
    return 1;
}

/* ---- carrying out ALTER COLUMN / ADD COLUMN by rebuilding the table ---- */

/* Reads text column col of the current row, malloc'd (NULL when null). */
static char *get_text(SQLHSTMT h, SQLUSMALLINT col)
{
    struct str b = { 0 };
    char chunk[4096];
    SQLLEN ind;
    SQLRETURN rc;
    REAL(SQLGetData, (SQLHSTMT, SQLUSMALLINT, SQLSMALLINT, SQLPOINTER, SQLLEN, SQLLEN *));

    for (;;) {
        rc = real_SQLGetData(h, col, SQL_C_CHAR, chunk, sizeof chunk, &ind);
        if (!SQL_SUCCEEDED(rc) || ind == SQL_NULL_DATA)
            break;
        put(&b, chunk, (ind == SQL_NO_TOTAL || ind >= (SQLLEN)sizeof chunk)
            ? sizeof chunk - 1 : (size_t)ind);
        if (rc == SQL_SUCCESS)
            break;
    }
    return b.s;
}

/* s between quote characters, a quote inside doubled */
static void put_quoted(struct str *b, const char *s, const char *quote)
{
    puts_(b, quote);
    for (; *s; s++) {
        put(b, s, 1);
        if (*s == *quote)
            put(b, s, 1);
    }
    puts_(b, quote);
}

/* The value a NOT NULL column gets where it had none: 0, or '' for text. */
static const char *empty_value(const char *def, const char *end)
{
    struct tok name, type;
    char *w;
    const char *v = "''";

    next_tok(next_tok(def, end, &name), end, &type);
    if (type.n == 0 || !word_char((unsigned char)*type.p) || is(&type, "not")
        || is(&type, "null") || is_constraint(&type) || is(&type, "default"))
        return v;
    w = unquote(&type);
    for (char *c = w; *c; c++)
        *c = lower((unsigned char)*c);
    if (strstr(w, "int") || strstr(w, "real") || strstr(w, "floa") || strstr(w, "doub")
        || !(strstr(w, "char") || strstr(w, "clob") || strstr(w, "text") || strstr(w, "blob")))
        v = "0";
    free(w);
    return v;
}

/*
 * Carries out ALTER TABLE <table> ALTER|ADD COLUMN <def> (def already with
 * its type word rewritten) on stmt, by rebuilding the table inside a
 * savepoint.  A failing step leaves its error on stmt, and nothing changed.
 */
static SQLRETURN rebuild(SQLHSTMT stmt, const struct tok *table, int add, const char *def)
{
    const char *def_end = def + strlen(def);
    struct str q = { 0 }, create = { 0 }, cols = { 0 }, vals = { 0 };
    struct tok newname, t;
    struct items it;
    char *name = NULL, *sql = NULL, *col;
    char *extra[64];
    int i, nextra = 0, found = -1, last = -1;
    SQLHDBC dbc = dbc_of(stmt);
    SQLHSTMT h = NULL;
    SQLRETURN rc = SQL_ERROR;
    REAL(SQLAllocHandle, (SQLSMALLINT, SQLHANDLE, SQLHANDLE *));
    REAL(SQLFreeHandle, (SQLSMALLINT, SQLHANDLE));
    REAL(SQLFetch, (SQLHSTMT));

    next_tok(def, def_end, &newname);
    col = unquote(&newname);
    if (dbc == NULL || !SQL_SUCCEEDED(real_SQLAllocHandle(SQL_HANDLE_STMT, dbc, &h)))
        goto done;

    /* the table as SQLite keeps it, and its indexes and triggers */
    {
        char *tname = unquote(table);

        puts_(&q, "SELECT name, sql FROM sqlite_master WHERE type = 'table' AND lower(name) = lower(");
        put_quoted(&q, tname, "'");
        puts_(&q, ")");
        free(tname);
    }
    if (SQL_SUCCEEDED(exec_sql(h, q.s)) && SQL_SUCCEEDED(real_SQLFetch(h))) {
        name = get_text(h, 1);
        sql = get_text(h, 2);
    }
    if (name == NULL || sql == NULL) {          /* let SQLite say "no such table" */
        q.len = 0;
        puts_(&q, "SELECT 1 FROM ");
        put(&q, table->p, table->n);
        rc = exec_sql(stmt, q.s);
        if (SQL_SUCCEEDED(rc))
            rc = SQL_ERROR;
        goto done;
    }
    q.len = 0;
    puts_(&q, "SELECT sql FROM sqlite_master WHERE type IN ('index', 'trigger') "
          "AND sql IS NOT NULL AND tbl_name = ");
    put_quoted(&q, name, "'");
    if (SQL_SUCCEEDED(exec_sql(h, q.s)))
        while (nextra < 64 && SQL_SUCCEEDED(real_SQLFetch(h)))
            extra[nextra++] = get_text(h, 1);
    close_cursor(h);

    /* its column list */
    {
        const char *p = sql, *end = sql + strlen(sql);

        do
            p = next_tok(p, end, &t);
        while (t.n > 0 && !(t.n == 1 && *t.p == '('));
        if (t.n == 0 || !split_items(t.p, end, &it))
            goto done;
    }
    for (i = 0; i < it.n; i++) {
        struct tok c;
        char *cname;

        next_tok(it.start[i], it.end[i], &c);
        if (c.n == 0 || is_constraint(&c))
            continue;
        last = i;
        cname = unquote(&c);
        if (same(cname, strlen(cname), col))
            found = i;
        free(cname);
    }
    if (add ? found >= 0 : found < 0) {         /* let SQLite name the problem */
        q.len = 0;
        if (add) {
            puts_(&q, "ALTER TABLE ");
            put_quoted(&q, name, "\"");
            puts_(&q, " ADD COLUMN ");
            puts_(&q, def);
        } else {
            puts_(&q, "SELECT ");
            put(&q, newname.p, newname.n);
            puts_(&q, " FROM ");
            put_quoted(&q, name, "\"");
        }
        rc = exec_sql(stmt, q.s);
        if (SQL_SUCCEEDED(rc) && !add)
            rc = SQL_ERROR;
        goto done;
    }

    /* the new table, and the copy of the rows */
    puts_(&create, "CREATE TABLE " TMP_TABLE " (");
    for (i = 0; i < it.n; i++) {
        struct tok c;

        next_tok(it.start[i], it.end[i], &c);
        if (i > 0)
            puts_(&create, ",");
        if (i == found) {
            put(&create, " ", 1);
            puts_(&create, def);
            if (has_words(it.start[i], it.end[i], "primary", NULL)
                && !has_words(def, def_end, "primary", NULL))
                puts_(&create, " PRIMARY KEY");
            put(&create, " ", 1);
        } else {
            put(&create, it.start[i], it.end[i] - it.start[i]);
        }
        if (is_constraint(&c))
            continue;
        if (cols.len > 0) {
            puts_(&cols, ", ");
            puts_(&vals, ", ");
        }
        put(&cols, c.p, c.n);
        if (i == found && has_words(def, def_end, "not", "null")) {
            puts_(&vals, "COALESCE(");
            put(&vals, c.p, c.n);
            puts_(&vals, ", ");
            puts_(&vals, empty_value(def, def_end));
            puts_(&vals, ")");
        } else {
            put(&vals, c.p, c.n);
        }
        if (add && i == last) {                 /* the new column after the last one */
            puts_(&create, ", ");
            puts_(&create, def);
            if (has_words(def, def_end, "not", "null")) {
                puts_(&cols, ", ");
                put(&cols, newname.p, newname.n);
                puts_(&vals, ", ");
                puts_(&vals, empty_value(def, def_end));
            }
        }
    }
    puts_(&create, ")");
    puts_(&create, it.close + 1);

    /* run it */
    if (!SQL_SUCCEEDED(exec_sql(h, "SAVEPOINT jet_rebuild")))
        goto done;
    rc = exec_sql(stmt, create.s);
    if (SQL_SUCCEEDED(rc)) {
        q.len = 0;
        puts_(&q, "INSERT INTO " TMP_TABLE " (");
        puts_(&q, cols.s);
        puts_(&q, ") SELECT ");
        puts_(&q, vals.s);
        puts_(&q, " FROM ");
        put_quoted(&q, name, "\"");
        rc = exec_sql(stmt, q.s);
    }
    if (SQL_SUCCEEDED(rc)) {
        q.len = 0;
        puts_(&q, "DROP TABLE ");
        put_quoted(&q, name, "\"");
        rc = exec_sql(stmt, q.s);
    }
    if (SQL_SUCCEEDED(rc)) {
        q.len = 0;
        puts_(&q, "ALTER TABLE " TMP_TABLE " RENAME TO ");
        put_quoted(&q, name, "\"");
        rc = exec_sql(stmt, q.s);
    }
    for (i = 0; i < nextra && SQL_SUCCEEDED(rc); i++)
        rc = exec_sql(stmt, extra[i]);
    if (!SQL_SUCCEEDED(rc))
        exec_sql(h, "ROLLBACK TO jet_rebuild");
    exec_sql(h, "RELEASE jet_rebuild");

done:
    if (h)
        real_SQLFreeHandle(SQL_HANDLE_STMT, h);
    for (i = 0; i < nextra; i++)
        free(extra[i]);
    free(q.s);
    free(create.s);
    free(cols.s);
    free(vals.s);
    free(name);
    free(sql);
    free(col);
    return rc;
}

/*
 * Looks at one statement.  Returns 0 for "send as it is"; otherwise fills
 * out with the statement to send, and for a rebuild sets *table and *add.
 */
enum { AS_IS, REWRITTEN, REBUILD };

static int jet_sql(const char *sql, struct str *out, struct tok *table, int *add)
{
    const char *end = sql + strlen(sql), *p;
    struct tok t;

    p = next_tok(sql, end, &t);
    if (is(&t, "create")) {
        struct items it;
        int i;

        do
            p = next_tok(p, end, &t);
        while (t.n > 0 && !(t.n == 1 && *t.p == '(') && !is(&t, "as") && !is(&t, "index")
               && !is(&t, "view") && !is(&t, "trigger"));
        if (t.n != 1 || *t.p != '(' || !split_items(t.p, end, &it))
            return AS_IS;
        put(out, sql, t.p + 1 - sql);
        for (i = 0; i < it.n; i++) {
            if (i > 0)
                puts_(out, ",");
            put_def(out, it.start[i], it.end[i]);
        }
        puts_(out, it.close);
        return REWRITTEN;
    }
    if (!is(&t, "alter"))
        return AS_IS;
    p = next_tok(p, end, &t);
    if (!is(&t, "table"))
        return AS_IS;
    p = next_tok(p, end, table);
    p = next_tok(p, end, &t);
    if (t.n == 1 && *t.p == '.') {              /* schema.table */
        p = next_tok(p, end, table);
        p = next_tok(p, end, &t);
    }
    if (!is(&t, "add") && !is(&t, "alter"))
        return AS_IS;
    *add = is(&t, "add");
    {
        const char *q = p;

        q = next_tok(q, end, &t);
        if (is(&t, "column"))
            p = q;
        else if (is(&t, "constraint") || (*add && is_constraint(&t)))
            return AS_IS;
    }
    while (end > p && (end[-1] == ';' || end[-1] == ' ' || end[-1] == '\t'
                       || end[-1] == '\r' || end[-1] == '\n'))
        end--;
    while (p < end && (*p == ' ' || *p == '\t' || *p == '\r' || *p == '\n'))
        p++;
    if (*add && !has_words(p, end, "not", "null") && !has_words(p, end, "unique", NULL)
        && !has_words(p, end, "primary", NULL)) {
        struct str def = { 0 };

        put_def(&def, p, end);
        put(out, sql, p - sql);
        puts_(out, def.s);
        puts_(out, end);
        free(def.s);
        return REWRITTEN;
    }
    put_def(out, p, end);                       /* out holds the definition */
    return REBUILD;
}

static SQLRETURN exec_jet(SQLHSTMT stmt, const char *sql)
{
    struct str out = { 0 };
    struct tok table;
    int add = 0;
    SQLRETURN rc;

    forget_diag(stmt);
    switch (jet_sql(sql, &out, &table, &add)) {
    case REWRITTEN:
        rc = exec_sql(stmt, out.s);
        break;
    case REBUILD:
        rc = rebuild(stmt, &table, add, out.s);
        break;
    default:
        rc = exec_sql(stmt, sql);
    }
    free(out.s);
    return rc;
}

static SQLRETURN prepare_jet(SQLHSTMT stmt, const char *sql)
{
    struct str out = { 0 };
    struct tok table;
    int add = 0;
    SQLRETURN rc;
    REAL(SQLPrepare, (SQLHSTMT, SQLCHAR *, SQLINTEGER));

    forget_diag(stmt);
    if (jet_sql(sql, &out, &table, &add) == REWRITTEN)
        sql = out.s;
    rc = real_SQLPrepare(stmt, (SQLCHAR *)sql, SQL_NTS);
    free(out.s);
    return rc;
}

static char *copy_text(SQLCHAR *text, SQLINTEGER len)
{
    struct str b = { 0 };

    put(&b, (const char *)text, len == SQL_NTS ? strlen((const char *)text) : (size_t)len);
    return b.s;
}

SQLRETURN SQL_API SQLExecDirect(SQLHSTMT stmt, SQLCHAR *text, SQLINTEGER len)
{
    char *sql = copy_text(text, len);
    SQLRETURN rc = exec_jet(stmt, sql);

    free(sql);
    return rc;
}

SQLRETURN SQL_API SQLExecDirectW(SQLHSTMT stmt, SQLWCHAR *text, SQLINTEGER len)
{
    char *sql = from_w(text, len);
    SQLRETURN rc = exec_jet(stmt, sql);

    free(sql);
    return rc;
}

SQLRETURN SQL_API SQLPrepare(SQLHSTMT stmt, SQLCHAR *text, SQLINTEGER len)
{
    char *sql = copy_text(text, len);
    SQLRETURN rc = prepare_jet(stmt, sql);

    free(sql);
    return rc;
}

SQLRETURN SQL_API SQLPrepareW(SQLHSTMT stmt, SQLWCHAR *text, SQLINTEGER len)
{
    char *sql = from_w(text, len);
    SQLRETURN rc = prepare_jet(stmt, sql);

    free(sql);
    return rc;
}


/*
 * ---- the other W calls ----
 * A driver with SQLDriverConnectW is taken by the driver manager for a
 * Unicode driver: it then makes no conversions and wants a W form of every
 * call that has one.  (Without SQLDriverConnectW it converts the
 * connection string byte by byte, which loses any Japanese in the path.)
 * So each W call System.Data.Odbc makes for the program is here: text goes
 * to SQLite as UTF-8 and comes back as UTF-16; the rest goes straight
 * through.
 */

/* UTF-8 text into out as UTF-16.  max and *len count bytes (bytes = 1)
 * or characters; a cut gives SQL_SUCCESS_WITH_INFO. */
static SQLRETURN give_w(SQLRETURN rc, const char *text, SQLPOINTER out, SQLLEN max, int bytes,
                        SQLLEN *len)
{
    SQLLEN room = bytes ? max / (SQLLEN)sizeof(SQLWCHAR) : max, n;

    *len = 0;
    if (!SQL_SUCCEEDED(rc))
        return rc;
    n = to_w(text, out, out ? room : 0);
    if (out && n >= room)
        rc = SQL_SUCCESS_WITH_INFO;
    *len = bytes ? n * (SQLLEN)sizeof(SQLWCHAR) : n;
    return rc;
}

/* A W argument as UTF-8 (NULL stays NULL); len counts characters. */
static char *arg(SQLWCHAR *w, SQLINTEGER len)
{
    return w ? from_w(w, len) : NULL;
}

static int listed(int value, const int *list)
{
    for (; *list; list++)
        if (*list == value)
            return 1;
    return 0;
}

static const int text_fields[] = {
    SQL_COLUMN_NAME, SQL_DESC_NAME, SQL_DESC_LABEL, SQL_DESC_BASE_COLUMN_NAME,
    SQL_DESC_BASE_TABLE_NAME, SQL_DESC_TABLE_NAME, SQL_DESC_SCHEMA_NAME,
    SQL_DESC_CATALOG_NAME, SQL_DESC_TYPE_NAME, SQL_DESC_LOCAL_TYPE_NAME,
    SQL_DESC_LITERAL_PREFIX, SQL_DESC_LITERAL_SUFFIX, 0
};
static const int text_infos[] = {
    SQL_ACCESSIBLE_PROCEDURES, SQL_ACCESSIBLE_TABLES, SQL_CATALOG_NAME,
    SQL_CATALOG_NAME_SEPARATOR, SQL_CATALOG_TERM, SQL_COLLATION_SEQ, SQL_COLUMN_ALIAS,
    SQL_DATA_SOURCE_NAME, SQL_DATA_SOURCE_READ_ONLY, SQL_DATABASE_NAME, SQL_DBMS_NAME,
    SQL_DBMS_VER, SQL_DESCRIBE_PARAMETER, SQL_DM_VER, SQL_DRIVER_NAME, SQL_DRIVER_ODBC_VER,
    SQL_DRIVER_VER, SQL_EXPRESSIONS_IN_ORDERBY, SQL_IDENTIFIER_QUOTE_CHAR, SQL_INTEGRITY,
    SQL_KEYWORDS, SQL_LIKE_ESCAPE_CLAUSE, SQL_MAX_ROW_SIZE_INCLUDES_LONG, SQL_MULT_RESULT_SETS,
    SQL_MULTIPLE_ACTIVE_TXN, SQL_NEED_LONG_DATA_LEN, SQL_ODBC_VER,
    SQL_ORDER_BY_COLUMNS_IN_SELECT, SQL_OUTER_JOINS, SQL_PROCEDURE_TERM, SQL_PROCEDURES,
    SQL_ROW_UPDATES, SQL_SCHEMA_TERM, SQL_SEARCH_PATTERN_ESCAPE, SQL_SERVER_NAME,
    SQL_SPECIAL_CHARACTERS, SQL_TABLE_TERM, SQL_USER_NAME, SQL_XOPEN_CLI_YEAR, 0
};
static const int text_diags[] = {
    SQL_DIAG_SQLSTATE, SQL_DIAG_MESSAGE_TEXT, SQL_DIAG_DYNAMIC_FUNCTION, SQL_DIAG_CLASS_ORIGIN,
    SQL_DIAG_SUBCLASS_ORIGIN, SQL_DIAG_CONNECTION_NAME, SQL_DIAG_SERVER_NAME, 0
};
static const int text_attrs[] = {
    SQL_ATTR_CURRENT_CATALOG, SQL_ATTR_TRACEFILE, SQL_ATTR_TRANSLATE_LIB, 0
};

SQLRETURN SQL_API SQLDriverConnectW(SQLHDBC dbc, SQLHWND hwnd, SQLWCHAR *in, SQLSMALLINT inlen,
                                    SQLWCHAR *out, SQLSMALLINT outmax, SQLSMALLINT *outlen,
                                    SQLUSMALLINT completion)
{
    char *conn = from_w(in, inlen), buf[4096] = "";
    SQLSMALLINT n = 0;
    SQLLEN w;
    SQLRETURN rc;

    /* (not through SQLDriverConnect: that name is the driver manager's here) */
    rc = give_w(driver_connect(dbc, hwnd, conn, (SQLCHAR *)buf, sizeof buf, &n, completion),
                buf, out, outmax, 0, &w);
    if (outlen && SQL_SUCCEEDED(rc))
        *outlen = w;
    free(conn);
    return rc;
}

SQLRETURN SQL_API SQLColAttributeW(SQLHSTMT stmt, SQLUSMALLINT col, SQLUSMALLINT field,
                                   SQLPOINTER text, SQLSMALLINT max, SQLSMALLINT *len,
                                   SQLLEN *num)
{
    char buf[1024] = "";
    SQLSMALLINT n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLColAttribute, (SQLHSTMT, SQLUSMALLINT, SQLUSMALLINT, SQLPOINTER, SQLSMALLINT,
                           SQLSMALLINT *, SQLLEN *));

    if (!listed(field, text_fields))
        return real_SQLColAttribute(stmt, col, field, text, max, len, num);
    rc = give_w(real_SQLColAttribute(stmt, col, field, buf, sizeof buf, &n, num),
                buf, text, max, 1, &w);
    if (len)
        *len = w;
    return rc;
}

/*
 * The SQLite driver gives a message only once, but the driver manager reads
 * it once for itself and then again for the program; so the last message
 * read on each handle is kept, and given again while the driver has none.
 */
SQLRETURN SQL_API SQLGetDiagRecW(SQLSMALLINT type, SQLHANDLE h, SQLSMALLINT rec,
                                 SQLWCHAR *state, SQLINTEGER *native, SQLWCHAR *msg,
                                 SQLSMALLINT max, SQLSMALLINT *len)
{
    struct diag got = { h, "", 0, "" }, *d;
    SQLSMALLINT n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLGetDiagRec, (SQLSMALLINT, SQLHANDLE, SQLSMALLINT, SQLCHAR *, SQLINTEGER *,
                         SQLCHAR *, SQLSMALLINT, SQLSMALLINT *));

    rc = real_SQLGetDiagRec(type, h, rec, (SQLCHAR *)got.state, &got.native,
                            (SQLCHAR *)got.msg, sizeof got.msg, &n);
    pthread_mutex_lock(&links_lock);
    d = find_diag(h);
    if (rec == 1 && SQL_SUCCEEDED(rc)) {
        if (d == NULL) {
            d = &diags[next_diag];
            next_diag = (next_diag + 1) % 16;
        }
        *d = got;
    } else if (rec == 1 && rc == SQL_NO_DATA && d != NULL) {
        got = *d;
        rc = SQL_SUCCESS;
    }
    pthread_mutex_unlock(&links_lock);
    if (SQL_SUCCEEDED(rc)) {
        if (state)
            to_w(got.state, state, 6);
        if (native)
            *native = got.native;
    }
    rc = give_w(rc, got.msg, msg, max, 0, &w);
    if (len)
        *len = w;
    return rc;
}

SQLRETURN SQL_API SQLGetDiagFieldW(SQLSMALLINT type, SQLHANDLE h, SQLSMALLINT rec,
                                   SQLSMALLINT field, SQLPOINTER val, SQLSMALLINT max,
                                   SQLSMALLINT *len)
{
    char buf[2048] = "";
    SQLSMALLINT n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLGetDiagField, (SQLSMALLINT, SQLHANDLE, SQLSMALLINT, SQLSMALLINT, SQLPOINTER,
                           SQLSMALLINT, SQLSMALLINT *));

    if (!listed(field, text_diags))
        return real_SQLGetDiagField(type, h, rec, field, val, max, len);
    rc = give_w(real_SQLGetDiagField(type, h, rec, field, buf, sizeof buf, &n),
                buf, val, max, 1, &w);
    if (len)
        *len = w;
    return rc;
}

SQLRETURN SQL_API SQLGetInfoW(SQLHDBC dbc, SQLUSMALLINT type, SQLPOINTER val, SQLSMALLINT max,
                              SQLSMALLINT *len)
{
    char buf[2048] = "";
    SQLSMALLINT n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLGetInfo, (SQLHDBC, SQLUSMALLINT, SQLPOINTER, SQLSMALLINT, SQLSMALLINT *));

    if (!listed(type, text_infos))
        return real_SQLGetInfo(dbc, type, val, max, len);
    rc = give_w(real_SQLGetInfo(dbc, type, buf, sizeof buf, &n), buf, val, max, 1, &w);
    if (len)
        *len = w;
    return rc;
}

SQLRETURN SQL_API SQLGetConnectAttrW(SQLHDBC dbc, SQLINTEGER attr, SQLPOINTER val,
                                     SQLINTEGER max, SQLINTEGER *len)
{
    char buf[2048] = "";
    SQLINTEGER n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLGetConnectAttr, (SQLHDBC, SQLINTEGER, SQLPOINTER, SQLINTEGER, SQLINTEGER *));

    if (!listed(attr, text_attrs))
        return real_SQLGetConnectAttr(dbc, attr, val, max, len);
    rc = give_w(real_SQLGetConnectAttr(dbc, attr, buf, sizeof buf, &n), buf, val, max, 1, &w);
    if (len)
        *len = w;
    return rc;
}

SQLRETURN SQL_API SQLSetConnectAttrW(SQLHDBC dbc, SQLINTEGER attr, SQLPOINTER val,
                                     SQLINTEGER len)
{
    char *text;
    SQLRETURN rc;
    REAL(SQLSetConnectAttr, (SQLHDBC, SQLINTEGER, SQLPOINTER, SQLINTEGER));

    if (!listed(attr, text_attrs) || val == NULL)
        return real_SQLSetConnectAttr(dbc, attr, val, len);
    text = from_w(val, len == SQL_NTS ? SQL_NTS : len / (SQLINTEGER)sizeof(SQLWCHAR));
    rc = real_SQLSetConnectAttr(dbc, attr, text, SQL_NTS);
    free(text);
    return rc;
}

SQLRETURN SQL_API SQLGetStmtAttrW(SQLHSTMT stmt, SQLINTEGER attr, SQLPOINTER val,
                                  SQLINTEGER max, SQLINTEGER *len)
{
    REAL(SQLGetStmtAttr, (SQLHSTMT, SQLINTEGER, SQLPOINTER, SQLINTEGER, SQLINTEGER *));

    return real_SQLGetStmtAttr(stmt, attr, val, max, len);
}

SQLRETURN SQL_API SQLSetStmtAttrW(SQLHSTMT stmt, SQLINTEGER attr, SQLPOINTER val,
                                  SQLINTEGER len)
{
    REAL(SQLSetStmtAttr, (SQLHSTMT, SQLINTEGER, SQLPOINTER, SQLINTEGER));

    return real_SQLSetStmtAttr(stmt, attr, val, len);
}

SQLRETURN SQL_API SQLGetDescFieldW(SQLHDESC desc, SQLSMALLINT rec, SQLSMALLINT field,
                                   SQLPOINTER val, SQLINTEGER max, SQLINTEGER *len)
{
    char buf[1024] = "";
    SQLINTEGER n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLGetDescField, (SQLHDESC, SQLSMALLINT, SQLSMALLINT, SQLPOINTER, SQLINTEGER,
                           SQLINTEGER *));

    if (!listed(field, text_fields))
        return real_SQLGetDescField(desc, rec, field, val, max, len);
    rc = give_w(real_SQLGetDescField(desc, rec, field, buf, sizeof buf, &n), buf, val, max, 1, &w);
    if (len)
        *len = w;
    return rc;
}

SQLRETURN SQL_API SQLSetDescFieldW(SQLHDESC desc, SQLSMALLINT rec, SQLSMALLINT field,
                                   SQLPOINTER val, SQLINTEGER len)
{
    char *text;
    SQLRETURN rc;
    REAL(SQLSetDescField, (SQLHDESC, SQLSMALLINT, SQLSMALLINT, SQLPOINTER, SQLINTEGER));

    if (!listed(field, text_fields) || val == NULL)
        return real_SQLSetDescField(desc, rec, field, val, len);
    text = from_w(val, len == SQL_NTS ? SQL_NTS : len / (SQLINTEGER)sizeof(SQLWCHAR));
    rc = real_SQLSetDescField(desc, rec, field, text, SQL_NTS);
    free(text);
    return rc;
}

/* The catalog calls FillSchema makes: their names (NULL stays NULL) go in UTF-8. */
static void free_names(char **v)
{
    int i;

    for (i = 0; i < 4; i++)
        free(v[i]);
}

#define NAME(i) (SQLCHAR *)v[i], SQL_NTS

SQLRETURN SQL_API SQLPrimaryKeysW(SQLHSTMT stmt, SQLWCHAR *a, SQLSMALLINT an, SQLWCHAR *b,
                                  SQLSMALLINT bn, SQLWCHAR *c, SQLSMALLINT cn)
{
    char *v[4] = { arg(a, an), arg(b, bn), arg(c, cn), NULL };
    SQLRETURN rc;
    REAL(SQLPrimaryKeys, (SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                          SQLSMALLINT));

    rc = real_SQLPrimaryKeys(stmt, NAME(0), NAME(1), NAME(2));
    free_names(v);
    return rc;
}

SQLRETURN SQL_API SQLSpecialColumnsW(SQLHSTMT stmt, SQLUSMALLINT type, SQLWCHAR *a,
                                     SQLSMALLINT an, SQLWCHAR *b, SQLSMALLINT bn, SQLWCHAR *c,
                                     SQLSMALLINT cn, SQLUSMALLINT scope, SQLUSMALLINT nullable)
{
    char *v[4] = { arg(a, an), arg(b, bn), arg(c, cn), NULL };
    SQLRETURN rc;
    REAL(SQLSpecialColumns, (SQLHSTMT, SQLUSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                             SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLUSMALLINT,
                             SQLUSMALLINT));

    rc = real_SQLSpecialColumns(stmt, type, NAME(0), NAME(1), NAME(2), scope, nullable);
    free_names(v);
    return rc;
}

SQLRETURN SQL_API SQLStatisticsW(SQLHSTMT stmt, SQLWCHAR *a, SQLSMALLINT an, SQLWCHAR *b,
                                 SQLSMALLINT bn, SQLWCHAR *c, SQLSMALLINT cn,
                                 SQLUSMALLINT unique, SQLUSMALLINT accuracy)
{
    char *v[4] = { arg(a, an), arg(b, bn), arg(c, cn), NULL };
    SQLRETURN rc;
    REAL(SQLStatistics, (SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                         SQLSMALLINT, SQLUSMALLINT, SQLUSMALLINT));

    rc = real_SQLStatistics(stmt, NAME(0), NAME(1), NAME(2), unique, accuracy);
    free_names(v);
    return rc;
}
