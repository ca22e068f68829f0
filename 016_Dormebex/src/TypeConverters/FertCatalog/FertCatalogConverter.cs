/*
 * Provides drop-down converters for catalog values stored as uint keys, and each subclass loads
 * one catalog through NemAll_Fertigteile in its constructor. InitComboValues follows the load call
 * only when it succeeds, and FreeComboData is called in every case, so the entries are copied into
 * the base class arrays before the loaded data is released. The static element type and rebar kind
 * are shared by every instance and must be set before a subclass is constructed, since the
 * constructors read them. Conversions map keys to texts through the parallel arrays and fall back
 * to the first entry for unknown input.
 */
using System.ComponentModel;
using System;
using System.Windows.Forms;
using System.Globalization;
using Dormebex.TypeConverters;
using Dormebex.Interfaces;
using System.Text;
using Dormebex.Resource;

namespace Dormebex.TypeConverters.FertCatalog
{
	public class Converter_4_Kataloge : StringConverter
    {
        /// <summary>
        /// Because this is static, one setting applies to every converter created afterwards.
        /// </summary>
        public static ElementType m_iElemType = (ElementType)0;
		public static NmBwEisenArt m_iEisenArt = (NmBwEisenArt)0;

        /// <summary>
        /// These are parallel arrays: m_comboStrings[i] is the text for key m_comboData[i], and
        /// m_comboCount is their length once filled.
        /// </summary>
        protected string[] m_comboStrings;
        protected uint[] m_comboData;
        protected int m_comboCount;

        private static NemStringTable m_strTable = new NemStringTable("StringTable");

        public Converter_4_Kataloge()
        {
            m_comboCount = 0;
        }

        /// <summary>
        /// A key not in the list returns the first text. This fallback needs InitComboValues to
        /// have run, because the arrays start out null.
        /// </summary>
        public virtual string GetString(uint data)
        {
            for (int i=0; i< m_comboCount; i++)
                if (data == m_comboData[i])
                    return m_comboStrings[i];
            
            return m_comboStrings[0];
        }

        /// <summary>
        /// A text not in the list returns the first key, which after a load with entries is the
        /// "not selected" key 0.
        /// </summary>
        public virtual uint GetData(string comboString)
        {
            for (int i=0; i< m_comboCount; i++)
                if (comboString.CompareTo(m_comboStrings[i]) ==0)
                    return m_comboData[i];
            
            return m_comboData[0];
        }

		/// <summary>
		/// Lädt die Daten für die Combo-Box der PropertyGrid. Die Daten sind dabei per Konstruktor auf 
		/// das entsprechende Element eingeschränkt.
		/// </summary>
		protected void InitComboValues(bool einbauteile)
		{
			//Ermittle die Einträge und initialisiere m_strComboBoxItems
			m_comboCount = NemAll_Fertigteile.GetComboEntries();
            // The buffer gets a capacity one larger than the combo width before Get_ComboEntrie
            // writes each text into it.
            StringBuilder strBuild = new StringBuilder();
            strBuild.Capacity = NemAll_Fertigteile.GetComboWidth() + 1;
            // With no catalog entries the list holds one entry, fetched with index -1, and no "not
            // selected" entry is added.
            if (m_comboCount == 0)
            {
  				m_comboStrings = new string[1];
				m_comboData    = new uint[1];

				m_comboData[0] = NemAll_Fertigteile.Get_ComboEntrie(-1, strBuild);
				m_comboStrings[0] = strBuild.ToString();
                m_comboCount = 1;
            }
            else
            {
                // One extra slot is added for the "not selected" entry at index 0, so catalog
                // entry k lands at index k+1. Example: 3 catalog entries give 4 slots, and slot 2
                // is read with Get_ComboEntrie(1, ...).
                m_comboCount++;                    
                
                m_comboStrings = new string[m_comboCount];
				m_comboData    = new uint[m_comboCount];

				for (int i=0; i<m_comboCount; i++)
				{
                    // Index 0 always has key 0; for embedded parts its text is prefixed with "  0
                    // ".
                    if (i == 0)
                    {
                        m_comboData[i] = 0;
                        if (einbauteile)
                            m_comboStrings[i] = "  0 " + m_strTable.GetString("Converter_Kat.NichtAusgewaelt");
                        else
                            m_comboStrings[i] = m_strTable.GetString("Converter_Kat.NichtAusgewaelt");
                    }
                    else
                    {
                        m_comboData[i] = NemAll_Fertigteile.Get_ComboEntrie(i-1, strBuild);
                        m_comboStrings[i] = strBuild.ToString();
                    }
				}		
            }
        }

		// und die Implementierung des Interface:
		// Mit dieser Funktion an den Konverter verraten wir der PPGrid, dass der mitgelieferte
		// Convert Wert aus Auswahlmöglichkeiten besteht.
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{	//der Zahlenwert muss in die entsprechende Zeichenfolge umgewandelt werden
			// Only uint values are mapped; other value types go to the base converter.
			if (destinationType == typeof(string) && value is uint) 
			{
				return GetString((uint) value);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{	//der String muss wieder in einen Zahlenwert umgewandelt werden
			if (value is string) 
			{
				return GetData((string) value);
			}
			return base.ConvertFrom(context, culture, value);
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
		{
		    // This lists the keys, and the grid shows them through ConvertTo.
		    TypeConverter.StandardValuesCollection manuellerIntTyp = new TypeConverter.StandardValuesCollection(m_comboData);
			return manuellerIntTyp;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			return true;
		}
    }

	public class Converter_WallBewehrungsTyp : Converter_4_Kataloge
	{
		public Converter_WallBewehrungsTyp()
		{
			if (NemAll_Fertigteile.LoadComboDataWandBewehrungstyp((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Gittertraeger : Converter_4_Kataloge
	{
		public Converter_Gittertraeger()
		{
			if (NemAll_Fertigteile.LoadComboDataGittertraeger((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Betonguete : Converter_4_Kataloge
	{
		public Converter_Betonguete()
		{
			if (NemAll_Fertigteile.LoadComboDataBetonguete((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Stahlguete : Converter_4_Kataloge
	{
		public Converter_Stahlguete()
		{
			if (NemAll_Fertigteile.LoadComboDataStahlguete((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Durchmesser : Converter_4_Kataloge
	{
		public Converter_Durchmesser()
		{
			// This catalog also depends on the static m_iEisenArt, passed as ushort.
			if (NemAll_Fertigteile.LoadComboDataDurchmesser((int) m_iElemType, (ushort)m_iEisenArt))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Stahlprofil : Converter_4_Kataloge
	{
		public Converter_Stahlprofil()
		{
			if (NemAll_Fertigteile.LoadComboDataStahlprofil((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_FugenProfil : Converter_4_Kataloge
	{
		public Converter_FugenProfil()
		{
			if (NemAll_Fertigteile.LoadComboDataFugenProfil((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Oberflaeche : Converter_4_Kataloge
	{
		public Converter_Oberflaeche()
		{
			if (NemAll_Fertigteile.LoadComboDataOberflaeche((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Statusverwaltung : Converter_4_Kataloge
	{
		public Converter_Statusverwaltung()
		{
			if (NemAll_Fertigteile.LoadComboDataStatusVerwaltung((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_EinbauteileDatei : Converter_4_Kataloge
	{
		//Konstruktor, parameterlos. So der im Element zu einer Konfigdatei bekannt ist!
		public Converter_EinbauteileDatei()
		{
			// This always loads config file 0, and unlike the other loaders, success here is a
			// return value of 0.
			int selectedconfigfile = 0;

			//Falls es keinen Objektkatalog gibt, sind Arraygrößen = 1
			if (NemAll_Fertigteile.LoadComboDataEinbauteile(selectedconfigfile) == 0)
				InitComboValues(true);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_EinbauteileEintrag : Converter_4_Kataloge
	{
		//Konstruktor, parameterlos. So der im Element zu einer Konfigdatei bekannt ist!
		public Converter_EinbauteileEintrag()
		{
		}

		/// <summary>
		/// Reloads the entries for the given embedded-part file and returns the first key, which is
		/// the "not selected" key 0 when entries exist. If the load fails, the previous arrays stay
		/// in place; a first call has none and returns 0.
		/// </summary>
		public uint Refresh(uint uiEinbauteilDatei)
		{
			//Falls es keinen Objektkatalog gibt, sind Arraygrößen = 1
			if (NemAll_Fertigteile.LoadComboDataEinbauteile((int) uiEinbauteilDatei) == 0)
				InitComboValues(true);

			NemAll_Fertigteile.FreeComboData();
			return m_comboData != null ? m_comboData[0] : 0;
		}
	}

	public class Converter_Werk : Converter_4_Kataloge
	{
		public Converter_Werk()
		{
			if (NemAll_Fertigteile.LoadComboDataWerk((int) m_iElemType))
				InitComboValues(false);

			NemAll_Fertigteile.FreeComboData();
		}
	}

	public class Converter_Feuerwiderstandsklasse : Converter_4_Kataloge
	{
		public Converter_Feuerwiderstandsklasse()
		{
            if (NemAll_Fertigteile.LoadComboDataFeuerwiderstandsklasse((int)m_iElemType))
                InitComboValues(false);

            NemAll_Fertigteile.FreeComboData();
		}
	}
} //namespace Dormebex.TypeConverters.FertCatalog
