/* Stand-in for the CAD host's native reinforcement data libraries (not the real ones): the calls
   of 014's NemAll_DataResource (NemAll_DataResource20.dll), NemAll_ReinfNorm (NemAll_ReinfNorm.Dll)
   and NemAll_Ingbau (NemAll_Ingbau10.dll) that the precast column palette (027) makes.
   It keeps the host's current-value store (rrstwg_C_/rrstwp_C_: index 12 the concrete grade index,
   40 the yield strength of the current steel) and the current steel grade, a concrete strength
   table by grade index (C12/15 ... C50/60, as SyvoLix.AnchorageLength's default table) and a
   bar-diameter catalogue. Steel series: only index 1 (B500B) is known; set_akt_qsreihen refuses
   any other with 1, as the host does an unknown series.
   Built by ../HostNatives.targets with gcc into one shared library, copied under the three
   names the P/Invokes ask for; the decorated ReinfNorm entry points are mapped onto the plain
   names below by ../Dormebex.Interfaces.dll.config.
   The standard-value store of 020's plan settings (StandardValues.c) is the
   other half of the same host library: it is compiled in here, so that either copy of
   NemAll_DataResource20.dll that lands beside the host serves both. */
#include "StandardValues.c"
#include <math.h>
#include <string.h>

static double werte[100] = {0};
static double stahlguete = 1.0;
static const double fck[] = {12, 16, 20, 25, 30, 35, 40, 45, 50};
static const double durchmesser[] = {6, 8, 10, 12, 14, 16, 20, 25, 28};

static void init_werte(void)
{
    static int done = 0;
    if (done) return;
    done = 1;
    werte[12] = 4.0;    /* C30/37 */
    werte[40] = 500.0;  /* B500B */
}

double rrstwg_C_(int index) { init_werte(); return (index >= 0 && index < 100) ? werte[index] : 0.0; }
void rrstwp_C_(int index, double wert) { init_werte(); if (index >= 0 && index < 100) werte[index] = wert; }
double getaktuelleStahlguete(void) { return stahlguete; }
void setaktuelleStahlguete(double guete) { stahlguete = guete; }
void setBetonguete(double betonguete) { init_werte(); werte[13] = betonguete; }
int set_akt_qsreihen(int *index) { init_werte(); if (*index != 1) return 1; werte[40] = 500.0; return 0; }
double CNEM_CrossSectionCatalogWrapper_GetTabDu(int index)
{
    return (index >= 0 && index < (int)(sizeof durchmesser / sizeof durchmesser[0])) ? durchmesser[index] : 0.0;
}

/* NemAll_ReinfNorm: ReinfNorm_GetConcreteStrength(ConcreteIndex, NormID), fck in N/mm2. */
double ReinfNorm_GetConcreteStrength(int index, int norm)
{
    return (index >= 0 && index < (int)(sizeof fck / sizeof fck[0])) ? fck[index] : 0.0;
}
int ReinfNorm_GetNormID(void) { return 1; }

/* NemAll_Ingbau: krstwb(durchmesser, ierr) takes over the yield value; no error. */
void krstwb(double *wert, int *ierr) { *ierr = 0; }

/* The norm calls of 029's bending shapes. Outside the norm tables of the host they follow
   EN 1992-1-1: mandrel diameter 4 ds up to ds 16 and 7 ds above (table 8.1N), hook end 10 ds below
   150 degrees and 5 ds from 150 degrees on (figure 8.1), the bend measured on the axis. No norm
   condition holds (ReinfNorm_Condition 0); integer current values are 0. */

int ReinfNorm_Condition(int condition, int norm) { return 0; }

/* Typ 1 bars, 4 stirrups, 5 stirrup hooks: all with the same minimum mandrel here. */
double ReinfNorm_BendingRollerDiameter(int typ, int steel, const char *shortName, double ds, double *faktor, int norm)
{
    double d = (ds <= 16.0 ? 4.0 : 7.0) * ds;
    if (faktor) *faktor = ds > 0.0 ? d / ds : 0.0;
    return d;
}

double ReinfNorm_HookLength(double angle, double ds, int concrete, int steel, const char *shortName, int hookType,
                            int exact, double *additional, int norm)
{
    double a = fabs(angle);
    double rolle = (ds <= 16.0 ? 4.0 : 7.0) * ds;
    double ende = (a >= 150.0 ? 5.0 : 10.0) * ds;
    if (additional) *additional = ende;
    return ceil((rolle + ds) / 2.0 * a * M_PI / 180.0 + ende);
}

int irstwg_C_(int index) { return 0; }

void CNEM_CrossSectionCatalogWrapper_GetCurrentSteelShortName(char *name) { strcpy(name, "B500B"); }
