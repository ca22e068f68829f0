using System.ComponentModel;
using Dormebex.PropertyGrid.Utils;

namespace Dormebex.PropertyGrid.Descriptor
{
    /// <summary>
    /// Base of the dynamic type descriptors: puts their property descriptors in row order.
    /// </summary>
    public class PropertySorter
    {
        /// <summary>
        /// Returns the descriptors ordered by Prorder, equal orders by DisplayName
        /// (DynamicPropertyDescriptorComparer). Every item must be a DynamicPropertyDescriptor.
        /// </summary>
        protected PropertyDescriptorCollection Sort(PropertyDescriptorCollection pdc)
        {
            PropertyDescriptor[] props = new PropertyDescriptor[pdc.Count];
            pdc.CopyTo(props, 0);
            System.Array.Sort(props, new DynamicPropertyDescriptorComparer());
            return new PropertyDescriptorCollection(props);
        }
    }
}
