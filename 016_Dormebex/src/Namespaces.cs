// A namespace that 016's files name in using lines and that holds nothing the files use.
namespace NBase.Files { }
