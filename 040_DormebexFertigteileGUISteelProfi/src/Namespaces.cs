// Namespaces that 040's files name in using lines and that hold nothing the files use.
namespace Dormebex.TypeConverters.TypeConverterFrames { }
namespace Dormebex.PropertyGrid.Default { }
namespace Dormebex.PropertyGrid.Collection { }
namespace Dormebex.Fertigteile.Shared.Profile { }
