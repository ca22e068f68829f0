/*
 * Models a column as a property-grid object. It holds a rectangular cross section B by H, a
 * collection of corbels (Konsole) and a column-head record (Stuetzenkopf), and each is exposed as
 * an attributed property. The B, H, Stuetzenkopf and Konsole setters each store the new value and
 * then report the change through __UpdateModifiedNOIObject with the create-object, set-Masse and
 * change-geometry flags set; B and H also raise the grid refresh event first. GetGeometryPoints
 * turns the current section and corbels into one flat list of integer points. Both constructors
 * register the B and H property commands that the setters look up by name, and
 * UpdateAfterDeserialize sets the corbel and head configuration again after loading.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Drawing;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;

using Dormebex.Konsole;
using Dormebex.Stuetzenkopf;
 

namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// Column - BB. 
	/// </summary>
	[GlobalizedType(BaseName="NPModeliererStringTable", Properties_Sort=false)]
	public class ColumnBauteil : BauteilBase
	{
		/// <summary>
		/// Holds the handlers added through OnPropertyGridViewRefresh. It is null until the first
		/// handler is added, which is why the B and H setters test it before invoking it.
		/// </summary>
		private PG_BaseClass.OnPropertyGridViewRefreshDelegate m_refreshHandler;
		
		/// <summary>
		/// Width and height read and written by B and H. The default constructor starts it at 500
		/// by 500, and the copy constructor gives each copy its own instance.
		/// </summary>
		private CrossSection_Column m_cs;
		private Console_Data m_cons;
		private Stuetzenkopf_Data m_kopf;
		
		/// <summary>
		/// Keeps the handlers in this class's own m_refreshHandler, which the B and H setters
		/// invoke. Synchronized makes add and remove lock on the instance, so two concurrent
		/// subscriptions cannot overwrite each other's combined delegate.
		/// </summary>
		public override event PG_BaseClass.OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add { m_refreshHandler += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove { m_refreshHandler -= value; }
		}
		
		
		/// <summary>
		/// Starts with a 500 by 500 section. It builds the corbel and head data from their item
		/// type, a configuration folder and XML file name, a second path, a localized editor title
		/// and the string table.
		/// </summary>
		public ColumnBauteil()
			:base()
		{
			m_cs = new CrossSection_Column(500, 500);
			
			m_cons = new Console_Data	(
										typeof(Dormebex.Konsole.Console), 
										"Config.Net\\NPModelierer", 
										"\\Konsole_Config.xml", 
										"NPModelierer\\Console",
										Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_KONSOLE_KOLLEKT_EDIT"),
										Dormebex.Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable,
										true
										);
			m_kopf =  new Stuetzenkopf_Data	(
										typeof(Dormebex.Stuetzenkopf.Stuetzenkopf_adbc), 
										"Config.Net\\NPModelierer", 
										"\\Stuetzenkopf_Config.xml", 
										"NPModelierer\\Stuetzenkopf",
										Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_STUETZENKOPF"),
										Dormebex.Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable
										);
										
			
			// Must run before any B or H assignment, because those setters index PropertyCommands
			// by these two names.
			AddBtnForProperty();
		}
		/// <summary>
		/// No base constructor is named here, so the base is built through its parameterless
		/// constructor, as in the default constructor.
		/// </summary>
		public ColumnBauteil(ColumnBauteil orig)
		{
			// Copies the section values into a new CrossSection_Column, so editing B or H on the
			// copy leaves the original unchanged.
			this.m_cs = new CrossSection_Column(orig.m_cs.m_cc_width, orig.m_cs.m_cc_height);
			
			// Corbel and column head data are copied from the original, with their items, head
			// and configuration.
			m_cons = new Console_Data(orig.m_cons);
			m_kopf = new Stuetzenkopf_Data(orig.m_kopf);
			
			AddBtnForProperty();
		}
	
		/// <summary>
		/// Width along x. GetGeometryPoints places half of it on each side of the origin.
		/// </summary>
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S1", SvgEditable=true)]
		[PropertyOrder(1100)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_BREITE", DescriptionId="IDS_VAL_QS_BREITE_DESC", CategoryOrder=1)]
		[Browsable(true)]
		public double B
		{
			get { return m_cs.m_cc_width; }
			set { 
				m_cs.m_cc_width = value;
					
				// While the input type is NP_SelectArchObject, each assignment marks the B command
				// read-only. This setter only ever sets the flag and never clears it.
				if (InputType == InputFunctionType.NP_SelectArchObject )		
					this.PropertyCommands["B"].ReadOnly = true;
					
				// Refreshes the grid before the change is reported, and only when a handler is
				// attached.
				if (m_refreshHandler != null) m_refreshHandler();
				
				// Reports the new width with Masse type NP_Masse and all three flags true. The H,
				// Stuetzenkopf and Konsole setters end with the same block.
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		
		/// <summary>
		/// Depth along y. Front and Behind corbels sit on its +H/2 and -H/2 edges.
		/// </summary>
		[PropertyOrder(1101)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(SvgId="S2", SvgEditable=true)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_DICKE", DescriptionId="IDS_VAL_QS_DICKE_DESC", CategoryOrder=1)]
		[Browsable(true)]
		public double H
		{
			get { return m_cs.m_cc_height; }
			set { 
				m_cs.m_cc_height = value;
				
				// Same locking rule as B, applied to the H command.
				if (InputType == InputFunctionType.NP_SelectArchObject )		
					this.PropertyCommands["H"].ReadOnly = true;
				
				if (m_refreshHandler != null) m_refreshHandler();
				
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		/// <summary>
		/// Serialized as the Stuetzenkopf element. Unlike B and H, the setter neither raises the
		/// grid refresh nor touches property commands; it stores the record and reports the change.
		/// </summary>
		[XmlElement("Stuetzenkopf", typeof(Dormebex.Stuetzenkopf.Stuetzenkopf_Data))]
		[PropertyOrder(1102)]
		[System.ComponentModel.Editor(typeof(Dormebex.Stuetzenkopf.Editor_Stuetzenkopf), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_STUETZENKOPF", DescriptionId="IDS_STUETZENKOPF_DESC", CategoryOrder=1)]
		[TypeConverter(typeof(Dormebex.Stuetzenkopf.Converter_Stuetzenkopf))]
		public Stuetzenkopf_Data Stuetzenkopf
		{
			get { return m_kopf; }
			set { 
				m_kopf = value;
				
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		/// <summary>
		/// Exposed as Collection_Data but always stored as Console_Data. GetGeometryPoints reads
		/// its items back through this getter.
		/// </summary>
		[XmlElement("Konsole", typeof(Dormebex.Konsole.Console_Data))]
		[PropertyOrder(1103)]
		[System.ComponentModel.Editor(typeof(Dormebex.TypeEditors.Editor_Collection), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_KONSOLE", DescriptionId="IDS_KONSOLE_DESC", CategoryOrder=1)]
		[Browsable(true)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Collection))]
		public Dormebex.Collection.Collection_Data Konsole
		{
			get { return this.m_cons; }
			set { 
				// A Console_Data is kept as the same reference. Any other collection is wrapped in
				// a new Console_Data, so m_cons keeps its declared type whatever the grid assigns.
				if (value is Console_Data) 
					this.m_cons = (Console_Data)value;
				else
					this.m_cons = new Console_Data(value);
				
				Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs pg = new Dormebex.Modelierer.PG_Data.UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				pg.m_createObject = true;
				pg.m_setMasse = true;
				pg.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, pg);
			}
		}
		
		/// <summary>
		/// Overrides only to attach this class's grid attributes, such as the height editor,
		/// converter, order 1500 and display name. Get and set pass straight through to the base.
		/// </summary>
		[System.ComponentModel.Editor(typeof(Dormebex.SyvoLix.Editors.Editor_Hoehenbezug), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Dormebex.SyvoLix.Converters.Hoehenbezug_Converter))]
		[PropertyOrder(1500)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[GlobalizedProperty(CategoryId="", DisplayNameId="IDS_VAL_QS_HOEHE", DescriptionId="IDS_VAL_QS_HOEHE_DESC", CategoryOrder=1)]
		[PropertySvg(SvgId="S3", SvgEditable=true)]
		[Browsable(true)]
		public override Hoehenbezug_Data Hoehenbezug
		{
			get { return base.Hoehenbezug; }
			set { base.Hoehenbezug = value; }
		}
		
		/// <summary>
		/// Starts an input function whose prompt is the localized IDS_ARCH_STUETZE_AUSW string,
		/// with Masse type NP_None.
		/// </summary>
		public override void Attribut_Change_UG(object sender, Dormebex.Delegates.Property_Edit_EventArgs e)
		{
			Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs pg = new Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs(Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_ARCH_STUETZE_AUSW"), MasseType.NP_None);
			__StartInputFunction(this, pg);
		}
		
		/// <summary>
		/// Adds the B and H entries that the setters later fetch by name.
		/// </summary>
		private void AddBtnForProperty()
		{		
			this.PropertyCommands.Add(new PropertyCommand("B", true, false));
			this.PropertyCommands.Add(new PropertyCommand("H", true, false));
		}
		
		/// <summary>
		/// Returns the column outline as points 0 to 3, followed by four points for each corbel in
		/// collection order. All coordinates are integers centred on the column axis. With an empty
		/// corbel collection, only the four outline points come back.
		/// </summary>
		public override ArrayList GetGeometryPoints()
		{
			ArrayList ptArray = new ArrayList();
			// The cast binds to -B before the division, so the value is truncated first and then
			// halved with integer division. For example, B = 501 gives (int)-501 = -501, and
			// -501/2 = -250. The default 500 by 500 section gives the corners (-250,-250),
			// (250,-250), (250,250) and (-250,250).
			System.Drawing.Point pt = new System.Drawing.Point((int)-B/2, (int)-H/2);
			ptArray.Add(pt);
			pt = new System.Drawing.Point((int)B/2, (int)-H/2);
			ptArray.Add(pt);
			pt = new System.Drawing.Point((int)B/2, (int)H/2);
			ptArray.Add(pt);
			pt = new System.Drawing.Point((int)-B/2, (int)H/2);
			ptArray.Add(pt);
			
			// Each item must be a Dormebex.Konsole.Console, or the cast below throws
			// InvalidCastException.
			for (int i=0; i < Konsole.collection.Count; i++)
			{
				Dormebex.Konsole.Console con = (Dormebex.Konsole.Console)Konsole.collection[i];
				
				// Each corbel dimension is truncated to int on its own before being added to the
				// halved section values, so fractional parts are dropped.
				int distL0 = (int)con.DistanceL0;
				int width = (int)con.Width;
				int length = (int)con.Length;
			
				// Each listed position appends exactly four points. Any other Positions value adds
				// none for that corbel.
				switch(con.Position)
				{
					// Front corbels sit on the +H/2 edge. Along x they start distL0 from the -B/2
					// edge and run for length; in +y they reach out by width. With 500 by 500,
					// distL0 100, length 200 and width 150, this gives (-150,400), (50,400),
					// (50,250), (-150,250).
					case Modelierer.Converters.Positions.Front:
						pt = new System.Drawing.Point((int)-B/2 + distL0, (int)H/2 + width);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 + distL0 + length, (int)H/2 + width);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 + distL0 + length , (int)H/2);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 + distL0 , (int)H/2);
						ptArray.Add(pt);
						break;
						
					// Right corbels sit on the +B/2 edge and reach out by width in +x. Along y
					// they span from H/2 + distL0 - length to H/2 + distL0. With the same numbers
					// this gives (250,150), (400,150), (400,350), (250,350).
					case Modelierer.Converters.Positions.Right:
						pt = new System.Drawing.Point((int)B/2, (int)H/2 + distL0 - length);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)B/2 + width, (int)H/2 + distL0 - length);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)B/2 + width, (int)H/2 + distL0);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)B/2 , (int)H/2 + distL0);
						ptArray.Add(pt);
						break;
					
					// Behind mirrors Front onto the -H/2 edge. It uses the same x span and extends
					// to -H/2 - width.
					case Modelierer.Converters.Positions.Behind:
						pt = new System.Drawing.Point((int)-B/2 + distL0, (int)-H/2 - width);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 + distL0 + length, (int)-H/2 - width);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 + distL0 + length , (int)-H/2);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 + distL0 , (int)-H/2);
						ptArray.Add(pt);
						break;
						
					// Left mirrors Right onto the -B/2 edge. It uses the same y span and extends
					// to -B/2 - width.
					case Modelierer.Converters.Positions.Left:
						pt = new System.Drawing.Point((int)-B/2, (int)H/2 + distL0 - length);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 - width, (int)H/2 + distL0 - length);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 - width, (int)H/2 + distL0);
						ptArray.Add(pt);
						pt = new System.Drawing.Point((int)-B/2 , (int)H/2 + distL0);
						ptArray.Add(pt);
						break;
					
					
				}
			
			}
			
			return ptArray;
		}
		
		
		/// <summary>
		/// After loading, sets the item type, both configuration paths, the XML file name, the
		/// localized title and the string table on the corbel and head data, then returns this
		/// instance. Only the corbel data gets firstItem set. The head data is given Kopf as its
		/// item type.
		/// </summary>
		public override Dormebex.DordaVik.PG_Data.PG_BaseClass UpdateAfterDeserialize()
		{
			m_cons.type = typeof(Dormebex.Konsole.Console);
			m_cons.svgEndPartPath = "Config.Net\\NPModelierer";
			m_cons.svgFileName = "\\Konsole_Config.xml";
			m_cons.regEndPartPath = "NPModelierer\\Console";
			m_cons.titleName = Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_KONSOLE_KOLLEKT_EDIT");
			m_cons.stringTable = Dormebex.Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable;
			m_cons.firstItem = true;
			
			m_kopf.type = typeof(Dormebex.Stuetzenkopf.Kopf);
			m_kopf.svgEndPartPath = "Config.Net\\NPModelierer";
			m_kopf.svgFileName = "\\Stuetzenkopf_Config.xml";
			m_kopf.regEndPartPath = "NPModelierer\\Stuetzenkopf";
			m_kopf.titleName = Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_STUETZENKOPF");
			m_kopf.stringTable = Dormebex.Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable;
			return this;
		}
	}
	
	#region CrossSection of ColumnBauteil
	/// <summary>
	/// Provides cross section for column base body.
	/// </summary>
	internal class CrossSection_Column
	{
		/// <summary>
		/// Public fields, read and written directly by ColumnBauteil's B and H properties and its
		/// copy constructor.
		/// </summary>
		public double 		m_cc_width;
		public double 		m_cc_height;
				
		/// <summary>
		/// Zero-size section. ColumnBauteil itself always uses the two-argument constructor.
		/// </summary>
		public CrossSection_Column()
		{
			m_cc_width = 0;
			m_cc_height = 0;
		}
		public CrossSection_Column(double width, double height)
		{
			m_cc_width = width;
			m_cc_height = height;
		}
	}
	
	#endregion	
}
