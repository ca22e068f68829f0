// Namespaces that 037's files name in using lines and that hold nothing the files use.
namespace Dormebex.PropertyGrid.Types { }
