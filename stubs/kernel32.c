/* Stand-in for the Windows kernel32 profile functions that src/Options.vb calls, built as
   libkernel32.so beside the exe. Not the real kernel32: it reads and writes a plain INI file
   ("[section]" lines, then "key=value" lines), matching names without regard to case, and takes
   "\" in the file name as a path separator. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct { char **line; int n; } Ini;

static char *trim(char *s) {
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r' || e[-1] == '\n')) e--;
    *e = 0;
    return s;
}

static char *unix_path(const char *file) {
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static void insert(Ini *ini, int at, const char *text) {
    ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
    memmove(ini->line + at + 1, ini->line + at, (ini->n - at) * sizeof(char *));
    ini->line[at] = strdup(text);
    ini->n++;
}

static void erase(Ini *ini, int from, int to) {
    int i;
    for (i = from; i < to; i++) free(ini->line[i]);
    memmove(ini->line + from, ini->line + to, (ini->n - to) * sizeof(char *));
    ini->n -= to - from;
}

static Ini load(const char *file) {
    Ini ini = { NULL, 0 };
    char buf[4096], *path = unix_path(file);
    FILE *f = fopen(path, "r");
    free(path);
    if (f) {
        while (fgets(buf, sizeof buf, f)) insert(&ini, ini.n, trim(buf));
        fclose(f);
    }
    return ini;
}

static void release(Ini *ini) {
    erase(ini, 0, ini->n);
    free(ini->line);
}

static int save(Ini *ini, const char *file) {
    char *path = unix_path(file);
    FILE *f = fopen(path, "w");
    int i;
    free(path);
    for (i = 0; f && i < ini->n; i++) fprintf(f, "%s\r\n", ini->line[i]);
    release(ini);
    return f != NULL && fclose(f) == 0;
}

/* The name between the brackets of a section line, copied to out; 0 for any other line. */
static int section_name(const char *line, char *out, size_t size) {
    const char *end = strchr(line, ']');
    char *name;
    if (line[0] != '[' || !end) return 0;
    snprintf(out, size, "%.*s", (int)(end - line - 1), line + 1);
    name = trim(out);
    memmove(out, name, strlen(name) + 1);
    return 1;
}

static int find_section(Ini *ini, const char *section) {
    char name[1024];
    int i;
    for (i = 0; i < ini->n; i++)
        if (section_name(ini->line[i], name, sizeof name) && strcasecmp(name, section) == 0) return i;
    return -1;
}

static int section_end(Ini *ini, int start) {
    char name[1024];
    int i = start + 1;
    while (i < ini->n && !section_name(ini->line[i], name, sizeof name)) i++;
    return i;
}

/* Appends "[section]" at the end of the file; gives back its line. */
static int add_section(Ini *ini, const char *section) {
    char header[1024];
    snprintf(header, sizeof header, "[%s]", section);
    insert(ini, ini->n, header);
    return ini->n - 1;
}

/* Splits a "key=value" line into its trimmed key and value; 0 for a comment or a line without "=". */
static int split_entry(const char *line, char *key, char **value, char *copy, size_t size) {
    char *eq;
    snprintf(copy, size, "%s", line);
    eq = strchr(copy, '=');
    if (!eq || copy[0] == ';') return 0;
    *eq = 0;
    snprintf(key, 1024, "%s", trim(copy));
    *value = trim(eq + 1);
    return 1;
}

static int find_key(Ini *ini, int start, const char *key, char **value, char *copy, size_t size) {
    char name[1024];
    int i, end = section_end(ini, start);
    for (i = start + 1; start >= 0 && i < end; i++)
        if (split_entry(ini->line[i], name, value, copy, size) && strcasecmp(name, key) == 0) return i;
    return -1;
}

/* Adds one null-terminated item to a list that ends with one more null; a list that does not fit
   is cut, and its count is then size - 2, as the Windows functions return. */
static void put_item(char *buf, int size, int *pos, const char *item) {
    int len = strlen(item), cut = *pos + len + 2 > size;
    if (cut) len = size - 2 - *pos;
    memcpy(buf + *pos, item, len);
    buf[*pos + len] = buf[*pos + len + 1] = 0;
    *pos = cut ? size - 2 : *pos + len + 1;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *buf, int size, const char *file) {
    Ini ini = load(file);
    char copy[4096], *value = NULL;
    int n = 0;
    if (find_key(&ini, find_section(&ini, section), key, &value, copy, sizeof copy) < 0) value = def ? (char *)def : "";
    if (size > 0) {
        snprintf(buf, size, "%s", value);
        n = strlen(buf);
    }
    release(&ini);
    return n;
}

int GetPrivateProfileIntA(const char *section, const char *key, int def, const char *file) {
    Ini ini = load(file);
    char copy[4096], *value = NULL;
    int result = def;
    if (find_key(&ini, find_section(&ini, section), key, &value, copy, sizeof copy) >= 0 && *value)
        result = (int)strtol(value, NULL, 10);
    release(&ini);
    return result;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file) {
    Ini ini = load(file);
    char copy[4096], entry[8192], *old;
    int start = find_section(&ini, section), at;
    if (!key) {
        if (start >= 0) erase(&ini, start, section_end(&ini, start));
    } else if ((at = find_key(&ini, start, key, &old, copy, sizeof copy)) >= 0) {
        erase(&ini, at, at + 1);
        if (value) {
            snprintf(entry, sizeof entry, "%s=%s", key, value);
            insert(&ini, at, entry);
        }
    } else if (value) {
        if (start < 0) start = add_section(&ini, section);
        at = section_end(&ini, start);
        while (at - 1 > start && *ini.line[at - 1] == 0) at--;
        snprintf(entry, sizeof entry, "%s=%s", key, value);
        insert(&ini, at, entry);
    }
    return save(&ini, file);
}

int GetPrivateProfileSectionNamesA(char *buf, int size, const char *file) {
    Ini ini = load(file);
    char name[1024];
    int i, pos = 0;
    if (size > 1) buf[0] = buf[1] = 0;
    for (i = 0; i < ini.n && size > 1; i++)
        if (section_name(ini.line[i], name, sizeof name)) put_item(buf, size, &pos, name);
    release(&ini);
    return pos;
}

int GetPrivateProfileSectionA(const char *section, char *buf, int size, const char *file) {
    Ini ini = load(file);
    char copy[4096], key[1024], entry[8192], *value;
    int i, start = find_section(&ini, section), end = start < 0 ? 0 : section_end(&ini, start), pos = 0;
    if (size > 1) buf[0] = buf[1] = 0;
    for (i = start + 1; i < end && size > 1; i++)
        if (split_entry(ini.line[i], key, &value, copy, sizeof copy)) {
            snprintf(entry, sizeof entry, "%s=%s", key, value);
            put_item(buf, size, &pos, entry);
        }
    release(&ini);
    return pos;
}

int WritePrivateProfileSectionA(const char *section, const char *entries, const char *file) {
    Ini ini = load(file);
    int start = find_section(&ini, section), at;
    if (start < 0) start = add_section(&ini, section);
    erase(&ini, start + 1, section_end(&ini, start));
    for (at = start + 1; entries && *entries; entries += strlen(entries) + 1) insert(&ini, at++, entries);
    if (!entries) erase(&ini, start, start + 1);
    return save(&ini, file);
}
