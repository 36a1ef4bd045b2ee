/* Stand-in for Windows' kernel32.dll under Mono on Linux (built as libkernel32.so, which Mono loads
 * for Lib "kernel32"). It holds only the functions that the program calls, with the signatures of
 * its Declare statements: profile strings read and write real INI files (the path as given, its
 * backslashes turned to slashes; names of sections and keys match in any case), and a global atom
 * table of this process. Mono hands a Declare's ByVal String over as a UTF-8 buffer and copies it
 * back, Declare Unicode or not, so the ...W functions here take UTF-8 too. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* Copies s into buf of size bytes, always terminated, without cutting a character; returns the
 * characters copied as .NET counts them (UTF-16 units). */
static int copy_value(const char *s, char *buf, int size)
{
    int bytes = 0, chars = 0;
    while (s[bytes]) {
        unsigned char c = s[bytes];
        int len = c >= 0xF0 ? 4 : c >= 0xE0 ? 3 : c >= 0xC0 ? 2 : 1;
        if (bytes + len > size - 1) break;
        memcpy(buf + bytes, s + bytes, len);
        bytes += len;
        chars += len == 4 ? 2 : 1;
    }
    buf[bytes] = 0;
    return chars;
}

static char *read_file(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *text;
    long len;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    len = ftell(f);
    rewind(f);
    text = malloc(len + 1);
    text[fread(text, 1, len, f)] = 0;
    fclose(f);
    return text;
}

static char *unix_path(const char *path)
{
    char *p = path ? strdup(path) : NULL;
    for (char *c = p; c && *c; c++) if (*c == '\\') *c = '/';
    return p;
}

/* Cuts the line at its end and trims it; returns the start of the next line. */
static char *next_line(char *line, char **trimmed)
{
    char *end = line + strcspn(line, "\n"), *next = *end ? end + 1 : end;
    *end = 0;
    while (*line == ' ' || *line == '\t') line++;
    while (end > line && (end[-1] == '\r' || end[-1] == ' ' || end[-1] == '\t')) *--end = 0;
    *trimmed = line;
    return next;
}

/* "[name]": the name, trimmed; NULL when the line is not a section header. */
static char *section_name(char *line)
{
    char *close = strchr(line, ']'), *name = line + 1;
    if (*line != '[' || !close) return NULL;
    *close = 0;
    while (*name == ' ') name++;
    for (char *e = close; e > name && e[-1] == ' ';) *--e = 0;
    return name;
}

/* "key = value": true when the line's key is key; *value is then the value, trimmed. */
static int key_matches(const char *line, const char *key, const char **value)
{
    const char *eq = strchr(line, '=');
    size_t len;
    if (!eq) return 0;
    for (len = eq - line; len && (line[len - 1] == ' ' || line[len - 1] == '\t'); len--);
    if (len != strlen(key) || strncasecmp(line, key, len)) return 0;
    for (eq++; *eq == ' ' || *eq == '\t'; eq++);
    *value = eq;
    return 1;
}

int GetPrivateProfileStringW(const char *section, const char *name, const char *def, char *buf, int size,
                             const char *file)
{
    char *path = unix_path(file), *fallback = def ? strdup(def) : NULL;
    char *text = path ? read_file(path) : NULL, *found = NULL, *line, *p = text, *header;
    int inside = 0, n;
    while (p && *p && section && name && !found) {
        const char *value;
        p = next_line(p, &line);
        if ((header = section_name(line))) inside = !strcasecmp(header, section);
        else if (inside && key_matches(line, name, &value)) {
            size_t len = strlen(value);
            found = (char *)value;
            if (len >= 2 && (value[0] == '"' || value[0] == '\'') && value[len - 1] == value[0]) {
                found++;
                found[len - 2] = 0;
            }
        }
    }
    if (!found && fallback) {
        found = fallback;
        for (size_t len = strlen(found); len && found[len - 1] == ' ';) found[--len] = 0;
    }
    n = size > 0 ? copy_value(found ? found : "", buf, size) : 0;
    free(path); free(fallback); free(text);
    return n;
}

/* Sets key to value in the section, adding both where missing; a NULL value deletes the key and
 * a NULL key the whole section. */
int WritePrivateProfileStringW(const char *section, const char *name, const char *val, const char *file)
{
    char *path = unix_path(file);
    char *text = path ? read_file(path) : NULL, *p = text, *line, *header, *out;
    size_t len = 0, insert_at = 0;
    int inside = 0, seen = 0, done = !name || !val, ok = 0;
    FILE *f;
    if (!path || !section) goto end;
    out = malloc((text ? strlen(text) : 0) * 2 + strlen(section) + (name ? strlen(name) : 0) + (val ? strlen(val) : 0) + 16);
    while (p && *p) {
        const char *old;
        p = next_line(p, &line);
        if (*line == '[') {
            char copy[strlen(line) + 1];
            header = section_name(strcpy(copy, line));
            if (header) seen |= inside = !strcasecmp(header, section);
        }
        if (inside && !name) continue;
        if (inside && key_matches(line, name, &old)) {
            if (!done) len += sprintf(out + len, "%s=%s\r\n", name, val);
            done = 1;
            continue;
        }
        len += sprintf(out + len, "%s\r\n", line);
        if (inside && *line) insert_at = len;
    }
    if (!done && seen) {
        size_t add = strlen(name) + strlen(val) + 3;
        memmove(out + insert_at + add, out + insert_at, len - insert_at);
        sprintf(out + insert_at, "%s=%s\r", name, val);
        out[insert_at + add - 1] = '\n';
        len += add;
    } else if (!done) len += sprintf(out + len, "[%s]\r\n%s=%s\r\n", section, name, val);
    if (!text && done) ok = 1;
    else if ((f = fopen(path, "wb"))) {
        ok = fwrite(out, 1, len, f) == len;
        ok &= fclose(f) == 0;
    }
    free(out);
end:
    free(path); free(text);
    return ok;
}

/* Global atoms: strings that match in any case share one number from 0xC000 up, counted. */
#define MAX_ATOMS 0x3FFF
static struct { char *name; int count; } atoms[MAX_ATOMS];

int GlobalAddAtomA(const char *name)
{
    int free_slot = -1;
    for (int i = 0; i < MAX_ATOMS; i++) {
        if (atoms[i].count && !strcasecmp(atoms[i].name, name)) {
            atoms[i].count++;
            return 0xC000 + i;
        }
        if (!atoms[i].count && free_slot < 0) free_slot = i;
    }
    if (free_slot < 0) return 0;
    atoms[free_slot].name = strdup(name);
    atoms[free_slot].count = 1;
    return 0xC000 + free_slot;
}

/* Returns 0 when done, else the atom. */
int GlobalDeleteAtom(int atom)
{
    int i = atom - 0xC000;
    if (atom < 0xC000) return 0;
    if (i >= MAX_ATOMS || !atoms[i].count) return atom;
    if (!--atoms[i].count) free(atoms[i].name);
    return 0;
}
