/* Stand-in for the CAD host's native NemAll_Fertigteile10.dll (not the real library): the calls of
   014's NemAll_Fertigteile that the precast dialogs (013 039 040 042) make. It holds a small sample
   of the host's precast catalogues (status, diameters, steel profiles, built-in parts, ...) as one
   "current combo list", the profile cross-sections, and a status-to-locking rule that stands in for
   the host's: a status from 590 (data handed to production) on locks all, one from 510
   (positioned, stacked, plan made) on locks the geometry, any lower one locks nothing.
   Built by ../HostNatives.targets with gcc into a shared library named NemAll_Fertigteile10.dll,
   which Mono finds beside the assemblies. */
#include <string.h>

typedef struct { unsigned key; const char *text; } Entry;

static const Entry status[] = {
    {0, "Unbestimmt"}, {1, "MSA: nicht produzierbar"}, {2, "MSA: mit Loseeisen"},
    {11, "Gittertr\xc3\xa4ger unzul\xc3\xa4ssig"}, {12, "Gittertr\xc3\xa4ger zul\xc3\xa4ssig"},
    {21, "Grundbewehrung unzul\xc3\xa4ssig"}, {22, "Grundbewehrung zul\xc3\xa4ssig"},
    {101, "Automatische Einbauteile unzul\xc3\xa4ssig"}, {102, "Automatische Einbauteile zul\xc3\xa4ssig"},
    {210, "Geometrie unzul\xc3\xa4ssig"}, {220, "Geometrie zul\xc3\xa4ssig"},
    {250, "Statik unzul\xc3\xa4ssig"}, {290, "Statik zul\xc3\xa4ssig"},
    {510, "Verpositioniert"}, {520, "Gestapelt"}, {530, "Elementplan erstellt"},
    {590, "Daten an Produktion abgegeben"}};
static const Entry durchmesser[] = {{6, "6 mm"}, {8, "8 mm"}, {10, "10 mm"}, {12, "12 mm"}, {14, "14 mm"}, {16, "16 mm"}, {20, "20 mm"}};
static const Entry stahlprofil[] = {{1, "L 50x50x5"}, {2, "L 60x60x6"}, {3, "U 100"}, {4, "HEA 100"}};
static const Entry einbauteile[] = {{1, "  1 Transportanker"}, {2, "  2 Hebeanker"}, {3, "  3 Elektrodose"}, {4, "  4 Ankerschiene"}};
static const Entry betonguete[] = {{1, "C20/25"}, {2, "C25/30"}, {3, "C30/37"}, {4, "C35/45"}};
static const Entry stahlguete[] = {{1, "BSt 500 S"}, {2, "BSt 500 M"}, {3, "S235"}};
static const Entry gittertraeger[] = {{1, "KT 800"}, {2, "KT 810"}, {3, "KT 812"}};
static const Entry fugenprofil[] = {{1, "Dreikantleiste 15"}, {2, "Dreikantleiste 20"}};
static const Entry oberflaeche[] = {{1, "Schalungsglatt"}, {2, "Gerieben"}, {3, "Sichtbeton"}};
static const Entry werk[] = {{1, "Werk 1"}, {2, "Werk 2"}};
static const Entry feuerwiderstand[] = {{1, "F 30"}, {2, "F 60"}, {3, "F 90"}};
static const Entry wandbewehrung[] = {{1, "Matte"}, {2, "Stabstahl"}};
static const Entry elementtypcat[] = {{1, "Massivwand"}, {2, "Sandwichwand"}, {3, "Doppelwand"}};

#define N(a) ((int)(sizeof(a) / sizeof(a[0])))
static const Entry *combo = 0;
static int comboCount = 0;
static int load(const Entry *list, int count) { combo = list; comboCount = count; return 1; }

int LoadComboDataWallPanelElementTypeCat(int bft, int ft) { return load(elementtypcat, N(elementtypcat)); }
int LoadComboDataWandBewehrungstyp(int bft) { return load(wandbewehrung, N(wandbewehrung)); }
int LoadComboDataBetonguete(int bft) { return load(betonguete, N(betonguete)); }
int LoadComboDataStahlguete(int bft) { return load(stahlguete, N(stahlguete)); }
int LoadComboDataDurchmesser(int bft, unsigned short eisenArt) { return load(durchmesser, N(durchmesser)); }
int LoadComboDataStahlprofil(int bft) { return load(stahlprofil, N(stahlprofil)); }
int LoadComboDataFugenProfil(int bft) { return load(fugenprofil, N(fugenprofil)); }
int LoadComboDataOberflaeche(int bft) { return load(oberflaeche, N(oberflaeche)); }
int LoadComboDataStatusVerwaltung(int bft) { return load(status, N(status)); }
int LoadComboDataGittertraeger(int bft) { return load(gittertraeger, N(gittertraeger)); }
int LoadComboDataWerk(int bft) { return load(werk, N(werk)); }
int LoadComboDataFeuerwiderstandsklasse(int bft) { return load(feuerwiderstand, N(feuerwiderstand)); }
/* 0 means loaded (the callers test == 0). */
int LoadComboDataEinbauteile(int nrTb) { load(einbauteile, N(einbauteile)); return 0; }
int FreeComboData(void) { combo = 0; comboCount = 0; return 1; }
int GetComboEntries(void) { return comboCount; }

int GetComboWidth(void)
{
    int width = 0;
    for (int i = 0; i < comboCount; i++)
        if ((int)strlen(combo[i].text) > width)
            width = (int)strlen(combo[i].text);
    return width < 32 ? 32 : width;
}

/* Index -1 (or one outside the list) is the empty entry with key 0. */
unsigned Get_ComboEntrie(int index, char *text)
{
    if (index < 0 || index >= comboCount) {
        strcpy(text, "-");
        return 0;
    }
    strcpy(text, combo[index].text);
    return combo[index].key;
}

int Get_StatusLocking(unsigned entry, int *locking)
{
    *locking = entry >= 590 ? 2 : entry >= 510 ? 1 : 0;
    return 1;
}

/* Cross-sections of the sample profiles: an angle (entries 1, 2) or a channel (3, 4), in mm. */
static const int angle[][2] = {{0, 0}, {50, 0}, {50, 5}, {5, 5}, {5, 50}, {0, 50}};
static const int channel[][2] = {{0, 0}, {50, 0}, {50, 6}, {6, 6}, {6, 94}, {50, 94}, {50, 100}, {0, 100}};

int Get_StahlprofilPolyEntries(unsigned entry)
{
    if (entry == 1 || entry == 2) return N(angle);
    if (entry == 3 || entry == 4) return N(channel);
    return 0;
}

int Get_StahlprofilPolyKoor(unsigned entry, int k, int *x, int *y)
{
    int scale = entry == 2 ? 6 : entry == 4 ? 10 : 5;
    if ((entry == 1 || entry == 2) && k >= 0 && k < N(angle)) {
        *x = angle[k][0] * scale / 5; *y = angle[k][1] * scale / 5; return 1;
    }
    if ((entry == 3 || entry == 4) && k >= 0 && k < N(channel)) {
        *x = channel[k][0] * scale / 5; *y = channel[k][1] * scale / 5; return 1;
    }
    return 0;
}

/* The reference edge runs from the first to the second point (numbered from 1). */
int Get_StahlprofilPolyRefIndex(unsigned entry, int *sp, int *ep)
{
    *sp = 1; *ep = 2;
    return Get_StahlprofilPolyEntries(entry) > 0;
}

static int symbolsVisible = 0;
void LiefSymbol_SichtbarkeitSchalten_2(void *arrayData, int visible) { symbolsVisible = visible; }
void LiefSymbol_SichtbarkeitSchalten_3(int visible) { symbolsVisible = visible; }
void External_Modal_Start(void) { }
void External_Modal_Ende(void) { }

double Get_Stahlfestigkeit(unsigned entry) { return entry == 3 ? 235.0 : 500.0; }

/* 038's price positions: the name of the production file of the active project; off the host
   there is none, so the palette reads <TBP>\Local.vpos. */
void GetProdFileNameNET(char *fileName) { fileName[0] = 0; }
