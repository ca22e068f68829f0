/* Stand-in for the CAD host's native reinforcement data libraries (not the real ones): the calls
   of 014's NemAll_DataResource (NemAll_DataResource20.dll), NemAll_ReinfNorm (NemAll_ReinfNorm.Dll)
   and NemAll_Ingbau (NemAll_Ingbau10.dll) that the precast column palette (027) makes.
   It keeps the host's current-value store (rrstwg_C_/rrstwp_C_: index 12 the concrete grade index,
   40 the yield strength of the current steel) and the current steel grade, a concrete strength
   table by grade index (C12/15 ... C50/60, as SyvoLix.AnchorageLength's default table) and a
   bar-diameter catalogue. Steel series: only index 1 (B500B) is known; set_akt_qsreihen refuses
   any other with 1, as the host does an unknown series.
   Built by NemAll_DataResource.targets with gcc into one shared library, copied under the three
   names the P/Invokes ask for; the decorated ReinfNorm entry points are mapped onto the plain
   names below by ../NemAll_IFW_General/Dormebex.Interfaces.dll.config.
   The standard-value store of 020's plan settings (stubs/clLayout/NemAll_DataResource.c) is the
   other half of the same host library: it is compiled in here, so that either copy of
   NemAll_DataResource20.dll that lands beside the host serves both. */
#include "../clLayout/NemAll_DataResource.c"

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
