/*
 * Describes a text style for the property grid (height, width, angle, font, thickness and color)
 * and converts it to and from a short key=value string. Each concrete text type is paired with a
 * converter that supplies its defaults. The type's constructor copies those defaults, and
 * ConvertTo writes only the values that differ from them. Subtype converters fetch their defaults
 * once per process: from clLayout.dll when mallpl.IsDormerioStartDone() reports true, and from
 * fixed values otherwise. Subtypes also add a check that height and width stay above zero.
 */
namespace Dormebex.PrecastUnits.Catalog.Layout
{
	using System;
	using System.ComponentModel;
	using System.Collections;
	using System.Windows.Forms;
	using System.Drawing.Design;
	using System.Runtime.InteropServices;

	using Dormebex.Interfaces;
	using Dormebex.BeltaNo.KonverterBase;
	using Dormebex.PropertyGrid.Descriptor;
	using Dormebex.PropertyGrid.Attribut;
	using Dormebex.PropertyGrid.Commands;
	using Dormebex.TypeConverters;
	using Dormebex.UITypeEditors;

	/// <summary>
	/// Text style whose defaults come from an IDefaultDormerioText, which is in practice the
	/// converter of the concrete text type.
	/// </summary>
	[TypeConverter(typeof(Converter_DormerioText))]
	public class DormerioText : DynamicTypeDescriptor
	{
		public DormerioText()
			: this(new Converter_DormerioText())
		{}
		/// <summary>
		/// The defaults object is only read here and is not kept, so later changes to its values
		/// never reach this instance.
		/// </summary>
		public DormerioText(IDefaultDormerioText defaults)
		{
			m_Height = defaults.DefaultHeight;
			m_Width = defaults.DefaultWidth;
			m_Angle = defaults.DefaultAngle;
			m_Font = defaults.DefaultFont;
			m_Thickness = defaults.DefaultThickness;
			Color = defaults.DefaultColor;

			ResourceManager = Resources.ResourceManager;

			// When the host is started, the plain numeric properties are hidden and the
			// host-picker variants (FontDormerio, ThicknessDormerio, ColorDormerio) are shown;
			// otherwise the reverse.
			bool bStartDone = mallpl.IsDormerioStartDone();
			PropertyCommands.Add(new PropertyCommand("Font", !bStartDone, bStartDone));
			PropertyCommands.Add(new PropertyCommand("FontDormerio", bStartDone, !bStartDone));
			PropertyCommands.Add(new PropertyCommand("Thickness", !bStartDone, bStartDone));
			PropertyCommands.Add(new PropertyCommand("ThicknessDormerio", bStartDone, !bStartDone));
			PropertyCommands.Add(new PropertyCommand("Color", !bStartDone, bStartDone));
			PropertyCommands.Add(new PropertyCommand("ColorDormerio", bStartDone, !bStartDone));
		}

		public override string ToString()
		{
			// The converter is looked up for DormerioText itself, so values are compared with the
			// base defaults of 2.5, 2, 90, 3, 1 and 1. Each subtype overrides ToString to use its
			// own converter and therefore its own defaults.
			return TypeDescriptor.GetConverter(typeof(DormerioText)).ConvertToString(this);
		}
#region Attribute

		private double m_Height;
		[PropertyOrder(1), TypeConverter(typeof(Fdouble)),
			GlobalizedProperty(DisplayNameId = "9700344_1", DescriptionId = "9700344_2")]
		public double Height
		{
			get
			{
				return m_Height;
			}
			set
			{
				m_Height = value;
			}
		}
		
		private double m_Width;
		[PropertyOrder(2), TypeConverter(typeof(Fdouble)),
			GlobalizedProperty(DisplayNameId="9700345_1", DescriptionId="9700345_2")]
		public double Width
		{
			get
			{
				return m_Width;
			}
			set
			{
				m_Width = value;
			}
		}

		private double m_Angle;
		[PropertyOrder(3), TypeConverter(typeof(Fdouble)),
			GlobalizedProperty(DisplayNameId="9700346_1", DescriptionId="9700346_2")]
		public double Angle
		{
			get
			{
				return m_Angle;
			}
			set
			{
				m_Angle = value;
			}
		}
		
		private ushort m_Font;
		[PropertyOrder(4), GlobalizedProperty(DisplayNameId="9700347_1", DescriptionId="9700347_2")]
		public ushort Font
		{
			get
			{
				return m_Font;
			}
			set
			{
				m_Font = value;
			}
		}
		/// <summary>
		/// FontDormerio, ThicknessDormerio and ColorDormerio share their backing field and grid order
		/// with the plain property, so only one of each pair is visible at a time.
		/// </summary>
		[PropertyOrder(4), GlobalizedProperty(DisplayNameId="9700347_1", DescriptionId="9700347_2"),
		TypeConverter(typeof(Converter_DormerioFont)), Editor(typeof(Editor_DormerioFont), typeof(UITypeEditor))]
		public int FontDormerio
		{
			get
			{
				return m_Font;
			}
			set
			{
				// The int from the picker is cast to ushort, so only values from 0 to 65535 are
				// stored as given.
				m_Font = (ushort)value;
			}
		}


		private ushort m_Thickness;
		[PropertyOrder(5), GlobalizedProperty(DisplayNameId="9700421_1", DescriptionId="9700421_2")]
		public ushort Thickness
		{
			get
			{
				return m_Thickness;
			}
			set
			{
				m_Thickness = value;
			}
		}
		[PropertyOrder(5), GlobalizedProperty(DisplayNameId="9700421_1", DescriptionId="9700421_2"),
		TypeConverter(typeof(Converter_Pen)), Editor(typeof(Editor_Pen), typeof(UITypeEditor))]
		public int ThicknessDormerio
		{
			get
			{
				return m_Thickness;
			}
			set
			{
				// Same cast as FontDormerio: the pen value from the picker is kept in the ushort
				// field.
				m_Thickness = (ushort)value;
			}
		}

		private ushort m_Color;
		[PropertyOrder(6), GlobalizedProperty(DisplayNameId="9700423_1", DescriptionId="9700423_2")]
		public ushort Color
		{
			get
			{
				return m_Color;
			}
			set
			{
				m_Color = value;
			}
		}
		[PropertyOrder(6), GlobalizedProperty(DisplayNameId="9700423_1", DescriptionId="9700423_2"), 
		TypeConverter(typeof(Converter_Color)), Editor(typeof(Editor_Color), typeof(UITypeEditor))]
		public int ColorDormerio
		{
			get
			{
				return m_Color;
			}
			set
			{
				// Same cast again: the color picker's int is stored in the ushort field.
				m_Color = (ushort)value;
			}
		}

#endregion
	}

	class Converter_DormerioText : Converter_Attribute, IDefaultDormerioText
	{
		/// <summary>
		/// Each of these six functions takes a text type number and returns its default. The entry
		/// points are decorated C++ names with the cdecl convention, so they must match the exports
		/// of clLayout.dll exactly.
		/// </summary>
		[DllImport("clLayout.dll", EntryPoint = "?getDormerioTextDefaultWidth@@YANH@Z", CallingConvention = CallingConvention.Cdecl)]
		protected extern static double getTextDefaultWidth(int Bft_Txt_Type);
		[DllImport("clLayout.dll", EntryPoint = "?getDormerioTextDefaultHeight@@YANH@Z", CallingConvention = CallingConvention.Cdecl)]
		protected extern static double getTextDefaultHeight(int Bft_Txt_Type);
		[DllImport("clLayout.dll", EntryPoint = "?getDormerioTextDefaultAngle@@YANH@Z", CallingConvention = CallingConvention.Cdecl)]
		protected extern static double getTextDefaultAngle(int Bft_Txt_Type);
		[DllImport("clLayout.dll", EntryPoint = "?getDormerioTextDefaultFont@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
		protected extern static int getTextDefaultFont(int Bft_Txt_Type);
		[DllImport("clLayout.dll", EntryPoint = "?getDormerioTextDefaultThickness@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
		protected extern static int getTextDefaultThickness(int Bft_Txt_Type);
		[DllImport("clLayout.dll", EntryPoint = "?getDormerioTextDefaultColor@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
		protected extern static int getTextDefaultColor(int Bft_Txt_Type);

		/// <summary>
		/// These are the keys of the string form; each value is written as key, number and "; ".
		/// </summary>
		private const string HEIGHT_SGN = "H=";
		private const string WIDTH_SGN = "B=";
		private const string ANGLE_SGN = "W=";
		private const string FONT_SGN = "F=";
		private const string THICKNESS_SGN = "S=";
		private const string COLOR_SGN = "C=";

		/// <summary>
		/// These text type numbers are passed to the native default functions, one per subtype
		/// converter.
		/// </summary>
		protected const int NmBftTxtTyp_Allg = 1;
		protected const int NmBftTxtTyp_Aufl = 2;
		protected const int NmBftTxtTyp_BeiblattPosNr = 11;
		protected const int BftTxtType_Table = 12;

		public Converter_DormerioText()
		{}
		
		/// <summary>
		/// Each subtype converter overrides this so that CreateInstance and ConvertFrom return its
		/// own subtype, whose constructor first fills in that subtype's defaults before the given
		/// values overwrite them.
		/// </summary>
		protected virtual DormerioText create()
		{
			return new DormerioText();
		}

		/// <summary>
		/// Base defaults, used by the parameterless DormerioText constructor and by the base
		/// converter's string form.
		/// </summary>
		public virtual double DefaultHeight
		{
			get
			{
				return 2.5;
			}
		}
		public virtual double DefaultWidth
		{
			get
			{
				return 2;
			}
		}
		public virtual double DefaultAngle
		{
			get
			{
				return 90;
			}
		}
		public virtual ushort DefaultFont
		{
			get
			{
				return 3;
			}
		}
		public virtual ushort DefaultThickness
		{
			get
			{
				return 1;
			}
		}
		public virtual ushort DefaultColor
		{
			get
			{
				return 1;
			}
		}

		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			// The grid sets the rows on the text itself: Mono's grid keeps the rows read-only under a
			// row that is made anew, since this row takes no text.
			return false;
		}
		public override object CreateInstance(ITypeDescriptorContext context, IDictionary propertyValues)
		{
			// Height, Width and Angle are cast without a presence check, so the dictionary must
			// hold them as doubles. Each of the other three prefers the plain key, then the picker
			// key, and keeps the default from create() when neither key is present.
			DormerioText symbol = create();
			symbol.Height = (double)propertyValues["Height"];
			symbol.Width = (double)propertyValues["Width"];
			symbol.Angle = (double)propertyValues["Angle"];
			if (propertyValues.Contains("Font"))
			{
				symbol.Font = (ushort)propertyValues["Font"];
			}
			else if (propertyValues.Contains("FontDormerio"))
			{
				symbol.FontDormerio = (int)propertyValues["FontDormerio"];
			}
			if (propertyValues.Contains("Thickness"))
			{
				symbol.Thickness = (ushort)propertyValues["Thickness"];
			}
			else if (propertyValues.Contains("ThicknessDormerio"))
			{
				symbol.ThicknessDormerio = (int)propertyValues["ThicknessDormerio"];
			}
			if (propertyValues.Contains("Color"))
			{
				symbol.Color = (ushort)propertyValues["Color"];
			}
			else if (propertyValues.Contains("ColorDormerio"))
			{
				symbol.ColorDormerio = (int)propertyValues["ColorDormerio"];
			}
			return symbol;
		}
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			// Conversion is offered only when no context is given. A grid row therefore gets no
			// string conversion, while ToString, which passes no context, still converts.
			return context == null && sourceType == typeof(string);
		}
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			return context == null && destinationType == typeof(string);
		}
		public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
		{
			if (value is string)
			{
				DormerioText symbol = create();
				// Each value is read by its key, with this converter's default passed in. This
				// matches ConvertTo, which leaves out values equal to these same defaults.
				symbol.Height = getDouble((string)value, HEIGHT_SGN, DefaultHeight);
				symbol.Width = getDouble((string)value, WIDTH_SGN, DefaultWidth);
				symbol.Angle = getDouble((string)value, ANGLE_SGN, DefaultAngle);
				symbol.Font = getUShort((string)value, FONT_SGN, DefaultFont);
				symbol.Thickness = getUShort((string)value, THICKNESS_SGN, DefaultThickness);
				symbol.Color = getUShort((string)value, COLOR_SGN, DefaultColor);
				return symbol;
			}
			else
				return base.ConvertFrom(context, culture, value);
		}
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destType)
		{
			if (destType == typeof(System.String) && value is DormerioText)
			{
				string s = string.Empty;
				// With a context the result is an empty string.
				if (context == null)
				{
					DormerioText p = (DormerioText)value;
					// Height and Width are also left out when zero. With the base defaults, Height
					// 3 and Font 5 with everything else at default give "H=3; F=5; " before the
					// trim.
					if (p.Height != DefaultHeight && p.Height != 0) s = s + HEIGHT_SGN + p.Height.ToString() + "; ";
					if (p.Width != DefaultWidth && p.Width != 0) s = s + WIDTH_SGN + p.Width.ToString() + "; ";
					if (p.Angle != DefaultAngle) s = s + ANGLE_SGN + p.Angle.ToString() + "; ";
					if (p.Font != DefaultFont) s = s + FONT_SGN + p.Font.ToString() + "; ";
					if (p.Thickness != DefaultThickness) s = s + THICKNESS_SGN + p.Thickness.ToString() + "; ";
					if (p.Color != DefaultColor) s = s + COLOR_SGN + p.Color.ToString() + "; ";
					// This drops the trailing "; ", so the example becomes "H=3; F=5". A text with
					// all defaults gives an empty string, and Substring is skipped.
					if (s.Length > 0) s = s.Substring(0, s.Length - 2);
				}
				return s;
			}
			else
				return base.ConvertTo(context, culture, value, destType);
		}
	}

	[TypeConverter(typeof(Converter_TableText))]
	public class TableText : DormerioText
	{
		public TableText()
			: base(new Converter_TableText ())
		{
			// Each limit stores the height or width just set from this type's defaults as its
			// DefaultValue; the check itself only requires a value above zero.
			PropertyValidationCommands.Add(new MinValueValidation("Height", Height));
			PropertyValidationCommands.Add(new MinValueValidation("Width", Width));
		}

		public override string ToString()
		{
			return TypeDescriptor.GetConverter(typeof(TableText)).ConvertToString(this);
		}
	}
	class Converter_TableText : Converter_DormerioText
	{
		private static double height;
		private static double width;
		private static double angle;
		private static ushort font;
		private static ushort thickness;
		private static ushort color;
		/// <summary>
		/// This runs once, before the first use of the type. If the start is not done by then, the
		/// fixed values below remain for the rest of the process.
		/// </summary>
		static Converter_TableText()
		{
			if (mallpl.IsDormerioStartDone())
			{
				// Each native call receives BftTxtType_Table; the int results are cast to ushort.
				height = getTextDefaultHeight(BftTxtType_Table);
				width = getTextDefaultWidth(BftTxtType_Table);
				angle = getTextDefaultAngle(BftTxtType_Table);
				font = (ushort)getTextDefaultFont(BftTxtType_Table);
				thickness = (ushort)getTextDefaultThickness(BftTxtType_Table);
				color = (ushort)getTextDefaultColor(BftTxtType_Table);
			}
			else
			{
				// Fixed table defaults, used when the start is not done.
				height = 1.5;
				width = 1.5;
				angle = 90;
				font = 1;
				thickness = 1;
				color = 1;
			}
		}

		public override double DefaultHeight
		{
			get
			{
				return height;
			}
		}
		public override double DefaultWidth
		{
			get
			{
				return width;
			}
		}
		public override double DefaultAngle
		{
			get
			{
				return angle;
			}
		}
		public override ushort DefaultFont
		{
			get
			{
				return font;
			}
		}
		public override ushort DefaultThickness
		{
			get
			{
				return thickness;
			}
		}
		public override ushort DefaultColor
		{
			get
			{
				return color;
			}
		}
		protected override DormerioText create()
		{
			// This makes string and dictionary conversion produce a TableText with the table
			// limits.
			return new TableText();
		}
	}

	[TypeConverter(typeof(Converter_GeneralText))]
	public class GeneralText : DormerioText
	{
		public GeneralText()
			: base(new Converter_GeneralText())
		{
			// Same limits as TableText, with the general defaults as DefaultValue.
			PropertyValidationCommands.Add(new MinValueValidation("Height", Height));
			PropertyValidationCommands.Add(new MinValueValidation("Width", Width));
		}

		public override string ToString()
		{
			return TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(this);
		}
	}
	class Converter_GeneralText : Converter_DormerioText
	{
		private static double height;
		private static double width;
		private static double angle;
		private static ushort font;
		private static ushort thickness;
		private static ushort color;
		static Converter_GeneralText()
		{
			// Same pattern as the table converter, but with NmBftTxtTyp_Allg; the fixed values
			// equal the base converter's defaults.
			if (mallpl.IsDormerioStartDone())
			{
				height = getTextDefaultHeight(NmBftTxtTyp_Allg);
				width = getTextDefaultWidth(NmBftTxtTyp_Allg);
				angle = getTextDefaultAngle(NmBftTxtTyp_Allg);
				font = (ushort)getTextDefaultFont(NmBftTxtTyp_Allg);
				thickness = (ushort)getTextDefaultThickness(NmBftTxtTyp_Allg);
				color = (ushort)getTextDefaultColor(NmBftTxtTyp_Allg);
			}
			else
			{
				height = 2.5;
				width = 2;
				angle = 90;
				font = 3;
				thickness = 1;
				color = 1;
			}
		}

		public override double DefaultHeight
		{
			get
			{
				return height;
			}
		}
		public override double DefaultWidth
		{
			get
			{
				return width;
			}
		}
		public override double DefaultAngle
		{
			get
			{
				return angle;
			}
		}
		public override ushort DefaultFont
		{
			get
			{
				return font;
			}
		}
		public override ushort DefaultThickness
		{
			get
			{
				return thickness;
			}
		}
		public override ushort DefaultColor
		{
			get
			{
				return color;
			}
		}
		protected override DormerioText create()
		{
			// This makes conversion produce a GeneralText.
			return new GeneralText();
		}
	}

	[TypeConverter(typeof(Converter_PosNrText))]
	public class PosNrText : DormerioText
	{
		public PosNrText()
			: base(new Converter_PosNrText())
		{
			// Same limits as TableText, with the PosNrText defaults as DefaultValue.
			PropertyValidationCommands.Add(new MinValueValidation("Height", Height));
			PropertyValidationCommands.Add(new MinValueValidation("Width", Width));
		}
		
		public override string ToString()
		{
			return TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertToString(this);
		}
	}
	class Converter_PosNrText : Converter_DormerioText
	{
		private static double height;
		private static double width;
		private static double angle;
		private static ushort font;
		private static ushort thickness;
		private static ushort color;
		static Converter_PosNrText()
		{
			// Same pattern, with NmBftTxtTyp_BeiblattPosNr and its own fixed values for when the
			// start is not done.
			if (mallpl.IsDormerioStartDone())
			{
				height = getTextDefaultHeight(NmBftTxtTyp_BeiblattPosNr);
				width = getTextDefaultWidth(NmBftTxtTyp_BeiblattPosNr);
				angle = getTextDefaultAngle(NmBftTxtTyp_BeiblattPosNr);
				font = (ushort)getTextDefaultFont(NmBftTxtTyp_BeiblattPosNr);
				thickness = (ushort)getTextDefaultThickness(NmBftTxtTyp_BeiblattPosNr);
				color = (ushort)getTextDefaultColor(NmBftTxtTyp_BeiblattPosNr);
			}
			else
			{
				height = 2;
				width = 1.5;
				angle = 90;
				font = 1;
				thickness = 1;
				color = 1;
			}
		}

		public override double DefaultHeight
		{
			get
			{
				return height;
			}
		}
		public override double DefaultWidth
		{
			get
			{
				return width;
			}
		}
		public override double DefaultAngle
		{
			get
			{
				return angle;
			}
		}
		public override ushort DefaultFont
		{
			get
			{
				return font;
			}
		}
		public override ushort DefaultThickness
		{
			get
			{
				return thickness;
			}
		}
		public override ushort DefaultColor
		{
			get
			{
				return color;
			}
		}
		protected override DormerioText create()
		{
			// This makes conversion produce a PosNrText.
			return new PosNrText();
		}
	}

	[TypeConverter(typeof(Converter_EdgesText))]
	public class EdgesText : DormerioText
	{
		public EdgesText()
			: base(new Converter_EdgesText())
		{
			// Same limits as TableText, with the EdgesText defaults as DefaultValue.
			PropertyValidationCommands.Add(new MinValueValidation("Height", Height));
			PropertyValidationCommands.Add(new MinValueValidation("Width", Width));
		}

		public override string ToString()
		{
			return TypeDescriptor.GetConverter(typeof(EdgesText)).ConvertToString(this);
		}
	}
	class Converter_EdgesText : Converter_DormerioText
	{
		private static double height;
		private static double width;
		private static double angle;
		private static ushort font;
		private static ushort thickness;
		private static ushort color;
		static Converter_EdgesText()
		{
			// Same pattern, with NmBftTxtTyp_Aufl and its own fixed values for when the start is
			// not done.
			if (mallpl.IsDormerioStartDone())
			{
				height = getTextDefaultHeight(NmBftTxtTyp_Aufl);
				width = getTextDefaultWidth(NmBftTxtTyp_Aufl);
				angle = getTextDefaultAngle(NmBftTxtTyp_Aufl);
				font = (ushort)getTextDefaultFont(NmBftTxtTyp_Aufl);
				thickness = (ushort)getTextDefaultThickness(NmBftTxtTyp_Aufl);
				color = (ushort)getTextDefaultColor(NmBftTxtTyp_Aufl);
			}
			else
			{
				height = 2;
				width = 1.9;
				angle = 90;
				font = 3;
				thickness = 1;
				color = 1;
			}
		}

		public override double DefaultHeight
		{
			get
			{
				return height;
			}
		}
		public override double DefaultWidth
		{
			get
			{
				return width;
			}
		}
		public override double DefaultAngle
		{
			get
			{
				return angle;
			}
		}
		public override ushort DefaultFont
		{
			get
			{
				return font;
			}
		}
		public override ushort DefaultThickness
		{
			get
			{
				return thickness;
			}
		}
		public override ushort DefaultColor
		{
			get
			{
				return color;
			}
		}
		protected override DormerioText create()
		{
			// This makes conversion produce an EdgesText.
			return new EdgesText();
		}
	}

	/// <summary>
	/// A validation that accepts only a boxed double above zero. It reports the default given at
	/// construction through DefaultValue.
	/// </summary>
	class MinValueValidation : CValidationCommand, IValidationCommand
	{
		private double _defaultValue;

		public MinValueValidation(string name, double defaultValue)
			: base(name)
		{
			_defaultValue = defaultValue;
		}
		/// <summary>
		/// This copy constructor is used by clone and carries the base state and the same default.
		/// </summary>
		public MinValueValidation(MinValueValidation mvv)
			: base(mvv)
		{
			_defaultValue = mvv._defaultValue;
		}

		public virtual bool isValid(object value, FailureArgs args)
		{
			// Any other boxed type, such as an int or a float holding a positive number, fails
			// with a fixed message.
			if (value.GetType() != typeof(double))
			{
				args.Failure = true;
				args.Message = "value is not Double";
				return false;
			}
			// Zero and negative values fail with the message from msgMin(0), for example 0.0 or
			// -1.5.
			if ((double)value > 0)
				return true;
			args.Failure = true;
			args.Message = msgMin(0d);
			return false;
		}
		public virtual IValidationCommand clone()
		{
			return new MinValueValidation(this);
		}
		public virtual object DefaultValue
		{
			get
			{
				return _defaultValue;
			}
			// Assignments are ignored, so the value given at construction always remains.
			set
			{}
		}
	}
}
