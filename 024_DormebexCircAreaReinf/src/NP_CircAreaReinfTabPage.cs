using System.Drawing.Design;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Classdescription NP_CircAreaReinfTabPage:
	/// Contains visible attributes for propertygrid assigned to the tab page CircAreaReinf.
	/// </summary>
	[GlobalizedTypeAttribute(BaseName = "NP_CircAreaPropStringTable")]
	public class NP_CircAreaReinfTabPage : PropertyTabPagesBaseClass
	{	
		/// <summary>
		/// Member variable declaration.
		/// </summary>
		private NP_CircAreaCrossSectionData m_CircAreaCrossSectionData;
		private NP_CircAreaPlacementData m_CircAreaPlacementData;
		private NP_CircAreaExtendedData m_CircAreaExtendedData;

		/// <summary>
		/// All three tab data objects must exist before FillPrivateArray runs, since it reads the
		/// properties of this page.
		/// </summary>
		public NP_CircAreaReinfTabPage()
		{
			m_CircAreaCrossSectionData = new NP_CircAreaCrossSectionData();
			m_CircAreaPlacementData = new NP_CircAreaPlacementData();
			m_CircAreaExtendedData = new NP_CircAreaExtendedData();
			FillPrivateArray();

			//Initializes the command list with PropertyCommand for NP_CircAreaCrossSectionData, NP_CircAreaPlacementData and NP_CircAreaExtendedData.
			base.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("NP_CircAreaCrossSectionData", true, false));
			// Commands are added in the order cross section, extended, placement, which differs
			// from the display order set by PropertyOrder.
			base.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("NP_CircAreaExtendedData", true, false));
			base.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("NP_CircAreaPlacementData", true, false));
		}

		/// <summary>
		/// Reads or sets the cross section for the circular area reinforcement.
		/// </summary>
		[PropertySvg(ActiveSvgFile="Active_Grafic")]
		[Browsable(true),
		PropertyOrder(0),GlobalizedProperty(DisplayNameId = "IDS_TABPAGE_CROSS_SECTION")]
		public NP_CircAreaCrossSectionData CircAreaCrossSectionData
		{
			get {return m_CircAreaCrossSectionData;}
			set {m_CircAreaCrossSectionData = value;}
		}

		/// <summary>
		/// Reads or sets the placement for the circular area reinforcement.
		/// </summary>
		[Browsable(true),
		PropertySvg(ActiveSvgFile="Active_Grafic"),
		PropertyOrder(1),GlobalizedProperty(DisplayNameId = "IDS_TABPAGE_PLACEMENT")]
		public NP_CircAreaPlacementData CircAreaPlacementData
		{
			get {return m_CircAreaPlacementData;}
			set {m_CircAreaPlacementData = value;}
		}

		/// <summary>
		/// Reads or sets the extended data for the circular area reinforcement.
		/// </summary>
		[PropertySvg(ActiveSvgFile="Active_Grafic"),
		GlobalizedProperty(DisplayNameId = "IDS_TABPAGE_EXTENDED"),
		Browsable(true),
		PropertyOrder(2)]
		public NP_CircAreaExtendedData CircAreaExtendedData
		{
			get {return m_CircAreaExtendedData;}
			set {m_CircAreaExtendedData = value;}
		}
		
		private void Set_Attributes_CrossSection()
		{
			// The three attribute setters all rebuild the same array; there is no tab-specific
			// handling.
			FillPrivateArray();
		}

		private void Set_Attributes_Placement()
		{
			FillPrivateArray();
		}

		private void Set_Attributes_Extended()
		{
			FillPrivateArray();
		}
	}
}
