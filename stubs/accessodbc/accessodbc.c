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
 *  - SQLDriverConnectW: dbq=<file> (backslashes allowed) becomes the
 *    SQLite driver's Database=<file>.  A zero-byte file is an empty
 *    database.
 *  - SQLExecDirectW: the Jet SQL that SQLite lacks, in the forms the
 *    program writes, is carried out as Jet would:
 *      ALTER TABLE [t] ALTER COLUMN <definition>, and
 *      ALTER TABLE [t] ADD COLUMN <definition> with Not Null or UNIQUE,
 *      by rebuilding the table (new table with the new definition, rows
 *      copied, old one dropped, new one renamed), all or nothing;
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

/* "dbq=C:\x\a.mdb" becomes "Database=C:/x/a.mdb"; the rest stays. */
static char *connect_string(const char *in)
{
    struct str b = { 0 };
    const char *p;

    put(&b, "", 0);
    for (p = in; *p; p++) {
        if ((p == in || p[-1] == ';') && same(p, 4, "dbq=")) {
            puts_(&b, "Database=");
            for (p += 4; *p && *p != ';'; p++)
                put(&b, *p == '\\' ? "/" : p, 1);
            if (*p == '\0')
                break;
        }
        put(&b, p, 1);
    }
    return b.s;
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
    while (s < end && (*s == ' ' || *s == '\t' || *s == '\r' || *s == '\n'))
        s++;
    t->p = s;
    if (s >= end) {
        t->n = 0;
        return s;
    }
    if (*s == '"' || *s == '[') {              /* a quoted name */
        const char *e = memchr(s + 1, *s == '[' ? ']' : '"', end - s - 1);

        s = e ? e + 1 : end;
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
    int quoted = t->n >= 2 && (*t->p == '"' || *t->p == '[');

    put(&b, t->p + quoted, t->n - 2 * quoted);
    return b.s;
}

/* Copies the column definition s..end, with the type word LONG as INTEGER. */
static void put_def(struct str *b, const char *s, const char *end)
{
    struct tok name, type;
    const char *p = next_tok(s, end, &name);

    next_tok(p, end, &type);
    if (name.n > 0 && is(&type, "long")) {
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

/* The value a NOT NULL column gets where it had none: 0 for a number, else ''. */
static const char *empty_value(const char *def, const char *end)
{
    struct tok name, type;

    next_tok(next_tok(def, end, &name), end, &type);
    return is(&type, "integer") ? "0" : "''";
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
    struct tok newname;
    struct items it;
    char *name = NULL, *sql = NULL, *col;
    int i, found = -1;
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

    /* the table as SQLite keeps it, and its column list */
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
    close_cursor(h);
    if (sql != NULL) {
        const char *p = strchr(sql, '(');

        if (p == NULL || !split_items(p, sql + strlen(sql), &it))
            goto done;
        for (i = 0; i < it.n && !add; i++) {
            struct tok c;
            char *cname;

            next_tok(it.start[i], it.end[i], &c);
            cname = unquote(&c);
            if (same(cname, strlen(cname), col))
                found = i;
            free(cname);
        }
    }
    if (name == NULL || sql == NULL || (!add && found < 0)) {
        /* let SQLite name what is missing */
        q.len = 0;
        puts_(&q, "SELECT ");
        put(&q, newname.p, newname.n);
        puts_(&q, " FROM ");
        put(&q, table->p, table->n);
        rc = exec_sql(stmt, q.s);
        if (SQL_SUCCEEDED(rc))
            rc = SQL_ERROR;
        goto done;
    }

    /* the new table, and the copy of the rows */
    puts_(&create, "CREATE TABLE " TMP_TABLE " (");
    for (i = 0; i < it.n; i++) {
        struct tok c;

        next_tok(it.start[i], it.end[i], &c);
        if (i > 0) {
            puts_(&create, ",");
            puts_(&cols, ", ");
            puts_(&vals, ", ");
        }
        put(&cols, c.p, c.n);
        if (i == found) {                       /* the altered column keeps its key */
            put(&create, " ", 1);
            puts_(&create, def);
            if (has_words(it.start[i], it.end[i], "primary", NULL))
                puts_(&create, " PRIMARY KEY");
            put(&create, " ", 1);
        } else {
            put(&create, it.start[i], it.end[i] - it.start[i]);
        }
        if (i == found && has_words(def, def_end, "not", "null")) {
            puts_(&vals, "COALESCE(");
            put(&vals, c.p, c.n);
            puts_(&vals, ", ");
            puts_(&vals, empty_value(def, def_end));
            puts_(&vals, ")");
        } else {
            put(&vals, c.p, c.n);
        }
    }
    if (add) {                                  /* the new column after the last one */
        puts_(&create, ", ");
        puts_(&create, def);
        if (has_words(def, def_end, "not", "null")) {
            puts_(&cols, ", ");
            put(&cols, newname.p, newname.n);
            puts_(&vals, ", ");
            puts_(&vals, empty_value(def, def_end));
        }
    }
    puts_(&create, ")");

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
    if (!SQL_SUCCEEDED(rc))
        exec_sql(h, "ROLLBACK TO jet_rebuild");
    exec_sql(h, "RELEASE jet_rebuild");

done:
    if (h)
        real_SQLFreeHandle(SQL_HANDLE_STMT, h);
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
    if (is(&t, "create")) {                     /* CREATE TABLE t ( ... ) */
        struct items it;
        int i;

        p = next_tok(next_tok(p, end, &t), end, &t);   /* TABLE t */
        p = next_tok(p, end, &t);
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
    if (!is(&t, "alter"))                       /* ALTER TABLE [t] ADD|ALTER COLUMN ... */
        return AS_IS;
    p = next_tok(p, end, &t);
    if (!is(&t, "table"))
        return AS_IS;
    p = next_tok(p, end, table);
    p = next_tok(p, end, &t);
    if (!is(&t, "add") && !is(&t, "alter"))
        return AS_IS;
    *add = is(&t, "add");
    p = next_tok(p, end, &t);
    if (!is(&t, "column"))
        return AS_IS;
    if (*add && !has_words(p, end, "not", "null") && !has_words(p, end, "unique", NULL)) {
        put(out, sql, p - sql);
        put_def(out, p, end);
        return REWRITTEN;
    }
    put_def(out, p, end);                       /* out holds the definition */
    return REBUILD;
}

SQLRETURN SQL_API SQLExecDirectW(SQLHSTMT stmt, SQLWCHAR *text, SQLINTEGER len)
{
    char *sql = from_w(text, len);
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
    free(sql);
    return rc;
}

/* The program prepares only the SELECTs of its record sets: they go as they are. */
SQLRETURN SQL_API SQLPrepareW(SQLHSTMT stmt, SQLWCHAR *text, SQLINTEGER len)
{
    char *sql = from_w(text, len);
    SQLRETURN rc;
    REAL(SQLPrepare, (SQLHSTMT, SQLCHAR *, SQLINTEGER));

    forget_diag(stmt);
    rc = real_SQLPrepare(stmt, (SQLCHAR *)sql, SQL_NTS);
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

/* The text fields, infos and diagnostics that System.Data.Odbc and the driver manager ask for. */
static const int text_fields[] = {
    SQL_DESC_NAME, SQL_DESC_BASE_COLUMN_NAME, SQL_DESC_BASE_TABLE_NAME, SQL_DESC_SCHEMA_NAME,
    SQL_DESC_CATALOG_NAME, 0
};
static const int text_infos[] = {
    SQL_DRIVER_NAME, SQL_DRIVER_ODBC_VER, SQL_IDENTIFIER_QUOTE_CHAR, 0
};
static const int text_diags[] = {
    SQL_DIAG_SQLSTATE, 0
};

SQLRETURN SQL_API SQLDriverConnectW(SQLHDBC dbc, SQLHWND hwnd, SQLWCHAR *in, SQLSMALLINT inlen,
                                    SQLWCHAR *out, SQLSMALLINT outmax, SQLSMALLINT *outlen,
                                    SQLUSMALLINT completion)
{
    char *text = from_w(in, inlen), *conn = connect_string(text), buf[4096] = "";
    SQLSMALLINT n = 0;
    SQLLEN w;
    SQLRETURN rc;
    REAL(SQLDriverConnect, (SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                            SQLSMALLINT, SQLSMALLINT *, SQLUSMALLINT));

    rc = give_w(real_SQLDriverConnect(dbc, hwnd, (SQLCHAR *)conn, SQL_NTS, (SQLCHAR *)buf,
                                      sizeof buf, &n, completion),
                buf, out, outmax, 0, &w);
    if (outlen && SQL_SUCCEEDED(rc))
        *outlen = w;
    free(text);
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

/* The attributes asked for are numbers (the connection's state, autocommit). */
SQLRETURN SQL_API SQLGetConnectAttrW(SQLHDBC dbc, SQLINTEGER attr, SQLPOINTER val,
                                     SQLINTEGER max, SQLINTEGER *len)
{
    REAL(SQLGetConnectAttr, (SQLHDBC, SQLINTEGER, SQLPOINTER, SQLINTEGER, SQLINTEGER *));

    return real_SQLGetConnectAttr(dbc, attr, val, max, len);
}

SQLRETURN SQL_API SQLSetConnectAttrW(SQLHDBC dbc, SQLINTEGER attr, SQLPOINTER val,
                                     SQLINTEGER len)
{
    REAL(SQLSetConnectAttr, (SQLHDBC, SQLINTEGER, SQLPOINTER, SQLINTEGER));

    return real_SQLSetConnectAttr(dbc, attr, val, len);
}

SQLRETURN SQL_API SQLSetStmtAttrW(SQLHSTMT stmt, SQLINTEGER attr, SQLPOINTER val,
                                  SQLINTEGER len)
{
    REAL(SQLSetStmtAttr, (SQLHSTMT, SQLINTEGER, SQLPOINTER, SQLINTEGER));

    return real_SQLSetStmtAttr(stmt, attr, val, len);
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
