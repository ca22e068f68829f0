// Namespaces that the files and their callers import and that hold nothing they use: one
// internal marker type each, so the using directives resolve.
namespace Dormebex.SyvoLix.Shapecodes { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.Enumerations { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.Converter { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.Common { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.ReinfService { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.ReinfObjects { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.EisenBiege { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.Controls { internal static class NamespaceMarker { } }
namespace Dormebex.SyvoLix.PropertyGrid.Converters { internal static class NamespaceMarker { } }
namespace Dormebex.Drawing { internal static class NamespaceMarker { } }
namespace Dormebex.Controls.PropertyGrid { internal static class NamespaceMarker { } }
