/* Stand-in (not the real library), for these tests only: the host's reinforcement-norm calls that
   029's bending-shape data makes besides those of stubs/NemAll_DataResource, built together with
   that file into one library (ReinfPalettes.Tests.csproj). Outside the norm tables of the host it
   follows EN 1992-1-1: mandrel diameter 4 ds up to ds 16 and 7 ds above (table 8.1N), hook end
   10 ds below 150 degrees and 5 ds from 150 degrees on (figure 8.1), the bend measured on the axis.
   No norm condition holds (ReinfNorm_Condition 0); the current steel is B500B; integer current
   values are 0. For the lead: these belong in stubs/NemAll_DataResource. */
#include <math.h>
#include <string.h>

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
