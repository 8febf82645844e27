/* Stand-in for Windows' kernel32 on Mono: GetShortPathNameA alone, built into libkernel32.so.
   It gives the 8.3 short form of a path from the real file system, one component at a time:
   "." and "..", and names that already are valid 8.3 names, stay as they are; any other name gets
   its generated short form (BASE6~N.EXT), N telling apart the siblings that share a form, by name.
   A component that is such a short form of an entry, in any case, stands for that entry. */
#include <dirent.h>
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

typedef struct { char *name; char key[12]; char shortName[24]; } Entry;

static int in83Set(unsigned char c) {
    return (c >= 'A' && c <= 'Z') || (c >= 'a' && c <= 'z') || (c >= '0' && c <= '9') ||
           (c != 0 && strchr("!#$%&'()-@^_`{}~", c) != NULL);
}

static int isValid83(const char *name) {
    size_t baseLen = 0, extLen = 0;
    const char *p = name;
    for (; in83Set(*p); p++) baseLen++;
    if (*p == '.') for (p++; in83Set(*p); p++) extLen++;
    return *p == 0 && baseLen >= 1 && baseLen <= 8 && extLen <= 3 && p[-1] != '.';
}

/* Maps from..to to at most max characters of the 8.3 set: upper case, spaces and dots dropped,
   any other character (a UTF-8 sequence counting as one) as '_'. */
static size_t map83(const char *from, const char *to, char *out, size_t max) {
    size_t n = 0;
    for (const unsigned char *p = (const unsigned char *)from; p < (const unsigned char *)to && n < max; p++) {
        if (*p == ' ' || *p == '.' || (*p & 0xC0) == 0x80) continue;
        out[n++] = in83Set(*p) ? (char)(*p >= 'a' && *p <= 'z' ? *p - 32 : *p) : '_';
    }
    out[n] = 0;
    return n;
}

/* The form a name shortens to before its ~N: "BASE6" or "BASE6.EXT". */
static void keyOf(const char *name, char *key) {
    const char *dot = strrchr(name, '.');
    size_t n = map83(name, dot ? dot : name + strlen(name), key, 6);
    key[n] = '.';
    if (!dot || map83(dot + 1, dot + strlen(dot), key + n + 1, 3) == 0) key[n] = 0;
}

static int byKeyThenName(const void *a, const void *b) {
    const Entry *x = a, *y = b;
    int c = strcmp(x->key, y->key);
    return c ? c : strcmp(x->name, y->name);
}

/* Finds in dir the entry that is name (exact) or whose short form is name (any case); writes its
   real name to real and its short form to shortName. Returns 0 when there is none. */
static int lookUp(const char *dir, const char *name, int exact, char *real, char *shortName) {
    DIR *d = opendir(*dir ? dir : ".");
    if (!d) return 0;
    Entry *entries = NULL;
    size_t count = 0, cap = 0;
    struct dirent *e;
    while ((e = readdir(d)) != NULL) {
        if (!strcmp(e->d_name, ".") || !strcmp(e->d_name, "..") || isValid83(e->d_name)) continue;
        if (count == cap) entries = realloc(entries, (cap = cap ? cap * 2 : 64) * sizeof(Entry));
        entries[count].name = strdup(e->d_name);
        keyOf(e->d_name, entries[count++].key);
    }
    closedir(d);
    qsort(entries, count, sizeof(Entry), byKeyThenName);
    int found = 0;
    for (size_t i = 0, n = 1; i < count; i++) {
        n = (i > 0 && !strcmp(entries[i].key, entries[i - 1].key)) ? n + 1 : 1;
        int baseLen = (int)strcspn(entries[i].key, ".");
        snprintf(entries[i].shortName, sizeof entries[i].shortName, "%.*s~%zu%s",
                 baseLen, entries[i].key, n, entries[i].key + baseLen);
        if (!found && (exact ? !strcmp(entries[i].name, name) : !strcasecmp(entries[i].shortName, name))) {
            strcpy(real, entries[i].name);
            strcpy(shortName, entries[i].shortName);
            found = 1;
        }
    }
    for (size_t i = 0; i < count; i++) free(entries[i].name);
    free(entries);
    return found;
}

int GetShortPathNameA(const char *longPath, char *shortPath, int bufferSize) {
    char real[PATH_MAX] = "", out[PATH_MAX] = "", name[NAME_MAX + 1], realName[NAME_MAX + 1], shortName[24];
    struct stat st;
    if (!longPath || !*longPath) return 0;
    for (const char *p = longPath; *p;) {
        size_t len = strcspn(p, "/"), dirLen = strlen(real);
        if (len > NAME_MAX || dirLen + NAME_MAX + 2 > sizeof real || strlen(out) + NAME_MAX + 2 > sizeof out) return 0;
        if (len == 0) {
            strcat(real, "/");
            strcat(out, "/");
            p++;
            continue;
        }
        memcpy(name, p, len);
        name[len] = 0;
        p += len;
        int keep = !strcmp(name, ".") || !strcmp(name, "..") || isValid83(name);
        strcat(real, name);
        int exists = stat(real, &st) == 0;
        if (!exists || !keep) {
            real[dirLen] = 0;
            if (!lookUp(real, name, exists, realName, shortName)) return 0;
            strcat(real, realName);
        }
        strcat(out, keep ? name : shortName);
    }
    int needed = (int)strlen(out);
    if (needed + 1 > bufferSize) return needed + 1;
    memcpy(shortPath, out, needed + 1);
    return needed;
}
