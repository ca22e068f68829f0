using System.ComponentModel;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Values of the global replace dialog: each value as old (Alt) and new (Neu). A pair the
	/// component cannot take is read-only.
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	public class PG_GlobalErsetzen_Data : PG_BaseClass
	{
		private double m_BetondeckungAlt, m_BetondeckungNeu;
		private double m_DurchmesserAlt, m_DurchmesserNeu;
		private uint m_EisenanzahlAlt, m_EisenanzahlNeu;
		private double m_SchenkellangeAlt, m_SchenkellangeNeu;

		public PG_GlobalErsetzen_Data() : this(EB.BewehSetzen | EB.BuegelSetzen | EB.EisenSetzen)
		{
		}

		public PG_GlobalErsetzen_Data(EB kannErsetzen)
		{
			m_BetondeckungAlt = m_BetondeckungNeu = 30.0;
			m_DurchmesserAlt = m_DurchmesserNeu = 10.0;
			m_EisenanzahlAlt = m_EisenanzahlNeu = 1;
			m_SchenkellangeAlt = m_SchenkellangeNeu = 500.0;

			foreach (string name in new string[] { "Betondeckung", "Durchmesser", "Eisenanzahl", "Schenkellange" })
			{
				bool readOnly = !PG_GlobalSetzen_Data.SetzenKann(kannErsetzen, name);
				PropertyCommands.Add(new PropertyCommand(name + "Alt", true, readOnly));
				PropertyCommands.Add(new PropertyCommand(name + "Neu", true, readOnly));
				PropertyValidationCommands.Add(new PropertyValidationCommand(name + "Alt", 0, 100000));
				PropertyValidationCommands.Add(new PropertyValidationCommand(name + "Neu", 0, 100000));
			}
		}

		[Browsable(true), PropertyOrder(0), TypeConverter(typeof(BetondeckungConverter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_BETONDECKUNG", CategoryOrder = 0, DisplayNameId = "IDS_GLOBAL_ALT", DescriptionId = "IDS_GLOBAL_ALT_DESC")]
		public double BetondeckungAlt { get { return m_BetondeckungAlt; } set { m_BetondeckungAlt = value; } }

		[Browsable(true), PropertyOrder(1), TypeConverter(typeof(BetondeckungConverter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_BETONDECKUNG", CategoryOrder = 0, DisplayNameId = "IDS_GLOBAL_NEU", DescriptionId = "IDS_GLOBAL_NEU_DESC")]
		public double BetondeckungNeu { get { return m_BetondeckungNeu; } set { m_BetondeckungNeu = value; } }

		[Browsable(true), PropertyOrder(2), TypeConverter(typeof(Converter_Diameter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_DURCHMESSER", CategoryOrder = 1, DisplayNameId = "IDS_GLOBAL_ALT", DescriptionId = "IDS_GLOBAL_ALT_DESC")]
		public double DurchmesserAlt { get { return m_DurchmesserAlt; } set { m_DurchmesserAlt = value; } }

		[Browsable(true), PropertyOrder(3), TypeConverter(typeof(Converter_Diameter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_DURCHMESSER", CategoryOrder = 1, DisplayNameId = "IDS_GLOBAL_NEU", DescriptionId = "IDS_GLOBAL_NEU_DESC")]
		public double DurchmesserNeu { get { return m_DurchmesserNeu; } set { m_DurchmesserNeu = value; } }

		[Browsable(true), PropertyOrder(4), TypeConverter(typeof(EisenanzahlConverter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_EISENANZAHL", CategoryOrder = 2, DisplayNameId = "IDS_GLOBAL_ALT", DescriptionId = "IDS_GLOBAL_ALT_DESC")]
		public uint EisenanzahlAlt { get { return m_EisenanzahlAlt; } set { m_EisenanzahlAlt = value; } }

		[Browsable(true), PropertyOrder(5), TypeConverter(typeof(EisenanzahlConverter))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_EISENANZAHL", CategoryOrder = 2, DisplayNameId = "IDS_GLOBAL_NEU", DescriptionId = "IDS_GLOBAL_NEU_DESC")]
		public uint EisenanzahlNeu { get { return m_EisenanzahlNeu; } set { m_EisenanzahlNeu = value; } }

		[Browsable(true), PropertyOrder(6), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_SCHENKELLAENGE", CategoryOrder = 3, DisplayNameId = "IDS_GLOBAL_ALT", DescriptionId = "IDS_GLOBAL_ALT_DESC")]
		public double SchenkellangeAlt { get { return m_SchenkellangeAlt; } set { m_SchenkellangeAlt = value; } }

		[Browsable(true), PropertyOrder(7), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_GLOBAL_SCHENKELLAENGE", CategoryOrder = 3, DisplayNameId = "IDS_GLOBAL_NEU", DescriptionId = "IDS_GLOBAL_NEU_DESC")]
		public double SchenkellangeNeu { get { return m_SchenkellangeNeu; } set { m_SchenkellangeNeu = value; } }

		public object GetValue(string name)
		{
			return GetType().GetProperty(name).GetValue(this, null);
		}
	}
}
