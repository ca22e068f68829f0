// Namespaces that ExportClass.cs names in its usings and that hold nothing it uses: declared here
// so that those usings resolve.
namespace Dormebex.NemPropertyGrid.General { }
namespace Dormebex.NemPropertyGrid.Base { }
namespace Dormebex.CallNemAct { }
namespace Dormebex.WelcherHaken { }
