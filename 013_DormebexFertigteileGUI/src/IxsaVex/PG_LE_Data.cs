/*
 * Holds the settings grouped under the IDS_LAENGS_EISEN category of a property grid. PG_LE_Data
 * stores two flag/value pairs, the bool LE_AuflAttrChg and a hidden ReinfMode. Each value row
 * shows only while its flag is set, and ReinfMode decides whether the two flag rows appear at all.
 * The setters of LE_D_Fix, LE_A_Fix and ReinfMode re-run SetVisibility, so the rows follow each
 * change. Expandable_LEConverter, attached to the class, lets the object expand into these rows
 * while its collapsed text stays empty.
 */
using System;
using System.ComponentModel;

using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.PropertyGridUITypeEditors;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Units;
using Dormebex.DordaVik.PG_Data;

// Added for Converters:
using Dormebex.UITypeEditors;
using System.Drawing.Design;

using System.ComponentModel.Design;


using Dormebex.Math;
using Dormebex.Platform.Interfaces;
using System.Windows.Forms;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.FertigteileGUI.IxsaVex
{
	/// <summary>
	/// Returns an empty string for a PG_LE_Data converted to text, so only the expanded child rows
	/// show values; other conversions go to ExpandableObjectConverter.
	/// </summary>
	internal class Expandable_LEConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(System.String) && value is PG_LE_Data)
			{
				PG_LE_Data lefixLE = (PG_LE_Data)value;

				return "";
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}


	[TypeConverter(typeof(Expandable_LEConverter))]
	[GlobalizedType(BaseName = "IxsaVexStringTable")]
	public class PG_LE_Data : PG_BaseClass
	{
		private bool							m_bLE_D_Fix;
		private uint							m_LE_D1_Fix;

		private bool							m_bLE_A_Fix;
		private double							m_LE_fA1_Fix;

		/// <summary>
		/// Has no PropertyCommand entry, so SetVisibility never changes its row.
		/// </summary>
		private bool							m_LE_AuflAttrChg;

        /// <summary>
        /// Browsable(false) hides it from the grid, yet its setter re-runs SetVisibility, so
        /// changing it shows or hides the two flag rows.
        /// </summary>
        private NmWaReinforceModeGUI            m_ReinfMode;

		// -------------------------------------
		// Interfaces:
		// -------------------------------------

		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[PropertyOrder((int)0)]
		[GlobalizedProperty(CategoryId = "IDS_LAENGS_EISEN", DisplayNameId = "IDS_LE_D_FIX", DescriptionId = "IDS_LE_D_FIX_DESC", CategoryOrder = 1)]
		public bool LE_D_Fix
		{
			get { return m_bLE_D_Fix; }
			// Re-evaluating visibility makes LE_D1_Fix appear or disappear together with this
			// checkbox.
			set { m_bLE_D_Fix = value; SetVisibility(); }
		}

		[TypeConverter(typeof(Converter_Durchmesser))]
		[PropertyOrder((int)1)]
		[GlobalizedProperty(CategoryId = "IDS_LAENGS_EISEN", DisplayNameId = "IDS_LE_D_FIX_VALUE", DescriptionId = "IDS_LE_D_FIX_VALUE_DESC", CategoryOrder = 1)]
		public uint LE_D1_Fix
		{
			get { return m_LE_D1_Fix; }
			set { m_LE_D1_Fix = value; }
		}

		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[PropertyOrder((int)2)]
		[GlobalizedProperty(CategoryId = "IDS_LAENGS_EISEN", DisplayNameId = "IDS_LE_A_FIX", DescriptionId = "IDS_LE_A_FIX_DESC", CategoryOrder = 1)]
		public bool LE_A_Fix
		{
			get { return m_bLE_A_Fix; }
			set { m_bLE_A_Fix = value; SetVisibility(); }
		}

		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyOrder((int)3)]
		[GlobalizedProperty(CategoryId = "IDS_LAENGS_EISEN", DisplayNameId = "IDS_LE_A_FIX_VALUE", DescriptionId = "IDS_LE_A_FIX_VALUE_DESC", CategoryOrder = 1)]
		public double LE_fA1_Fix
		{
			get { return m_LE_fA1_Fix; }
			set { m_LE_fA1_Fix = value; }
		}

		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[PropertyOrder((int)4)]
		[GlobalizedProperty(CategoryId = "IDS_LAENGS_EISEN", DisplayNameId = "IDS_LE_WECHSEL_VERKURZ", DescriptionId = "IDS_LE_WECHSEL_VERKURZ_DESC", CategoryOrder = 1)]
		public bool LE_AuflAttrChg
		{
			get { return m_LE_AuflAttrChg; }
			set { m_LE_AuflAttrChg = value; }
		}

        [Browsable(false)]
        public NmWaReinforceModeGUI ReinfMode
        {
            get { return m_ReinfMode; }
            set { m_ReinfMode = value; SetVisibility(); }
        }

		public PG_LE_Data()
		{
			m_bLE_D_Fix = false;
			m_LE_D1_Fix = (uint)0;

			m_bLE_A_Fix = false;
			m_LE_fA1_Fix = 0.0;

			m_LE_AuflAttrChg = false;

            // Single as the default makes both flag rows visible on construction.
            m_ReinfMode = NmWaReinforceModeGUI.Single;

			AddPropertyCommands();
			SetVisibility();
		}

		/// <summary>
		/// Does not chain to the default constructor, so commands are registered here after
		/// copying; a null orig_data throws NullReferenceException on the first read.
		/// </summary>
		public PG_LE_Data(PG_LE_Data orig_data)
		{
			this.m_bLE_D_Fix		= orig_data.LE_D_Fix;
			this.m_LE_D1_Fix		= orig_data.LE_D1_Fix;

			this.m_bLE_A_Fix		= orig_data.LE_A_Fix;
			this.m_LE_fA1_Fix		= orig_data.LE_fA1_Fix;

			this.m_LE_AuflAttrChg	= orig_data.LE_AuflAttrChg;

            this.m_ReinfMode        = orig_data.m_ReinfMode;

			AddPropertyCommands();
			// Runs after every field is copied, so visibility reflects the copied ReinfMode and
			// flags; for example, a copied LE_D_Fix of true shows LE_D1_Fix.
			SetVisibility();
		}

		private void AddPropertyCommands()
		{
			// PropertyCommands
			PropertyCommands.Add(new PropertyCommand("LE_D_Fix", true, false));
			PropertyCommands.Add(new PropertyCommand("LE_A_Fix", true, false));
			PropertyCommands.Add(new PropertyCommand("LE_D1_Fix", true, false));
			PropertyCommands.Add(new PropertyCommand("LE_fA1_Fix", true, false));
		}

		/// <summary>
		/// ReinfMode controls only the two flag rows, and each value row follows just its own flag;
		/// with a mode other than Single and m_bLE_D_Fix true, LE_D_Fix is hidden while LE_D1_Fix
		/// stays visible.
		/// </summary>
		private void SetVisibility()
		{
            if (m_ReinfMode == NmWaReinforceModeGUI.Single)
            {
                PropertyCommands["LE_D_Fix"].Visible = true;
                PropertyCommands["LE_A_Fix"].Visible = true;
            }

            else
            {
                PropertyCommands["LE_D_Fix"].Visible = false;
                PropertyCommands["LE_A_Fix"].Visible = false;
            }

			if (m_bLE_D_Fix)
				PropertyCommands["LE_D1_Fix"].Visible = true;
			else
				PropertyCommands["LE_D1_Fix"].Visible = false;


			if (m_bLE_A_Fix)
				PropertyCommands["LE_fA1_Fix"].Visible = true;
			else
				PropertyCommands["LE_fA1_Fix"].Visible = false;
		}

		private void AddValidationCommands()
		{
			PropertyValidationCommands.Add(new PropertyValidationCommand("LE_fA1_Fix", 0.0, 100000.0));
		}
	}
}
