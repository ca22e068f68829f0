/*
 * Supports editing a status and a locking type in a property grid. The two converters turn enum
 * values into localized display texts from StatusLockHandlingDlg.STR_TABLE and back again.
 * PG_Change_Data exposes the StatusType and LockingType properties for the grid. Each converter
 * keeps two parallel arrays, where string index i is the display text for enum index i, and offers
 * the enum array as a closed drop-down list. Setting StatusType asks
 * NemAll_Fertigteile.Get_StatusLocking for a locking code and overwrites LockingType with it, so
 * LockingType follows the status unless it is set again afterwards.
 */
using System;
using System.ComponentModel;

using Dormebex.Interfaces;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.FertigteileGUI.StatusLockHandlingGUI
{
	/// <summary>
	/// Summary description for NemNetStatusTypeStr.
	/// </summary>
	public class NemNetStatusTypeStr : StringConverter
	{
		/// <summary>
		/// Display texts are looked up once, here, so they stay in the language that was active
		/// when the converter was created. Adding or removing a status means changing both arrays
		/// at the same index, the array size, and the loop bound 25 in ConvertTo and ConvertFrom.
		/// </summary>
		public NemNetStatusTypeStr()
		{
		  
			m_str = new String [25];
			m_int = new NemNetStatusType [25];
			m_str[0] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Unbestimmt" );
			m_str[1] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.MSA_NichtPoduzierbar");
			m_str[2] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.MSA_MitLoseeisen" );
			m_str[3] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Gittertraeger_unzulaessig" );
			m_str[4] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Gittertraeger_zulaessig" );
			m_str[5] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Grundbewehrung_unzulaessig" );
			m_str[6] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Grundbewehrung_zulaessig" );
			m_str[7] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.AutoEinbauteile_unzulaessig" );
			m_str[8] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.AutoEinbauteile_zulaessig" );
			m_str[9] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Geometrie_unzulaessig" );
			m_str[10] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Geometrie_zulaessig" );
			m_str[11] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Statik_unzulaessig_fehlender_Auflagerbedingungen" );
			m_str[12] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Statik_unzulaessig" );
			m_str[13] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Statik_zulaessig_Bewehrung_ermittelt" );
			m_str[14] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Schub_unzulaessig" );
			m_str[15] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Schub_zulaessig" );
			m_str[16] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Statik_manuell_zulaessig" );
			m_str[17] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Statik_zulaessig" );
			m_str[18] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Verpositioniert" );
			m_str[19] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Gestapelt" );
			m_str[20] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Elementplan_erstellt" );
			m_str[21] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.DatenanProduktion_abgegeben" );
			m_str[22] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Abrechnungspositionsverknuepfung_fehlend" );
			m_str[23] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Verlademassebestaetigung_fehlend" );
			m_str[24] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Status.Produktionsmassebestaetigung_fehlend" );

      // This order must mirror m_str exactly, because the conversions pair the arrays by position
      // only.
      m_int[0 ] =  NemNetStatusType.NmFtStatusType_Unbestimmt;
      m_int[1 ] =  NemNetStatusType.NmFtStatusType_MSA_NichtPoduzierbar;
      m_int[2 ] =  NemNetStatusType.NmFtStatusType_MSA_MitLoseeisen;
      m_int[3 ] =  NemNetStatusType.NmFtStatusType_Gittertraeger_unzulaessig;
      m_int[4 ] =  NemNetStatusType.NmFtStatusType_Gittertraeger_zulaessig;
      m_int[5 ] =  NemNetStatusType.NmFtStatusType_Grundbewehrung_unzulaessig;
      m_int[6 ] =  NemNetStatusType.NmFtStatusType_Grundbewehrung_zulaessig;
      m_int[7 ] =  NemNetStatusType.NmFtStatusType_AutoEinbauteile_unzulaessig;
      m_int[8 ] =  NemNetStatusType.NmFtStatusType_AutoEinbauteile_zulaessig;
      m_int[9 ] =  NemNetStatusType.NmFtStatusType_Geometrie_unzulaessig;
      m_int[10 ] =  NemNetStatusType.NmFtStatusType_Geometrie_zulaessig;
      m_int[11 ] =  NemNetStatusType.NmFtStatusType_Statik_unzulaessig_fehlender_Auflagerbedingungen;
      m_int[12 ] =  NemNetStatusType.NmFtStatusType_Statik_unzulaessig;
      m_int[13 ] =  NemNetStatusType.NmFtStatusType_Statik_zulaessig_Bewehrung_ermittelt;
      m_int[14 ] =  NemNetStatusType.NmFtStatusType_Schub_unzulaessig;
      m_int[15 ] =  NemNetStatusType.NmFtStatusType_Schub_zulaessig;
      m_int[16 ] =  NemNetStatusType.NmFtStatusType_Statik_manuell_zulaessig;
      m_int[17 ] =  NemNetStatusType.NmFtStatusType_Statik_zulaessig;
      m_int[18 ] =  NemNetStatusType.NmFtStatusType_Verpositioniert;
      m_int[19 ] =  NemNetStatusType.NmFtStatusType_Gestapelt;
      m_int[20 ] =  NemNetStatusType.NmFtStatusType_Elementplan_erstellt;
      m_int[21 ] =  NemNetStatusType.NmFtStatusType_DatenanProduktion_abgegeben;
      m_int[22 ] =  NemNetStatusType.NmFtStatusType_Abrechnungspositionsverknuepfung_fehlend;
      m_int[23 ] =  NemNetStatusType.NmFtStatusType_Verlademassebestaetigung_fehlend;
      m_int[24 ] =  NemNetStatusType.NmFtStatusType_Produktionsmassebestaetigung_fehlend;

			// The grid lists these enum values and calls ConvertTo to get the text it shows for
			// each one.
			svc = new System.ComponentModel.TypeConverter.StandardValuesCollection( m_int );
		}

		public override bool GetStandardValuesSupported( ITypeDescriptorContext context )
		{
			return true;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues( ITypeDescriptorContext context)
		{
			return svc;
		}
  
		/// <summary>
		/// Returning true limits the user to the listed values; free text typed into the field is
		/// not offered as a choice.
		/// </summary>
		public override bool GetStandardValuesExclusive( ITypeDescriptorContext context )
		{
			return true;
		}

		public override Object ConvertTo(ITypeDescriptorContext context,  System.Globalization.CultureInfo culture,  Object value,  Type destinationType)
		{
			// Translation only happens when a context is supplied. It is a linear search in which
			// the first equal entry wins. For example, NmFtStatusType_Gestapelt matches at i = 19
			// and yields m_str[19]. A value that is not in the table, or a call without a context,
			// falls through to the base StringConverter.
			if ( ( destinationType == typeof (System.String)) && ( value is NemNetStatusType) && ( context != null) )
				for (int  i=0; i<25; i++)
					if ( ((NemNetStatusType)value).CompareTo( m_int[i] ) == 0)
						return m_str[i];

			return base.ConvertTo(context,culture, value,destinationType);
		}

		public override Object ConvertFrom(ITypeDescriptorContext context,  System.Globalization.CultureInfo culture,  Object value)
		{
			// Compares the incoming text with each display text and returns the paired enum at the
			// first index where CompareTo gives 0. If two resource keys give the same text, the
			// lower index always wins. Text with no match goes to the base converter.
			if ( ( value is String ) && ( context != null ) )
				for (int  i=0; i<25; i++)
					if ( ( (String)value).CompareTo(m_str[i])==0 )
						return m_int[i];

			return base.ConvertFrom(context, culture, value);
		}

		/// <summary>
		/// Display texts, parallel to m_int.
		/// </summary>
		private String[]  m_str;
		private NemNetStatusType[] m_int;
		/// <summary>
		/// Built once in the constructor and returned unchanged on every GetStandardValues call.
		/// </summary>
		private System.ComponentModel.TypeConverter.StandardValuesCollection svc;
	}

	/// <summary>
	/// Summary description for NemNETLockingTypeStr.
	/// </summary>
	public class NemNETLockingTypeStr : StringConverter
	{
		/// <summary>
		/// Same pattern as the status converter, with three pairs: none, geometry and all. The loop
		/// bound 3 must change together with the arrays.
		/// </summary>
		public NemNETLockingTypeStr()
		{
			m_str = new String [3];
			m_int = new NemNETLockingType [3];
			m_str[0] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Locking.None" );
			m_str[1] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Locking.Geometry");
			m_str[2] = StatusLockHandlingDlg.STR_TABLE.GetString( "Combo.Locking.All" );

      m_int[0 ] =  NemNETLockingType.NmFtLockingType_None;
      m_int[1] = NemNETLockingType.NmFtLockingType_Geometry;
      m_int[2] = NemNETLockingType.NmFtLockingType_All;
	 
			svc = new System.ComponentModel.TypeConverter.StandardValuesCollection( m_int );
		}

		public override bool GetStandardValuesSupported( ITypeDescriptorContext context )
		{
			return true;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues( ITypeDescriptorContext context)
		{
			return svc;
		}
  
		public override bool GetStandardValuesExclusive( ITypeDescriptorContext context )
		{
			return true;
		}

		public override Object ConvertTo(ITypeDescriptorContext context,  System.Globalization.CultureInfo culture,  Object value,  Type destinationType)
		{
			// Example: NmFtLockingType_Geometry matches at i = 1 and returns the text for
			// "Combo.Locking.Geometry".
			if ( ( destinationType == typeof (System.String)) && ( value is NemNETLockingType) && ( context != null) )
				for (int  i=0; i<3; i++)
					if ( ((NemNETLockingType)value).CompareTo( m_int[i] ) == 0)
						return m_str[i];

			return base.ConvertTo(context,culture, value,destinationType);
		}

		public override Object ConvertFrom(ITypeDescriptorContext context,  System.Globalization.CultureInfo culture,  Object value)
		{
			// Reverse lookup. The text for "Combo.Locking.All" returns NmFtLockingType_All from
			// index 2.
			if ( ( value is String ) && ( context != null ) )
				for (int  i=0; i<3; i++)
					if ( ( (String)value).CompareTo(m_str[i])==0 )
						return m_int[i];

			return base.ConvertFrom(context, culture, value);
		}

		private String[]  m_str;
		private NemNETLockingType[] m_int;
		private System.ComponentModel.TypeConverter.StandardValuesCollection svc;
	}



  /// <summary>
  /// Beschreibender Text für den Datentyp PG_Change_Data
  /// </summary>
  [ GlobalizedType( BaseName = "StatusLockHandlingStringTable" ) ]
    public class PG_Change_Data : DynamicTypeDescriptor
  {
    /// <summary>
    /// Konstruktor
    /// </summary>
    public PG_Change_Data()
    {
      // Writes the fields directly rather than through the setter, so Get_StatusLocking is not
      // called during construction.
      m_iStatusType = 0;
      m_iLockingType = NemNETLockingType.NmFtLockingType_None;

      // AddPropertyCommands must run before Set_Visibility, because Set_Visibility looks up the
      // commands by name and they would not exist yet.
      AddPropertyCommands();
      Set_Visibility();
      AddValidationCommands();
    }

   

    /// <summary>
    /// Zuweisung der Eigenschaften
    /// </summary>
    private void AddPropertyCommands()
    {
      //Kommandos im PropertyCommands-Dictionary ablegen
      //der Name des Eintrags im Dictionary ist immer der Name der Variable, auf welche 
      //durch das PropertyCommand Verwiesen wird
      PropertyCommands.Add( new PropertyCommand( "StatusType", true, false ) );
      // Entry names must equal the property names below, since the commands are keyed by that
      // name.
      PropertyCommands.Add( new PropertyCommand( "LockingType", true, false ) );
    }



    /// <summary>
    /// Eigenschaften sichtbar Bearbeitbar schalten
    /// </summary>
    private void Set_Visibility()
    {
      // Makes both properties visible in the grid.
      PropertyCommands[ "StatusType"].Visible = true;
      PropertyCommands[ "LockingType"].Visible = true;
    }




    /// <summary>
    /// Definiert Überprüfungen der Propertries
    /// </summary>
    private void AddValidationCommands()
    {
    }

    /// <summary>
    /// Display name and description come from the globalized string table.
    /// Converter_Statusverwaltung supplies the list entries and texts for this UInt32 property.
    /// </summary>
    [ GlobalizedProperty( DisplayNameId = "PG.Aendern.Status",
      DescriptionId = "PG.Aendern.Status.Desc" ) ]
    [ TypeConverterAttribute( typeof ( Converter_Statusverwaltung ) ) ]
    [ PropertyOrder( 0 ) ]
    public UInt32 StatusType
    {
      get
      { return m_iStatusType; }
      set 
      { 
        // Stored first because Get_StatusLocking is passed the new m_iStatusType.
        m_iStatusType = value; 
        // Starts at 0 because it is passed by ref. If the call leaves it at 0, the switch selects
        // NmFtLockingType_None.
        Int32 iLockingStatus = 0;
        NemAll_Fertigteile.Get_StatusLocking( m_iStatusType, ref iLockingStatus );
        // Maps the returned code onto the enum. For example, a code of 2 gives
        // NmFtLockingType_All. Any code outside 0 to 2 matches no case and leaves the previous
        // locking type in place.
        switch( iLockingStatus )
        {
          case 0:
            m_iLockingType = NemNETLockingType.NmFtLockingType_None;
            break;
          case 1:
            m_iLockingType = NemNETLockingType.NmFtLockingType_Geometry;
            break;
          case 2:
            m_iLockingType = NemNETLockingType.NmFtLockingType_All;
            break;
        }
      }
    }

    /// <summary>
    /// Uses NemNETLockingTypeStr, so the grid shows the three localized locking texts as an
    /// exclusive list.
    /// </summary>
    [ TypeConverterAttribute( typeof ( NemNETLockingTypeStr ) ) ]
      [ PropertyOrder( 1 ) ]
    [ GlobalizedProperty( DisplayNameId = "PG.Aendern.Locking",
      DescriptionId = "PG.Aendern.Locking.Desc" ) ]
    public NemNETLockingType LockingType
    {
      get { return m_iLockingType; }
      // Setting the locking type does not change the status, and the next StatusType assignment
      // overwrites it again.
      set { m_iLockingType = value; }
    }

    /// <summary>
    /// Raw status code passed to Get_StatusLocking.
    /// </summary>
    private UInt32 m_iStatusType;
    private NemNETLockingType m_iLockingType;
  }
}
