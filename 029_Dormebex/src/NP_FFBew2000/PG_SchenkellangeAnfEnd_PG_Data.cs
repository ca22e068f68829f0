using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.SyvoLix.Editors;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.TypeConverters;

namespace Dormebex.NP_FFBew2000
{
	/// <summary>
	/// The leg-length dialog's page (SchenkellangeAnfEnd_Dlg): the bar length it was opened for, and
	/// the start and end legs, each an anchoring length that the user may take from the norm.
	/// </summary>
	[GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
	public class PG_SchenkellangeAnfEnd_PG_Data : PG_BaseClass
	{
		private double m_EisenLange;
		private PG_IngBauAnchoringLength_Data m_AnfangSchenkel;
		private PG_IngBauAnchoringLength_Data m_EndSchenkel;

		public PG_SchenkellangeAnfEnd_PG_Data()
			: this(0.0, new PG_IngBauAnchoringLength_Data(), new PG_IngBauAnchoringLength_Data())
		{
		}

		public PG_SchenkellangeAnfEnd_PG_Data(double eisenLange, PG_IngBauAnchoringLength_Data anfangSchenkel, PG_IngBauAnchoringLength_Data endSchenkel)
		{
			m_EisenLange = eisenLange;
			m_AnfangSchenkel = anfangSchenkel;
			m_EndSchenkel = endSchenkel;
		}

		[PropertyOrder(10), ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_EISENLAENGE", DescriptionId = "IDS_EISENLAENGE_DESC")]
		[TypeConverter(typeof(Converter_DimLength))]
		public double EisenLange
		{
			get { return m_EisenLange; }
		}

		[PropertyOrder(20)]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ANFANGSSCHENKEL", DescriptionId = "IDS_ANFANGSSCHENKEL_DESC")]
		[Editor(typeof(Editor_IngBauAnchoringLength), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Schenkellaenge))]
		public PG_IngBauAnchoringLength_Data AnfangSchenkel
		{
			get { return m_AnfangSchenkel; }
			set { m_AnfangSchenkel = value; }
		}

		[PropertyOrder(30)]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_ENDSCHENKEL", DescriptionId = "IDS_ENDSCHENKEL_DESC")]
		[Editor(typeof(Editor_IngBauAnchoringLength), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Schenkellaenge))]
		public PG_IngBauAnchoringLength_Data EndSchenkel
		{
			get { return m_EndSchenkel; }
			set { m_EndSchenkel = value; }
		}
	}
}
