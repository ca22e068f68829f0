// The rest of NbsWrapperRead: setNbsString, which it calls to copy names and ids into native
// strings, comes from its base class NbsModule.
partial class NbsWrapperRead : NbsModule
{
}
