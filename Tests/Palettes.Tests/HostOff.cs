using System.ComponentModel;
using System.Globalization;
using System.Threading;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Descriptor;

namespace Palettes.Tests
{
    /// <summary>
    /// Runs the palettes' data as a process outside the host does (no native call), in the
    /// invariant culture, and checks values the way the property grid does.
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

        /// <summary>The grid's check of a new value: null when valid, else the message shown.</summary>
        public static string Validate(object item, string property, object value)
        {
            try
            {
                DynamicPropertyDescriptor.Validate(value, TypeDescriptor.GetProperties(item)[property]);
                return null;
            }
            catch (System.Exception e)
            {
                return e.Message;
            }
        }
    }
}
