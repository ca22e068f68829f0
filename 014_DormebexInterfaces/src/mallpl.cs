using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Interface zu Malpl
	/// </summary>
	public class mallpl
	{
		/// <summary>
		/// The other wrappers check the host state through this class before they make native
		/// calls.
		/// </summary>
		private const string mallpl_DLL = "mallpl.dll";

		#region private Dynamic Link Libary
		[DllImport(mallpl_DLL, CallingConvention = CallingConvention.StdCall)]
		private static extern int isDormerioStartDone();

		[DllImport(mallpl_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int efmanf_2(System.IntPtr ptrArrayData, int iHelpID);

		[DllImport(mallpl_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int efmend_2(System.IntPtr ptrArrayData);
		#endregion


		/// <summary>
		/// Internal status flag
		/// </summary>
		private static bool m_isDormerioStartDone;

		/// <summary>
		/// Forces the first IsDormerioStartDone call to query the native library.
		/// </summary>
		static mallpl()
		{
			m_isInitialised = false;
		}


		/// <summary>
		/// For processes outside the host. Call this before any IsDormerioStartDone, because
		/// afterwards the native query is never made.
		/// </summary>
		public static void InitialiseWithoutDormerio()
		{
			// The isDormerioStartDone method cannot be called when the process is not linked to a running Dormerio instance.
			m_isDormerioStartDone = false;

			m_isInitialised = true;
		}


		/// <summary>
		/// Helper method which performs the real DLL query
		/// </summary>
		private static void Initialise()
		{
			// If mallpl.dll or its export cannot be loaded, the exception is swallowed and the
			// host is treated as not running.
			try
			{
				// Any nonzero native result counts as started.
				m_isDormerioStartDone = (isDormerioStartDone() == 0 ? false : true);
			}
			catch (System.Exception)
			{
				m_isDormerioStartDone = false;
			}
			m_isInitialised = true;
		}

        /// <summary>
        /// Hier wird geprüft ob wir im Lauf in Dormerio oder separat sind. <br/>
        /// Dormerio4:"??" <br/>
        /// Dormerio5:"1" <br/>
        /// Dormerio6:"??" <br/>
        /// Dormerio7:"??"<br/>
        /// Dormerio8:"0"(0=Dormerio wird ausgeführt)<br/>
        /// Dormerio10:"1"<br/>
        /// Dormerio11:"?"<br/>
        /// Dormerio12:"?"<br/>
        /// Dormerio13:"1"<br/>
        /// </summary>
        /// <returns>int "1"yes</returns>
        public static bool IsDormerioStartDone()
		{
			// The native query runs at most once. The cached result is reused for the life of the
			// process.
			if (!m_isInitialised) Initialise();
			return m_isDormerioStartDone;
		}

		/// <summary>
		/// Set by the static constructor, by Initialise, and by InitialiseWithoutDormerio.
		/// </summary>
		private static bool m_isInitialised;
	}
}
