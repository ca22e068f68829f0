/*
 * Base class for the layout property-grid categories. The constructor points ResourceManager at
 * this assembly's resources. The class provides the native doDataExchange entry point that derived
 * categories call after property changes. It also copies its own SVG command list onto the
 * descriptors of sub-objects. It holds two unit enums whose TypeConverters show localized names.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	[GlobalizedType(AllGOfromSVGFileActiv = true)]
	public class LayoutCategory : DordaVik.PG_Data.PG_BaseClass {

		#region DLL-Import

		/// <summary>
		/// Bound by decorated export name with Cdecl, so the native signature must stay static int
		/// (int, int). Callers in this code treat any non-zero result as true, and pass -1 when
		/// they have no second argument.
		/// </summary>
		[DllImport("LayoutSettingsVw.dll", EntryPoint = "?doDataExchange@CSettingsEditorView@@SAHHH@Z", CallingConvention = CallingConvention.Cdecl)]
		public static extern int doDataExchange(int iKey, int iDdxMode);

		#endregion DLL-Import

		#region CTor

		protected LayoutCategory() {
			ResourceManager = Resources.ResourceManager;
		}

		#endregion CTor

		#region SvgCommands
		/// <summary>
		/// Clears the target first, so afterwards the target holds exactly this object's commands
		/// in the same order, and nothing from before is kept or duplicated.
		/// </summary>
		private void resetSvgCommands(ref DynamicTypeDescriptor to) {
			to.SvgCommands.Clear();
			for (int i = 0; i < SvgCommands.Count; ++i) {
				to.SvgCommands.Add(SvgCommands[i]);
			}
		}
		/// <summary>
		/// Each typed overload copies the reference into a DynamicTypeDescriptor local, because a
		/// ref argument must match the parameter type exactly. The caller's variable is never
		/// replaced.
		/// </summary>
		protected void resetSvgCommands(ref DormerioLine to) {
			DynamicTypeDescriptor x = to;
			resetSvgCommands(ref x);
		}
		protected void resetSvgCommands(ref DormerioSymbol to) {
			DynamicTypeDescriptor x = to;
			resetSvgCommands(ref x);
		}
		protected void resetSvgCommands(ref PatternDimensions to) {
			DynamicTypeDescriptor x = to;
			resetSvgCommands(ref x);
		}
		protected void resetSvgCommands(ref GeneralText to) {
			DynamicTypeDescriptor x = to;
			resetSvgCommands(ref x);
		}
		protected void resetSvgCommands(ref PosNrText to) {
			DynamicTypeDescriptor x = to;
			resetSvgCommands(ref x);
		}
		protected void resetSvgCommands(ref EdgesText to) {
			DynamicTypeDescriptor x = to;
			resetSvgCommands(ref x);
		}

		#endregion SvgCommands

		#region Converter

		/// <summary>
		/// Every enum member is paired with a display string from Resources.getStringCatalog under
		/// the shared id st. A member without a pair would have no display text in the grid.
		/// </summary>
		private class Converter_UnitsLong : TypeConverters.Converter_EnumString {
			public Converter_UnitsLong() : base(typeof(UnitsLong)) {
				const int st = 9701327;
				addPair(UnitsLong.mm, Resources.getStringCatalog(st, "mm", 1));
				addPair(UnitsLong.cm, Resources.getStringCatalog(st, "cm", 2));
				addPair(UnitsLong.dm, Resources.getStringCatalog(st, "dm", 3));
				addPair(UnitsLong.m, Resources.getStringCatalog(st, "m", 4));
				addPair(UnitsLong.m_cm, Resources.getStringCatalog(st, "m cm", 5));
				addPair(UnitsLong.feet, Resources.getStringCatalog(st, "Fuss", 6));
				addPair(UnitsLong.inch, Resources.getStringCatalog(st, "Zoll", 7));
			}
		}
		private class Converter_UnitsShort : TypeConverters.Converter_EnumString {
			public Converter_UnitsShort() : base(typeof(UnitsShort)) {
				const int st = 9702022;
				addPair(UnitsShort.cm, Resources.getStringCatalog(st, "cm", 1));
				addPair(UnitsShort.mm, Resources.getStringCatalog(st, "mm", 2));
			}
		}

		#endregion Converter

		#region Inner Types

		[TypeConverter(typeof(Converter_UnitsLong))]
		public enum UnitsLong {
			mm = 0,
			cm,
			dm,
			m,
			m_cm,
			feet,
			inch,
		}

		[TypeConverter(typeof(Converter_UnitsShort))]
		public enum UnitsShort {
			mm = 0,
			cm,
		}

		#endregion Inner Types
	}
}
