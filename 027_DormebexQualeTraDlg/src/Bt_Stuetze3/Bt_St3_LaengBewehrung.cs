using System;
using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.Delegates;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.QualeTraDlg.Bt_Stuetze3
{
	/// <summary>
	/// Longitudinal bars of column type 3: four corner bars, intermediate bars along X and Y, the
	/// placement range along the column, and the anchorage and lap length of the corner bars, which
	/// follow the concrete and steel grade and the cover of the concrete cover tab.
	/// </summary>
	[GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
	public class Bt_St3_LaengBewehrung : BewBauteilDynamicTypeDescriptor
	{
		/// <summary>
		/// Asks the transverse reinforcement which intermediate and hook stirrups it defines.
		/// </summary>
		public event BuegelDefinitionInfoDelegate BuegelDefinitionInfo;

		private bool m_bInitializeByModify = false;

		private double m_dDurchm_Eck = 20.0;
		private double m_dDurchm_Zwischen = 16.0;
		private uint m_nAnzahl_X = 0;
		private uint m_nAnzahl_Y = 0;
		private double m_dPlacementFrom = 0.0;
		private double m_dPlacementTo = 3000.0;
		private double m_dBetonDeckung = 50.0;
		private int m_nBetonGuete = 4;
		private int m_nStahlGuete = 1;
		private double m_dVerankerungslaenge;
		private double m_dUebergreifungslaenge;

		// Stirrups the transverse reinforcement defines (BuegelInfoAktualisieren).
		private bool m_bZwischenbuegelX;
		private bool m_bZwischenbuegelY;
		private bool m_bHakenbuegelX;
		private bool m_bHakenbuegelY;

		public Bt_St3_LaengBewehrung()
		{
			m_KannSetzenErsetzen = EB.EisenSetzen;
			AddPropertyCommands();
			BerechneLaengen();
			SetVisibility();
		}

		#region properties

		[GlobalizedProperty(CategoryOrder = 1, CategoryId = "IDS_ST3_LB_ECKEISEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_ECK_DURCHM", DescriptionId = "IDS_ST3_LB_ECK_DURCHM_DESC")]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Diameter))]
		[PropertyOrder(0)]
		[PropertySvg(ActiveSvgFile = "BT_STUETZE3_LAENGSBEWEHRUNG_1", SvgId = "LB01_01", SvgEditable = true)]
		public double Durchmesser_Eckeisen
		{
			get { return m_dDurchm_Eck; }
			set
			{
				m_oAktEing = m_dDurchm_Eck;
				m_dDurchm_Eck = value;
				BerechneLaengen();
				if (m_bInitializeByModify) return;
				AktualiseBewKorbInPreview_d(ref m_dDurchm_Eck);
			}
		}

		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_LB_ZWISCHEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_ANZAHL_X", DescriptionId = "IDS_ST3_LB_ANZAHL_X_DESC")]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(EisenanzahlConverter))]
		[PropertyOrder(1)]
		[PropertySvg(ActiveSvgFile = "BT_STUETZE3_LAENGSBEWEHRUNG_1", SvgId = "LB01_02", SvgEditable = true)]
		public uint Anzahl_X
		{
			get { return m_nAnzahl_X; }
			set
			{
				double alt = m_nAnzahl_X;
				m_oAktEing = alt;
				m_nAnzahl_X = MindestAnzahl(value, m_bZwischenbuegelX || m_bHakenbuegelX);
				SetVisibility();
				if (m_bInitializeByModify) return;
				double neu = m_nAnzahl_X;
				if (!AktualiseBewKorbInPreview_d(ref neu))
					m_nAnzahl_X = (uint)neu;
			}
		}

		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_LB_ZWISCHEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_ANZAHL_Y", DescriptionId = "IDS_ST3_LB_ANZAHL_Y_DESC")]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(EisenanzahlConverter))]
		[PropertyOrder(2)]
		[PropertySvg(ActiveSvgFile = "BT_STUETZE3_LAENGSBEWEHRUNG_1", SvgId = "LB01_03", SvgEditable = true)]
		public uint Anzahl_Y
		{
			get { return m_nAnzahl_Y; }
			set
			{
				double alt = m_nAnzahl_Y;
				m_oAktEing = alt;
				m_nAnzahl_Y = MindestAnzahl(value, m_bZwischenbuegelY || m_bHakenbuegelY);
				SetVisibility();
				if (m_bInitializeByModify) return;
				double neu = m_nAnzahl_Y;
				if (!AktualiseBewKorbInPreview_d(ref neu))
					m_nAnzahl_Y = (uint)neu;
			}
		}

		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_LB_ZWISCHEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_ZWISCHEN_DURCHM", DescriptionId = "IDS_ST3_LB_ZWISCHEN_DURCHM_DESC")]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Diameter))]
		[PropertyOrder(3)]
		[PropertySvg(ActiveSvgFile = "BT_STUETZE3_LAENGSBEWEHRUNG_1", SvgId = "LB01_04", SvgEditable = true)]
		public double Durchmesser_Zwischeneisen
		{
			get { return m_dDurchm_Zwischen; }
			set
			{
				m_oAktEing = m_dDurchm_Zwischen;
				m_dDurchm_Zwischen = value;
				if (m_bInitializeByModify) return;
				AktualiseBewKorbInPreview_d(ref m_dDurchm_Zwischen);
			}
		}

		[GlobalizedProperty(CategoryOrder = 3, CategoryId = "IDS_ST3_LB_VERLEGUNG_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_VON", DescriptionId = "IDS_ST3_LB_VON_DESC")]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_DimDistance))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(4)]
		public double Placement_From
		{
			get { return m_dPlacementFrom; }
			set
			{
				m_oAktEing = m_dPlacementFrom;
				m_dPlacementFrom = value;
				if (m_bInitializeByModify) return;
				AktualiseBewKorbInPreview_d(ref m_dPlacementFrom);
			}
		}

		[GlobalizedProperty(CategoryOrder = 3, CategoryId = "IDS_ST3_LB_VERLEGUNG_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_BIS", DescriptionId = "IDS_ST3_LB_BIS_DESC")]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_DimDistance))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(5)]
		public double Placement_To
		{
			get { return m_dPlacementTo; }
			set
			{
				m_oAktEing = m_dPlacementTo;
				m_dPlacementTo = value;
				if (m_bInitializeByModify) return;
				AktualiseBewKorbInPreview_d(ref m_dPlacementTo);
			}
		}

		/// <summary>
		/// Cover of the column as the concrete cover tab reports it (CalculateBetonCover).
		/// </summary>
		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_LB_LAENGEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_BETONDECKUNG", DescriptionId = "IDS_ST3_LB_BETONDECKUNG_DESC")]
		[TypeConverter(typeof(BetondeckungConverter))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(6)]
		[ReadOnly(true)]
		public double BetonDeckung
		{
			get { return m_dBetonDeckung; }
		}

		/// <summary>
		/// Anchorage length of the corner bars from grades, diameter and cover.
		/// </summary>
		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_LB_LAENGEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_VERANKERUNG", DescriptionId = "IDS_ST3_LB_VERANKERUNG_DESC")]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(7)]
		[ReadOnly(true)]
		public double Verankerungslaenge
		{
			get { return m_dVerankerungslaenge; }
		}

		/// <summary>
		/// Lap length of the corner bars at a joint of the column.
		/// </summary>
		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_LB_LAENGEN_ATTRIBUTE", DisplayNameId = "IDS_ST3_LB_UEBERGREIFUNG", DescriptionId = "IDS_ST3_LB_UEBERGREIFUNG_DESC")]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(8)]
		[ReadOnly(true)]
		public double Uebergreifungslaenge
		{
			get { return m_dUebergreifungslaenge; }
		}

		#endregion

		#region handlers of the other tabs

		/// <summary>
		/// The concrete cover tab reports a new cover: the lengths follow it.
		/// </summary>
		public void CalculateBetonCover(double betcover)
		{
			m_dBetonDeckung = betcover;
			BerechneLaengen();
		}

		/// <summary>
		/// The concrete cover tab reports new grades (indices): the lengths follow them.
		/// </summary>
		public void ActualizeAnchLngth(int ActBeton, int ActSteel)
		{
			m_nBetonGuete = ActBeton;
			m_nStahlGuete = ActSteel;
			BerechneLaengen();
		}

		/// <summary>
		/// The transverse reinforcement reports its stirrups. An intermediate or hook stirrup needs
		/// at least one intermediate bar in its direction to hold.
		/// </summary>
		public void BuegelInfoAktualisieren(bool zwischenbuegel1, bool zwischenbuegel2, bool hakenbuegel1, bool hakenbuegel2)
		{
			m_bZwischenbuegelX = zwischenbuegel1;
			m_bZwischenbuegelY = zwischenbuegel2;
			m_bHakenbuegelX = hakenbuegel1;
			m_bHakenbuegelY = hakenbuegel2;
			m_nAnzahl_X = MindestAnzahl(m_nAnzahl_X, m_bZwischenbuegelX || m_bHakenbuegelX);
			m_nAnzahl_Y = MindestAnzahl(m_nAnzahl_Y, m_bZwischenbuegelY || m_bHakenbuegelY);
			SetVisibility();
		}

		/// <summary>
		/// Asks the transverse reinforcement for its stirrups (BuegelDefinitionInfo) and applies them.
		/// </summary>
		public void BuegelInfoAbfragen()
		{
			if (BuegelDefinitionInfo == null)
				return;
			bool z1 = false, z2 = false, h1 = false, h2 = false;
			BuegelDefinitionInfo(ref z1, ref z2, ref h1, ref h2);
			BuegelInfoAktualisieren(z1, z2, h1, h2);
		}

		public void SetInfo_InitializeByModify(bool bv)
		{
			m_bInitializeByModify = bv;
		}

		#endregion

		#region helpers

		private static uint MindestAnzahl(uint anzahl, bool buegelDefiniert)
		{
			return (buegelDefiniert && anzahl < 1) ? 1u : anzahl;
		}

		private void BerechneLaengen()
		{
			m_dVerankerungslaenge = AnchorageLength.Calculate(m_nBetonGuete, m_nStahlGuete, m_dDurchm_Eck, m_dBetonDeckung, eAnchorageType.Angular, 0.0, Val_LaengeTyp.L0);
			m_dUebergreifungslaenge = AnchorageLength.Calculate(m_nBetonGuete, m_nStahlGuete, m_dDurchm_Eck, m_dBetonDeckung, eAnchorageType.Angular, 0.0, Val_LaengeTyp.UEBERGREIFUNG);
		}

		private void AddPropertyCommands()
		{
			PropertyCommands.Add(new PropertyCommand("Durchmesser_Eckeisen", true, false));
			PropertyCommands.Add(new PropertyCommand("Anzahl_X", true, false));
			PropertyCommands.Add(new PropertyCommand("Anzahl_Y", true, false));
			PropertyCommands.Add(new PropertyCommand("Durchmesser_Zwischeneisen", true, false));
			PropertyCommands.Add(new PropertyCommand("Placement_From", true, false));
			PropertyCommands.Add(new PropertyCommand("Placement_To", true, false));
			PropertyCommands.Add(new PropertyCommand("BetonDeckung", true, true));
			PropertyCommands.Add(new PropertyCommand("Verankerungslaenge", true, true));
			PropertyCommands.Add(new PropertyCommand("Uebergreifungslaenge", true, true));
		}

		/// <summary>
		/// The diameter of the intermediate bars is shown only while there are any.
		/// </summary>
		private void SetVisibility()
		{
			PropertyCommands["Durchmesser_Zwischeneisen"].Visible = m_nAnzahl_X > 0 || m_nAnzahl_Y > 0;
		}

		public override void InitPictureInActiveGraphic()
		{
			BuegelInfoAbfragen();
			InitEvent_GO_Selected(null, 8, true, string.Empty, false);
		}

		public override string ToString()
		{
			return string.Empty;
		}

		#endregion
	}
}
