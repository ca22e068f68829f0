/*
 * Lists three shape kinds, hidden from property browsers by Browsable(false).
 */
using System.ComponentModel;

namespace Dormebex.Nem_AktiveGrafik.View
{
    [Browsable(false)]
    public enum SymbolType
    {
        Triangle,
        Rectangle,
        Circle
    }
}
