/* Stand-in for the CAD host's native LayoutSettingsVw.dll (not the real library): the calls that
   005's catalogue layout settings (SettingsEditor and its property-grid data) make. It has no text
   catalogue, so every catalogue text falls back to the German default the caller passes; it answers
   the host's ETC folder as the installer's registry gives it (stubs/DormerioSetup); it answers the
   view's data-exchange questions with "nothing aligned, every sight direction and rotation
   selectable"; it lists a small sample of label-style and symbol files.
   Built by clLayout.targets with gcc into a shared library named LayoutSettingsVw.dll. The
   callers ask for the host's decorated names, which an ELF library cannot export:
   Dormebex.PrecastUnits.Catalog.Layout.dll.config maps them (Mono dllentry) onto the plain names
   below. */
#include <string.h>
#include <stdio.h>
#include <stdlib.h>

static int copy(char *dst, int max, const char *src)
{
    if (max <= 0)
        return 0;
    strncpy(dst, src, max - 1);
    dst[max - 1] = 0;
    return (int)strlen(dst);
}

/* 0: the catalogue has no such text, the caller keeps its default. */
int getCatalogText(int textNr, int lineNr, char *text, int max, const char *def) { return 0; }
int getCatalogTextEx(int textNr, int lineNr, char *text, int max, const char *def) { return 0; }

/* Appends to dst the text of the value named name in a key's values.xml (nothing if it is empty). */
static void appendValue(const char *xml, const char *name, char *dst, int max)
{
    char pattern[64];
    const char *p;
    int len = (int)strlen(dst);
    snprintf(pattern, sizeof pattern, "name=\"%s\"", name);
    p = strstr(xml, pattern);
    if (p == 0 || (p = strchr(p, '>')) == 0 || p[-1] == '/')
        return;
    for (p++; *p && *p != '<' && len + 1 < max; p++)
        dst[len++] = *p;
    dst[len] = 0;
}

/* <DataDrive><DataPath>\ETC from the installer's key InstallRoot in HKLM; under Mono the registry
   is a file tree (MONO_REGISTRY_PATH, else /etc/mono/registry), key names in lower case, each key's
   values in its values.xml. 0: no such key. */
int getPathETC(char *path, int max)
{
    const char *store = getenv("MONO_REGISTRY_PATH");
    char file[1024], xml[4096];
    size_t n;
    FILE *f;
    snprintf(file, sizeof file, "%s/LocalMachine/software/dormebex/dormerio/2008.0/installroot/values.xml", store ? store : "/etc/mono/registry");
    if (max <= 0 || (f = fopen(file, "r")) == 0)
        return 0;
    n = fread(xml, 1, sizeof xml - 1, f);
    fclose(f);
    xml[n] = 0;
    path[0] = 0;
    appendValue(xml, "DataDrive", path, max);
    appendValue(xml, "DataPath", path, max);
    strncat(path, "\\ETC", max - 1 - strlen(path));
    return (int)strlen(path);
}

int getSettingsEditorRegistryPath(char *path, int max)
{
    return copy(path, max, "Software\\Dormebex\\Dormerio\\2008.0\\LayoutSettingsVw\\SettingsEditor");
}

/* Keys of 005's UI_Key: 1 is the cell aligned, 2 is a sight direction selectable, 3 is a sight
   rotation selectable; -1 asks the view to take over all values and answers 0. */
int doDataExchange(int key, int ddxMode)
{
    switch (key)
    {
    case 2:
    case 3:
        return 1;
    default:
        return 0;
    }
}

/* Enumerators of label-style files (file number 0) or of the styles in one file, and of symbol
   files and the symbols in one file. A handle is kind * 1000 + file number + 1. */
static const char *labelFiles[] = { "Beschriftungsbilder Fertigteile", "Beschriftungsbilder Bewehrung" };
static const char *labelStyles[] = { "Positionsnummer", "Fertigteil-ID", "Gewicht", "Abmessungen" };
static const char *symbolFiles[] = { "Symbole Fertigteile" };
static const char *symbolEntries[] = { "Pfeil", "Kreuz", "Kreis" };

#define COUNT(a) ((int)(sizeof(a) / sizeof((a)[0])))

int getLabelStyleEnumerator(int dormerioPath, int fileNr)
{
    if (fileNr < 0 || fileNr > COUNT(labelFiles))
        return 0;
    return 1000 + fileNr + 1;
}

int getSymbolEnumerator(int fileNr)
{
    if (fileNr < 0 || fileNr > COUNT(symbolFiles))
        return 0;
    return 2000 + fileNr + 1;
}

static void lists(int enumerator, const char ***items, int *count)
{
    int files = enumerator % 1000 == 1;
    if (enumerator / 1000 == 1)
    {
        *items = files ? labelFiles : labelStyles;
        *count = files ? COUNT(labelFiles) : COUNT(labelStyles);
    }
    else if (enumerator / 1000 == 2)
    {
        *items = files ? symbolFiles : symbolEntries;
        *count = files ? COUNT(symbolFiles) : COUNT(symbolEntries);
    }
    else
    {
        *items = 0;
        *count = 0;
    }
}

int getLabelStyleEnumeratorSize(int enumerator)
{
    const char **items;
    int count;
    lists(enumerator, &items, &count);
    return count;
}

/* Writes the item's name and returns its key (its number, from 1). */
int getLabelStyleEnumeratorItem(int enumerator, int item, char *name, int max)
{
    const char **items;
    int count;
    lists(enumerator, &items, &count);
    if (item < 0 || item >= count)
        return 0;
    copy(name, max, items[item]);
    return item + 1;
}

void releaseLabelStyleEnumerator(int enumerator) { }
