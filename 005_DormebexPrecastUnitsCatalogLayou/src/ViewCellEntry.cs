/*
 * Settings entry for a view cell. It creates a ViewGeneral for the precast type, and the base
 * constructor builds the shell, representation and clipping path from it. This class adds text,
 * symbol, dimension-line and dimensioning parts built on the same projection. It shows all of them
 * in the grid at orders 1–3 and 5–8; order 4 is the base's ClippingPath.
 */
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class ViewCellEntry : LocatedCellEntry {
		private DrawingText m_Text;
		private DrawingSymbol m_Symbol;
		private DrawingDimLines m_DimLines;
		private DrawingDimensioning m_Dimensioning;

		public ViewCellEntry(PrecastType type) : base(new ViewGeneral(type)) {
			m_Text = new DrawingText(General.Projection);
			m_Symbol = new DrawingSymbol(General.Projection);
			m_DimLines = new DrawingDimLines(General.Projection);
			m_Dimensioning = new DrawingDimensioning(General.Projection);

			// Handlers run in subscription order: the representation first (from the base
			// constructor), then text, then symbol.
			ViewGeneral.OnChangeViewDirection += new OnChangeViewDirectionDelegate(m_Text.OnChangeViewDirection);
			ViewGeneral.OnChangeViewDirection += new OnChangeViewDirectionDelegate(m_Symbol.OnChangeViewDirection);
		}

		[PropertyOrder(1)]
		[GlobalizedProperty(DisplayNameId = "9700382_3")]
		[System.ComponentModel.Browsable(true)]
		public ViewGeneral ViewGeneral { get { return (ViewGeneral)General; } }

		[System.ComponentModel.Browsable(true)]
		[PropertyOrder(2)]
		[GlobalizedProperty(DisplayNameId = "9700292_1")]
		public LocatedCellShell ViewShell { get { return Shell; } }

		[GlobalizedProperty(DisplayNameId = "9700481_1")]
		[System.ComponentModel.Browsable(true)]
		[PropertyOrder(3)]
		public LocatedCellRepresentation ViewRepresentation { get { return Representation; } }

		[System.ComponentModel.Browsable(true)]
		[PropertyOrder(5)]
		[GlobalizedProperty(DisplayNameId = "9701447")]
		public DrawingText Text { get { return m_Text; } }

		[GlobalizedProperty(DisplayNameId = "9701591")]
		[PropertyOrder(6)]
		[System.ComponentModel.Browsable(true)]
		public DrawingSymbol Symbol { get { return m_Symbol; } }

		[System.ComponentModel.Browsable(true)]
		[GlobalizedProperty(DisplayNameId = "9701462")]
		[PropertyOrder(7)]
		public DrawingDimLines DimLines { get { return m_DimLines; } }

		[PropertyOrder(8)]
		[System.ComponentModel.Browsable(true)]
		[GlobalizedProperty(DisplayNameId = "9700324")]
		public DrawingDimensioning Dimensioning { get { return m_Dimensioning; } }
	}
}
