// Namespaces that the files import and that hold nothing they use: one internal marker type each,
// so the using directives resolve. (ComboDynamicEditor, which the files expect in
// Dormebex.TypeEditors, is 017's Dormebex.SyvoLix.Editors.ComboDynamicEditor: see the project's Using.)
namespace Dormebex.TypeEditors { internal static class NamespaceMarker { } }
namespace Dormebex.Window.Helper { internal static class NamespaceMarker { } }
namespace Dormebex.Window.Methodes { internal static class NamespaceMarker { } }
namespace Window { internal static class NamespaceMarker { } }
namespace NemAktiveGrafik.NemSvgImageControl { internal static class NamespaceMarker { } }
