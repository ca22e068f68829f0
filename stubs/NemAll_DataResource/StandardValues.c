/* Stand-in for the CAD host's native NemAll_DataResource20.dll (not the real library): the calls
   of 014's NemAll_DataResource that 020's plan settings make, i.e. the host's standard values
   (STW) as an in-memory store: integer values (iqstw*, iestw*, get/putFertIntValue), real values
   (restw*) and fixed-length texts (get/putFertText, padded with blanks to the length asked for).
   It starts with a loaded element plan (value 462: plan 1, page 101, automatic scale, scale 25),
   the plan stack's filter "with element plan" on, and all other values 0 or empty. Compiled into NemAll_DataResource.c. */
#include <string.h>

#define MAX_VALUES 256
#define MAX_TEXT 256

typedef struct { int kind; int number; int i; double r; char text[MAX_TEXT]; } Value;

static Value values[MAX_VALUES] = {
    { 'q', 462, 1 },   /* QSTW_ELEMENTPLAN_MANUELL_CATOFFSET: element plan 1 */
    { 'e', 219, 101 }, /* page 101 of it */
    { 'e', 218, 1 },   /* automatic scale */
    { 'r', 43, 0, 25.0 },
    { 'f', 5090, 1 },  /* plan stack: units with an element plan (clLayout2000's getStwId(90)) */
};
static int count = 5;

static Value *find(int kind, int number)
{
    int n;
    for (n = 0; n < count; n++)
        if (values[n].kind == kind && values[n].number == number)
            return &values[n];
    if (count == MAX_VALUES)
        return &values[MAX_VALUES - 1];
    values[count].kind = kind;
    values[count].number = number;
    return &values[count++];
}

int iqstwg_C_(int number) { return find('q', number)->i; }
void iqstwp_C_(int number, int value) { find('q', number)->i = value; }
int iestwg_C_(int number) { return find('e', number)->i; }
void iestwp_C_(int number, int value) { find('e', number)->i = value; }
double restwg_C_(int number) { return find('r', number)->r; }
void restwp_C_(int number, double value) { find('r', number)->r = value; }
int getFertIntValue(int number) { return find('f', number)->i; }
void putFertIntValue(int number, int value) { find('f', number)->i = value; }

/* Writes the text padded with blanks to length characters. */
void getFertText(int number, char *text, int length)
{
    const char *stored = find('t', number)->text;
    int n = (int)strlen(stored);
    if (length >= MAX_TEXT)
        length = MAX_TEXT - 1;
    if (n > length)
        n = length;
    memcpy(text, stored, n);
    memset(text + n, ' ', length - n);
    text[length] = 0;
}

void putFertText(int number, const char *text, int length)
{
    Value *v = find('t', number);
    if (length >= MAX_TEXT)
        length = MAX_TEXT - 1;
    strncpy(v->text, text, length);
    v->text[length] = 0;
}
