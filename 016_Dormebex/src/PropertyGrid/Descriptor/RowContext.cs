using System;
using System.ComponentModel;

namespace Dormebex.PropertyGrid.Descriptor
{
    /// <summary>
    /// The context the grid hands a row's converter: the row's object and its descriptor, which
    /// the converters read (decimal places, unit).
    /// </summary>
    public class RowContext : ITypeDescriptorContext
    {
        public RowContext(object instance, PropertyDescriptor pd) { Instance = instance; PropertyDescriptor = pd; }
        public IContainer Container { get { return null; } }
        public object Instance { get; private set; }
        public PropertyDescriptor PropertyDescriptor { get; private set; }
        public void OnComponentChanged() { }
        public bool OnComponentChanging() { return true; }
        public object GetService(Type serviceType) { return null; }
    }
}
