/*
 * Models a wall as a property-grid object. It holds a length L and thickness B in a
 * CrossSection_Wall, plus a pass-through Hoehenbezug. The setters follow the same order as the
 * slab and column: store the value, possibly lock the property command, and raise the grid refresh
 * if a handler exists. They then report the change through __UpdateModifiedNOIObject with
 * create-object, set-Masse and change-geometry set. L has an extra rule: with the two-point input
 * option its command is read-only, and SetVisibility_L re-evaluates that flag in both directions.
 * The constructors register the L and B commands that these lookups rely on.
 */
using System.ComponentModel;
using System.Collections;

using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;


namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// Wall - BB. 
	/// </summary>
	[GlobalizedType(BaseName="NPModeliererStringTable", Properties_Sort=false)]
	public class WallBauteil : BauteilBase
	{
		/// <summary>
		/// Handlers added through OnPropertyGridViewRefresh. It is null until one is added, so the
		/// setters test it before invoking it.
		/// </summary>
		private PG_BaseClass.OnPropertyGridViewRefreshDelegate m_refreshHandler;
		
		/// <summary>
		/// Defaults to 5000 long and 300 thick. The copy constructor gives each copy its own
		/// instance.
		/// </summary>
		private CrossSection_Wall m_cs;
		
		/// <summary>
		/// Synchronized add and remove lock on this instance while handlers are combined or
		/// removed.
		/// </summary>
		public override event PG_BaseClass.OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add { m_refreshHandler += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove { m_refreshHandler -= value; }
		}
		
		
		public WallBauteil()
			:base()
		{
			m_cs = new CrossSection_Wall(5000, 300);
			AddBtnForProperty();
		}
		/// <summary>
		/// Copies length and thickness into a fresh CrossSection_Wall. The base is built through
		/// its parameterless constructor because none is named.
		/// </summary>
		public WallBauteil(WallBauteil orig)
		{
			m_cs = new CrossSection_Wall(orig.m_cs.m_cc_lengh, orig.m_cs.m_cc_width);
			AddBtnForProperty();
		}
		/// <summary>
		/// Makes L read-only for NP_TwoPoints_Input and writable for every other option. It is the
		/// only code in this class that clears the read-only flag on L. It needs the L command
		/// registered by the constructors.
		/// </summary>
		public void SetVisibility_L()
		{
			if (Eingabevariante == InputOption.NP_TwoPoints_Input)
				this.PropertyCommands["L"].ReadOnly = true;
			else
				this.PropertyCommands["L"].ReadOnly = false;
		}
		
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S2", SvgEditable=true)]
		[Browsable(true)]
		[PropertyOrder(1100)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_WAND_LAENGE", DescriptionId="IDS_VAL_QS_WAND_LAENGE_DESC", CategoryOrder=1)]
		public double L
		{
			// Example: with InputType NP_SelectArchObject, assigning 4000 stores 4000 and marks L
			// read-only. It then refreshes the grid and reports the change.
			get { return m_cs.m_cc_lengh; }
			set { 
				m_cs.m_cc_lengh = value;
				
				// Two independent checks follow: selecting an architectural object or the
				// two-point input option each lock L. Either one is enough, and neither branch
				// unlocks it.
				if (InputType == InputFunctionType.NP_SelectArchObject )		
					this.PropertyCommands["L"].ReadOnly = true;
				
				if (Eingabevariante == InputOption.NP_TwoPoints_Input)
					this.PropertyCommands["L"].ReadOnly = true;

				// Raised after the command flags are set, so any refresh handler sees the updated
				// read-only state.
				if (m_refreshHandler != null) m_refreshHandler();
				
				// Reported with NP_Masse and all three flags true, as in the B setter.
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S1", SvgEditable=true)]
		[Browsable(true)]
		[PropertyOrder(1101)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_WAND_DICKE", DescriptionId="IDS_VAL_QS_WAND_DICKE_DESC", CategoryOrder=1)]
		public double B
		{
			get { return m_cs.m_cc_width; }
			set { 
				m_cs.m_cc_width = value;
				
				// B has only the NP_SelectArchObject lock; the input option does not affect it.
				if (InputType == InputFunctionType.NP_SelectArchObject )		
					this.PropertyCommands["B"].ReadOnly = true;
				
				if (m_refreshHandler != null) m_refreshHandler();
				
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		/// <summary>
		/// Passes through to the base. The override attaches the wall's own display name, editor,
		/// converter and order 1500.
		/// </summary>
		[System.ComponentModel.Editor(typeof(Dormebex.SyvoLix.Editors.Editor_Hoehenbezug), typeof(System.Drawing.Design.UITypeEditor))]
		[Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId="S3", SvgEditable=true)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.SyvoLix.Converters.Hoehenbezug_Converter))]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(1500)]
		[Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_WAND_HOEHE", DescriptionId="IDS_VAL_QS_WAND_HOEHE_DESC", CategoryOrder=1)]
		[Browsable(true)]
	    public override Hoehenbezug_Data Hoehenbezug
		{
			get { return base.Hoehenbezug; }
			set { base.Hoehenbezug = value; }
		}
		
		/// <summary>
		/// Starts an input function prompting with the localized IDS_ARCH_WALL_AUSW string and
		/// Masse type NP_None.
		/// </summary>
		public override void Attribut_Change_UG(object sender, Dormebex.Delegates.Property_Edit_EventArgs e)
		{
			Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs pg = new Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs(Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_ARCH_WALL_AUSW"), MasseType.NP_None);
			__StartInputFunction(this, pg);
		}
	
		/// <summary>
		/// Both names must match the strings used by the L and B setters and by SetVisibility_L.
		/// </summary>
		private void AddBtnForProperty()
		{		
			this.PropertyCommands.Add(new PropertyCommand("L", true, false));
			this.PropertyCommands.Add(new PropertyCommand("B", true, false));
		}
		
		/// <summary>
		/// Walls contribute no points; each call returns a new, empty list.
		/// </summary>
		public override ArrayList GetGeometryPoints()
		{
			ArrayList ptArray = new ArrayList();
			return ptArray;
		}
		
	}
	
	
	#region CrossSection of WallBauteil
	/// <summary>
	/// Provides cross section for wall base body.
	/// </summary>
	internal class CrossSection_Wall
	{
		/// <summary>
		/// Public fields used directly by WallBauteil: L maps to m_cc_lengh and B maps to
		/// m_cc_width.
		/// </summary>
		public double 		m_cc_lengh;
		public double 		m_cc_width;
				
		public CrossSection_Wall()
		{
			m_cc_lengh = 0;
			m_cc_width = 0;
		}
		public CrossSection_Wall(double lengh, double width)
		{
			m_cc_lengh = lengh;
			m_cc_width = width;
		}
	}
	#endregion
			
}
