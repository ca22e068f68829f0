/*
 * Holds the cross-reinforcement settings of a column component for a property grid. Each public
 * property is a backing field plus attributes that tie it to a grid control ID, an SVG file and
 * element, a converter and an editor. Four stirrup flags, when set, go through
 * BuegelDefinitionAktualisieren, which recomputes which grid rows are visible, notifies
 * subscribers of the four flag values and redraws the SVG elements. Four range flags redraw and
 * recompute visibility directly. Most value setters save the previous value in m_oAktEing and then
 * pass the new field by reference to a base preview method. SetInfo_InitializeByModify turns that
 * preview step off, and InitPictureInActiveGraphic must run before any redraw takes effect.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Forms;
using Dormebex.Delegates;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System.Collections;
using Interfaces = Dormebex.Interfaces;

namespace Dormebex.QualeTraDlg.Bt_Stuetze3
{
	/// <summary>
	/// Every public property has a PropertyCommand of the same name, registered in
	/// AddPropertyCommands. Renaming a property means changing that string and the matching keys in
	/// SetVisibility as well.
	/// </summary>
	[GlobalizedTypeAttribute(BaseName = "NP_FFBauteile_StringTable")] 
	public class Bt_St3_QuerBewehrung : BewBauteilDynamicTypeDescriptor
	{
		/// <summary>
		/// Raised from BuegelDefinitionAktualisieren with the four stirrup flags in the order
		/// zwisch1, zwisch2, haken1, haken2, the same order WelcheBuegelDefiniertSind uses. It
		/// fires on every set of one of those flags, even when the value does not change.
		/// </summary>
		public event BuegelDefinitionAktDelegate BuegelDefinitionAktualisierung
		{
			// For an instance member, MethodImplOptions.Synchronized locks on the instance, so
			// concurrent subscribe and unsubscribe calls on one object are serialized. Raising the
			// event is not covered by this lock.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { d += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { d -= value; }
		}
		/// <summary>
		/// Backing multicast delegate for BuegelDefinitionAktualisierung. It stays null until the
		/// first handler is added, so it is null-checked before invocation.
		/// </summary>
		private BuegelDefinitionAktDelegate d;
		//Graphikinitialisierung
		private bool m_bGraphicInitialised = false;

		/// <summary>
		/// While true, value setters still store the new value (and the four stirrup flags still
		/// refresh visibility, event and graphic), but they return before calling the base preview
		/// methods. It stays set until SetInfo_InitializeByModify is called again.
		/// </summary>
		private bool m_bInitializeByModify = false;

		// Buegel mit rechtem Winkel
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_1", 
			ActiveTextID = "IDS_FFBauteil_St3_QB01_01")]
		[GlobalizedProperty(CategoryOrder = 1, CategoryId = "IDS_ST3_QB_NORMBUEGEL_ATTRIBUTE",    
			DisplayNameId = "IDS_ST3_QB_FORM_DURCHM",        DescriptionId = "IDS_ST3_QB_FORM_DURCHM_DESC", 
			SameDisplayName = 5)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Converter_Diameter))]

		[PropertyWinAPICtrlID(252)]
		[PropertyOrderAttribute(0)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_1",SvgId="QB01_01", SvgEditable = true)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_DIA1Gr)]
		public double BuegelDuchmesser_B1
		{
			get {return m_dDuchm_B1;}
			// Plain assignment: unlike most other setters here it does not record the previous
			// value, refresh the preview or change visibility. The same holds for the other three
			// diameter properties.
			set {m_dDuchm_B1 = value;}
		}
		private double m_dDuchm_B1 = 10.0;


		/// <summary>
		/// This flag controls the visibility of BuegelDuchmesser_BX, BetonDeckung_Buegel_X1 and
		/// BetonDeckung_Buegel_X2 in SetVisibility, and the QB02_02 to QB02_05 SVG elements in
		/// AktGrafikAktualisieren.
		/// </summary>
		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_2", CheckBoxID = "IDS_FFBauteil_St3_QB02_01")]

		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z1_ANORDNEN",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z1_ANORDNEN_DESC", 
			SameDisplayName = 1)]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 

		[PropertyWinAPICtrlID(215)] 
		[PropertyOrderAttribute(2)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_2",SvgId="QB02_01", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool Aktiv_BuegelX
		{
			get 
			{
				return m_bAktiv_BX;
			} 
			set 
			{
				// The old value is captured before the assignment. Reordering these two lines
				// would store the new value in m_oAktEing instead.
				m_oAktEing = (object) m_bAktiv_BX;
				m_bAktiv_BX = value;
				// Runs after the assignment so that SetVisibility, the event and the redraw all
				// see the new flag. It is not guarded by m_bInitializeByModify, so it also runs
				// while initializing.
				BuegelDefinitionAktualisieren();
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				// Passes the backing field by reference, so anything the base method writes
				// through the reference ends up in m_bAktiv_BX and is what the getter returns
				// afterwards.
				base.AktualiseBewKorbInPreview_b(ref m_bAktiv_BX);
			}
		}
		/// <summary>
		/// Default true, so when the constructor first runs SetVisibility, the three X stirrup rows
		/// start out visible.
		/// </summary>
		private bool m_bAktiv_BX = true;


		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z1_BUEG_DURCHM",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z1_BUEG_DURCHM_DESC", 
			SameDisplayName = 1)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]

		[PropertyWinAPICtrlID(254)]
		[PropertyOrderAttribute(3)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_2",SvgId="QB02_04", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_2",ActiveTextID = "IDS_FFBauteil_St3_QB02_04")]
		[TypeConverter(typeof(Converter_Diameter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_DIA1Gr)]
		public double BuegelDuchmesser_BX
		{
			get {return m_dDuchm_BX;}
			set {m_dDuchm_BX = value;}
		}
		private double m_dDuchm_BX = 10.0;


		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z1_BDECK1",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z1_BDECK1_DESC", 
			SameDisplayName = 1)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(BetondeckungConverter))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		
		[PropertyWinAPICtrlID(227)]
		[PropertyOrderAttribute(4)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_2",SvgId="QB02_02", SvgEditable = true)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_BDKL)]
		public double BetonDeckung_Buegel_X1
		{
			get 
			{
				return m_BD_Buegel_X1;
			} 
			set 
			{
				// Records the old cover value but makes no preview call and no visibility change.
				// Setting this value only updates the two fields.
				m_oAktEing = (object) m_BD_Buegel_X1;
				m_BD_Buegel_X1 = value;
			}
		}
		private double m_BD_Buegel_X1 = 150.0;


		[GlobalizedProperty(CategoryOrder = 2, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z1_BDECK2",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z1_BDECK2_DESC", 
			SameDisplayName = 1)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]

		[PropertyWinAPICtrlID(228)]
		[PropertyOrderAttribute(5)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_2",SvgId="QB02_03", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)] 
		[TypeConverter(typeof(BetondeckungConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_BDKL)]
		public double BetonDeckung_Buegel_X2
		{
			get 
			{
				return m_BD_Buegel_X2;
			} 
			set 
			{
				// Same pattern as BetonDeckung_Buegel_X1: previous value into m_oAktEing, then
				// assignment, and no preview or visibility step.
				m_oAktEing = (object) m_BD_Buegel_X2;
				m_BD_Buegel_X2 = value;
			}
		}
		private double m_BD_Buegel_X2 = 150.0;



		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_4", CheckBoxID = "IDS_FFBauteil_St3_QB04_01")]

		[GlobalizedProperty(CategoryOrder = 3, CategoryId = "IDS_ST3_QB_VERLEGUNG_HAKENB_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_H1_ANORDNEN",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_H1_ANORDNEN_DESC", 
			SameDisplayName = 1)]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 

		[PropertyWinAPICtrlID(217)] 
		[PropertyOrderAttribute(7)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_4",SvgId="QB04_01", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool Aktiv_BuegelHakenX
		{
			get 
			{
				return m_bAktiv_BHX;
			} 
			set 
			{
				m_oAktEing = (object) m_bAktiv_BHX;
				m_bAktiv_BHX = value;
				// Same order as Aktiv_BuegelX: assign first, then refresh. This flag drives the
				// visibility of BuegelDuchmesser_BHX and BDeckung_BuegelHakenX and the QB04_02 to
				// QB04_04 elements.
				BuegelDefinitionAktualisieren();
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				// Uses the bool variant of the base preview method, because the field passed by
				// reference is a bool.
				base.AktualiseBewKorbInPreview_b(ref m_bAktiv_BHX);
			}
		}
		private bool m_bAktiv_BHX = true;


		[GlobalizedProperty(CategoryOrder = 3, CategoryId = "IDS_ST3_QB_VERLEGUNG_HAKENB_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_H1_BUEG_DURCHM",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_H1_BUEG_DURCHM_DESC", 
			SameDisplayName = 3)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]

		[PropertyWinAPICtrlID(258)]
		[PropertyOrderAttribute(08)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_4",SvgId="QB04_03", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_4",ActiveTextID = "IDS_FFBauteil_St3_QB04_03")]
		[TypeConverter(typeof(Converter_Diameter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_DIA1Gr)]
		public double BuegelDuchmesser_BHX
		{
			get {return m_dDuchm_BHX;}
			set {m_dDuchm_BHX = value;}
		}
		private double m_dDuchm_BHX = 10.0;

		[GlobalizedProperty(CategoryOrder = 3, CategoryId = "IDS_ST3_QB_VERLEGUNG_HAKENB_1_2",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_H1_BDECK",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_H1_BDECK_DESC", 
			SameDisplayName = 2)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(BetondeckungConverter))]
		[PropertyDecPlaces(DecimalPlaces = 3)]

		[PropertyWinAPICtrlID(231)]
		[PropertyOrderAttribute(9)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_4",SvgId="QB04_02", SvgEditable = true)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_BDKL)]
		public double BDeckung_BuegelHakenX
		{
			get 
			{
				return m_dBD_BuegelHaken_X;
			} 
			set 
			{
				m_oAktEing = (object) m_dBD_BuegelHaken_X;
				m_dBD_BuegelHaken_X = value;
				// Unlike the flag setters, this one has nothing to refresh before the early
				// return, so during initialization it only records the old value and stores the
				// new one.
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				// Uses the double variant of the base preview method. The distance, length and
				// cover setters that call the preview all follow this pattern.
				base.AktualiseBewKorbInPreview_d(ref m_dBD_BuegelHaken_X);
			}
		}
		private double m_dBD_BuegelHaken_X = 150.0;



		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_3", CheckBoxID = "IDS_FFBauteil_St3_QB03_01")]
		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z2_ANORDNEN",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z2_ANORDNEN_DESC", 
			SameDisplayName = 2)]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 
		[PropertyWinAPICtrlID(216)]
		[PropertyOrderAttribute(11)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_3",SvgId="QB03_01", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool Aktiv_BuegelY
		{
			get 
			{
				return m_bAktiv_BY;
			} 
			set 
			{
				m_oAktEing = (object) m_bAktiv_BY;
				m_bAktiv_BY = value;
				// Refreshes visibility for BuegelDuchmesser_BY, BetonDeckung_Buegel_Y3 and
				// BetonDeckung_Buegel_Y4, raises the event and redraws QB03_02 to QB03_05, all
				// before the initialization check.
				BuegelDefinitionAktualisieren();
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_b(ref m_bAktiv_BY);
			}
		}
		private bool m_bAktiv_BY = true;


		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z2_BUEG_DURCHM",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z2_BUEG_DURCHM_DESC", 
			SameDisplayName = 2)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]

		[PropertyWinAPICtrlID(256)]
		[PropertyOrderAttribute(12)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_3",SvgId="QB03_04", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_3",ActiveTextID = "IDS_FFBauteil_St3_QB03_04")]
		[TypeConverter(typeof(Converter_Diameter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_DIA1Gr)]
		public double BuegelDuchmesser_BY
		{
			get {return m_dDuchm_BY;}
			set {m_dDuchm_BY = value;}
		}
		private double m_dDuchm_BY = 10.0;

		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z2_BDECK1",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z2_BDECK1_DESC", 
			SameDisplayName = 1)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(BetondeckungConverter))]

		[PropertyWinAPICtrlID(229)] 
		[PropertyOrderAttribute(13)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_3",SvgId="QB03_02", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_BDKL)]
		public double BetonDeckung_Buegel_Y3
		{
			get 
			{
				return m_BD_Buegel_Y3;
			} 
			set 
			{
				// This setter does not record the old value or call the preview. After the
				// assignment it only recomputes grid visibility, which does not depend on this
				// value.
				m_BD_Buegel_Y3 = value;
				SetVisibility();
			}
		}
		private double m_BD_Buegel_Y3 = 150.0;


		[GlobalizedProperty(CategoryOrder = 4, CategoryId = "IDS_ST3_QB_VERLEGUNG_ZWBUEG_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_Z2_BDECK2",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_Z2_BDECK2_DESC", 
			SameDisplayName = 3)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]

		[PropertyWinAPICtrlID(230)] 
		[PropertyOrderAttribute(14)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_3",SvgId="QB03_03", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(BetondeckungConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_BDKL)]
		public double BetonDeckung_Buegel_Y4
		{
			get 
			{
				return m_BD_Buegel_Y4;
			} 
			set 
			{
				// Same as BetonDeckung_Buegel_Y3: assign, then SetVisibility, with no m_oAktEing
				// entry and no initialization check.
				m_BD_Buegel_Y4 = value;
				SetVisibility();
			}
		}
		private double m_BD_Buegel_Y4 = 150.0;



		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_5", CheckBoxID = "IDS_FFBauteil_St3_QB05_01")]
		[GlobalizedProperty(CategoryOrder = 5, CategoryId = "IDS_ST3_QB_VERLEGUNG_HAKENB_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_H3_ANORDNEN",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_H3_ANORDNEN_DESC", 
			SameDisplayName = 2)]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 
		[PropertyWinAPICtrlID(219)]
		[PropertyOrderAttribute(16)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_5",SvgId="QB05_01", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool Aktiv_BuegelHakenY
		{
			get 
			{
				return m_bAktiv_BHY;
			} 
			set 
			{
				m_oAktEing = (object) m_bAktiv_BHY;
				m_bAktiv_BHY = value;
				// Last of the four stirrup flags. Its value is the fourth argument of the event
				// and the haken2 output of WelcheBuegelDefiniertSind, and it drives QB05_02 to
				// QB05_04.
				BuegelDefinitionAktualisieren();
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_b(ref m_bAktiv_BHY);
			}
		}
		private bool m_bAktiv_BHY = true;

		[GlobalizedProperty(CategoryOrder = 5, CategoryId = "IDS_ST3_QB_VERLEGUNG_HAKENB_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_H3_BUEG_DURCHM",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_H3_BUEG_DURCHM_DESC", 
			SameDisplayName = 4)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]

		[PropertyWinAPICtrlID(260)]
		[PropertyOrderAttribute(17)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_5",SvgId="QB05_03", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_5",ActiveTextID = "IDS_FFBauteil_St3_QB05_03")]
		[TypeConverter(typeof(Converter_Diameter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_DIA1Gr)]
		public double BuegelDuchmesser_BHY
		{
			get {return m_dDuchm_BHY;}
			set {m_dDuchm_BHY = value;}
		}
		private double m_dDuchm_BHY = 10.0;

		[GlobalizedProperty(CategoryOrder = 5, CategoryId = "IDS_ST3_QB_VERLEGUNG_HAKENB_3_4",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_H3_BDECK",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_H3_BDECK_DESC", 
			SameDisplayName = 2)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(BetondeckungConverter))]
		[PropertyDecPlaces(DecimalPlaces = 3)]

		[PropertyWinAPICtrlID(241)]
		[PropertyOrderAttribute(18)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_5",SvgId="QB05_02", SvgEditable = true)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_BDKL)]
		public double BDeckung_BuegelHakenY
		{
			get 
			{
				return m_dBD_BuegelHaken_Y;
			} 
			set 
			{
				m_oAktEing = (object) m_dBD_BuegelHaken_Y;
				m_dBD_BuegelHaken_Y = value;
				// During initialization this only records the old value and stores the new one.
				// Otherwise the field is handed to the base preview by reference.
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBD_BuegelHaken_Y);
			}
		}
		private double m_dBD_BuegelHaken_Y = 150.0;


		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG",    
			DisplayNameId = "IDS_ST3_QB_VERLEGUNG_ABST_MITTE",        DescriptionId = "IDS_ST3_QB_VERLEGUNG_ABST_MITTE_DESC", 
			SameDisplayName = 1)]
		
		[PropertyWinAPICtrlID(232)]
		[PropertyOrderAttribute(20)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_6",SvgId="QB06_01", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_6", ActiveTextID = "IDS_FFBauteil_St3_QB06_01")]
		[PropertyDecPlaces(DecimalPlaces = 0)]
		[TypeConverter(typeof(EisenabstandConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung2_BUEA)]
		public double BuegAbstMitte
		{
			get 
			{
				return m_dBuegAbstMitte;
			} 
			set 
			{
				// The centre spacing is always visible in SetVisibility and is not tied to any
				// flag.
				m_oAktEing = (object) m_dBuegAbstMitte;
				m_dBuegAbstMitte = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBuegAbstMitte);
			}
		}
		private double m_dBuegAbstMitte = 100;



		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_7", CheckBoxID = "IDS_FFBauteil_St3_QB07_01")]
		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_BER1_AKTIV",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_BER1_AKTIV_DESC")]

		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 
		[PropertyWinAPICtrlID(214)]
		[PropertyOrderAttribute(21)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_7",SvgId="QB07_01", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool AktivBerOben1
		{
			get 
			{
				return m_bAktivBerOben1;
			} 
			set 
			{
				// Range flags redraw first and then recompute visibility, the reverse of
				// BuegelDefinitionAktualisieren. They do not record the old value, do not raise
				// the event and are not affected by m_bInitializeByModify.
				m_bAktivBerOben1 = value;
				// Before InitPictureInActiveGraphic has run, this call returns at once, so only
				// the visibility update below has any effect.
				AktGrafikAktualisieren();
				SetVisibility();
			}
		}
		private bool m_bAktivBerOben1 = true;


		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER1_LNG",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER1_LNG_DESC")]
		
		[PropertyWinAPICtrlID(207)]
		[PropertyOrderAttribute(22)]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_7",SvgId="QB07_02", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Converter_DimDistance))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_LNG1)]
		public double BereichLaengeOben1
		{
			get 
			{
				return m_dBerLngOben1;
			} 
			set 
			{
				// When m_bAktivBerOben1 is false this row is hidden, but its value is kept and
				// still returned by the getter.
				m_oAktEing = (object)  m_dBerLngOben1;
				m_dBerLngOben1 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBerLngOben1);
			}
		}
		private double m_dBerLngOben1 = 500.0;

		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER1_ABST",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER1_ABST_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlaces(DecimalPlaces = 0)]
		
		[PropertyWinAPICtrlID(238)]
		[PropertyOrderAttribute(23)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_7",SvgId="QB07_03", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_7",ActiveTextID = "IDS_FFBauteil_St3_QB07_03")]
		[TypeConverter(typeof(EisenabstandConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung2_BUEA)]
		public double BuegelAbstandOben1
		{
			get 
			{
				return m_dBuegAbstOben1;
			} 
			set 
			{
				// Spacing for the first upper range. It is shown only while AktivBerOben1 is true
				// and uses no decimal places, while the range length uses three.
				m_oAktEing = (object) m_dBuegAbstOben1;
				m_dBuegAbstOben1 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBuegAbstOben1);
			}
		}
		private double m_dBuegAbstOben1 = 100;


		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_7", CheckBoxID = "IDS_FFBauteil_St3_QB07_04")]
		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_BER2_AKTIV",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_BER2_AKTIV_DESC")]
		
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 
		
		[PropertyWinAPICtrlID(213)]
		[PropertyOrderAttribute(24)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_7",SvgId="QB07_04", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool AktivBerOben2
		{
			get 
			{
				return m_bAktivBerOben2;
			} 
			set 
			{
				m_bAktivBerOben2 = value;
				// Controls BereichLaengeOben2 and BuegelAbstandOben2, and the QB07_05 and QB07_06
				// elements.
				AktGrafikAktualisieren();
				SetVisibility();
			}
		}
		private bool m_bAktivBerOben2 = true;


		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER2_LNG",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER2_LNG_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		
		[PropertyWinAPICtrlID(206)]
		[PropertyOrderAttribute(25)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_7",SvgId="QB07_05", SvgEditable = true)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_LNG1)]
		[TypeConverter(typeof(Converter_DimDistance))]
		public double BereichLaengeOben2
		{
			get 
			{
				return m_dBerLngOben2;
			} 
			set 
			{
				m_oAktEing = (object)  m_dBerLngOben2;
				// Paired with BuegelAbstandOben2. Both rows show or hide together according to
				// m_bAktivBerOben2.
				m_dBerLngOben2 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBerLngOben2);
			}
		}
		private double m_dBerLngOben2 = 500.0;
		

		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER2_ABST",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_OBEN_BER2_ABST_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlaces(DecimalPlaces = 0)]
		
		[PropertyWinAPICtrlID(235)]
		[PropertyOrderAttribute(26)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_7",SvgId="QB07_06", SvgEditable = true)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_7",ActiveTextID = "IDS_FFBauteil_St3_QB07_06")]
		[TypeConverter(typeof(EisenabstandConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung2_BUEA)]
		public double BuegelAbstandOben2
		{
			get 
			{
				return m_dBuegAbstOben2;
			} 
			set 
			{
				m_oAktEing = (object) m_dBuegAbstOben2;
				m_dBuegAbstOben2 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBuegAbstOben2);
			}
		}
		private double m_dBuegAbstOben2 = 100;
		

		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_8", CheckBoxID = "IDS_FFBauteil_St3_QB08_01")]
		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_BER3_AKTIV",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_BER3_AKTIV_DESC")]
		
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 
		[PropertyWinAPICtrlID(212)]
		[PropertyOrderAttribute(27)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_8",SvgId="QB08_01", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool AktivBerUnten1
		{
			get 
			{
				return m_bAktivBerUnten1;
			} 
			set 
			{
				// Controls BereichLaengeUnten1 and BuegelAbstandUnten1, and the QB08_02 and
				// QB08_03 elements.
				m_bAktivBerUnten1 = value;
				AktGrafikAktualisieren();
				SetVisibility();
			}
		}
		private bool m_bAktivBerUnten1 = true;


		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER1_LNG",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER1_LNG_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		
		[PropertyWinAPICtrlID(203)]
		[PropertyOrderAttribute(28)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_8",SvgId="QB08_02", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Converter_DimDistance))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_LNG1)]
		public double BereichLaengeUnten1
		{
			get 
			{
				return m_dBerLngUnten1;
			} 
			set 
			{
				m_oAktEing = (object)  m_dBerLngUnten1;
				// Shown only while AktivBerUnten1 is true. It follows the same previous-value,
				// assignment and preview sequence as the other range lengths.
				m_dBerLngUnten1 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBerLngUnten1);
			}
		}
		private double m_dBerLngUnten1 = 500.0;


		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER1_ABST",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER1_ABST_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlaces(DecimalPlaces = 0)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_8",ActiveTextID = "IDS_FFBauteil_St3_QB08_03")]

		[PropertyWinAPICtrlID(233)]
		[PropertyOrderAttribute(29)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_8",SvgId="QB08_03", SvgEditable = true)]
		[TypeConverter(typeof(EisenabstandConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung2_BUEA)]
		public double BuegelAbstandUnten1
		{
			get 
			{
				return m_dBuegAbstUnten1;
			} 
			set 
			{
				m_oAktEing = (object) m_dBuegAbstUnten1;
				m_dBuegAbstUnten1 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBuegAbstUnten1);
			}
		}
		private double m_dBuegAbstUnten1 = 100;



		[PropertyCheckBox(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_8", CheckBoxID = "IDS_FFBauteil_St3_QB08_04")]
		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_BER4_AKTIV",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_BER4_AKTIV_DESC")]
		
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))] 
		[PropertyWinAPICtrlID(211)]
		[PropertyOrderAttribute(30)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_8",SvgId="QB08_04", SvgEditable = true)]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[Browsable(true)]
		public bool AktivBerUnten2
		{
			get 
			{
				return m_bAktivBerUnten2;
			} 
			set 
			{
				// Last of the four range flags. Like the others it redraws and then recomputes
				// visibility, with no initialization guard.
				m_bAktivBerUnten2 = value;
				AktGrafikAktualisieren();
				SetVisibility();
			}
		}
		private bool m_bAktivBerUnten2 = true;

		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER2_LNG",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER2_LNG_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		
		[PropertyWinAPICtrlID(202)]
		[PropertyOrderAttribute(31)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_8",SvgId="QB08_05", SvgEditable = true)]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung1_LNG1)]
		[TypeConverter(typeof(Converter_DimDistance))]
		public double BereichLaengeUnten2
		{
			get 
			{
				return m_dBerLngUnten2;
			} 
			set 
			{
				m_oAktEing = (object)  m_dBerLngUnten2;
				// Paired with BuegelAbstandUnten2 under the AktivBerUnten2 flag.
				m_dBerLngUnten2 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBerLngUnten2);
			}
		}
		private double m_dBerLngUnten2 = 500.0;


		[GlobalizedProperty(CategoryOrder = 6, CategoryId = "IDS_ST3_QB_NORMBUEGEL_VERLEGUNG", DisplayNameId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER2_ABST",
		DescriptionId = "IDS_ST3_QB_VERLEGUNG_UNTEN_BER2_ABST_DESC")]
		[Editor(typeof(Editor_PaintBitmap),typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlaces(DecimalPlaces = 0)]
		[PropertyTextActive(SvgFileID = "BT_STUETZE3_QUERBEWEHRUNG_8",ActiveTextID = "IDS_FFBauteil_St3_QB08_06")]
		
		[PropertyWinAPICtrlID(234)]
		[PropertyOrderAttribute(32)]
		[PropertySvgAttribute(ActiveSvgFile = "BT_STUETZE3_QUERBEWEHRUNG_8",SvgId="QB08_06", SvgEditable = true)]
		[TypeConverter(typeof(EisenabstandConverter))]
		[Browsable(true)]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.Besonderheiten_StuetzeNeu3_Querbewehrung2_BUEA)]
		public double BuegelAbstandUnten2
		{
			get 
			{
				return m_dBuegAbstUnten2;
			} 
			set 
			{
				m_oAktEing = (object) m_dBuegAbstUnten2;
				// Last spacing property. It uses the same EisenabstandConverter and zero decimal
				// places as the other spacings.
				m_dBuegAbstUnten2 = value;
				if (m_bInitializeByModify) return;	// bei der Initialisierung wird dieser Code nicht ausgeführt
				base.AktualiseBewKorbInPreview_d(ref m_dBuegAbstUnten2);
			}
		}
		private double m_dBuegAbstUnten2 = 100;



		/// <summary>
		/// Konstruktor
		/// </summary>
		public Bt_St3_QuerBewehrung()
		{
			// Must come before SetVisibility, which looks up each command by property name and
			// assumes it has already been registered.
			AddPropertyCommands();
			// With the field defaults (all eight flags true), every one of the 28 rows ends up
			// visible.
			SetVisibility();
		}

		/// <summary>
		/// Only stores the flag. The caller decides when preview updates are suppressed and when
		/// they are turned back on.
		/// </summary>
		public void SetInfo_InitializeByModify(bool bv)
		{
			// Setting this does not replay skipped preview calls. Values assigned while it was
			// true reach the preview only through a later set.
			m_bInitializeByModify = bv;
		}

		/// <summary>
		/// Methode fügt allen Properies der Klasse Bt_St3_QuerBewehrung
		/// Hinzugefügt eigene Propertycommands intialisieren
		/// </summary>
		private void AddPropertyCommands()
		{		
			// Registers one command per public property, 28 in all, each with the same two boolean
			// arguments. The string must match the property name exactly, because SetVisibility
			// looks each entry up by name.
			this.PropertyCommands.Add(new PropertyCommand("BuegelDuchmesser_B1", true, false));

			this.PropertyCommands.Add(new PropertyCommand("Aktiv_BuegelX",true, false));
			this.PropertyCommands.Add(new PropertyCommand("BetonDeckung_Buegel_X1", true, false)); 
			this.PropertyCommands.Add(new PropertyCommand("BetonDeckung_Buegel_X2", true, false)); 
			this.PropertyCommands.Add(new PropertyCommand("BuegelDuchmesser_BX",true, false));

			this.PropertyCommands.Add(new PropertyCommand("Aktiv_BuegelY", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelDuchmesser_BY", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BetonDeckung_Buegel_Y3", true, false)); 
			this.PropertyCommands.Add(new PropertyCommand("BetonDeckung_Buegel_Y4", true, false)); 


			this.PropertyCommands.Add(new PropertyCommand("Aktiv_BuegelHakenX", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelDuchmesser_BHX", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BDeckung_BuegelHakenX", true, false));

			this.PropertyCommands.Add(new PropertyCommand("Aktiv_BuegelHakenY", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelDuchmesser_BHY", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BDeckung_BuegelHakenY", true, false));


			this.PropertyCommands.Add(new PropertyCommand("BuegAbstMitte", true, false));


			this.PropertyCommands.Add(new PropertyCommand("AktivBerOben1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("AktivBerOben2", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BereichLaengeOben1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelAbstandOben1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BereichLaengeOben2", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelAbstandOben2", true, false));

			this.PropertyCommands.Add(new PropertyCommand("AktivBerUnten1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("AktivBerUnten2", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BereichLaengeUnten1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelAbstandUnten1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BereichLaengeUnten2", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BuegelAbstandUnten2", true, false));

		}

		// Properties sichtbar oder unsichtbar setzen

		private void SetVisibility()
		{
			// Every row is first reset to its baseline and then narrowed by the flags, so the
			// result depends only on the current flag values and not on earlier calls.
			this.PropertyCommands["BuegelDuchmesser_B1"].Visible = true;

			this.PropertyCommands["Aktiv_BuegelX"].Visible = true;
			this.PropertyCommands["BetonDeckung_Buegel_X1"].Visible = true;
			this.PropertyCommands["BetonDeckung_Buegel_X2"].Visible = true;
			this.PropertyCommands["BuegelDuchmesser_BX"].Visible = true;

			// Example: with m_bAktiv_BX false, Aktiv_BuegelX stays visible so it can be switched
			// back on, while the three X detail rows are hidden.
			if (!m_bAktiv_BX)
			{
				this.PropertyCommands["BetonDeckung_Buegel_X1"].Visible  = false;
				this.PropertyCommands["BetonDeckung_Buegel_X2"].Visible  = false;
				this.PropertyCommands["BuegelDuchmesser_BX"].Visible  = false;
			}

			this.PropertyCommands["Aktiv_BuegelY"].Visible = true;
			this.PropertyCommands["BuegelDuchmesser_BY"].Visible = true;
			this.PropertyCommands["BetonDeckung_Buegel_Y3"].Visible = true;
			this.PropertyCommands["BetonDeckung_Buegel_Y4"].Visible = true;

			if (!m_bAktiv_BY)
			{
				this.PropertyCommands["BuegelDuchmesser_BY"].Visible  = false;
				this.PropertyCommands["BetonDeckung_Buegel_Y3"].Visible  = false;
				this.PropertyCommands["BetonDeckung_Buegel_Y4"].Visible  = false;
			}

			// The hook stirrup groups work like the straight ones: the flag row is always visible
			// and its two detail rows follow the flag.
			this.PropertyCommands["Aktiv_BuegelHakenX"].Visible = true;
			this.PropertyCommands["BuegelDuchmesser_BHX"].Visible = true;
			this.PropertyCommands["BDeckung_BuegelHakenX"].Visible = true;

			if (!m_bAktiv_BHX)
			{
				this.PropertyCommands["BuegelDuchmesser_BHX"].Visible  = false;
				this.PropertyCommands["BDeckung_BuegelHakenX"].Visible  = false;
			}

			this.PropertyCommands["Aktiv_BuegelHakenY"].Visible = true;
			this.PropertyCommands["BuegelDuchmesser_BHY"].Visible = true;
			this.PropertyCommands["BDeckung_BuegelHakenY"].Visible = true;

			if (!m_bAktiv_BHY)
			{
				this.PropertyCommands["BuegelDuchmesser_BHY"].Visible  = false;
				this.PropertyCommands["BDeckung_BuegelHakenY"].Visible  = false;
			}

			// The centre spacing and B1 diameter have no controlling flag and are always visible.
			this.PropertyCommands["BuegAbstMitte"].Visible = true;

			this.PropertyCommands["AktivBerOben1"].Visible = true;
			this.PropertyCommands["AktivBerOben2"].Visible = true;
			// The range detail rows start hidden, unlike the stirrup rows, which start visible,
			// and are shown only by the checks below. The result is the same either way.
			this.PropertyCommands["BereichLaengeOben1"].Visible = false;
			this.PropertyCommands["BuegelAbstandOben1"].Visible = false;
			this.PropertyCommands["BereichLaengeOben2"].Visible = false;
			this.PropertyCommands["BuegelAbstandOben2"].Visible = false;

			// Each range flag controls its own length and spacing pair. Example: Oben1 true and
			// Oben2 false shows BereichLaengeOben1 and BuegelAbstandOben1 and hides the Oben2
			// pair.
			if (m_bAktivBerOben1)
			{
				this.PropertyCommands["BereichLaengeOben1"].Visible  = true;
				this.PropertyCommands["BuegelAbstandOben1"].Visible  = true;
			}
			if (m_bAktivBerOben2)
			{
				this.PropertyCommands["BereichLaengeOben2"].Visible  = true;
				this.PropertyCommands["BuegelAbstandOben2"].Visible  = true;
			}

			this.PropertyCommands["AktivBerUnten1"].Visible = true;
			this.PropertyCommands["AktivBerUnten2"].Visible = true;
			this.PropertyCommands["BereichLaengeUnten1"].Visible = false;
			this.PropertyCommands["BuegelAbstandUnten1"].Visible = false;
			this.PropertyCommands["BereichLaengeUnten2"].Visible = false;
			this.PropertyCommands["BuegelAbstandUnten2"].Visible = false;

			// The lower ranges repeat the upper pattern with AktivBerUnten1 and AktivBerUnten2.
			if (m_bAktivBerUnten1)
			{
				this.PropertyCommands["BereichLaengeUnten1"].Visible  = true;
				this.PropertyCommands["BuegelAbstandUnten1"].Visible  = true;
			}
			if (m_bAktivBerUnten2)
			{
				this.PropertyCommands["BereichLaengeUnten2"].Visible  = true;
				this.PropertyCommands["BuegelAbstandUnten2"].Visible  = true;
			}

		}

		#region Graphiksteuerung

		/// <summary>
		/// Graphik Aktualisiseren für die jeweilige Palette
		/// </summary>
		private void AktGrafikAktualisieren()
		{
			//bei der Initialisierung der Paletten soll diese Methode nicht
			//ausgeführt werden das stürzt das Programm ab
			if(!m_bGraphicInitialised) return;

			// Each of the eight flags puts its SVG element IDs into exactly one of the two lists,
			// so the two lists together always hold 22 IDs: 4 + 4 + 3 + 3 + 2 + 2 + 2 + 2.
			ArrayList alDraw = new ArrayList();
			ArrayList alOff = new ArrayList();
	
			// Z1-Buegel
			if(m_bAktiv_BX)
			{
				// Z1 stirrup group: these four IDs are drawn while m_bAktiv_BX is true and
				// otherwise go into the off list.
				alDraw.Add("QB02_02");
				alDraw.Add("QB02_03");
				alDraw.Add("QB02_04");
				alDraw.Add("QB02_05");
			}
			else
			{
				alOff.Add("QB02_02");
				alOff.Add("QB02_03");
				alOff.Add("QB02_04");
				alOff.Add("QB02_05");
			}
			// Z2-Buegel
			if(m_bAktiv_BY)
			{
				// Z2 stirrup group, driven by m_bAktiv_BY, with four element IDs.
				alDraw.Add("QB03_02");
				alDraw.Add("QB03_03");
				alDraw.Add("QB03_04");
				alDraw.Add("QB03_05");
			}
			else
			{
				alOff.Add("QB03_02");
				alOff.Add("QB03_03");
				alOff.Add("QB03_04");
				alOff.Add("QB03_05");
			}

			// H1-Buegel
			if(m_bAktiv_BHX)
			{
				// H1 hook stirrup group, driven by m_bAktiv_BHX, with three element IDs.
				alDraw.Add("QB04_02");
				alDraw.Add("QB04_03");
				alDraw.Add("QB04_04");
			}
			else
			{
				alOff.Add("QB04_02");
				alOff.Add("QB04_03");
				alOff.Add("QB04_04");
			}

			// H2-Buegel
			if(m_bAktiv_BHY)
			{
				// H2 hook stirrup group, driven by m_bAktiv_BHY, with three element IDs.
				alDraw.Add("QB05_02");
				alDraw.Add("QB05_03");
				alDraw.Add("QB05_04");
			}
			else
			{
				alOff.Add("QB05_02");
				alOff.Add("QB05_03");
				alOff.Add("QB05_04");
			}

			// Oben 1 Abmessung
			if(m_bAktivBerOben1)
			{
				// Range dimensions have two elements each. QB07_02 and QB07_03 belong to Oben1,
				// and the same scheme applies to Oben2, Unten1 and Unten2 below.
				alDraw.Add("QB07_02");
				alDraw.Add("QB07_03");
			}
			else
			{
				alOff.Add("QB07_02");
				alOff.Add("QB07_03");
			}
			// Oben 2 Abmessung
			if(m_bAktivBerOben2)
			{
				alDraw.Add("QB07_05");
				alDraw.Add("QB07_06");
			}
			else
			{
				alOff.Add("QB07_05");
				alOff.Add("QB07_06");
			}
			// Unten 1 Abmessung
			if(m_bAktivBerUnten1)
			{
				alDraw.Add("QB08_02");
				alDraw.Add("QB08_03");
			}
			else
			{
				alOff.Add("QB08_02");
				alOff.Add("QB08_03");
			}
			// Unten 2 Abmessung
			if(m_bAktivBerUnten2)
			{
				alDraw.Add("QB08_05");
				alDraw.Add("QB08_06");
			}
			else
			{
				alOff.Add("QB08_05");
				alOff.Add("QB08_06");
			}

			// The last argument is true only on the final call made. Example: all flags true gives
			// 22 draw IDs and 0 off IDs, so this is the only call and passes true. With
			// m_bAktiv_BX false, 18 draw IDs and 4 off IDs give false here and true in the second
			// call.
			if(alDraw.Count > 0)
				InitEvent_GO_Selected(alDraw,2,false, string.Empty, alOff.Count > 0 ? false : true);
			// Runs after the draw call, with the third argument true, and always passes true as
			// the last argument because it is the final call whenever it runs.
			if(alOff.Count > 0)
				InitEvent_GO_Selected(alOff,2,true, string.Empty, true);
		}

		/// <summary>
		/// Methode die beim Initialisieren der Palette airuft wird 
		/// für die Graphik
		/// </summary>
		public override void InitPictureInActiveGraphic()
		{
			//bevor die Graphikobjekte auf der Paletten sichtbar oder unsichtbar 
			//gemacht werden dürfen müssen die graphikobjekte Initialisiert werden
			//weil sonnst das Programm abstürzt.
			m_bGraphicInitialised = true;
			// Sets the flag before redrawing. Without the flag, AktGrafikAktualisieren would
			// return at once and the current flag state would not be applied to the graphic.
			AktGrafikAktualisieren();
		}
		#endregion


		#region Hilfsmethoden
		/// <summary>
		/// Methode Bügel aktualisieren
		/// </summary>
		public void BuegelDefinitionAktualisieren()
		{
			// Runs first so that the grid reflects the new stirrup flags before subscribers are
			// notified. AktGrafikAktualisieren follows after the event, and it does nothing until
			// InitPictureInActiveGraphic has run.
			SetVisibility();
			
			/* 
			wenn die Bügeldefinition Aktualisiert wurde muss folgendes
			erfolgen */
			if(d!=null) 
				d(m_bAktiv_BX,m_bAktiv_BY,m_bAktiv_BHX,m_bAktiv_BHY);

			// Runs after the subscribers, so the redraw uses whatever the four stirrup flags hold
			// after the handlers return.
			AktGrafikAktualisieren();
		}

		/// <summary>
		/// Gives the same four flags, in the same order, that the event passes. This lets code that
		/// has not subscribed query the current stirrup definition.
		/// </summary>
		public void WelcheBuegelDefiniertSind(ref bool zwisch1, ref bool zwisch2, ref bool haken1, ref bool haken2)
		{
			// The ref parameters are only written, never read, so their incoming values do not
			// matter.
			zwisch1 = m_bAktiv_BX;
			zwisch2 = m_bAktiv_BY;
			haken1  = m_bAktiv_BHX;
			haken2  = m_bAktiv_BHY;
		}
		#endregion

	}
}
