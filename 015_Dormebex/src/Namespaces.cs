// Namespaces that 015's files name in using lines and that hold nothing the files use.
namespace Dormebex.GeoGraf { }
namespace Dormebex.GeoGraf_Classes { }
namespace Dormebex.CallBack { }
namespace Dormebex.PropertyGrid.SpecialControl { }
namespace Dormebex.PropertyGrid.Stereotype { }
namespace Dormebex.DordaVik.PG_PropertyGridEx.Misc { }
namespace Dormebex.DordaVik.PG_PropertyGridEx.Design { }
namespace Dormebex.DordaVik.PG_PropertyGridEx.Registered { }
namespace Dormebex.DordaVik.PG_PropertyGridEx.UseInterface { }
namespace Dormebex.DordaVik.PG_PropertyGridEx.UserControls { }
namespace Dormebex.DordaVik.PG_PropertyGridEx.SubControls { }
