/*
 * Holds an anchor's settings for the property grid: the two cell borders it spans, a shift in x
 * and y, and an align flag. Each accepted change to ShiftDx, ShiftDy or Align calls
 * LayoutCategory.doDataExchange(-1,-1). Setting ValidDirection decides which of these rows are
 * visible, using the commands the constructor registers by name. Switching Align on may first ask
 * the user through a Yes/No message box.
 */
namespace Dormebex.PrecastUnits.Catalog.Layout
{
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Windows.Forms;
	using System.Drawing.Design;
	using Dormebex.BeltaNo.KonverterBase;
	using Dormebex.PropertyGrid.Attribut;
	using Dormebex.TypeConverters;
	using Dormebex.UITypeEditors;
	using Dormebex.PropertyGrid.Commands;

	public class AnchorGeneral : CellGeneral
	{
		private ushort m_ValidDirection;

		/// <summary>
		/// From and To are created once in the constructor and have no setter, so any edit changes
		/// these CellBorder objects in place.
		/// </summary>
		private CellBorder m_FromCell;
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700348_1", DescriptionId="9700348_2"), PropertyOrder(1)]
		public CellBorder From
		{
			get
			{
				return m_FromCell;
			}
		}
		private double m_Dx;
		[PropertyOrder(2), TypeConverter(typeof(Fdouble)),
		GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700359_1", DescriptionId="9700359_2")]
		public double ShiftDx
		{
			get
			{
				return m_Dx;
			}
			set
			{
				m_Dx = value;
				LayoutCategory.doDataExchange(-1,-1);
			}
		}
		
		private double m_Dy;
		[PropertyOrder(3), TypeConverter(typeof(Fdouble)), GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700373_1", DescriptionId="9700373_2")]
		public double ShiftDy
		{
			get
			{
				return m_Dy;
			}
			set
			{
				m_Dy = value;
				LayoutCategory.doDataExchange(-1,-1);
			}
		}

		
		private bool m_Align;
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700374_1", DescriptionId="9700374_2"), Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
		PropertyOrder(4), TypeConverter(typeof(Converter_CheckBox))]
		public bool Align
		{
			get
			{
				return m_Align;
			}
			set
			{
				// A rejected value leaves m_Align unchanged and skips the data exchange.
				if (isAlignValueAcceptable(value))
				{
					m_Align = value;
					LayoutCategory.doDataExchange(-1,-1);
				}
			}
		}
 
		private CellBorder m_ToCell;
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700349_1", DescriptionId="9700349_2"), PropertyOrder(5)]
		public CellBorder To
		{
			get
			{
				return m_ToCell;
			}
		}

		public ushort ValidDirection
		{
			set
			{
				m_ValidDirection = value;
				// Bit 0 shows ShiftDx and bit 1 shows ShiftDy. For example, 3 shows both and
				// always hides Align, while 1 shows only ShiftDx and leaves Align to the border
				// checks.
				PropertyCommands["ShiftDx"].Visible = ((value & 1) == 1);
				PropertyCommands["ShiftDy"].Visible = ((value & 2) == 2);
				PropertyCommands["Align"].Visible = (!From.isPageBorder() && (value & 3) != 3 && From.IsView && To.IsView);
			}
		}
		
		public AnchorGeneral()
		{
			m_FromCell = new CellBorder();
			m_ToCell = new CellBorder();

			ResourceManager = Resources.ResourceManager;
			PropertyCommands.Add(new PropertyCommand("Label", false, true));
			// The ValidDirection setter looks these commands up by these exact names, so they must
			// stay equal to the property names.
			PropertyCommands.Add(new PropertyCommand("ShiftDx", true, false));
			PropertyCommands.Add(new PropertyCommand("ShiftDy", true, false));
			PropertyCommands.Add(new PropertyCommand("Align", true, false));
		}

		/// <summary> asks the user before the align value is set true
		/// (return false if value should not be set) </summary>
		private bool isAlignValueAcceptable(bool value)
		{
			// Switching off, or a zero result from doDataExchange(1,-1), is accepted without
			// asking. Otherwise the user is asked, and Yes or Cancel accepts while any other
			// answer rejects.
			if (value == false) return true;
			if (LayoutCategory.doDataExchange(1,-1) == 0) return true;
			DialogResult answer = ShowMessageBox(Resources.getStringCatalog(9700650, "Möchten Sie das Attribut \"Bauteil fluchten\" für diesen Anker setzen?", -1), 
				Resources.getString("9700374_1"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
			if (answer == DialogResult.Cancel || answer == DialogResult.Yes) return true;
			return false; //=no
		}



	}
}
