// Namespaces that 020's files name in using lines and that hold nothing the files use.
namespace Dormebex.DatabaseCommand { }
