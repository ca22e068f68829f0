/* Stand-in for the ini reader of Windows' kernel32.dll (not the real library): the two profile calls
   that 014's IniFile makes, GetPrivateProfileString and GetPrivateProfileInt, with which 015's
   TreeListCtrl reads a palette's selection list (ListViewItems.ini). It reads the named ini file:
   [section] lines, key=value lines, names matched without regard to case, blanks around them and
   quotes around a value dropped, lines starting with ';' skipped. The host's paths part their
   folders with '\', read here as '/'.
   ../Dormebex.Interfaces.dll.config maps the two names of kernel32.dll onto this library for Mono.
   Built by ../HostNatives.targets with gcc into a shared library named Kernel32_Profile.dll. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Looks up section/key in the file; copies the value into value (size bytes) and returns 1 if found. */
static int lookup(const char *section, const char *key, char *value, int size, const char *filePath)
{
    char path[4096], line[4096], *p, *s;
    int inSection = 0, found = 0;
    FILE *f;
    strncpy(path, filePath, sizeof path - 1);
    path[sizeof path - 1] = 0;
    for (p = path; *p; p++) if (*p == '\\') *p = '/';
    f = fopen(path, "r");
    if (f == NULL) return 0;
    while (!found && fgets(line, sizeof line, f) != NULL)
    {
        s = trim(line);
        if (*s == ';' || *s == 0) continue;
        if (*s == '[')
        {
            p = strchr(s, ']');
            if (p != NULL) *p = 0;
            inSection = strcasecmp(trim(s + 1), section) == 0;
            continue;
        }
        p = strchr(s, '=');
        if (!inSection || p == NULL) continue;
        *p = 0;
        if (strcasecmp(trim(s), key) != 0) continue;
        s = trim(p + 1);
        if (strlen(s) >= 2 && (*s == '"' || *s == '\'') && s[strlen(s) - 1] == *s)
        {
            s[strlen(s) - 1] = 0;
            s++;
        }
        strncpy(value, s, size - 1);
        value[size - 1] = 0;
        found = 1;
    }
    fclose(f);
    return found;
}

/* GetPrivateProfileString(section, key, default, buffer, size, file): the value or the default;
   the number of characters copied. */
int GetPrivateProfileString(const char *section, const char *key, const char *def, char *retVal, int size, const char *filePath)
{
    if (size <= 0) return 0;
    if (!lookup(section, key, retVal, size, filePath))
    {
        strncpy(retVal, def ? def : "", size - 1);
        retVal[size - 1] = 0;
    }
    return (int)strlen(retVal);
}

/* GetPrivateProfileInt(section, key, default, file): the value's leading number, the default when
   the key is missing. */
int GetPrivateProfileInt(const char *section, const char *key, int def, const char *filePath)
{
    char value[256];
    if (!lookup(section, key, value, sizeof value, filePath)) return def;
    return (int)strtol(value, NULL, 10);
}
