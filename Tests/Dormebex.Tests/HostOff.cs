using System.Globalization;
using System.Threading;
using Dormebex.Interfaces;

namespace Dormebex.Tests
{
    /// <summary>
    /// Runs the code as 014 provides for a process outside the host: no native call is made.
    /// </summary>
    static class HostOff
    {
        static HostOff()
        {
            mallpl.InitialiseWithoutDormerio();
        }

        public static void Init()
        {
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
        }
    }
}
