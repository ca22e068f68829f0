/*
 * Holds the placement settings for a circular-area reinforcement layout as a property-grid object
 * with four sections: limits, arc angles, connection overhangs and placement structure. Most
 * numeric setters check the value against the range of its validation command and, if it passes,
 * call UpdateDependencies and then raise NotificationEvent. UpdateDependencies derives linked
 * values, recomputes the limits that depend on other fields and clamps every field to them.
 * Checkbox and combo properties switch which rows in PropertyCommands are visible or read-only,
 * and those visibility methods also end in UpdateDependencies. Selecting a grid row looks up its
 * section in m_SectionTable, and SetSvgFile turns that section and the current flags into an image
 * name announced through SvgFileChanged.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.UITypeEditors;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Shown through an expandable converter with localized names; the inherited PropertyCommands
	/// (row visibility and read-only state) and PropertyValidationCommands (min/max ranges) are
	/// filled and adjusted by this class, looked up by property name strings.
	/// </summary>
	[TypeConverter(typeof(Expandable_PlacementDataConverter))]
	[GlobalizedType(BaseName="NP_CircAreaPropStringTable")]
	public class NP_CircAreaPlacementData : PG_BaseClass
	{
		#region Section Enum
		/// <summary>
		/// Grid sections. m_SectionTable maps each property name to one, and m_CurrentSection
		/// decides which family of images SetSvgFile picks. After the first selection, an
		/// OptionsArea row never becomes the current section.
		/// </summary>
		private enum PlacementSection
		{
			OptionsArea			= 0,
			PlacementArea		= 1,
			ConnectionArea		= 2,
			StructureArea		= 3
		}
		#endregion

		#region Events
		/// <summary>
		/// Raised by SendNotification; every call in this class passes true for the flag.
		/// </summary>
		public event NotificationHandler NotificationEvent;
		/// <summary>
		/// Raised at the end of each SetSvgFile call with the chosen image name and an empty second
		/// argument.
		/// </summary>
		public event ActiveSvgFileChanged_Delegate SvgFileChanged;
		#endregion

		#region Data
		/// <summary>
		/// Current image name, written by SetSvgFile or directly through ActiveSvgFile.
		/// </summary>
		private string						m_SvgFile;
		/// <summary>
		/// Property name to boxed PlacementSection, filled once in AddPropertyCommands;
		/// Hashtable.Add throws on a duplicate key, so each name may be registered only once.
		/// </summary>
		private Hashtable					m_SectionTable;
		/// <summary>
		/// Section whose image is shown; starts at PlacementArea and changes only in
		/// SelectedItemChanged.
		/// </summary>
		private PlacementSection			m_CurrentSection;

		//LiMits
		private double						m_MaxBarLength;
		/// <summary>
		/// Lower bound for MaxBarLength and for the first lengths; UpdateDependencies keeps it
		/// between m_OverlappingLength and m_MaxBarLength.
		/// </summary>
		private double						m_MinBarLength;
		private double						m_MinRadius;
		private double						m_MaxSegmentHeight;

		//PlacementArea
		private double						m_OuterArcStartAngle;
		/// <summary>
		/// When InnerArcChecked is false, UpdateDependencies copies both outer angles into the
		/// inner ones.
		/// </summary>
		private double						m_OuterArcEndAngle;
		private bool						m_InnerArcChecked;
		private double						m_InnerArcStartAngle;
		private double						m_InnerArcEndAngle;

		//Connection Area
        private bool                        m_AlternateChecked;
		/// <summary>
		/// A value of 0 forces both start overhangs to zero and makes their rows read-only; 1 and 2
		/// select different connection images in SetSvgFile.
		/// </summary>
		private int							m_TrackPersecutionStart;
		/// <summary>
		/// Backs both OverhangStart and OddOverhangStart; copied into m_EvenOverhangStart while
		/// AlternateChecked is false.
		/// </summary>
		private double						m_OddOverhangStart;
		private double						m_EvenOverhangStart;
		/// <summary>
		/// Same rules as the start value, applied to the end overhangs.
		/// </summary>
		private int							m_TrackPersecutionEnd;
		private double						m_OddOverhangEnd;
		private double						m_EvenOverhangEnd;

		//Structure Area
		private double						m_OverlappingLength;
		/// <summary>
		/// 0 keeps the first-length rows editable; 1 and 2 (see the Swapped and Optimized
		/// accessors) make UpdateDependencies set both first lengths to m_MaxBarLength.
		/// </summary>
		private int							m_PlacementStructureRule;
		private bool						m_AlternateFirstLength;
		/// <summary>
		/// Backs both FirstLength and OddFirstLength; copied into m_EvenFirstLength unless
		/// AlternateFirstLength is set.
		/// </summary>
		private double						m_OddFirstLength;
		private double						m_EvenFirstLength;
		#endregion
	
		#region Properties
		/// <summary>
		/// Hidden from the grid; setting it writes the name without raising SvgFileChanged.
		/// </summary>
		[Browsable(false)]
		public string ActiveSvgFile
		{
			get
			{
				return m_SvgFile;
			}
			set
			{
				m_SvgFile = value;
			}
		}

		//Limits
		[PropertyOrder(0)]
		[PropertyDecPlaces(DecimalPlaces = 2)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(CategoryId="IDST_LIMITS_CTG",DisplayNameId="IDST_LIMITS_MAXBARLENGTH",DescriptionId="IDST_LIMITS_MAXBARLENGTH_DESC",CategoryOrder=1)]
		public double MaxBarLength
		{
			get {return m_MaxBarLength;}
			set
			{
				m_MaxBarLength = value;
				// A value outside the current range returns here, before any dependency update or
				// notification.
				if(!ValidatePropertyValue("MaxBarLength",m_MaxBarLength))
					return;

				// Lowering the maximum clamps dependent values down: 14000 to 8000 caps
				// FirstLength and the overhangs at 8000 and pulls a 14000 first length down to
				// 8000.
				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(1)]
		[PropertyDecPlaces(DecimalPlaces = 2)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(CategoryId="IDST_LIMITS_CTG",DisplayNameId="IDST_LIMITS_MINBARLENGTH",DescriptionId="IDST_LIMITS_MINBARLENGTH_DESC",CategoryOrder=1)]
		public double MinBarLength
		{
			get {return m_MinBarLength;}
			set
			{
				m_MinBarLength = value;
				// The range is m_OverlappingLength up to m_MaxBarLength once UpdateDependencies
				// has run.
				if(!ValidatePropertyValue("MinBarLength",m_MinBarLength))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(2)]
		[PropertyDecPlaces(DecimalPlaces = 2)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(CategoryId="IDST_LIMITS_CTG",DisplayNameId="IDST_LIMITS_MINRADIUS",DescriptionId="IDST_LIMITS_MINRADIUS_DESC",CategoryOrder=1)]
		public double MinRadius
		{
			get {return m_MinRadius;}
			set
			{
				m_MinRadius = value;
				// The range 100 to 10000 is set in AddValidationCommands and never recomputed.
				if(!ValidatePropertyValue("MinRadius",m_MinRadius))
					return;
                
				UpdateDependencies();

				SendNotification(true);
			}
		}
		
		[PropertyOrder(3)]
		[PropertyDecPlaces(DecimalPlaces = 2)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(CategoryId="IDST_LIMITS_CTG",DisplayNameId="IDST_LIMITS_MAXSEGMENTHEIGHT",DescriptionId="IDST_LIMITS_MAXSEGMENTHEIGHT_DESC",CategoryOrder=1)]
		public double MaxSegmentHeight
		{
			get {return m_MaxSegmentHeight;}
			set
			{
				m_MaxSegmentHeight = value;
				// The range 1000 to 2500 is set in AddValidationCommands and never recomputed.
				if(!ValidatePropertyValue("MaxSegmentHeight",m_MaxSegmentHeight))
					return;
				
				UpdateDependencies();

				SendNotification(true);
			}
		}
		
		//CircleArc
		[PropertyOrder(4)]
		[PropertyDecPlaces(DecimalPlaces = 1)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_MinMaxAngle))]
		[PropertyMinMaxAngle(MinAngleValueAtt = -Math.PI*2, MaxAngleValueAtt = Math.PI*2, StepAngleValueAtt = Math.PI/4)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="WIANFA", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CIRCLEARC_CTG",DisplayNameId="IDST_CIRCLEARC_OUTERSTARTANGLE",DescriptionId="IDST_CIRCLEARC_OUTERSTARTANGLE_DESC",CategoryOrder=2)]
		public double OuterArcStartAngle
		{
			get {return m_OuterArcStartAngle;}
			set
			{
				// Checked before storing, against -2π up to the current end angle, the upper bound
				// UpdateDependencies keeps in step with m_OuterArcEndAngle.
				if(!ValidatePropertyValue("OuterArcStartAngle", value))
					return;

				// May move m_OuterArcEndAngle through the ref parameter so the span stays within
				// one full turn: start -2π with end π/2 spans 2.5π, so the end becomes 0.
				if (!ValidateAngleSegment(true, ref value, ref m_OuterArcEndAngle))
					return;
				m_OuterArcStartAngle = value;

				UpdateDependencies();

				SendNotification(true);
			}
		}
		
		[PropertyOrder(5)]
		[PropertyDecPlaces(DecimalPlaces = 1)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_MinMaxAngle))]
		[PropertyMinMaxAngle(MinAngleValueAtt = -Math.PI*2, MaxAngleValueAtt = Math.PI*2, StepAngleValueAtt = Math.PI/4)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="WIENDA", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CIRCLEARC_CTG",DisplayNameId="IDST_CIRCLEARC_OUTERENDANGLE",DescriptionId="IDST_CIRCLEARC_OUTERENDANGLE_DESC",CategoryOrder=2)]
		public double OuterArcEndAngle
		{
			get {return m_OuterArcEndAngle;}
			set
			{
				if(!ValidatePropertyValue("OuterArcEndAngle", value))
					return;

				// Passing false keeps the edited end and, for a span over 2π, moves the stored
				// start to end - 2π instead.
				if(ValidateAngleSegment(false, ref m_OuterArcStartAngle, ref value))
					m_OuterArcEndAngle = value;
				else
					return;
				
				UpdateDependencies();
				
				SendNotification(true);
			}
		}
		
		[PropertyOrder(6)]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[GlobalizedProperty(CategoryId="IDST_CIRCLEARC_CTG",DisplayNameId="IDST_CIRCLEARC_INNERARC",DescriptionId="IDST_CIRCLEARC_INNERARC_DESC",CategoryOrder=2)]
		public bool InnerArcChecked
		{
			get {return m_InnerArcChecked;}
			set
			{
				// Unchecking hides the inner angle rows; SetInnerArcVisibility then runs
				// UpdateDependencies, which copies the outer angles into the inner ones.
				m_InnerArcChecked = value;
				SetInnerArcVisibility();
				// The image depends on this flag in the PlacementArea section, and in OptionsArea
				// when no image was chosen yet.
				SetSvgFile();
				SendNotification(true);
			}
		}
		
		[PropertyOrder(7)]
		[PropertyDecPlaces(DecimalPlaces = 1)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_MinMaxAngle))]
		[PropertyMinMaxAngle(MinAngleValueAtt = -Math.PI*2, MaxAngleValueAtt = Math.PI*2, StepAngleValueAtt = Math.PI/4)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="WIANFI", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CIRCLEARC_CTG",DisplayNameId="IDST_CIRCLEARC_INNERSTARTANGLE",DescriptionId="IDST_CIRCLEARC_INNERSTARTANGLE_DESC",CategoryOrder=2)]
		public double InnerArcStartAngle
		{
			get {return m_InnerArcStartAngle;}
			set
			{
				if(!ValidatePropertyValue("InnerArcStartAngle",value))
					return;

				// Same span rule as the outer arc: an over-long span moves m_InnerArcEndAngle to
				// start + 2π.
				if (!ValidateAngleSegment(true, ref value, ref m_InnerArcEndAngle))
					return;
				m_InnerArcStartAngle = value;
				
				UpdateDependencies();
				
				SendNotification(true);
			}
		}
		
		[PropertyOrder(8)]
		[PropertyDecPlaces(DecimalPlaces = 1)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_MinMaxAngle))]
		[PropertyMinMaxAngle(MinAngleValueAtt = -Math.PI*2, MaxAngleValueAtt = Math.PI*2, StepAngleValueAtt = Math.PI/4)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="WIENDI", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CIRCLEARC_CTG",DisplayNameId="IDST_CIRCLEARC_INNERENDANGLE",DescriptionId="IDST_CIRCLEARC_INNERENDANGLE_DESC",CategoryOrder=2)]
		public double InnerArcEndAngle
		{
			get {return m_InnerArcEndAngle;}
			set
			{
				if(!ValidatePropertyValue("InnerArcEndAngle",value))
					return;

				// An over-long span moves m_InnerArcStartAngle to end - 2π.
				if (!ValidateAngleSegment(false, ref m_InnerArcStartAngle, ref value))
					return;
				m_InnerArcEndAngle = value;
				
				UpdateDependencies();
				
				SendNotification(true);
			}
		}

		//ConnectionArea
        [PropertyOrder(9)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_ALTERNATE_CHECKED",DescriptionId="IDST_ALTERNATE_CHECKED_DESC",CategoryOrder=3)]
        public bool AlternateChecked
        {
			get {return m_AlternateChecked;}
			set
			{
				// Switches between the single overhang rows and the odd/even pairs; while off,
				// UpdateDependencies copies the odd values into the even ones.
				m_AlternateChecked = value;
				SetAlternateVisibility();
				SetSvgFile();
				SendNotification(true);
			}
        }

		[PropertyOrder(10)]
		[TypeConverter(typeof(NP_TrackPersecutionCombo))]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_TRACKTRACKPERSECUTION_START",DescriptionId="IDST_TRACKTRACKPERSECUTION_START_DESC",CategoryOrder=3)]
		public int TrackPersecutionStart
		{
			get {return m_TrackPersecutionStart;}
			set
			{
				// No range check here; SetAlternateVisibility re-evaluates the read-only state,
				// and its UpdateDependencies call zeroes the start overhangs when the value is 0.
				m_TrackPersecutionStart = value;
				SetAlternateVisibility();
				SendNotification(true);
			}
		}

		[PropertyOrder(11)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEANF", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_CURVENUMBER_OVERHANGSTART",DescriptionId="IDST_CURVENUMBER_OVERHANGSTART_DESC",CategoryOrder=3)]
		public double OverhangStart
		{
			get {return m_OddOverhangStart;}
			set
			{
				// Same field and same validation command as OddOverhangStart;
				// SetAlternateVisibility shows only one of the two rows at a time.
				m_OddOverhangStart = value;
				if(!ValidatePropertyValue("OddOverhangStart",m_OddOverhangStart))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(12)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEANF", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_ODD_CURVENUMBER_OVERHANGSTART",DescriptionId="IDST_ODD_CURVENUMBER_OVERHANGSTART_DESC",CategoryOrder=3)]
		public double OddOverhangStart
		{
			get {return m_OddOverhangStart;}
			set
			{
				m_OddOverhangStart = value;
				if(!ValidatePropertyValue("OddOverhangStart",m_OddOverhangStart))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(13)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEANF2", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_EVEN_CURVENUMBER_OVERHANGSTART",DescriptionId="IDST_EVEN_CURVENUMBER_OVERHANGSTART_DESC",CategoryOrder=3)]
		public double EvenOverhangStart
		{
			get {return m_EvenOverhangStart;}
			set
			{
				m_EvenOverhangStart = value;
				// Even values use their own validation command, whose upper bound follows
				// m_MaxBarLength.
				if(!ValidatePropertyValue("EvenOverhangStart",m_EvenOverhangStart))
					return;

				SendNotification(true);
			}
		}

		[PropertyOrder(14)]
		[TypeConverter(typeof(NP_TrackPersecutionCombo))]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_TRACKTRACKPERSECUTION_END",DescriptionId="IDST_TRACKTRACKPERSECUTION_END_DESC",CategoryOrder=3)]
		public int TrackPersecutionEnd
		{
			get {return m_TrackPersecutionEnd;}
			set
			{
				// Mirrors TrackPersecutionStart for the end overhangs.
				m_TrackPersecutionEnd = value;
				SetAlternateVisibility();
				SendNotification(true);
			}
		}

		[PropertyOrder(15)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEEND", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_CURVENUMBER_OVERHANGEND",DescriptionId="IDST_CURVENUMBER_OVERHANGEND_DESC",CategoryOrder=3)]
		public double OverhangEnd
		{
			get {return m_OddOverhangEnd;}
			set
			{
				// Shares m_OddOverhangEnd and its validation command with OddOverhangEnd.
				m_OddOverhangEnd = value;
				if(!ValidatePropertyValue("OddOverhangEnd",m_OddOverhangEnd))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(16)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEEND", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_ODD_CURVENUMBER_OVERHANGEND",DescriptionId="IDST_ODD_CURVENUMBER_OVERHANGEND_DESC",CategoryOrder=3)]
		public double OddOverhangEnd
		{
			get {return m_OddOverhangEnd;}
			set
			{
				m_OddOverhangEnd = value;
				if(!ValidatePropertyValue("OddOverhangEnd",m_OddOverhangEnd))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(17)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEEND2", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_CONNECTION_AREA_CTG",DisplayNameId="IDST_EVEN_CURVENUMBER_OVERHANGEND",DescriptionId="IDST_EVEN_CURVENUMBER_OVERHANGEND_DESC",CategoryOrder=3)]
		public double EvenOverhangEnd
		{
			get {return m_EvenOverhangEnd;}
			set
			{
				m_EvenOverhangEnd = value;
				if(!ValidatePropertyValue("EvenOverhangEnd",m_EvenOverhangEnd))
					return;

				SendNotification(true);
			}
		}

		//Structure
		[PropertyOrder(18)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="UEGL", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_PLACEMENT_STRUCTURE_CTG",DisplayNameId="IDST_PLACEMENT_STRUCTURE_OVERLAPPING",DescriptionId="IDST_PLACEMENT_STRUCTURE_OVERLAPPING_DESC",CategoryOrder=4)]
		public double OverlappingLength
		{
			get {return m_OverlappingLength;}
			set
			{
				m_OverlappingLength = value;
				// Becomes the lower bound of MinBarLength in UpdateDependencies, so raising it to
				// 800 also lifts a MinBarLength of 500 to 800.
				if(!ValidatePropertyValue("OverlappingLength",m_OverlappingLength))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(19)]
		[TypeConverter(typeof(NP_PlacementStructureRuleCombo))]
		[GlobalizedProperty(CategoryId="IDST_PLACEMENT_STRUCTURE_CTG",DisplayNameId="IDST_PLACEMENT_STRUCTURE_RULE",DescriptionId="IDST_PLACEMENT_STRUCTURE_RULE_DESC",CategoryOrder=4)]
		public int PlacementStructureRule
		{
			get {return m_PlacementStructureRule;}
			set
			{
				// Combo index without a range check; SetFirstLengthVisibility locks or unlocks the
				// first-length rows.
				m_PlacementStructureRule = value;
				SetFirstLengthVisibility();
				SendNotification(true);
			}
		}

		[PropertyOrder(20)]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[GlobalizedProperty(CategoryId="IDST_PLACEMENT_STRUCTURE_CTG",DisplayNameId="IDST_ALTERNATE_FIRSTLENGTH",DescriptionId="IDST_ALTERNATE_FIRSTLENGTH_DESC",CategoryOrder=4)]
		public bool AlternateFirstLength
		{
			get {return m_AlternateFirstLength;}
			set
			{
				// Chooses between the single FirstLength row and the odd/even pair; when off, the
				// even value mirrors the odd one.
				m_AlternateFirstLength = value;
				SetFirstLengthVisibility();
				SetSvgFile();
				SendNotification(true);
			}
		}

		[PropertyOrder(21)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="L1ST", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_PLACEMENT_STRUCTURE_CTG",DisplayNameId="IDST_CURVENUMBER_FIRSTLENGTH",DescriptionId="IDST_CURVENUMBER_FIRSTLENGTH_DESC",CategoryOrder=4)]
		public double FirstLength
		{
			get {return m_OddFirstLength;}
			set
			{
				// Shares m_OddFirstLength and the OddFirstLength validation command with
				// OddFirstLength.
				m_OddFirstLength = value;
				if(!ValidatePropertyValue("OddFirstLength",m_OddFirstLength))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}
		
		[PropertyOrder(22)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="L1ST", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_PLACEMENT_STRUCTURE_CTG",DisplayNameId="IDST_ODD_CURVENUMBER_FIRSTLENGTH",DescriptionId="IDST_ODD_CURVENUMBER_FIRSTLENGTH_DESC",CategoryOrder=4)]
		public double OddFirstLength
		{
			get {return m_OddFirstLength;}
			set
			{
				m_OddFirstLength = value;
				if(!ValidatePropertyValue("OddFirstLength",m_OddFirstLength))
					return;

				UpdateDependencies();

				SendNotification(true);
			}
		}

		[PropertyOrder(23)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="L2ST", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="IDST_PLACEMENT_STRUCTURE_CTG",DisplayNameId="IDST_EVEN_CURVENUMBER_FIRSTLENGTH",DescriptionId="IDST_EVEN_CURVENUMBER_FIRSTLENGTH_DESC",CategoryOrder=4)]
		public double EvenFirstLength
		{
			get {return m_EvenFirstLength;}
			set
			{
				// Range is m_MinBarLength to m_MaxBarLength, kept current by UpdateDependencies.
				m_EvenFirstLength = value;
				if(!ValidatePropertyValue("EvenFirstLength",m_EvenFirstLength))
					return;

				SendNotification(true);
			}
		}
		#endregion

		#region Constructor
		public NP_CircAreaPlacementData()
		{
			//General
			m_CurrentSection		= PlacementSection.PlacementArea;
			// Filled in AddPropertyCommands; SelectedItemChanged reads it.
			m_SectionTable			= new Hashtable();
			
			//Limits
			m_MaxBarLength			= 14000.00;
			m_MinBarLength			= 100.00;
			m_MinRadius				= 100.00;
			m_MaxSegmentHeight		= 2200.00;

			//PlacementArea
			m_OuterArcStartAngle	= 0.000000;
			m_OuterArcEndAngle		= Math.PI/2;
			m_InnerArcChecked		= false;
			m_InnerArcStartAngle	= 0.000000;
			m_InnerArcEndAngle		= Math.PI/2;

			//Connection Area
			m_OddOverhangStart		= 0.000;
			m_OddOverhangEnd		= 0.000;
			// Derived from m_MaxBarLength, so this must follow that assignment.
			m_OddFirstLength		= m_MaxBarLength;
            m_AlternateChecked      = false;
			m_EvenOverhangStart		= 0.000;
			m_EvenOverhangEnd		= 0.000;
			m_EvenFirstLength		= m_MaxBarLength;
            m_TrackPersecutionStart	= 0;
            m_TrackPersecutionEnd	= 0;	

			//Structure
			m_PlacementStructureRule= 0;			
			m_OverlappingLength		= 500.000;
		
			// AddValidationCommands reads the default fields for its first ranges, and the
			// visibility calls below index both command collections, so defaults and registration
			// must come first.
			AddPropertyCommands();
			AddValidationCommands();

			// Each visibility call ends in UpdateDependencies; the first one already lifts
			// m_MinBarLength from 100 to the 500 overlap length, since MinBarLength's lower bound
			// becomes m_OverlappingLength.
			SetInnerArcVisibility();
			SetAlternateVisibility();
			SetFirstLengthVisibility();
		}
		#endregion

		#region Helper functions
		#region accesor functions
		/// <summary>
		/// True when the structure rule is 1.
		/// </summary>
		public bool GetSwappedPlacement()
		{
			return (m_PlacementStructureRule == 1);
		}
		
		/// <summary>
		/// Passing false leaves the rule unchanged; only the field is written, without the
		/// visibility refresh, dependency update or notification of the PlacementStructureRule
		/// setter.
		/// </summary>
		public void SetSwappedPlacement(bool value)
		{
			if (value == true)
				m_PlacementStructureRule = 1;
		}
		
		/// <summary>
		/// True when the structure rule is 2.
		/// </summary>
		public bool GetOptimizedPlacement()
		{
			return (m_PlacementStructureRule == 2);
		}
		
		/// <summary>
		/// Passing false leaves the rule unchanged; like SetSwappedPlacement it writes only the
		/// field.
		/// </summary>
		public void SetOptimizedPlacement(bool value)
		{
			if (value == true)
				m_PlacementStructureRule = 2;
		}
		#endregion

		/// <summary>
		/// Tracks which section the selected grid row belongs to and rebuilds the image when that
		/// section changes.
		/// </summary>
		public override void SelectedItemChanged(object sender, System.Windows.Forms.SelectedGridItemChangedEventArgs e)
		{			
			base.SelectedItemChanged (sender, e);
			PlacementSection	InNewSelectionSection;
			// First selection: adopt the new row's section, OptionsArea included.
			if(e.OldSelection == null)
			{
				if(e.NewSelection != null)
				{
					// A row without a descriptor or without an entry in m_SectionTable makes the
					// lookup or the unboxing cast throw, and the handler then returns without
					// touching the image.
					try
					{
						InNewSelectionSection	= (PlacementSection)m_SectionTable[e.NewSelection.PropertyDescriptor.Name];
						m_CurrentSection		= InNewSelectionSection;
					}
					catch
					{
						return;
					}
				}

				// Also reached when NewSelection is null, showing the image for the unchanged
				// current section.
				SetSvgFile();
				return;
			}

			// A category row (no descriptor) or a row missing from m_SectionTable has no section:
			// choosing it changes nothing, and leaving it counts as a change of section.
			object InOldEntry = (e.OldSelection.PropertyDescriptor != null) ? m_SectionTable[e.OldSelection.PropertyDescriptor.Name] : null;
			object InNewEntry = (e.NewSelection != null && e.NewSelection.PropertyDescriptor != null) ? m_SectionTable[e.NewSelection.PropertyDescriptor.Name] : null;
			if(InNewEntry == null)
				return;
			PlacementSection InSelectedItemSection = (PlacementSection)InNewEntry;
		
			// Choosing a limits row keeps whatever image the previous section showed.
			if(InSelectedItemSection == PlacementSection.OptionsArea)
				return;

			// Moving within one section leaves the image as it is.
			if(InOldEntry != null && InSelectedItemSection == (PlacementSection)InOldEntry)
				return;
			else
			{
				m_CurrentSection = InSelectedItemSection;
				SetSvgFile();
			}
		}

		/// <summary>
		/// Does nothing when no listener is attached.
		/// </summary>
		private void SendNotification(bool RecalcGeo)
		{
			if(NotificationEvent != null)
				NotificationEvent(RecalcGeo);
		}
		
		/// <summary>
		/// Registers each property with PropertyCommands and records its section. The names must
		/// match the property names exactly, because grid selection, visibility and validation all
		/// look them up by string.
		/// </summary>
		private void AddPropertyCommands()
		{
			#region Limits
			PropertyCommands.Add(new PropertyCommand(	"MaxBarLength", true, false));
			PropertyCommands.Add(new PropertyCommand(	"MinBarLength", true, false));
			PropertyCommands.Add(new PropertyCommand(	"MinRadius", true, false));
			PropertyCommands.Add(new PropertyCommand(	"MaxSegmentHeight", true, false));
			m_SectionTable.Add	("MaxBarLength",		PlacementSection.OptionsArea);
			m_SectionTable.Add	("MinBarLength",		PlacementSection.OptionsArea);
			m_SectionTable.Add	("MinRadius",			PlacementSection.OptionsArea);
			m_SectionTable.Add	("MaxSegmentHeight",	PlacementSection.OptionsArea);
			#endregion
			
			#region PlacementArea
			PropertyCommands.Add(new PropertyCommand(	"OuterArcStartAngle", true, false));
			PropertyCommands.Add(new PropertyCommand(	"OuterArcEndAngle", true, false));
			PropertyCommands.Add(new PropertyCommand(	"InnerArcChecked", true, false));
			PropertyCommands.Add(new PropertyCommand(	"InnerArcStartAngle", true, false));
			PropertyCommands.Add(new PropertyCommand(	"InnerArcEndAngle", true, false));
			m_SectionTable.Add	("OuterArcStartAngle",	PlacementSection.PlacementArea);
			m_SectionTable.Add	("OuterArcEndAngle",	PlacementSection.PlacementArea);
			m_SectionTable.Add	("InnerArcChecked",		PlacementSection.PlacementArea);
			m_SectionTable.Add	("InnerArcStartAngle",	PlacementSection.PlacementArea);
			m_SectionTable.Add	("InnerArcEndAngle",	PlacementSection.PlacementArea);
			#endregion

			#region Connection Area
            PropertyCommands.Add(new PropertyCommand(   "AlternateChecked", true, false));
			PropertyCommands.Add(new PropertyCommand(	"TrackPersecutionStart", true, false));
			PropertyCommands.Add(new PropertyCommand(	"OverhangStart", true, false));
			PropertyCommands.Add(new PropertyCommand(	"OddOverhangStart", true, false));
			PropertyCommands.Add(new PropertyCommand(	"EvenOverhangStart", true, false));
			PropertyCommands.Add(new PropertyCommand(	"TrackPersecutionEnd", true, false));
			PropertyCommands.Add(new PropertyCommand(	"OverhangEnd", true, false));
			PropertyCommands.Add(new PropertyCommand(	"OddOverhangEnd", true, false));
			PropertyCommands.Add(new PropertyCommand(	"EvenOverhangEnd", true, false));
            m_SectionTable.Add  ("AlternateChecked",    PlacementSection.ConnectionArea);
			m_SectionTable.Add	("TrackPersecutionStart",PlacementSection.ConnectionArea);
			m_SectionTable.Add	("OverhangStart",		PlacementSection.ConnectionArea);
			m_SectionTable.Add	("OddOverhangStart",	PlacementSection.ConnectionArea);
			m_SectionTable.Add	("EvenOverhangStart",	PlacementSection.ConnectionArea);
			m_SectionTable.Add	("TrackPersecutionEnd",	PlacementSection.ConnectionArea);
			m_SectionTable.Add	("OverhangEnd",			PlacementSection.ConnectionArea);
			m_SectionTable.Add	("OddOverhangEnd",		PlacementSection.ConnectionArea);
			m_SectionTable.Add	("EvenOverhangEnd",		PlacementSection.ConnectionArea);
			#endregion
			
			#region Structure
			PropertyCommands.Add(new PropertyCommand(	"OverlappingLength", true, false));
			PropertyCommands.Add(new PropertyCommand(	"PlacementStructureRule", true, false));
			PropertyCommands.Add(new PropertyCommand(	"AlternateFirstLength", true, false));
			PropertyCommands.Add(new PropertyCommand(	"FirstLength", true, false));
			PropertyCommands.Add(new PropertyCommand(	"OddFirstLength", true, false));
			PropertyCommands.Add(new PropertyCommand(	"EvenFirstLength", true, false));
			m_SectionTable.Add	("OverlappingLength",	PlacementSection.StructureArea);
			m_SectionTable.Add	("PlacementStructureRule",	PlacementSection.StructureArea);
			m_SectionTable.Add	("AlternateFirstLength",PlacementSection.StructureArea);
			m_SectionTable.Add	("FirstLength",			PlacementSection.StructureArea);
			m_SectionTable.Add	("OddFirstLength",		PlacementSection.StructureArea);
			m_SectionTable.Add	("EvenFirstLength",		PlacementSection.StructureArea);
			#endregion
		}

		/// <summary>
		/// Shows the inner angle rows only while InnerArcChecked is set, then re-derives values so
		/// hidden inner angles follow the outer ones.
		/// </summary>
		private void SetInnerArcVisibility()
		{
			if (m_InnerArcChecked)
			{
				PropertyCommands["InnerArcStartAngle"].Visible = true;
				PropertyCommands["InnerArcEndAngle"].Visible = true;
			}
			else
			{
				PropertyCommands["InnerArcStartAngle"].Visible = false;
				PropertyCommands["InnerArcEndAngle"].Visible = false;
			}
			UpdateDependencies();
		}

		/// <summary>
		/// Shows either the single overhang rows or the odd/even pairs, and locks each end's rows
		/// when its track value is 0.
		/// </summary>
		private void SetAlternateVisibility()
		{
            if(m_AlternateChecked)
			{
                PropertyCommands["OverhangStart"].Visible     = false;
				PropertyCommands["OverhangEnd"].Visible		  = false;
				PropertyCommands["OddOverhangStart"].Visible  = true;
				PropertyCommands["EvenOverhangStart"].Visible = true;
				PropertyCommands["OddOverhangEnd"].Visible	  = true;
				PropertyCommands["EvenOverhangEnd"].Visible	  = true;

				// Read-only at 0 because UpdateDependencies forces these overhangs to 0 anyway.
				if(m_TrackPersecutionStart == 0)
				{
					PropertyCommands["OddOverhangStart"].ReadOnly  = true;
					PropertyCommands["EvenOverhangStart"].ReadOnly = true;
				}
				else
				{
					PropertyCommands["OddOverhangStart"].ReadOnly  = false;
					PropertyCommands["EvenOverhangStart"].ReadOnly = false;
				}

				if(m_TrackPersecutionEnd == 0)
				{
					PropertyCommands["OddOverhangEnd"].ReadOnly		= true;
					PropertyCommands["EvenOverhangEnd"].ReadOnly	= true;
				}
				else
				{
					PropertyCommands["OddOverhangEnd"].ReadOnly		= false;
					PropertyCommands["EvenOverhangEnd"].ReadOnly	= false;
				}
			}
			else
			{
				PropertyCommands["OverhangStart"].Visible		= true;		
				PropertyCommands["OverhangEnd"].Visible			= true;		
				PropertyCommands["OddOverhangStart"].Visible	= false;	
				PropertyCommands["EvenOverhangStart"].Visible	= false;	
				PropertyCommands["OddOverhangEnd"].Visible		= false;	
				PropertyCommands["EvenOverhangEnd"].Visible		= false;	

				if(m_TrackPersecutionStart == 0)
					PropertyCommands["OverhangStart"].ReadOnly	= true;
				else
					PropertyCommands["OverhangStart"].ReadOnly	= false;

				if(m_TrackPersecutionEnd == 0)
					PropertyCommands["OverhangEnd"].ReadOnly	= true;
				else
					PropertyCommands["OverhangEnd"].ReadOnly	= false;
			}
			UpdateDependencies();
		}
		
		/// <summary>
		/// Shows either FirstLength or the odd/even pair, and locks all first-length rows for any
		/// nonzero structure rule.
		/// </summary>
		private void SetFirstLengthVisibility()
		{
			if(m_AlternateFirstLength)
			{
				PropertyCommands["FirstLength"].Visible			= false;
				PropertyCommands["OddFirstLength"].Visible		= true;		
				PropertyCommands["EvenFirstLength"].Visible		= true;	
			}
			else
			{
				PropertyCommands["FirstLength"].Visible			= true;		
				PropertyCommands["OddFirstLength"].Visible		= false;		
				PropertyCommands["EvenFirstLength"].Visible		= false;	
			}
			
			// For rules 1 and 2, UpdateDependencies replaces the first lengths with
			// m_MaxBarLength, so editing them would have no effect.
			if(m_PlacementStructureRule == 0)
			{
				PropertyCommands["AlternateFirstLength"].ReadOnly	= false;	
				PropertyCommands["FirstLength"].ReadOnly			= false;
				PropertyCommands["OddFirstLength"].ReadOnly			= false;	
				PropertyCommands["EvenFirstLength"].ReadOnly		= false;	
			}
			else
			{
				PropertyCommands["AlternateFirstLength"].ReadOnly	= true;	
				PropertyCommands["FirstLength"].ReadOnly			= true;
				PropertyCommands["OddFirstLength"].ReadOnly			= true;	
				PropertyCommands["EvenFirstLength"].ReadOnly		= true;	
			}

			UpdateDependencies();
		}

		/// <summary>
		/// Runs after every change in three steps: derive linked values, recompute limits that
		/// depend on other fields, then clamp each field into its range.
		/// </summary>
		private void UpdateDependencies()
		{
			// Hidden inner angles mirror the outer arc.
			if(!m_InnerArcChecked)
			{
				m_InnerArcStartAngle = m_OuterArcStartAngle;
				m_InnerArcEndAngle = m_OuterArcEndAngle;
			}

			if(m_TrackPersecutionStart == 0)
			{
				m_OddOverhangStart = 0;
				m_EvenOverhangStart = 0;
			}

			if(m_TrackPersecutionStart == 0)
			{
				m_OddOverhangStart  = 0;
				m_EvenOverhangStart = 0;
			}

			if(m_TrackPersecutionEnd == 0)
			{
				m_OddOverhangEnd   = 0;
				m_EvenOverhangEnd  = 0;
			}
			
			// Even values mirror odd ones unless alternation is on; this follows the zeroing above
			// so a track value of 0 leaves both sides at zero.
			if(!m_AlternateChecked)
			{
				m_EvenOverhangStart = m_OddOverhangStart;
				m_EvenOverhangEnd	= m_OddOverhangEnd;
			}
			
			// Runs before the rule check below, so for rules 1 and 2 both lengths still end at
			// m_MaxBarLength.
			if(!m_AlternateFirstLength)
			{
				m_EvenFirstLength = m_OddFirstLength;
			}
			
			if(m_PlacementStructureRule == 1 || m_PlacementStructureRule == 2)
			{
				m_OddFirstLength = m_MaxBarLength;
				m_EvenFirstLength = m_MaxBarLength;
			}

			// Cross limits: MaxBarLength >= MinBarLength >= OverlappingLength. With defaults the
			// MaxBarLength lower bound is 100 and the MinBarLength range is 500 to 14000, so
			// MinBarLength 100 becomes 500.
			ValidationCommand("MaxBarLength").MinValue = m_MinBarLength;

			ValidationCommand("MinBarLength").MinValue = m_OverlappingLength;
			ValidationCommand("MinBarLength").MaxValue = m_MaxBarLength;
			// Bar lengths are clamped here, before the limits below read them.
			m_MaxBarLength = Math.Max( ValidationCommand("MaxBarLength").MinValue, m_MaxBarLength);
			m_MinBarLength = Math.Max( ValidationCommand("MinBarLength").MinValue, m_MinBarLength);
			m_MinBarLength = Math.Min( ValidationCommand("MinBarLength").MaxValue, m_MinBarLength);
 			// Each arc's start is capped by its end and its end floored by its start, keeping
 			// start <= end.
 			ValidationCommand("OuterArcStartAngle").MaxValue = m_OuterArcEndAngle;
			ValidationCommand("InnerArcStartAngle").MaxValue = m_InnerArcEndAngle;
			ValidationCommand("OuterArcEndAngle").MinValue = m_OuterArcStartAngle;
			ValidationCommand("InnerArcEndAngle").MinValue = m_InnerArcStartAngle;

			// Only upper bounds follow the bar length; the lower bounds set in
			// AddValidationCommands stay as they were.
			ValidationCommand("OddOverhangStart").MaxValue = m_MaxBarLength;
			ValidationCommand("OddOverhangEnd").MaxValue = m_MaxBarLength;
			ValidationCommand("OddFirstLength").MinValue = m_MinBarLength;
			ValidationCommand("OddFirstLength").MaxValue = m_MaxBarLength;
			ValidationCommand("FirstLength").MinValue = m_MinBarLength;
			ValidationCommand("FirstLength").MaxValue = m_MaxBarLength;
			ValidationCommand("EvenOverhangStart").MaxValue = m_MaxBarLength;
			ValidationCommand("EvenOverhangEnd").MaxValue = m_MaxBarLength;
			ValidationCommand("EvenFirstLength").MinValue = m_MinBarLength;
			ValidationCommand("EvenFirstLength").MaxValue = m_MaxBarLength;
			ValidationCommand("OverlappingLength").MaxValue = m_MaxBarLength;

			// Each field is clamped with Max then Min against its command's range.
			m_OuterArcStartAngle	= Math.Max(ValidationCommand("OuterArcStartAngle").MinValue, m_OuterArcStartAngle);
			m_OuterArcStartAngle	= Math.Min(ValidationCommand("OuterArcStartAngle").MaxValue, m_OuterArcStartAngle);
			m_InnerArcStartAngle	= Math.Max(ValidationCommand("InnerArcStartAngle").MinValue, m_InnerArcStartAngle);
			m_InnerArcStartAngle	= Math.Min(ValidationCommand("InnerArcStartAngle").MaxValue, m_InnerArcStartAngle);
			m_OuterArcEndAngle		= Math.Max(ValidationCommand("OuterArcEndAngle").MinValue, m_OuterArcEndAngle);
			m_OuterArcEndAngle		= Math.Min(ValidationCommand("OuterArcEndAngle").MaxValue, m_OuterArcEndAngle);
			m_InnerArcEndAngle		= Math.Max(ValidationCommand("InnerArcEndAngle").MinValue, m_InnerArcEndAngle);
			m_InnerArcEndAngle		= Math.Min(ValidationCommand("InnerArcEndAngle").MaxValue, m_InnerArcEndAngle);
			m_OddOverhangStart		= Math.Max(ValidationCommand("OddOverhangStart").MinValue, m_OddOverhangStart);
			m_OddOverhangStart		= Math.Min(ValidationCommand("OddOverhangStart").MaxValue, m_OddOverhangStart);
			m_OddOverhangEnd		= Math.Max(ValidationCommand("OddOverhangEnd").MinValue, m_OddOverhangEnd);
			m_OddOverhangEnd		= Math.Min(ValidationCommand("OddOverhangEnd").MaxValue, m_OddOverhangEnd);
			m_OddFirstLength		= Math.Max(ValidationCommand("OddFirstLength").MinValue, m_OddFirstLength);
			m_OddFirstLength		= Math.Min(ValidationCommand("OddFirstLength").MaxValue, m_OddFirstLength);
			m_EvenOverhangStart		= Math.Max(ValidationCommand("EvenOverhangStart").MinValue, m_EvenOverhangStart);
			m_EvenOverhangStart		= Math.Min(ValidationCommand("EvenOverhangStart").MaxValue, m_EvenOverhangStart);
			m_EvenOverhangEnd		= Math.Max(ValidationCommand("EvenOverhangEnd").MinValue, m_EvenOverhangEnd);
			m_EvenOverhangEnd		= Math.Min(ValidationCommand("EvenOverhangEnd").MaxValue, m_EvenOverhangEnd);
			m_EvenFirstLength		= Math.Max(ValidationCommand("EvenFirstLength").MinValue, m_EvenFirstLength);
			m_EvenFirstLength		= Math.Min(ValidationCommand("EvenFirstLength").MaxValue, m_EvenFirstLength);
			// Only the upper bound is applied to the overlap length here.
			m_OverlappingLength		= Math.Min(ValidationCommand("OverlappingLength").MaxValue, m_OverlappingLength);
		}
		
		/// <summary>
		/// First ranges use the field defaults at construction time. UpdateDependencies later
		/// replaces the bounds tied to other fields, while fixed ones such as MaxBarLength's upper
		/// 99999 stay.
		/// </summary>
		private void AddValidationCommands()
		{
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("MaxBarLength",m_MinBarLength,99999.0));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("MinBarLength",100.0,m_MaxBarLength));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("MinRadius",100.0,10000.0));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("MaxSegmentHeight",1000.0,2500.0));
			PropertyValidationCommands.Add(new ValidationCommand_Angle_Radian("OuterArcStartAngle",-Math.PI*2,m_OuterArcEndAngle));
			PropertyValidationCommands.Add(new ValidationCommand_Angle_Radian("OuterArcEndAngle",m_OuterArcStartAngle,Math.PI*2));
			PropertyValidationCommands.Add(new ValidationCommand_Angle_Radian("InnerArcStartAngle",-Math.PI*2,m_InnerArcEndAngle));
			PropertyValidationCommands.Add(new ValidationCommand_Angle_Radian("InnerArcEndAngle",m_InnerArcStartAngle,Math.PI*2));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("FirstLength",m_MinBarLength,m_MaxBarLength));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("OddFirstLength",m_MinBarLength,m_MaxBarLength));
			// With the default 14000 the overhang lower bound is -7000; UpdateDependencies changes
			// only the upper bounds, so this lower bound does not follow later bar-length changes.
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("OddOverhangStart",-m_MaxBarLength/2,m_MaxBarLength));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("OddOverhangEnd",-m_MaxBarLength/2,m_MaxBarLength));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("EvenFirstLength",m_MinBarLength,m_MaxBarLength));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("EvenOverhangStart",-m_MaxBarLength/2,m_MaxBarLength));
 			PropertyValidationCommands.Add(new ValidationCommand_Dimension("EvenOverhangEnd",-m_MaxBarLength/2,m_MaxBarLength));
			// Allows -7000 to 7000 with the default bar length; UpdateDependencies later raises
			// the upper bound to m_MaxBarLength.
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("OverlappingLength",-m_MaxBarLength/2,m_MaxBarLength/2));
		}

		/// <summary>
		/// Inclusive check: values equal to MinValue or MaxValue pass.
		/// </summary>
		private bool ValidatePropertyValue(string PropName, double value)
		{
			PropertyValidationCommand InCommand = ValidationCommand(PropName);
				
			if(value < InCommand.MinValue)
				return false;

			if(value > InCommand.MaxValue)
				return false;
			
			return true;
		}

		private PropertyValidationCommand ValidationCommand(string name)
		{
			// Looks up the command by property name and casts it to the concrete type whose
			// MinValue and MaxValue the callers read and write.
			IValidationCommand com = (IValidationCommand)PropertyValidationCommands[name];
			return (PropertyValidationCommand)com;
	}
		
		/// <summary>
		/// Rejects empty or reversed spans and shortens spans beyond one full turn; FixAtStart says
		/// the start was edited, so the end is the one adjusted.
		/// </summary>
		private bool ValidateAngleSegment(bool FixAtStart, ref double StartAngle, ref double EndAngle)
		{
			double AngleDiff = EndAngle - StartAngle;
			// Zero, reversed or tiny spans (up to 1e-7 rad) are refused with a localized warning
			// box, and the caller keeps its old angles.
			if (AngleDiff <= 0.0000001)
			{
				string Text, Caption;
				Text = NP_CircAreaPropUC.StringTableUC.GetString("MSG_ERROR_WRONG_ANGLE");
				Caption = NP_CircAreaPropUC.StringTableUC.GetString("MSG_ERROR_CAPTION");
				MessageBox.Show(Text, Caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				return false;
			}
			
			// A span of exactly 2π counts as a full circle and is kept.
			if (AngleDiff <= Math.PI* 2)
				return true;
			
			// Trim at the end not being edited, leaving a span of exactly 2π.
			if (FixAtStart)
				EndAngle = StartAngle + Math.PI * 2;
			else
				StartAngle = EndAngle - Math.PI * 2;
			
			return true;
		}

		/// <summary>
		/// Picks the image for the current section from the flags and raises SvgFileChanged even
		/// when the name is unchanged.
		/// </summary>
		public void SetSvgFile()
		{
			switch (m_CurrentSection)
			{
				case PlacementSection.PlacementArea:
					if (m_InnerArcChecked)
						m_SvgFile = "KB_Verlegung_02";
					else
						m_SvgFile = "KB_Verlegung_01";
					break;

				// Depends on alternation and on the start and end track values, with anything
				// other than 1 or 2 falling into the last branch: alternating with start 2 and end
				// 1 gives KB_Verlegung_13, and start and end both outside 1 and 2 give
				// KB_Verlegung_03 either way.
				case PlacementSection.ConnectionArea:
					if (m_AlternateChecked)
					{
						if(m_TrackPersecutionStart == 1)
						{
							if(m_TrackPersecutionEnd == 1)
								m_SvgFile = "KB_Verlegung_07";
							else if(m_TrackPersecutionEnd == 2)
								m_SvgFile = "KB_Verlegung_09";
							else
								m_SvgFile = "KB_Verlegung_05";
						}
						else if(m_TrackPersecutionStart == 2)
						{
							if(m_TrackPersecutionEnd == 1)
								m_SvgFile = "KB_Verlegung_13";
							else if(m_TrackPersecutionEnd == 2)
								m_SvgFile = "KB_Verlegung_15";
							else
								m_SvgFile = "KB_Verlegung_11";
						}
						else
						{
							if(m_TrackPersecutionEnd == 1)
								m_SvgFile = "KB_Verlegung_17";
							else if(m_TrackPersecutionEnd == 2)
								m_SvgFile = "KB_Verlegung_19";
							else
								m_SvgFile = "KB_Verlegung_03";
						}
					}
					else
					{
						if(m_TrackPersecutionStart == 1)
						{
							if(m_TrackPersecutionEnd == 1)
								m_SvgFile = "KB_Verlegung_06";
							else if(m_TrackPersecutionEnd == 2)
								m_SvgFile = "KB_Verlegung_08";
							else
								m_SvgFile = "KB_Verlegung_04";
						}
						else if(m_TrackPersecutionStart == 2)
						{
							if(m_TrackPersecutionEnd == 1)
								m_SvgFile = "KB_Verlegung_12";
							else if(m_TrackPersecutionEnd == 2)
								m_SvgFile = "KB_Verlegung_14";
							else
								m_SvgFile = "KB_Verlegung_10";
						}
						else
						{
							if(m_TrackPersecutionEnd == 1)
								m_SvgFile = "KB_Verlegung_16";
							else if(m_TrackPersecutionEnd == 2)
								m_SvgFile = "KB_Verlegung_18";
							else
								m_SvgFile = "KB_Verlegung_03";
						}
					}
					break;
                
				// Rules 1 and 2 take precedence over the alternate first-length flag.
				case PlacementSection.StructureArea:
					if ( m_PlacementStructureRule == 1)
						m_SvgFile = "KB_Verlegung_22";
					else if ( m_PlacementStructureRule == 2)
						m_SvgFile = "KB_Verlegung_23";
					else if (m_AlternateFirstLength)
						m_SvgFile = "KB_Verlegung_21";
					else
						m_SvgFile = "KB_Verlegung_20";
					break;

				// Keeps the image of the last section unless none has been chosen yet.
				case PlacementSection.OptionsArea:
					if ((m_SvgFile == null) || (m_SvgFile == string.Empty))
					{
						if (m_InnerArcChecked)
							m_SvgFile = "KB_Verlegung_02";
						else
							m_SvgFile = "KB_Verlegung_01";
					}
					break;
			}
 
			if (SvgFileChanged != null)
				SvgFileChanged(m_SvgFile, string.Empty);
		}
		#endregion
	}
}
