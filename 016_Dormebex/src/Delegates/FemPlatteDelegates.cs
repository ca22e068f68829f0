// Delegates and the button enum that 011 (FEM slab palette) expects in 016's namespaces; their
// signatures follow 011's callers. The three delegates that carry 011's own event data
// (LoadcasesChanged/Update, HelpIDUpdate) stand in 011 (Added/Delegates.cs).
using System;

namespace Dormebex.Delegates
{
    public delegate void TakeOverDelegate(object sender, EventArgs e);
    public delegate void GeometryPointIndexChanged(Property_Edit_EventArgs e);
    public delegate void HighlightPointsChangedDelegate(object sender, EventArgs e);
    public delegate void MaterialChangedDelegate(int material_index);
    public delegate void MaterialParamsChangedDelegate(object sender, EventArgs e);
    public delegate void ConsoleParamsChangedDelegate();
}

namespace Dormebex.PropertyGrid
{
    /// <summary>Image keys of the grid's button list (plus, minus, three dots).</summary>
    public enum ButtonType { Inc = 1, Dec = 2, Modify = 3 }
}
