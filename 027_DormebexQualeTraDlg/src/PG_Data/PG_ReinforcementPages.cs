using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Base info of a reinforcement (027's pages): position number, steel grade, how the bending
	/// shape is shown and whether it is mirrored. Every change goes to the host through
	/// UpdateReinfBI_DlgData.
	/// </summary>
	[GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
	public class PG_ReinforcementBaseInfo : PG_BaseClass
	{
		public event UpdateReinfBI_DlgData_Delegate UpdateReinfBI_DlgData;

		private int m_PosNr;
		private uint m_StGuete;
		private uint m_BiegFDarstel;
		private bool m_BiegFSpiegeln;

		public PG_ReinforcementBaseInfo()
		{
			m_PosNr = 1;
			m_StGuete = 1;
			m_BiegFDarstel = 0;
			m_BiegFSpiegeln = false;
			PropertyCommands.Add(new PropertyCommand("PosNr", true, false));
			PropertyCommands.Add(new PropertyCommand("StGuete", true, false));
			PropertyCommands.Add(new PropertyCommand("BiegFDarstel", true, false));
			PropertyCommands.Add(new PropertyCommand("BiegFSpiegeln", true, false));
			PropertyValidationCommands.Add(new PropertyValidationCommand("PosNr", 1, 9999));
		}

		[PropertyOrder(0)]
		[GlobalizedProperty(CategoryId = "IDS_BI_ATTRIBUTE", DisplayNameId = "IDS_BI_POSNR", DescriptionId = "IDS_BI_POSNR_DESC", CategoryOrder = 1)]
		public int PosNr
		{
			get { return m_PosNr; }
			set { m_PosNr = value; OnUpdate(); }
		}

		[PropertyOrder(1)]
		[TypeConverter(typeof(Converter_IngBauStahlGuete))]
		[GlobalizedProperty(CategoryId = "IDS_BI_ATTRIBUTE", DisplayNameId = "IDS_BI_STAHLGUETE", DescriptionId = "IDS_BI_STAHLGUETE_DESC", CategoryOrder = 1)]
		public uint StGuete
		{
			get { return m_StGuete; }
			set { m_StGuete = value; OnUpdate(); }
		}

		/// <summary>
		/// 0 shows the bending shape in the drawing, 1 does not.
		/// </summary>
		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "IDS_BI_ATTRIBUTE", DisplayNameId = "IDS_BI_BIEGFDARSTEL", DescriptionId = "IDS_BI_BIEGFDARSTEL_DESC", CategoryOrder = 1)]
		public uint BiegFDarstel
		{
			get { return m_BiegFDarstel; }
			set { m_BiegFDarstel = value; OnUpdate(); }
		}

		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BI_ATTRIBUTE", DisplayNameId = "IDS_BI_BIEGFSPIEGELN", DescriptionId = "IDS_BI_BIEGFSPIEGELN_DESC", CategoryOrder = 1)]
		public bool BiegFSpiegeln
		{
			get { return m_BiegFSpiegeln; }
			set { m_BiegFSpiegeln = value; OnUpdate(); }
		}

		private void OnUpdate()
		{
			if (UpdateReinfBI_DlgData != null)
				UpdateReinfBI_DlgData(this, new UpdateReinfBI_DlgData_EventArgs(m_PosNr, m_StGuete, m_BiegFDarstel, m_BiegFSpiegeln));
		}

		public override string ToString()
		{
			return string.Empty;
		}
	}

	/// <summary>
	/// Placement of a reinforcement in 3D (027's pages): the range along the component from and to,
	/// its direction, whether it is labelled, and the kind of placement. Every change goes to the
	/// host through UpdateReinf3DPlacement_DlgData.
	/// </summary>
	[GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
	public class PG_Reinforcement3DPlacement : PG_BaseClass
	{
		public event UpdateReinf3DPlacement_DlgData_Delegate UpdateReinf3DPlacement_DlgData;

		private double m_PlacmntFrom;
		private double m_PlacmntTo;
		private bool m_PlacmntDirection;
		private bool m_RnfDescription;
		private uint m_n3DPlacmnt;

		public PG_Reinforcement3DPlacement()
		{
			m_PlacmntFrom = 0.0;
			m_PlacmntTo = 0.0;
			m_PlacmntDirection = true;
			m_RnfDescription = true;
			m_n3DPlacmnt = 0;
			PropertyCommands.Add(new PropertyCommand("PlacmntFrom", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacmntTo", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacmntDirection", true, false));
			PropertyCommands.Add(new PropertyCommand("RnfDescription", true, false));
			PropertyCommands.Add(new PropertyCommand("n3DPlacmnt", true, false));
		}

		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_3DPL_ATTRIBUTE", DisplayNameId = "IDS_3DPL_VON", DescriptionId = "IDS_3DPL_VON_DESC", CategoryOrder = 1)]
		public double PlacmntFrom
		{
			get { return m_PlacmntFrom; }
			set { m_PlacmntFrom = value; OnUpdate(); }
		}

		[PropertyOrder(1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_3DPL_ATTRIBUTE", DisplayNameId = "IDS_3DPL_BIS", DescriptionId = "IDS_3DPL_BIS_DESC", CategoryOrder = 1)]
		public double PlacmntTo
		{
			get { return m_PlacmntTo; }
			set { m_PlacmntTo = value; OnUpdate(); }
		}

		[PropertyOrder(2)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_3DPL_ATTRIBUTE", DisplayNameId = "IDS_3DPL_RICHTUNG", DescriptionId = "IDS_3DPL_RICHTUNG_DESC", CategoryOrder = 1)]
		public bool PlacmntDirection
		{
			get { return m_PlacmntDirection; }
			set { m_PlacmntDirection = value; OnUpdate(); }
		}

		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_3DPL_ATTRIBUTE", DisplayNameId = "IDS_3DPL_BESCHRIFTUNG", DescriptionId = "IDS_3DPL_BESCHRIFTUNG_DESC", CategoryOrder = 1)]
		public bool RnfDescription
		{
			get { return m_RnfDescription; }
			set { m_RnfDescription = value; OnUpdate(); }
		}

		/// <summary>
		/// Kind of placement the host runs: 0 linear, 1 by polygon, 2 by area.
		/// </summary>
		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "IDS_3DPL_ATTRIBUTE", DisplayNameId = "IDS_3DPL_ART", DescriptionId = "IDS_3DPL_ART_DESC", CategoryOrder = 1)]
		public uint n3DPlacmnt
		{
			get { return m_n3DPlacmnt; }
			set { m_n3DPlacmnt = value; OnUpdate(); }
		}

		private void OnUpdate()
		{
			if (UpdateReinf3DPlacement_DlgData != null)
				UpdateReinf3DPlacement_DlgData(this, new UpdateReinf3DPlacement_DlgData_EventArgs(m_PlacmntFrom, m_PlacmntTo, m_PlacmntDirection, m_RnfDescription, m_n3DPlacmnt));
		}

		public override string ToString()
		{
			return string.Empty;
		}
	}

	/// <summary>
	/// The "extended" tab of a precast component's reinforcement (Bt_Stuetze3_EigenschDlg_Data);
	/// its callers only create it.
	/// </summary>
	[GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
	public class Bt_Allg_Erweitert : Dormebex.SyvoLix.Descriptor.BewBauteilDynamicTypeDescriptor
	{
		public override string ToString()
		{
			return string.Empty;
		}
	}
}
