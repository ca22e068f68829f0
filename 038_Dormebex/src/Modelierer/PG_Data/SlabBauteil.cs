/*
 * Models a slab as a property-grid object. It holds a length L and width B in a CrossSection_Slab,
 * plus the base class's height reference exposed as Hoehenbezug. The L and B setters store the
 * value, lock the matching property command when the input type is NP_SelectArchObject, and raise
 * the grid refresh event if a handler is attached. They then report the change through
 * __UpdateModifiedNOIObject with the create-object, set-Masse and change-geometry flags set. Both
 * constructors register the L and B commands that those setters look up by name, and
 * GetGeometryPoints returns an empty list.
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
	/// Slab - BB. 
	/// </summary>
	[GlobalizedType(BaseName="NPModeliererStringTable", Properties_Sort=false)]
	public class SlabBauteil : BauteilBase
	{
		/// <summary>
		/// Handlers added through OnPropertyGridViewRefresh. It is null until the first one is
		/// added, which is why the setters test it before the call.
		/// </summary>
		private PG_BaseClass.OnPropertyGridViewRefreshDelegate m_refreshHandler;
		
		/// <summary>
		/// Defaults to 4000 long and 3000 wide. The copy constructor gives each copy its own
		/// instance.
		/// </summary>
		private CrossSection_Slab m_cs;
		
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
		
		
		public SlabBauteil()
			:base()
		{
			m_cs = new CrossSection_Slab(4000, 3000);
			AddBtnForProperty();
		}
		/// <summary>
		/// Copies both section values into a new CrossSection_Slab, so the copy is edited
		/// independently. The base is built through its parameterless constructor because none is
		/// named.
		/// </summary>
		public SlabBauteil(SlabBauteil orig)
		{
			m_cs = new CrossSection_Slab(orig.m_cs.m_cc_lengh, orig.m_cs.m_cc_width);
			AddBtnForProperty();
		}
		
		/// <summary>
		/// Order 1100 lists L before B, which uses 1101, in the grid.
		/// </summary>
		[PropertyOrder(1100)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S2", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_SLAB_LAENGE", DescriptionId="IDS_VAL_QS_SLAB_LAENGE_DESC", CategoryOrder=1)]
		[Browsable(true)]
		public double L
		{
			get { return m_cs.m_cc_lengh; }
			set { 
				m_cs.m_cc_lengh = value;
				
				// Marks L read-only while an architectural object is being selected. This setter
				// only ever sets the flag and never clears it.
				if (InputType == InputFunctionType.NP_SelectArchObject )		
					this.PropertyCommands["L"].ReadOnly = true;
					
				if (m_refreshHandler != null) m_refreshHandler();
				
				// Reported with NP_Masse and all three flags true, as in the B setter.
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		[PropertyOrder(1101)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S1", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_SLAB_BREITE", DescriptionId="IDS_VAL_QS_SLAB_BREITE_DESC", CategoryOrder=1)]
		[Browsable(true)]
		public double B
		{
			get { return m_cs.m_cc_width; }
			set { 
				m_cs.m_cc_width = value;
								
				// Same locking rule as L, applied to the B command.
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
		/// Passes through to the base. The override attaches the slab's own display name, editor,
		/// converter and order 1500 to the height reference.
		/// </summary>
		[System.ComponentModel.Editor(typeof(Dormebex.SyvoLix.Editors.Editor_Hoehenbezug), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S3", SvgEditable=true)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[TypeConverter(typeof(Dormebex.SyvoLix.Converters.Hoehenbezug_Converter))]
		[PropertyOrder(1500)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_SLAB_DICKE", DescriptionId="IDS_VAL_QS_SLAB_DICKE_DESC", CategoryOrder=1)]
		[Browsable(true)]
		public override Hoehenbezug_Data Hoehenbezug
		{
			get { return base.Hoehenbezug; }
			set { base.Hoehenbezug = value; }
		}
		
		/// <summary>
		/// Starts an input function prompting with the localized IDS_ARCH_SLAB_AUSW string and
		/// Masse type NP_None.
		/// </summary>
		public override void Attribut_Change_UG(object sender, Dormebex.Delegates.Property_Edit_EventArgs e)
		{
			Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs pg = new Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs(Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_ARCH_SLAB_AUSW"), MasseType.NP_None);
			__StartInputFunction(this, pg);
		}
		
		/// <summary>
		/// Both names must match the strings that the L and B setters use to index
		/// PropertyCommands.
		/// </summary>
		private void AddBtnForProperty()
		{		
			this.PropertyCommands.Add(new PropertyCommand("L", true, false));
			this.PropertyCommands.Add(new PropertyCommand("B", true, false));
		}
		
		/// <summary>
		/// Slabs contribute no points; each call returns a new, empty list.
		/// </summary>
		public override ArrayList GetGeometryPoints()
		{
			ArrayList ptArray = new ArrayList();
			return ptArray;
		}
	}
	
	#region CrossSection of SlabBauteil
	/// <summary>
	/// Provides cross section for slab base body.
	/// </summary>
	internal class CrossSection_Slab
	{
		/// <summary>
		/// Public fields used directly by SlabBauteil: L maps to m_cc_lengh and B maps to
		/// m_cc_width.
		/// </summary>
		public double 		m_cc_lengh;
		public double 		m_cc_width;
				
		public CrossSection_Slab()
		{
			m_cc_lengh = 0;
			m_cc_width = 0;
		}
		public CrossSection_Slab(double lengh, double width)
		{
			m_cc_lengh = lengh;
			m_cc_width = width;
		}
	}
	#endregion
}
