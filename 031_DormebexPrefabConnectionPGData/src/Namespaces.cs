// Namespaces that 031's files name in using lines and that hold nothing the files use.
namespace Dormebex.Palette_Core { }
namespace Dormebex.GlobalData { }
namespace Dormebex.DordaVik.Command { }
namespace Dormebex.Fertigteile { }
namespace Dormebex.Language { }
namespace Dormebex.StructuralModel.Constructions.Fertigteile.Operations { }
namespace Dormebex.PropertyGrid.Editors.GeometryPick { }
namespace Dormebex.PlanGrafic { }
namespace Dormebex.FertigteileGUI.Controls.LabelReadonly { }
