/*
 * Describes a bent-up or cranked bar leg for the property grid: PG_Aufbiegung_Data only wraps a
 * PG_Aufbiegung_PG_Data, which holds lengths A, B and C, an angle, a height and an unexposed total
 * length. SchenkelTyp decides which values the grid shows and how lengths relate: Aufbiegung shows
 * A, B (when not negative) and the angle, while Kroepfung shows A, C and the height under a
 * different label for A. InitializeGesamtlaenge fixes the total from the current values; later
 * edits to A, B or the angle made while DialogUpdate is set recompute the counterpart so that
 * total stays constant. The total is 0 until InitializeGesamtlaenge runs, so it should be called
 * before such edits.
 */
using Dormebex.SyvoLix.Converters;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

namespace Dormebex.NP_FFBew2000
{
	[GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
	public class PG_Aufbiegung_Data : AllDataBaseClass
	{
		private PG_Aufbiegung_PG_Data m_Aufbiegung_PG_Data;

		[PropertyOrder(0)]
		[Browsable(true)]
		[PropertySvg(ActiveSvgFile = "Aufbiegung")]
		[GlobalizedProperty(DisplayNameId = "IDS_AUFBIEGUNG")]
		public PG_Aufbiegung_PG_Data Aufbiegung_PG_Data
		{
			get { return m_Aufbiegung_PG_Data; }
			set { m_Aufbiegung_PG_Data = value; }
		}

		public PG_Aufbiegung_Data()
			: this(SchenkelTyp.Aufbiegung)
		{ }

		public PG_Aufbiegung_Data(SchenkelTyp schenkelTyp)
			: base(false)
		{
			// The nested object is created eagerly, so Aufbiegung_PG_Data is never null after
			// construction.
			m_Aufbiegung_PG_Data = new PG_Aufbiegung_PG_Data(schenkelTyp);
		}
	}


	[GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
	public class PG_Aufbiegung_PG_Data : PG_DynamicBaseClass
	{
		/// <summary>
		/// m_L is the total length; it is written only by InitializeGesamtlaenge and read only by
		/// Calculate, never shown in the grid.
		/// </summary>
		private double m_lange_A,
			m_lange_B, m_lange_C,
			m_winkel, m_hohe, m_L;

		private SchenkelTyp m_SchenkelTyp;

		/// <summary>
		/// Shared across instances; used for the lange_A label, which changes with the leg type.
		/// </summary>
		public static Dormebex.Resource.NemStringTable m_strTable =
			new Dormebex.Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");

		[PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "SLA", SvgEditable = true)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_LANGE_A", DescriptionId = "IDS_LANGE_A_DESC")]
		[TypeConverter(typeof(Converter_DimLength))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(10)]
		[XmlIgnore]
		public double lange_A
		{
			get { return m_lange_A; }
			set
			{
				// The field is written before Calculate, which reads the new value.
				m_lange_A = value;
				// Only when DialogUpdate is set does the setter recompute the dependent length and
				// call SendValueToDormerio; otherwise the value is just stored.
				if (DialogUpdate)
				{
					Calculate("lange_A");
					SendValueToDormerio(String.Empty, String.Empty);
				}
			}
		}

		[PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "SLE", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(20)]
		[XmlIgnore]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_LANGE_B", DescriptionId = "IDS_LANGE_B_DESC")]
		[TypeConverter(typeof(Converter_DimLength))]
		public double lange_B
		{
			get { return m_lange_B; }
			set
			{
				m_lange_B = value;
				if (DialogUpdate)
				{
					Calculate("lange_B");
					SendValueToDormerio(String.Empty, String.Empty);
				}
			}
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Converter_DimLength))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(15)]
		[XmlIgnore]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_LANGE_C", DescriptionId = "IDS_LANGE_C_DESC")]
		[PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "KL", SvgEditable = true)]
		public double lange_C
		{
			get { return m_lange_C; }
			set
			{
				m_lange_C = value;
				if (DialogUpdate)
				{
					// Calculate has no case for lange_C, so editing it changes no other length.
					Calculate("lange_C");
					SendValueToDormerio(String.Empty, String.Empty);
				}
			}
		}

		[PropertyOrder(0)]
		[PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "BW", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_WINKEL", DescriptionId = "IDS_WINKEL_DESC")]
		[TypeConverter(typeof(Converter_Abbiegewinkel))]
		[XmlIgnore]
		public double winkel
		{
			get
			{
				return m_winkel;
			}
			set
			{
				m_winkel = value;
				if (DialogUpdate)
				{
					// An angle change alters h/tan(angle), which Calculate compensates by changing
					// lange_B.
					Calculate("winkel");
					SendValueToDormerio(String.Empty, String.Empty);
				}
			}
		}

		[XmlIgnore]
		[Browsable(false)]
		public SchenkelTyp SchenkelTyp
		{
			get { return m_SchenkelTyp; }
			set
			{
				m_SchenkelTyp = value;
				// Changing the type immediately re-hides and re-shows the grid properties.
				SetVisibility();
			}
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertySvg(ActiveSvgFile = "Stabform_Activ", SvgId = "KS", SvgEditable = true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Converter_DimLength))]
		[PropertyOrder(3)]
		[XmlIgnore]
		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "IDS_HOHE", DescriptionId = "IDS_HOHE_DESC")]
		public double hohe
		{
			get { return m_hohe; }
			set
			{
				m_hohe = value;
				if (DialogUpdate)
				{
					// Calculate ignores "hohe", so a height change never adjusts the other
					// lengths.
					Calculate("hohe");
					SendValueToDormerio(String.Empty, String.Empty);
				}
			}
		}

		public PG_Aufbiegung_PG_Data()
			: this(SchenkelTyp.Aufbiegung)
		{ }

		public PG_Aufbiegung_PG_Data(SchenkelTyp schenkelTyp)
		{
			// Default shape: with A = B = 410, angle 45 and height 100, InitializeGesamtlaenge
			// gives a total of about 410 + 100 + 410 = 920.
			m_lange_A = 410;
			m_lange_B = 410;
			m_lange_C = 410;
			m_winkel = 45;
			m_hohe = 100;

			m_SchenkelTyp = schenkelTyp;
			// Must precede SetVisibility, which indexes PropertyCommands and DisplayNameCommands
			// by name.
			AddPropertyCommands();
			SetVisibility();
		}

		public void InitializeGesamtlaenge()
		{
			if (m_SchenkelTyp == SchenkelTyp.Aufbiegung) // Aufbiegung
			{
				{	// GesamtLaenge = Lange_A + Höhe/tan(Winkel) + Lange_B;
					// Degrees to radians; at 45° tan is about 1, so h_tan_w is about the height,
					// while near 90° it approaches 0.
					double winkel_rad = System.Math.PI * m_winkel / 180;
					double h_tan_w = m_hohe / System.Math.Tan(winkel_rad);
					// A zero or negative B is left out of the total; negative B also hides the
					// property in SetVisibility.
					if (m_lange_B > 0)
					{
						m_L = m_lange_A + h_tan_w + m_lange_B;
					}
					else
					{
						m_L = m_lange_A + h_tan_w;
					}
				}
			}
			else  // Kröpfung
			{
				// For Kroepfung the total is just A + C; height and angle do not enter.
				m_L = m_lange_A + m_lange_C;
			}
			// Re-run so lange_B visibility reflects its current sign.
			SetVisibility();
		}

		private void AddPropertyCommands()
		{
			PropertyCommands.Add(new PropertyCommand("lange_A", true, false));
			PropertyCommands.Add(new PropertyCommand("lange_B", true, false));
			PropertyCommands.Add(new PropertyCommand("lange_C", true, false));
			PropertyCommands.Add(new PropertyCommand("hohe", true, false));
			PropertyCommands.Add(new PropertyCommand("winkel", true, false));

			// Lengths and height share the 1..100000 range; the angle has its own validator.
			PropertyValidationCommands.Add(new Double_ValidationCommand_3("lange_A"));
			PropertyValidationCommands.Add(new Double_ValidationCommand_3("lange_B"));
			PropertyValidationCommands.Add(new Double_ValidationCommand_3("lange_C"));
			PropertyValidationCommands.Add(new Double_ValidationCommand_3("hohe"));
			PropertyValidationCommands.Add(new Abbiegewinkel__ValidationCommand("winkel"));

			// Only lange_A gets a display-name command because it is the only label that switches
			// with the leg type.
			DisplayNameCommands.Add(new DisplayNameCommand("lange_A", m_strTable.GetString("IDS_LANGE_A")));
		}

		private void SetVisibility()
		{
			// nicht gefragte Properties für die Anzeige deaktivieren
			PropertyCommands["lange_A"].Visible = false;
			// Everything is hidden first and then re-enabled per type; a type matching neither
			// case leaves all five hidden.
			PropertyCommands["lange_B"].Visible = false;
			PropertyCommands["lange_C"].Visible = false;
			PropertyCommands["hohe"].Visible = false;
			PropertyCommands["winkel"].Visible = false;

			switch (m_SchenkelTyp)
			{
				case SchenkelTyp.Aufbiegung:
					PropertyCommands["lange_A"].Visible = true;
					PropertyCommands["lange_B"].Visible = m_lange_B < 0 ? false : true; // wenn lange_B < 0, dann ist sie nicht anwendbar.
					PropertyCommands["winkel"].Visible = true;
					DisplayNameCommands["lange_A"].DisplayName = m_strTable.GetString("IDS_LANGE_A");
					break;
				case SchenkelTyp.Kroepfung:
					PropertyCommands["lange_A"].Visible = true;
					PropertyCommands["lange_C"].Visible = true;
					PropertyCommands["hohe"].Visible = true;
					DisplayNameCommands["lange_A"].DisplayName = m_strTable.GetString("IDS_LANGE_A_KROEPFUNG");
					break;
			}
		}

		/// <summary>
		/// Keeps m_L constant for Aufbiegung. Example with m_L = 920, height 100 and angle 45:
		/// setting A to 500 makes B about 920 - 500 - 100 = 320. Kroepfung edits change nothing
		/// here.
		/// </summary>
		private void Calculate(string value)
		{
			if (m_SchenkelTyp == SchenkelTyp.Aufbiegung) // Aufbiegung
			{
				{	// GesamtLaenge = Lange_A + h/tan(winkel) + Lange_B;
					double winkel_rad = System.Math.PI * m_winkel / 180;
					double h_tan_w = m_hohe / System.Math.Tan(winkel_rad);

					switch (value)
					{
						case "lange_A":
						case "winkel":
							// A or angle changed: B absorbs the difference and can go negative,
							// which then hides it on the next SetVisibility.
							m_lange_B = m_L - m_lange_A - h_tan_w;
							break;
						case "lange_B":
							// B changed: A absorbs the difference instead.
							m_lange_A = m_L - m_lange_B - h_tan_w;
							break;
						default:
							break;
					}
				}
			}
		}
	}
}
