// Delegates 011 expects in Dormebex.Delegates whose event data are 011's own classes
// (LoadcaseUdateEventArgs, HelpIDEventArgs): 016 can't name them, so they stand here.
using Dormebex.NemAll_FemPlatte;

namespace Dormebex.Delegates
{
    public delegate void LoadcasesChangedDelegate(object sender, LoadcaseUdateEventArgs e);
    public delegate void LoadcasesUpdateDelegate(object sender, LoadcaseUdateEventArgs e);
    public delegate void HelpIDUpdateDelegate(object sender, HelpIDEventArgs e);
}
