/*
 * Property-grid categories for a cell's general settings. Setting Label stores the text and then
 * calls the native doDataExchange with both arguments -1. CellID adds an Offset that is hidden
 * from the grid and read-only there; it is stored without any native exchange.
 */
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class CellGeneral : LayoutCategory {
		private string m_Label;

		#region CTor

		public CellGeneral() { }
		#endregion CTor

		#region Properties

		[GlobalizedProperty(CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700441_1", DescriptionId = "9700441_2"), PropertyOrder(1)]
		public string Label {
			get { return m_Label; }
			set {
				m_Label = value;
				// The value is stored before the exchange, so the native side sees the new label
				// if it reads it back during the call.
				doDataExchange(-1, -1);
			}
		}
		#endregion Properties
	}

	public class CellID : CellGeneral {
		private uint m_Offset;

		#region CTor
		/// <summary>
		/// Initializes a new instance of the <see cref="CellID"/> class.
		/// </summary>
		public CellID() { }
		#endregion CTor

		#region Properties

		/// <summary>
		/// Browsable(false) hides Offset from the grid, so only code sets it, and its setter starts
		/// no exchange.
		/// </summary>
		[GlobalizedProperty(CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700622", DescriptionId = "9700622"), System.ComponentModel.Browsable(false), System.ComponentModel.ReadOnly(true), PropertyOrder(2)]
		public uint Offset {
			get { return m_Offset; }
			set { m_Offset = value; }
		}
		#endregion Properties
	}
}
