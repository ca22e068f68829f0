using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Values of the global set dialog. A value the component cannot take (see EB) is read-only,
	/// and the components skip read-only values.
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	public class PG_GlobalSetzen_Data : PG_BaseClass
	{
		private double m_Betondeckung;
		private double m_Durchmesser;
		private uint m_Eisenanzahl;
		private double m_Schenkellange;

		public PG_GlobalSetzen_Data() : this(EB.BewehSetzen | EB.BuegelSetzen | EB.EisenSetzen)
		{
		}

		public PG_GlobalSetzen_Data(EB kannSetzen)
		{
			m_Betondeckung = 30.0;
			m_Durchmesser = 10.0;
			m_Eisenanzahl = 1;
			m_Schenkellange = 500.0;

			PropertyCommands.Add(new PropertyCommand("Betondeckung", true, !SetzenKann(kannSetzen, "Betondeckung")));
			PropertyCommands.Add(new PropertyCommand("Durchmesser", true, !SetzenKann(kannSetzen, "Durchmesser")));
			PropertyCommands.Add(new PropertyCommand("Eisenanzahl", true, !SetzenKann(kannSetzen, "Eisenanzahl")));
			PropertyCommands.Add(new PropertyCommand("Schenkellange", true, !SetzenKann(kannSetzen, "Schenkellange")));

			PropertyValidationCommands.Add(new PropertyValidationCommand("Betondeckung", 0, 100000));
			PropertyValidationCommands.Add(new PropertyValidationCommand("Durchmesser", 0, 100000));
			PropertyValidationCommands.Add(new PropertyValidationCommand("Eisenanzahl", 0, 100000));
			PropertyValidationCommands.Add(new PropertyValidationCommand("Schenkellange", 0, 100000));
		}

		/// <summary>
		/// Concrete cover belongs to the reinforcement, diameters to bars and stirrups, the bar count
		/// to bars and leg lengths to stirrups.
		/// </summary>
		public static bool SetzenKann(EB kannSetzen, string name)
		{
			switch (name)
			{
				case "Betondeckung":
					return (kannSetzen & EB.BewehSetzen) != 0;
				case "Durchmesser":
					return (kannSetzen & (EB.BuegelSetzen | EB.EisenSetzen)) != 0;
				case "Eisenanzahl":
					return (kannSetzen & EB.EisenSetzen) != 0;
				case "Schenkellange":
					return (kannSetzen & EB.BuegelSetzen) != 0;
			}
			return false;
		}

		[Browsable(true)]
		[PropertyOrder(0)]
		[TypeConverter(typeof(BetondeckungConverter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_WERTE", DisplayNameId = "IDS_GLOBAL_BETONDECKUNG", DescriptionId = "IDS_GLOBAL_BETONDECKUNG_DESC")]
		public double Betondeckung
		{
			get { return m_Betondeckung; }
			set { m_Betondeckung = value; }
		}

		[Browsable(true)]
		[PropertyOrder(1)]
		[TypeConverter(typeof(Converter_Diameter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_WERTE", DisplayNameId = "IDS_GLOBAL_DURCHMESSER", DescriptionId = "IDS_GLOBAL_DURCHMESSER_DESC")]
		public double Durchmesser
		{
			get { return m_Durchmesser; }
			set { m_Durchmesser = value; }
		}

		[Browsable(true)]
		[PropertyOrder(2)]
		[TypeConverter(typeof(EisenanzahlConverter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_WERTE", DisplayNameId = "IDS_GLOBAL_EISENANZAHL", DescriptionId = "IDS_GLOBAL_EISENANZAHL_DESC")]
		public uint Eisenanzahl
		{
			get { return m_Eisenanzahl; }
			set { m_Eisenanzahl = value; }
		}

		[Browsable(true)]
		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_WERTE", DisplayNameId = "IDS_GLOBAL_SCHENKELLAENGE", DescriptionId = "IDS_GLOBAL_SCHENKELLAENGE_DESC")]
		public double Schenkellange
		{
			get { return m_Schenkellange; }
			set { m_Schenkellange = value; }
		}

		/// <summary>
		/// The value of the named property, for the pages that take values by name.
		/// </summary>
		public object GetValue(string name)
		{
			return GetType().GetProperty(name).GetValue(this, null);
		}
	}
}
