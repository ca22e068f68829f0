using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.ComponentModel;
using System.Globalization;
using System.IO;

using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Settings;
using Dormebex.PropertyGrid.Controls;

using Dormebex.GraphicsRuntime;
using Dormebex.Palette;

using Dormebex.BeltaNo.KonverterBase;

using Dormebex.Interfaces;

using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	/// <summary>Converts an Dormerio symbol</summary>
	class Converter_DormerioSymbol 
		: ExpandableObjectConverter
	{
		/// <summary>
		/// Returning false means the grid does not call CreateInstance. It is kept for callers that
		/// invoke it directly.
		/// </summary>
		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			return false;
		} /* public override bool GetCreateInstanceSupported() */

		/// <summary>
		/// Older stored values use the names "File" and "Entry". The Dormerio names come second, so
		/// they win when both are present.
		/// </summary>
		public override object CreateInstance(ITypeDescriptorContext context, System.Collections.IDictionary propertyValues)
		{
			DormerioSymbol oSymbol = new DormerioSymbol();
			if (propertyValues.Contains("File")) oSymbol.File = (int)propertyValues["File"]; // old version
			if (propertyValues.Contains("FileDormerio")) oSymbol.File = (int)propertyValues["FileDormerio"];
			if (propertyValues.Contains("Entry")) oSymbol.Entry = (int)propertyValues["Entry"]; // old version
			if (propertyValues.Contains("EntryDormerio")) oSymbol.Entry = (int)propertyValues["EntryDormerio"];
			return oSymbol;
		} /* public override object CreateInstance() */

		public override bool CanConvertFrom(ITypeDescriptorContext context, System.Type sourceType)
		{
			return false;
		} /* public override bool CanConvertFrom() */

		public override bool CanConvertTo(ITypeDescriptorContext context, System.Type destinationType)
		{
			return destinationType == typeof(string);
		} /* public override bool CanConvertTo() */
	} /* internal class Converter_DormerioSymbol : ExpandableObjectConverter */

	/// <summary>Contains attributes of a line</summary>
	[TypeConverter(typeof(Converter_DormerioLine))]
	public class DormerioLine
		: DynamicTypeDescriptor
	{
		private ushort m_Thickness;
		private ushort m_Art;
		private ushort m_Color;

		public DormerioLine()
		{
			ResourceManager = Resources.ResourceManager;

			// The standalone and the Dormerio variants of each field share one backing field. The
			// flags make exactly one variant of each pair visible, depending on whether Dormerio
			// has started.
			bool isDormerioStartDone = mallpl.IsDormerioStartDone();

			PropertyCommands.Add(new PropertyCommand("Thickness", !isDormerioStartDone, isDormerioStartDone));
			PropertyCommands.Add(new PropertyCommand("ThicknessDormerio", isDormerioStartDone, !isDormerioStartDone));
			PropertyCommands.Add(new PropertyCommand("Art", !isDormerioStartDone, isDormerioStartDone));
			PropertyCommands.Add(new PropertyCommand("ArtDormerio", isDormerioStartDone, !isDormerioStartDone));
			PropertyCommands.Add(new PropertyCommand("Color", !isDormerioStartDone, isDormerioStartDone));
			PropertyCommands.Add(new PropertyCommand("ColorDormerio", isDormerioStartDone, !isDormerioStartDone));
		} /* public DormerioLine() */

		public override string ToString()
		{
			// This goes through the registered converter, so the display follows the same "S=...;
			// L=...; C=..." format as the stored text.
			return TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(this);
		}

		#region Standalone version

		/// <summary>Gets or sets the thickness of a line</summary>
		[GlobalizedProperty(DisplayNameId="9700421_1", DescriptionId="9700421_2")]
		[PropertyOrder(1)]
		public ushort Thickness
		{
			get { return m_Thickness; }
			set { m_Thickness = value; }
		} /* public ushort Thickness { get } */

		/// <summary>Gets or sets the thickness of a line</summary>
		[TypeConverter(typeof(Converter_Pen))]
		[Editor(typeof(Editor_Pen), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(DisplayNameId="9700421_1", DescriptionId="9700421_2")]
		[PropertyOrder(1)]
		public int ThicknessDormerio
		{
			get { return m_Thickness; }
			// The cast keeps only the low 16 bits, so 70000 becomes 4464. A negative value wraps
			// the same way.
			set { m_Thickness = (ushort)value; }
		} /* public ushort ThicknessDormerio { get } */

		/// <summary>Gets or sets the art of a line</summary>
		[GlobalizedProperty(DisplayNameId="9700422_1", DescriptionId="9700422_2")]
		[PropertyOrder(2)]
		public ushort Art
		{
			get { return m_Art; }
			set { m_Art = value; }
		} /* public ushort Art { get } */

		/// <summary>Gets or sets the art of a line</summary>
		[TypeConverter(typeof(Converter_Stroke))]
		[Editor(typeof(Editor_Stroke), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(DisplayNameId="9700422_1", DescriptionId="9700422_2")]
		[PropertyOrder(2)]
		public int ArtDormerio
		{
			get { return m_Art; }
			set { m_Art = (ushort)value; }
		} /* public ushort ArtDormerio { get } */

		/// <summary>Gets or sets the color of a line</summary>
		[GlobalizedProperty(DisplayNameId="9700423_1", DescriptionId="9700423_2")]
		[PropertyOrder(3)]
		public ushort Color
		{
			get { return m_Color; }
			set { m_Color = value; }
		} /* public ushort Color { get } */

		/// <summary>Gets or sets the color of a line</summary>
		[TypeConverter(typeof(Converter_Color))]
		[Editor(typeof(Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(DisplayNameId="9700423_1", DescriptionId="9700423_2")]
		[PropertyOrder(3)]
		public int ColorDormerio
		{
			get { return m_Color; }
			set { m_Color = (ushort)value; }
		} /* public ushort ColorDormerio { get } */

		#endregion Standalone version
	} /* public class DormerioLine : DynamicTypeDescriptor */
	
	/// <summary>Converts an Dormerio line</summary>
	internal class Converter_DormerioLine
		: Converter_Attribute
	{
		private const string ART_SGN = "L=";
		private const string THICKNESS_SGN = "S=";
		private const string COLOR_SGN = "C=";

		public Converter_DormerioLine()
		{
		} /* public Converter_DormerioLine() */

		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			// The grid sets the rows on the line itself: Mono's grid keeps the rows read-only under a
			// row that is made anew, since this row takes no text.
			return false;
		} /* public override bool GetCreateInstanceSupported() */

		/// <summary>
		/// Each value is read under its plain name first and under its Dormerio name only when the
		/// plain name is absent. Only one of the two properties is visible at a time, so only one
		/// of them is present.
		/// </summary>
		public override object CreateInstance(ITypeDescriptorContext context, System.Collections.IDictionary propertyValues)
		{
			DormerioLine oLine = new DormerioLine();
			// The casts differ because the plain properties are ushort and the Dormerio ones are
			// int. Casting a boxed value to the wrong type throws.
			if (propertyValues.Contains("Thickness")) oLine.Thickness = (ushort)propertyValues["Thickness"];
			else if (propertyValues.Contains("ThicknessDormerio")) oLine.ThicknessDormerio = (int)propertyValues["ThicknessDormerio"];
			if (propertyValues.Contains("Art")) oLine.Art = (ushort)propertyValues["Art"];
			else if (propertyValues.Contains("ArtDormerio")) oLine.ArtDormerio = (int)propertyValues["ArtDormerio"];
			if (propertyValues.Contains("Color")) oLine.Color = (ushort)propertyValues["Color"];
			else if (propertyValues.Contains("ColorDormerio")) oLine.ColorDormerio = (int)propertyValues["ColorDormerio"];

			return oLine;
		} /* public override object CreateInstance() */

		public override bool CanConvertFrom(ITypeDescriptorContext context, System.Type sourceType)
		{
			// Text parsing is only offered when there is no context. The property grid passes a
			// context, so it never shows the line as an editable string. The Attr properties call
			// the converter without one.
			return (context == null && sourceType == typeof(string));
		} /* public override bool CanConvertFrom() */

		public override bool CanConvertTo(ITypeDescriptorContext context, System.Type destinationType)
		{
			return (context == null && destinationType == typeof(string));
		} /* public override bool CanConvertTo() */

		public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
		{
			// A key that is not present in the text falls back to 0. This matches ConvertTo, which
			// leaves out zero fields.
			if (value is string)
			{
				DormerioLine oLine = new DormerioLine();

				oLine.Art = getUShort((string)value, ART_SGN, 0);
				oLine.Thickness = getUShort((string)value, THICKNESS_SGN, 0);
				oLine.Color = getUShort((string)value, COLOR_SGN, 0);

				return oLine;
			}
			else
			{
				return base.ConvertFrom(context, culture, value);
			}
		} /* public override object ConvertFrom() */

		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, System.Type destType)
		{
			// Only a null context produces text. Any other context returns an empty string, which
			// keeps the grid row blank while the nested fields are expanded beneath it.
			if (destType == typeof(string) && value is DormerioLine)
			{
				string sLine = string.Empty;
				if (context == null)
				{
					DormerioLine oLine = (DormerioLine)value;
					// Zero values are left out, so a line with all three fields at zero becomes an
					// empty string. Read back in, that string gives zero for every field again, so
					// nothing is lost.
					if (oLine.Thickness > 0) sLine += THICKNESS_SGN + oLine.Thickness.ToString() + "; ";
					if (oLine.Art > 0) sLine += ART_SGN + oLine.Art.ToString() + "; ";
					if (oLine.Color > 0) sLine += COLOR_SGN + oLine.Color.ToString() + "; ";
					
					// This trims the trailing "; " separator. For example, thickness 2 and colour
					// 5 give "S=2; C=5".
					if (sLine.Length > 0) sLine = sLine.Substring(0, sLine.Length - 2);
				}
				return sLine;
			}
			else
			{
				return base.ConvertTo(context, culture, value, destType);
			}
		} /* public override object ConvertTo() */

		
	} /* internal class Converter_DormerioLine : Converter_Attribute */

	/// <summary>Shell of a located cell</summary>
	public class LocatedCellShell
		: LocatedCell
	{
		#region member variables

		private ViewContents m_Contents = ViewContents.whole_component;

		private bool m_bLayerOne;
		private bool m_bLayerTwo;
		private bool m_bLayerThree;

		private Representation m_Display;

		private bool m_FixEdges = false;
		private DormerioLine m_FixEdgeAttribute;
		private bool m_CoveredEdge = false;
		private bool m_FixHidden = false;
		private DormerioLine m_FixHiddenAttribute;

		#endregion member variables

		#region construction

		/// <summary>Default constructor</summary>
		public LocatedCellShell(ISvgCommand drawing)
		{
			m_FixEdgeAttribute = new DormerioLine();
			m_FixHiddenAttribute = new DormerioLine();

			// The visibility values given here are only a starting state. The Contents, Display,
			// FixEdges and CoveredEdge setters recompute them each time they are set.
			PropertyCommands.Add(new PropertyCommand("LayerOne", true, false));
			PropertyCommands.Add(new PropertyCommand("LayerTwo", true, false));
			PropertyCommands.Add(new PropertyCommand("LayerThree", true, false));
			PropertyCommands.Add(new PropertyCommand("FixEdges", true, false));
			PropertyCommands.Add(new PropertyCommand("FixEdgeAttribute", true, false));
			PropertyCommands.Add(new PropertyCommand("CoveredEdge", true, false));
			PropertyCommands.Add(new PropertyCommand("FixHiddenAttribute", true, false));

			// The drawing is added to SvgCommands before resetSvgCommands runs on the attributes.
			SvgCommands.Add(drawing);
			resetSvgCommands(ref m_FixEdgeAttribute);
			resetSvgCommands(ref m_FixHiddenAttribute);
		}

		#endregion construction
		#region properties

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700292_1", DescriptionId="9700292_2")]
		public ViewContents Contents
		{
			get { return m_Contents; }
			set
			{
				// The layer checkboxes are shown only for per-layer display. Their values are kept
				// when they are hidden.
				m_Contents = value;
				bool bSingle = (m_Contents == ViewContents.single_layers);
				PropertyCommands["LayerOne"].Visible = bSingle;
				PropertyCommands["LayerTwo"].Visible = bSingle;
				PropertyCommands["LayerThree"].Visible = bSingle;
			}
		} /* public ViewContents Contents { get; set; } */

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700378", DescriptionId="9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool LayerOne
		{
			get { return m_bLayerOne; }
			set { m_bLayerOne = value; }
		} /* public bool LayerOne { get } */

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700379", DescriptionId="9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool LayerTwo
		{
			get { return m_bLayerTwo; }
			set { m_bLayerTwo = value; }
		} /* public bool LayerTwo { get } */

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700380", DescriptionId="9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool LayerThree
		{
			get { return m_bLayerThree; }
			set { m_bLayerThree = value; }
		} /* public bool LayerThree { get } */

		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId="9700551", CategoryOrder=1, DisplayNameId="9700481_1", DescriptionId="9700481_2")]
		public Representation Display
		{
			get { return m_Display; }
			set
			{
				m_Display = value;
				onRepresentation();
			}
		} /* public Representation Display { get } */

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId="9700665", CategoryOrder=2, DisplayNameId="9700666_1", DescriptionId="9700666_2")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool FixEdges
		{
			get { return m_FixEdges; }
			set
			{
				m_FixEdges = value;
				onRepresentation();
			}
		} /* public bool FixEdges { get } */

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId="9700665", CategoryOrder=2, DisplayNameId="9701598", DescriptionId="0000000")]
		public DormerioLine FixEdgeAttribute
		{
			get { return m_FixEdgeAttribute; }
			set
			{
				m_FixEdgeAttribute = value;
				// A null value is stored as it is, but it skips the SVG reset. FixEdgeAttr would
				// then hand null to the converter.
				if (m_FixEdgeAttribute != null) resetSvgCommands(ref m_FixEdgeAttribute);
			}
		} /* public DormerioLine FixEdgeAttribute { get;set; } */

		[Browsable(false)]
		public string FixEdgeAttr
		{
			// This is the persisted form: the converter text wrapped through toDormerioString. The
			// setter reverses both steps and goes through FixEdgeAttribute, so the SVG reset runs
			// again.
			get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(m_FixEdgeAttribute)); }
			set { FixEdgeAttribute = (DormerioLine)TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
		} /* public string FixEdgeAttr { get;set; } */

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId="9700667", CategoryOrder=3, DisplayNameId="9700668", DescriptionId="9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool CoveredEdge
		{
			get { return m_CoveredEdge; }
			set
			{
				m_CoveredEdge = value;
				onRepresentation();
			}
		} /* public bool CoveredEdge { get } */

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId="9700667", CategoryOrder=3, DisplayNameId="9700666_1", DescriptionId="9700666_2")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[Browsable(false)]
		public bool FixHidden
		{
			get { return m_FixHidden; }
			set
			{
				m_FixHidden = value;
				onRepresentation();
			}
		} /* public bool FixHidden { get } */

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId="9700667", CategoryOrder=3, DisplayNameId="9701598", DescriptionId="0000000")]
		public DormerioLine FixHiddenAttribute
		{
			get { return m_FixHiddenAttribute; }
			set
			{
				m_FixHiddenAttribute = value;
				if (m_FixHiddenAttribute != null) resetSvgCommands(ref m_FixHiddenAttribute);
			}
		} /* public DormerioLine FixHiddenAttribute { get; set; } */

		[Browsable(false)]
		public string FixHiddenAttr
		{
			get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(m_FixHiddenAttribute)); }
			set { FixHiddenAttribute = (DormerioLine)TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
		} /* public string FixHiddenAttr { get; set; } */

		#endregion properties
		#region auxiliary procedures

		/// <summary>
		/// This is virtual so that derived cells can change which edge options are shown. Edge
		/// options appear only for hidden-line display, and each attribute line appears only when
		/// its switch is on.
		/// </summary>
		internal virtual void onRepresentation()
		{
			PropertyCommands["FixEdges"].Visible = (Display == Representation.hidden);
			PropertyCommands["FixEdgeAttribute"].Visible = (Display == Representation.hidden && FixEdges);
			PropertyCommands["CoveredEdge"].Visible = (Display == Representation.hidden);
			// This follows CoveredEdge, not FixHidden. FixHidden is not browsable and has no
			// property command of its own.
			PropertyCommands["FixHiddenAttribute"].Visible = (Display == Representation.hidden && CoveredEdge);
		}/* internal virtual void onRepresentation() */

		#endregion auxiliary procedures
		#region converters

		#region Converter_ViewContents

		/// <summary>A TypeConverter for ViewContents</summary>
		private class Converter_ViewContents
			: Dormebex.TypeConverters.Converter_EnumString
		{
			public Converter_ViewContents()
				: base(typeof(ViewContents))
			{
				// The resource id is the base for both entries, and the last argument selects the
				// entry. The German texts are fallbacks.
				int mod=9700293;
				addPair(ViewContents.whole_component ,	Resources.getStringCatalog(mod, "gesamtes Bauteil", 1));
				addPair(ViewContents.single_layers , Resources.getStringCatalog(mod, "einzelne Schichten", 2));
			}
		} // private class Converter_ViewContents

		#endregion Converter_ViewContents

		#endregion converters

		#region enumerations

		/// <summary>Contents of a located cell</summary>
		[TypeConverter(typeof(Converter_ViewContents))]
		public enum ViewContents
		{
			/// <summary>Entire component with all layers</summary>
			whole_component = 0,

			/// <summary>Single layers only</summary>
			single_layers = 1,
		} /* public enum ViewContents */

		#endregion enumerations
	} /* public class LocatedCellShell : LocatedCell */

	/// <summary>Clipping path of a located cell</summary>
	public class LocatedCellClippingPath
		: LayoutCategory
	{
		#region member variables

		private bool m_bShow = false;
		private bool m_bThrough = false;
		private double m_fSegmentLength = 0;
		private DormerioLine m_Attributes;
		private bool m_bShowSymbol = false;
		/// <summary>
		/// 210 must stay one of the keys in Converter_SymbolNr, because the preview editor throws
		/// for any other number.
		/// </summary>
		private int m_nSymbolNumber = 210;
		private double m_fSymbolSize = 0;

		#endregion member variables
		#region construction

		/// <summary>Default constructor</summary>
		public LocatedCellClippingPath(ISvgCommand drawing)
		{
			m_Attributes = new DormerioLine();

			// The starting visibility passed here is recomputed by enableProperties whenever one
			// of the three switches changes.
			PropertyCommands.Add(new PropertyCommand("RunThrough", true, false));
			PropertyCommands.Add(new PropertyCommand("SegmentLength", true, false));
			PropertyCommands.Add(new PropertyCommand("Attributes", true, false));
			PropertyCommands.Add(new PropertyCommand("ShowSymbol", true, false));
			PropertyCommands.Add(new PropertyCommand("SymbolNr", true, false));
			PropertyCommands.Add(new PropertyCommand("SymbolSize", true, false));
		
			SvgCommands.Add(drawing);
			resetSvgCommands(ref m_Attributes);
		}

		#endregion construction
		#region properties

		[PropertyOrder(1)]
	    [GlobalizedProperty(CategoryId="9700664", CategoryOrder=1, DisplayNameId="9700668", DescriptionId="9700482")]
	    [TypeConverter(typeof(Converter_CheckBox))]
	    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
	    public bool ShowClippingPaths
	    {
		    get { return m_bShow; }
		    set
		    {
			    m_bShow = value;
			    enableProperties();
		    }
	    } /* public bool ShowClippingPaths { get } */

	    [PropertyOrder(1)]
	    [GlobalizedProperty(CategoryId="9700687", CategoryOrder=2, DisplayNameId="9700688_1", DescriptionId="9700688_2")]
	    [TypeConverter(typeof(Converter_CheckBox))]
	    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
	    public bool RunThrough
	    {
		    get { return m_bThrough; }
		    set
		    {
			    m_bThrough = value;
			    enableProperties();
		    }
	    } /* public bool RunThrough { get } */

	    [PropertyOrder(2)]
	    [GlobalizedProperty(CategoryId="9700687", CategoryOrder=2, DisplayNameId="9700689_1", DescriptionId="9700689_2")]
	    [TypeConverter(typeof(Dormebex.BeltaNo.KonverterBase.Fdouble))]
	    public double SegmentLength
	    {
		    get { return m_fSegmentLength; }
		    set { m_fSegmentLength = value; }
	    } /* public double SegmentLength { get } */

	    [PropertyOrder(3)]
	    [GlobalizedProperty(CategoryId="9700687", CategoryOrder=2, DisplayNameId="9701598", DescriptionId="0000000")]
	    public DormerioLine Attributes
	    {
		    get { return m_Attributes; }
		    set
		    {
				m_Attributes = value;
				if (m_Attributes != null) resetSvgCommands(ref m_Attributes);
			}
	    } /* public DormerioLine Attributes { get; set; } */
		
		[Browsable(false)]
		public string Attr
		{
			// This persists the same way as FixEdgeAttr, and the setter passes through Attributes
			// to reset the SVG commands.
			get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(Attributes)); }
			set { Attributes = (DormerioLine)TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
		} /* public string Attr { get; set; } */

	    [PropertyOrder(1)]
	    [GlobalizedProperty(CategoryId="9700720", CategoryOrder=3, DisplayNameId="9700721_1", DescriptionId="9700721_2")]
	    [TypeConverter(typeof(Converter_CheckBox))]
	    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
	    public bool ShowSymbol
	    {
		    get { return m_bShowSymbol; }
		    set
		    {
			    m_bShowSymbol = value;
			    enableProperties();
		    }
	    } /* public bool ShowSymbol { get } */

	    [PropertyOrder(2)]
	    [GlobalizedProperty(CategoryId="9700720", CategoryOrder=3, DisplayNameId="9700720", DescriptionId="9700722")]
	    [TypeConverter(typeof(Converter_SymbolNr))]
	    [Editor(typeof(Editor_SymbolNr), typeof(System.Drawing.Design.UITypeEditor))]
	    public int SymbolNr
	    {
		    get { return m_nSymbolNumber; }
		    set { m_nSymbolNumber = value; }
	    } /* public int SymbolNr { get } */

	    [PropertyOrder(3)]
	    [GlobalizedProperty(CategoryId="9700720", CategoryOrder=3, DisplayNameId="9700723_1", DescriptionId="9700723_2")]
	    [TypeConverter(typeof(Dormebex.BeltaNo.KonverterBase.Fdouble))]
	    public double SymbolSize
	    {
		    get { return m_fSymbolSize; }
		    set { m_fSymbolSize = value; }
	    } /* public double SymbolSize { get } */

		#endregion properties
		#region auxiliary procedures

		/// <summary>
		/// Every option depends on ShowClippingPaths. SegmentLength only matters for paths that are
		/// not drawn through, and the symbol number and size only matter when a symbol is shown.
		/// </summary>
		internal void enableProperties()
		{
			PropertyCommands["RunThrough"].Visible = ShowClippingPaths;
			PropertyCommands["SegmentLength"].Visible = (ShowClippingPaths && !RunThrough);
			PropertyCommands["Attributes"].Visible = ShowClippingPaths;
			PropertyCommands["ShowSymbol"].Visible = ShowClippingPaths;
			PropertyCommands["SymbolNr"].Visible = (ShowClippingPaths && ShowSymbol);
			PropertyCommands["SymbolSize"].Visible = (ShowClippingPaths && ShowSymbol);
		} /* internal void enableProperties() */

		#endregion auxiliary procedures
		#region converter, editors

		#region Converter_SymbolNr

		/// <summary>Handles the number of the clipping path symbol</summary>
		internal class Converter_SymbolNr
			: Converter_Int32String
		{
			/// <summary>
			/// These pairs map stored symbol numbers to the indices shown in the list. Keep the set
			/// in sync with the switch cases in Editor_SymbolNr.PaintValue.
			/// </summary>
			public Converter_SymbolNr()
			{
				addPair(201, "1");
				addPair(202, "2");
				addPair(203, "3");
				addPair(204, "4");
				addPair(209, "5");
				addPair(210, "6");
				addPair(211, "7");
				addPair(212, "8");
			}
		} // internal class Converter_SymbolNr

		#endregion Converter_SymbolNr
		#region Editor_SymbolNr

		/// <summary>Paints a preview of the clipping path symbol</summary>
		internal class Editor_SymbolNr
			: System.Drawing.Design.UITypeEditor
		{
			public Editor_SymbolNr()
			{
			}
	
			/// <summary>
			/// This draws a triangle whose apex points down. Depending on the number it is filled
			/// completely or on one half, and a vertical axis is added. Values that are not int are
			/// ignored and leave the cell blank.
			/// </summary>
			public override void PaintValue(System.Drawing.Design.PaintValueEventArgs e)
			{
				if (e.Value is int)
				{
					int iNumber = (int)e.Value;

					switch (iNumber)
					{
						case 201:
						case 202:
						case 203:
						case 204:
						case 209:
						case 210:
						case 211:
						case 212:
							break;
						default:
							// Any number outside the eight listed ones throws while the grid is
							// painting.
							throw new ArgumentOutOfRangeException();
					}
					Pen p = new Pen(SystemColors.WindowText);
					SolidBrush sbrush = new SolidBrush(SystemColors.WindowText);
					Rectangle r = new Rectangle(e.Bounds.Location, e.Bounds.Size);
					// The rectangle is inset 4 px horizontally and 2 px vertically to leave a
					// margin inside the swatch.
					r.Inflate(-4, -2);
					// The base line is placed at three eighths of the height from the top. For
					// example, with top 0 and bottom 16, the centre is 8, the inner point is 4,
					// and the base ends up at 6.
					int iCenterY = ((r.Top + r.Bottom)/2);
					int iIn = ((iCenterY + r.Top)/2);
					iCenterY = ((iIn + iCenterY)/2);
					int iCenterX = (r.Left + r.Right)/2;

					GraphicsPath gpTriangle = new GraphicsPath();
					GraphicsPath gpRightHalf = new GraphicsPath();
					GraphicsPath gpLeftHalf = new GraphicsPath();

					gpTriangle.AddLine(iCenterX, r.Bottom, r.Left, iCenterY);
					gpTriangle.AddLine(r.Left, iCenterY, r.Right, iCenterY);
					gpTriangle.AddLine(r.Right, iCenterY, iCenterX, r.Bottom);
					// The path named "RightHalf" actually covers the area left of the axis, and
					// "LeftHalf" the area right of it. The cases below pick a path by number, not
					// by its name.
					gpRightHalf.AddLine(iCenterX, iCenterY, iCenterX, r.Bottom);
					gpRightHalf.AddLine(iCenterX, r.Bottom, r.Left, iCenterY);
					gpRightHalf.AddLine(r.Left, iCenterY, iCenterX, iCenterY);
					gpLeftHalf.AddLine(iCenterX, iCenterY, iCenterX, r.Bottom);
					gpLeftHalf.AddLine(iCenterX, r.Bottom, r.Right, iCenterY);
					gpLeftHalf.AddLine(r.Right, iCenterY, iCenterX, iCenterY);

					e.Graphics.DrawPath(p, gpTriangle);
					// 202 and 210 fill the whole triangle, 203 and 211 fill the left part, 204 and
					// 212 the right part. 201 and 209 stay outlined only.
					switch (iNumber)
					{
						case 202:
						case 210:
							e.Graphics.FillPath(sbrush, gpTriangle);
							break;
						case 203:
						case 211:
							e.Graphics.FillPath(sbrush, gpRightHalf);
							break;
						case 204:
						case 212:
							e.Graphics.FillPath(sbrush, gpLeftHalf);
							break;
					}
					// 202 to 204 draw the axis only inside the triangle. 209 to 212 draw it
					// through the full height. 201 has no axis.
					switch (iNumber)
					{
						case 202:
						case 203:
						case 204:
							e.Graphics.DrawLine(p, iCenterX, iCenterY, iCenterX, r.Bottom);
							break;
						case 209:
						case 210:
						case 211:
						case 212:
							e.Graphics.DrawLine(p, iCenterX, r.Top, iCenterX, r.Bottom);
							break;
					}			
					// After painting, the cell bounds are excluded from the clip region of the
					// Graphics that the grid passes in.
					e.Graphics.SetClip(e.Bounds, CombineMode.Exclude);
				}
			} /* public override void PaintValue(System.Drawing.Design.PaintValueEventArgs e) */
	
			public override bool GetPaintValueSupported(System.ComponentModel.ITypeDescriptorContext context)
			{
				return true;
			} /* public override bool GetPaintValueSupported(System.ComponentModel.ITypeDescriptorContext context) */
		} // internal class Editor_SymbolNr

		#endregion Editor_SymbolNr

		#endregion converter, editors
	} /* public class LocatedCellClippingPath */
} /* namespace Dormebex.PrecastUnits.Catalog.Layout */
