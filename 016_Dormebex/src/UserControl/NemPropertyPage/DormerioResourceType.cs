using System.ComponentModel.Design;
using System.Resources;

namespace Dormebex.UserControl.NemPropertyPage
{
    /// <summary>
    /// Summary description for DormerioResourceType.
    /// </summary>
    public enum DormerioResourceType
    {
        /// <summary>
        /// The member order sets the underlying values 0 to 4. Inserting a member shifts every
        /// value after it.
        /// </summary>
        Color,
        Pen,
        Stroke,
        Pattern,
        Hatch
    }
}
