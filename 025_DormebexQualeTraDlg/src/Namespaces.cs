// Namespaces that the files of 025, 027, 034 and 036 name in using lines and that hold nothing they use.
namespace Dormebex.PropertyGrid.Converter { }
namespace Dormebex.PropertyGrid.EditorControls { }
namespace Dormebex.PropertyGrid.Delegates { }
namespace Dormebex.PropertyGrid.Commands.EventArguments { }
namespace Dormebex.Constants { }
namespace Dormebex.GrTypes { }
namespace Dormebex.NemCore.Enumerations { }
namespace Dormebex.DordaVik.Const { }
namespace Dormebex.DordaVik.Enumerations { }
namespace Dormebex.DordaVik.Resources { }
namespace Dormebex.DordaVik.WlzConverter { }
namespace Dormebex.DordaVik.Dialogs.SvgViewerDialog { }
namespace Dormebex.XMLSettings { }
namespace Dormebex.CADInterfaces { }
namespace Dormebex.GraphicSystem { }
namespace Dormebex.NemLib2DGraphics { }
namespace Dormebex.Exceptions { }
