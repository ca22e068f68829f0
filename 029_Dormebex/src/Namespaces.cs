// Namespaces that the files import and that hold nothing they use: one internal marker type each,
// so the using directives (and the aliases View and DataSource, which no line uses) resolve.
namespace NemAll.NemPropertyGrid { internal static class NamespaceMarker { } }
namespace NemAll.NemConvertersLib { internal static class NamespaceMarker { } }
namespace SvgLib { internal static class NamespaceMarker { } }
namespace Dormebex.DordaVik.Palette { internal static class NamespaceMarker { } }
namespace Dormebex.DLG_Data { internal static class NamespaceMarker { } }
namespace Dormebex.GraphicalPlausibilityCheck { internal static class NamespaceMarker { } }
namespace Dormebex.Visio { internal static class NamespaceMarker { } }
namespace Dormebex.ValleLia { internal static class NamespaceMarker { } }
namespace Dormebex.SysInterfaces { internal static class NamespaceMarker { } }
namespace Dormebex.StrConvert.Converters { internal static class NamespaceMarker { } }
namespace Dormebex.ReinforcementNET { internal static class NamespaceMarker { } }
namespace Dormebex.QualeTra { internal static class NamespaceMarker { } }
namespace Dormebex.PropertyGridNet.PGTypeEditors { internal static class NamespaceMarker { } }
namespace Dormebex.Interfaces.NetLib { internal static class NamespaceMarker { } }
namespace Dormebex.NemSecurityObject { internal static class NamespaceMarker { } }
namespace Dormebex.NemInterface { internal static class NamespaceMarker { } }
namespace Dormebex.NemCatalog { internal static class NamespaceMarker { } }
namespace Dormebex.PropertyGrid.Winforms { internal static class NamespaceMarker { } }
namespace Dormebex.PropertyGrid.Interfaces { internal static class NamespaceMarker { } }
namespace Dormebex.PropertyGrid.Dialogs { internal static class NamespaceMarker { } }
namespace Dormebex.PropertyGrid.CustomTypes { internal static class NamespaceMarker { } }
namespace Dormebex.PropertyGrid.ContextPopup { internal static class NamespaceMarker { } }
namespace Dormebex.EventArgsClasses { internal static class NamespaceMarker { } }
namespace Dormebex.NemTypeEditor.View { internal static class NamespaceMarker { } }
namespace Dormebex.Constructive.DataSource { internal static class NamespaceMarker { } }
