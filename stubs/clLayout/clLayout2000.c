/* Stand-in for the CAD host's native clLayout2000.dll (not the real library): the calls that 020's
   plan and mark-number settings (SupplementSettings, ElementPlan, ElementPlanStack, MarkNumber)
   make. It holds a small sample of element plans, each made for one precast unit type (the
   filter numbers of 020's Converter_ElementplanName) and with its pages and scale, the ids of the
   plan-stack settings, and the host's current mark-number settings. It has no text catalogue, no
   configured export folders and no folder picker (nothing is ever chosen).
   Built by clLayout.targets with gcc into a shared library named clLayout2000.dll. The callers ask
   for the host's decorated names, which an ELF library cannot export:
   Dormebex.PrecastUnit.dll.config maps them (Mono dllentry) onto the plain names below. */
#include <string.h>
#include <stdlib.h>

static int copy(char *dst, int max, const char *src)
{
    if (max <= 0)
        return 0;
    strncpy(dst, src, max - 1);
    dst[max - 1] = 0;
    return (int)strlen(dst);
}

int getActualRegistryPath(char *path, int max)
{
    return copy(path, max, "Software\\Dormebex\\Dormerio\\2008.0\\PrecastUnit\\SupplementSettings");
}

/* 0: the catalogue has no such text, the caller keeps its default. */
int getDormerioText(int textNr, int lineNr, char *text, int max, const char *def) { return 0; }

/* --- element plans ---------------------------------------------------------------------------
   A plan is known by its offset (> 0); a loaded plan may come back negated. Its pages are known
   by offsets of their own. type is the precast unit type the plan is made for (1 element slab,
   2 solid slab, 8 double wall, 9 solid wall, 12 column, ...). */
typedef struct { int offset; const char *name; } Page;
typedef struct
{
    int offset;
    int type;
    const char *name;
    double scale;
    int automatic;
    Page pages[3];
} Plan;

static const Plan plans[] = {
    { 1, 1, "Elementdecke A3", 25.0, 0, { { 101, "Draufsicht" }, { 102, "Schnitte" }, { 0, 0 } } },
    { 2, 1, "Elementdecke A4", 50.0, 1, { { 201, "Draufsicht" }, { 0, 0 } } },
    { 3, 2, "Massivdecke A3", 25.0, 0, { { 301, "Draufsicht" }, { 0, 0 } } },
    { 4, 8, "Doppelwand A3", 25.0, 0, { { 401, "Ansicht" }, { 402, "Schnitte" }, { 0, 0 } } },
    { 5, 9, "Massivwand A3", 20.0, 1, { { 501, "Ansicht" }, { 0, 0 } } },
    { 6, 12, "Stütze A3", 20.0, 0, { { 601, "Ansicht" }, { 0, 0 } } },
    { 7, 0, "Leerplan", 0.0, 0, { { 0, 0 } } },
};

#define PLAN_COUNT ((int)(sizeof(plans) / sizeof(plans[0])))

static const Plan *findPlan(int offset)
{
    int i;
    for (i = 0; i < PLAN_COUNT; i++)
        if (plans[i].offset == abs(offset))
            return &plans[i];
    return 0;
}

int getPlanCounts(void) { return PLAN_COUNT; }

/* The index-th plan if filter 0 (all) or the plan's type asks for it: its offset, else 0. */
int getPlanByIndex(int index, int filter, char *name, int max)
{
    if (index < 0 || index >= PLAN_COUNT)
        return 0;
    if (filter != 0 && plans[index].type != filter)
        return 0;
    copy(name, max, plans[index].name);
    return plans[index].offset;
}

/* The plan with this offset (negated or not): its offset, else 0. */
int getPlanByOffset(int planOffset, char *name, int max)
{
    const Plan *plan = findPlan(planOffset);
    if (plan == 0)
        return 0;
    copy(name, max, plan->name);
    return plan->offset;
}

int getPlanPageCount(int planOffset)
{
    const Plan *plan = findPlan(planOffset);
    int n = 0;
    if (plan != 0)
        while (n < 3 && plan->pages[n].offset != 0)
            n++;
    return n;
}

int getPlanPageOffset(int planOffset, int pageIndex)
{
    if (pageIndex < 0 || pageIndex >= getPlanPageCount(planOffset))
        return 0;
    return findPlan(planOffset)->pages[pageIndex].offset;
}

int getPlanPageName(int planOffset, int pageIndex, char *name, int max)
{
    if (pageIndex < 0 || pageIndex >= getPlanPageCount(planOffset))
        return 0;
    copy(name, max, findPlan(planOffset)->pages[pageIndex].name);
    return findPlan(planOffset)->pages[pageIndex].offset;
}

double getPlanScaleFixed(int planOffset)
{
    const Plan *plan = findPlan(planOffset);
    return plan != 0 ? plan->scale : 0.0;
}

int isPlanScaleAutomatic(int planOffset)
{
    const Plan *plan = findPlan(planOffset);
    return plan != 0 ? plan->automatic : 0;
}

int getActiveCatalogueMode(void) { return 1; }

/* --- plan stack settings ---------------------------------------------------------------------
   The id of setting n of the plan stack in the host's settings (NemAll_DataResource): 80 is the
   length of one stored path chunk, 81 the length of a whole path (three chunks). */
int getStwId(int value)
{
    switch (value)
    {
    case 80:
        return 80;
    case 81:
        return 240;
    default:
        return 5000 + value;
    }
}

/* Bit mask of the export folders fixed by configuration (0x1 DWG, 0x2 DXF, 0x4 PDF, 0x8 HPGL):
   none here. */
int getConfigPaths(char *dwg, int maxDwg, char *dxf, int maxDxf, char *pdf, int maxPdf, char *hpgl, int maxHpgl)
{
    copy(dwg, maxDwg, "");
    copy(dxf, maxDxf, "");
    copy(pdf, maxPdf, "");
    copy(hpgl, maxHpgl, "");
    return 0;
}

/* The host's folder picker: no folder is chosen. */
int getSelectedFolder(const char *defaultPath, const char *title, char *path, int max) { return 0; }

/* --- mark numbers (CMarkNumberEntry) ----------------------------------------------------------
   Art 0 mark number / 1 precast unit ID; Modus 0 ascending / 1 equal / 2 identical; the start
   number; the element type (14020 slabs, 14030 walls, the structural precast unit types). */
static int markNumberArt = 0;
static int markNumberModus = 0;
static int markNumber = 1;
static int markNumberElement = 14020;

int getMarkNumberArt(void) { return markNumberArt; }
int getMarkNumberModus(void) { return markNumberModus; }
int getMarkNumber(void) { return markNumber; }
int getMarkNumberElement(void) { return markNumberElement; }
void setMarkNumberArt(int value) { markNumberArt = value; }
void setMarkNumberModus(int value) { markNumberModus = value; }
void setMarkNumber(int value) { markNumber = value; }
void setMarkNumberElement(int value) { markNumberElement = value; }

/* Slabs, walls, columns, beams and other structural units can be numbered here; foundations,
   binders, stairs, walls and slabs of structural units cannot. The host returns a C++ bool, which
   the caller reads as one byte; the int given here holds the answer in that byte. */
int isElementSelectable(int value)
{
    switch (value)
    {
    case 14020:
    case 14030:
    case 210709:
    case 59586325:
    case 14101:
        return 1;
    default:
        return 0;
    }
}
