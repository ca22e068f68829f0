using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("DormerioHost")]
[assembly: InternalsVisibleTo("Precast.Tests")]
