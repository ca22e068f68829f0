// Namespaces that 005's files name in using lines and that hold nothing the files use.
namespace Dormebex.PropertyGrid.PGContainer { }
namespace Dormebex.PropertyGrid.Settings { }
namespace Dormebex.PropertyGrid.Controls { }
namespace Dormebex.GraphicsRuntime { }
namespace Dormebex.Palette { }
namespace Dormebex.ColorMatrixControl { }
namespace Dormebex.Utilities { }
namespace Dormebex.AktiveGrafik.SVG.Elements { }
