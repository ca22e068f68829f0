/*
 * Wraps a PG_SchenkellangeAnfEnd_PG_Data as one grid property, shown with the same label and SVG
 * file as the Aufbiegung wrapper. Either constructor creates the nested object, so the property is
 * non-null after construction; the second one hands a bar length and start and end leg anchoring
 * data straight through to it.
 */
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.ComponentModel;
using System.Drawing.Design;
using System.Resources;
using Dormebex.DordaVik.PG_Data;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.SyvoLix.Converters;
using System.Xml.Serialization;
using Dormebex.NP_FFBew2000.Converters;
using View = Dormebex.NemTypeEditor.View;

namespace Dormebex.NP_FFBew2000
{
	[GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
	public class PG_SchenkellangeAnfEnd_Data : AllDataBaseClass
	{
		private PG_SchenkellangeAnfEnd_PG_Data m_SchenkellangeAnfEnd_PG_Data;

		[PropertyOrder(0)]
		[PropertySvg(ActiveSvgFile = "Aufbiegung")]
		[GlobalizedProperty(DisplayNameId = "IDS_AUFBIEGUNG")]
		[Browsable(true)]
		public PG_SchenkellangeAnfEnd_PG_Data SchenkellangeAnfEnd_PG_Data
		{
			get { return m_SchenkellangeAnfEnd_PG_Data; }
			set { m_SchenkellangeAnfEnd_PG_Data = value; }
		}

		public PG_SchenkellangeAnfEnd_Data()
			: base(false)
		{
			m_SchenkellangeAnfEnd_PG_Data = new PG_SchenkellangeAnfEnd_PG_Data();
		}

		public PG_SchenkellangeAnfEnd_Data(
			double eisenLange,
			PG_IngBauAnchoringLength_Data anfangSchenkel,
			PG_IngBauAnchoringLength_Data endSchenkel
			) : base(false)
		{
			// The arguments are only forwarded; this wrapper keeps no copy of them.
			m_SchenkellangeAnfEnd_PG_Data = new PG_SchenkellangeAnfEnd_PG_Data(eisenLange, anfangSchenkel, endSchenkel);
		}
	}
}
