/*
 * Defines the option enums for the steel-profile dialogs, plus a property-grid converter that
 * shows NmFtProfileKippen values as localized text. The converter reads its three display strings
 * from SteelprofileParamDlg.STR_TABLE once, in its constructor. It pairs each string with an enum
 * value by array position. ConvertTo and ConvertFrom both search these two parallel arrays, so the
 * arrays must keep the same order.
 */
using System;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	public enum NmFtTrimmerType
	{
		NmFtTrimmerType_Undefined = 0,
		NmFtTrimmerType_Fixtures  = 1,
		NmFtTrimmerType_Steelprofile = 2,
		NmFtTrimmerType_Girder = 3,
	}

	public enum NmFtWallAnchorblockDistance
	{
		NmFtWallAnchorblockDistance_Undefined = 0,
		NmFtWallAnchorblockDistance_Grid = 1,
		NmFtWallAnchorblockDistance_Divisor = 2,
	}

	public enum NmFtWallAnchorType
	{
		NmFtWallAnchorType_Undefined = 0,
		NmFtWallAnchorType_Concretebar = 1,
		NmFtWallAnchorType_Concreteblock = 2,
	}
	public enum SteelProfileFloorTreeItems
	{
		Profilparameter 	= 0,
		Oeffnugsparameter	= 1,
		Einbauteilparameter	= 2,
		MontageabhebeAnker = 3	,
		Zusatzbewehrung		= 4,
		/// <summary>
		/// letzt_index equals the number of entries before it (five here), which makes it one past
		/// the highest item value.
		/// </summary>
		letzt_index			= 5,
	}
	
	public enum SteelProfileWallTreeItems
	{
		Schalenanttribute = 0,
		Aussenschale = 1,
		Profilschale = 2,
		Innenschale = 3,
		Oeffnugsparameter = 4,
		Einbauteilparameter = 5,
		Verankerungselemente = 6,
		Aussteifungselmente = 7,
		/// <summary>
		/// As in the floor enum, letzt_index is one past the last item: eight entries come before
		/// it.
		/// </summary>
		letzt_index			= 8,
	}

  public enum NmFtProfileKippen
  {
    nichtKippen = 0,
    Kippen_links = 1,
    Kippen_rechts = 2,
  }

  public enum AnchorageToBorderTyp
	{
    nein = 0,
    links = 1,
    rechts = 2,
    beidseitig = 3,
  }
  //---------------------------------
    public class NmFtProfileKippenStr : System.ComponentModel.StringConverter
  {
    string[]        m_str;
    NmFtProfileKippen[] m_int;

    /// <summary>
    /// Built from m_int, so the list holds enum values rather than strings, and the text shown for
    /// each entry comes from ConvertTo.
    /// </summary>
    System.ComponentModel.TypeConverter.StandardValuesCollection  svc;

    //---------------------------------
    public NmFtProfileKippenStr()
    {
      m_str	    = new string[3];
      m_int	    = new NmFtProfileKippen[3];
			
			// Übersetzen
      //--------------
      m_str[0]	= SteelprofileParamDlg.STR_TABLE.GetString("IDS_KIPPEN_NICHT");
      // Index 1 holds the right tilt and index 2 the left, which is the reverse of the enum's
      // numeric order. m_int below follows the same order, and lookups go by position, not by enum
      // value.
      m_str[1]  = SteelprofileParamDlg.STR_TABLE.GetString("IDS_KIPPEN_RECHTS");
      m_str[2]  = SteelprofileParamDlg.STR_TABLE.GetString("IDS_KIPPEN_LINKS");
      
			m_int[0]	= NmFtProfileKippen.nichtKippen;
      m_int[1]  = NmFtProfileKippen.Kippen_rechts;
      m_int[2]  = NmFtProfileKippen.Kippen_links;
		
      svc = new System.ComponentModel.TypeConverter.StandardValuesCollection(m_int);
    }

    //---------------------------------
    public override bool GetStandardValuesSupported( 
                      System.ComponentModel.ITypeDescriptorContext context)
    {
      return true;
    }

    //---------------------------------
    public override System.ComponentModel.TypeConverter.StandardValuesCollection
      GetStandardValues( System.ComponentModel.ITypeDescriptorContext context)
    {
      return svc;
    }

    //---------------------------------
    public override bool GetStandardValuesExclusive( 
                        System.ComponentModel.ITypeDescriptorContext  context)
    {
      // Exclusive: the grid offers no free-text entry, so ConvertFrom only has to map these three
      // strings back.
      return true;
    }



    //---------------------------------
    public override object ConvertTo(
      System.ComponentModel.ITypeDescriptorContext context,
      System.Globalization.CultureInfo culture,
      object value,
      Type destinationType)
    {
				
      // This needs a non-null context. Without one, or for a value that matches none of the three
      // entries, the base StringConverter handles the request.
      if ( destinationType == typeof(string) &&
           value is NmFtProfileKippen &&
           context != null)
      {
				for ( int i = 0; i < 3; i++ ){
          if( ((NmFtProfileKippen)value).CompareTo(m_int[i]) == 0){
            return (object)m_str[i];
          }
        }
      }
      return base.ConvertTo(context, culture, value, destinationType);
    }
		
    //---------------------------------
    public override object ConvertFrom(
      System.ComponentModel.ITypeDescriptorContext context,
      System.Globalization.CultureInfo culture,
      object value)
    {
      if (value is string && context != null)
      {	
				for ( int i = 0; i < 3; i++ ){
          // Uses string.CompareTo, which compares under the current culture. A string that matches
          // none of the entries falls through to the base converter.
          if( ((string)value).CompareTo(m_str[i]) == 0){
            return (object)m_int[i];
          }
        }
      }

      return base.ConvertFrom(context, culture, value);
    }
  }
}
