/*
 * Reads and writes property palette settings through the native NemAll_PropertyPalette10.dll once
 * mallpl.IsDormerioStartDone() reports that the host has started, and otherwise falls back to
 * fixed or locally stored values. Every public property checks that flag before it touches an
 * import, so the native library is only called after start. Colors arrive as packed integers and
 * are unpacked into System.Drawing colors. The Enter navigation setting arrives as an integer and
 * is mapped onto the enum.
 */
using System;
using System.Runtime.InteropServices;
using System.Drawing;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Schnittstelle zur NemAll_PropertyPalette.dll
	/// Die Klasse muss am Jedes Modul ausgeliefert werden
    /// Wird aber nur bei der PropertyPalette verwendet!
	/// </summary>
	public class NemAll_PropertyPalette
	{
        /// <summary>
        /// The first four members take 0 to 3 in order. The getter below matches the native integer
        /// against them, so their order must stay.
        /// </summary>
        public enum PropertyPaletteGridNavigation_e
        {
            eNavigationKeyEnterNone,    // 0
            eNavigationKeyEnterLeft,    // 1
            eNavigationKeyEnterDown,    // 2
            eNavigationLast,             // 3 Enum Test, immer am Schluss
            // What Enter does, as NemPG_PropertyGrid names it: keep the row (None), go on to the next row (Down), or put the focus into the row's text box (Left).
            Property = eNavigationKeyEnterNone,
            /// <summary>
            /// Aliases share the underlying value, so a returned eNavigationKeyEnterDown compares
            /// equal to PropertyAndData.
            /// </summary>
            PropertyAndData = eNavigationKeyEnterDown,
            PropertyAndTextBox = eNavigationKeyEnterLeft,
        };

		private const string NemAll_PropertyPalette_DLL = "NemAll_PropertyPalette10.dll";

		/// <summary>
		/// All imports use Cdecl and name their entry point explicitly. The private methods are
		/// reached only through the properties below.
		/// </summary>
		[DllImport("NemAll_PropertyPalette10.dll", 
                     CallingConvention = CallingConvention.Cdecl, 
                     EntryPoint = "GetShowLongDescription")]
        private extern static Int32 GetShowLongDescription();

		[DllImport("NemAll_PropertyPalette10.dll", 
                     CallingConvention = CallingConvention.Cdecl, 
                     EntryPoint = "SetShowLongDescription")]
		private extern static void SetShowLongDescription(Int32 bShowLongDescription);

		[DllImport("NemAll_PropertyPalette10.dll", 
                     CallingConvention = CallingConvention.Cdecl, 
                     EntryPoint = "GetItemBackgroundColorForInvalidProperty")]
		private extern static Int32 GetItemBackgroundColorForInvalidProperty();

		[DllImport("NemAll_PropertyPalette10.dll", 
                     CallingConvention = CallingConvention.Cdecl, 
                     EntryPoint = "GetItemTextColorForInvalidProperty")]
		private extern static Int32 GetItemTextColorForInvalidProperty();

		[DllImport("NemAll_PropertyPalette10.dll", 
                     CallingConvention = CallingConvention.Cdecl, 
                     EntryPoint = "GetGridNavigationOnEnter")]
        private extern static Int32 GetGridNavigationOnEnter();

        /// <summary>
        /// Farbe falsche Property
        /// </summary>
        public static Color InvalidPropertyBackColor
		{
			get
			{
				if (mallpl.IsDormerioStartDone())
				{
					Int32 icolor = GetItemBackgroundColorForInvalidProperty();
					// The low byte is red, the next is green and the next is blue, as in a Windows
					// COLORREF. The top byte is dropped and alpha is forced to 255. Example:
					// 0x00804020 gives red 32, green 64, blue 128.
					return Color.FromArgb(255, icolor & 255, (icolor & 65280)>>8, (icolor & 16711680)>>16);
				}
				else
				{
					// 255,128,128  das ware die defaultmässige Farbe von Dormerio (afxglobals.cpp::COLOR_INVALID).
					return Color.FromArgb(255, 255, 128, 128);
				}
			}
		}

        /// <summary>
        /// Schriftfarbe falsche Property
        /// </summary>
        public static Color InvalidPropertyForeColor
		{
			get
			{
				if (mallpl.IsDormerioStartDone())
				{
					Int32 icolor = GetItemTextColorForInvalidProperty();
					return Color.FromArgb(255, icolor & 255, (icolor & 65280)>>8, (icolor & 16711680)>>16);
				}
				else
				{
					// Black ist als COLOR_WINDOWTEXT in  afxglobals.cpp fest verdrahtet.
					return Color.Black;
				}
			}
		}

        /// <summary>
        /// Holds the setting while the host has not started. It starts as true, and values set here
        /// are not passed to the host later.
        /// </summary>
        private static bool m_bShowDescriptionNonMallpl = true;
        /// <summary>
        /// Ausführliche Beschreibung im Grid anzeigen
        /// </summary>
		public static bool ShowLongDescription
		{
			get
			{
                if (mallpl.IsDormerioStartDone())
                {
					return( GetShowLongDescription() != 0);
				}
				else
				{
					return m_bShowDescriptionNonMallpl;
				}
			}
			set
			{
                if (mallpl.IsDormerioStartDone())
                {
					// The native side takes an integer flag, 1 for true and 0 for false. The
					// getter treats any nonzero result as true.
					SetShowLongDescription( value == true ? 1 : 0 );
				}
				else
				{
					m_bShowDescriptionNonMallpl = value;
				}
			}
		}

        /// <summary>
        /// Navigation im Grid bei Enter-Taste
        /// </summary>
        public static PropertyPaletteGridNavigation_e GridNavigationOnEnter
        {
            get
            {
                if (mallpl.IsDormerioStartDone())
                {
                    // Any integer outside 0 to 2, including 3 for eNavigationLast, falls to the
                    // default and yields eNavigationKeyEnterNone.
                    switch( GetGridNavigationOnEnter() )
                    {
                        case (int)PropertyPaletteGridNavigation_e.eNavigationKeyEnterNone:
                            return PropertyPaletteGridNavigation_e.eNavigationKeyEnterNone;
                        case (int)PropertyPaletteGridNavigation_e.eNavigationKeyEnterLeft:
                            return PropertyPaletteGridNavigation_e.eNavigationKeyEnterLeft;
                        case (int)PropertyPaletteGridNavigation_e.eNavigationKeyEnterDown:
                            return PropertyPaletteGridNavigation_e.eNavigationKeyEnterDown;
                        default:
                            return PropertyPaletteGridNavigation_e.eNavigationKeyEnterNone;
                    }
                }
                else
                {
                    return PropertyPaletteGridNavigation_e.eNavigationKeyEnterNone;
                }
            }
        }
    }
}
