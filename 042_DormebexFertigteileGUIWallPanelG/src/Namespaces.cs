// Namespaces that 042's files name in using lines and that hold nothing the files use.
namespace ElsatraPropertyGrid { }
namespace ElsatraAktiveGrafik { }
namespace Dormebex.DlgCommand { }
namespace Dormebex.DordaVik.PG_Tab { }
namespace Dormebex.FertigteileGUI.BaseGUI { }
namespace Dormebex.NemPropertyItems { }
