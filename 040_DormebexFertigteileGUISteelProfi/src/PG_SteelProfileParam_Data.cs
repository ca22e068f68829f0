/*
 * Holds the four laying parameters of a steel profile for a property grid: the profile number,
 * mirror, double and tilt. The constructor registers each property as a PropertyCommand, and
 * SetVisibility then shows or hides the three dependent entries. Visibility is recomputed only in
 * the constructor and in the Steelprofile setter. The other setters, and later changes to
 * SteelprofileParamDlg.DlgType, leave it unchanged until the profile is set again.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;

using Dormebex.UITypeEditors;
using Dormebex.NBase.Util;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters.TypeConverterFrames;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;



namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
  /// <summary>
  /// The Ids in each GlobalizedProperty attribute below are keys for category, display name and
  /// description text, used together with this base name.
  /// </summary>
  [ GlobalizedType(BaseName  = "SteelProfileGUIStringTable") ]
  public class PG_SteelProfileParam_Data  : DynamicTypeDescriptor
  {
    /// <summary>
    /// Profile number. 0 means no profile is chosen, which hides the other three entries.
    /// </summary>
    uint m_Steelprofile;
    bool m_bMirrorProfiles;
    bool m_bDoubleProfiles;
    NmFtProfileKippen m_iTurnProfile;

    /// <summary>
    /// All four properties share category order 1 and appear in PropertyOrder 0 to 3.
    /// </summary>
    [ PropertyOrder(0) ]
    [ GlobalizedProperty(CategoryId   		= "IDS_STAHLPROFIL_VERLEGEPARAMETER",
						  DisplayNameId 		= "IDS_STAHLPROFIL",
					  DescriptionId 	 		= "IDS_STAHLPROFIL_DESC",
						CategoryOrder = 1)]
   	[ TypeConverter(typeof( Converter_Stahlprofil )) ]
		public uint Steelprofile
    {
			get 
      { 
        return m_Steelprofile;
      }
			set 
      { 
        m_Steelprofile = value;
        // Choosing or clearing a profile changes which dependent properties are visible, so
        // visibility is refreshed on every set.
        SetVisibility();
      }
		}

    [ PropertyOrder(1) ]
		[ GlobalizedProperty(CategoryId   		= "IDS_STAHLPROFIL_VERLEGEPARAMETER",
						  DisplayNameId 		= "IDS_STAHLPROFIL_SPIEGELN",
					  DescriptionId 	 		= "IDS_STAHLPROFIL_SPIEGELN_DESC",
						CategoryOrder = 1)]
		[ Editor(typeof(  Editor_CheckBox ),             typeof( UITypeEditor ) )] 
		[ TypeConverter(typeof( Converter_CheckBox )) ]
	  public bool MirrorProfiles
		{
			get 
      { 
        return m_bMirrorProfiles;
      }
			set 
      { 
        m_bMirrorProfiles = value;
      }
		}

    [ PropertyOrder(2) ]
		[ GlobalizedProperty(CategoryId   		= "IDS_STAHLPROFIL_VERLEGEPARAMETER",
						  DisplayNameId 		= "IDS_STAHLPROFIL_DOPPEL",
					  DescriptionId 	 		= "IDS_STAHLPROFIL_DOPPEL_DESC",
						CategoryOrder = 1)]
		[ Editor(typeof(  Editor_CheckBox ),             typeof( UITypeEditor ) )] 
		[ TypeConverter(typeof( Converter_CheckBox )) ]
	  public bool DoubleProfiles
		{
			get 
      { 
        return m_bDoubleProfiles;
      }
			set 
      { 
        m_bDoubleProfiles = value;
      }
		}

    [ PropertyOrder(3) ]
		[ GlobalizedProperty(CategoryId   		= "IDS_STAHLPROFIL_VERLEGEPARAMETER",
						  DisplayNameId 		= "IDS_STAHLPROFIL_KIPPEN",
					  DescriptionId 	 		= "IDS_STAHLPROFIL_KIPPEN_DESC",
						CategoryOrder = 1)]
		[ TypeConverter(typeof( NmFtProfileKippenStr )) ]
		public NmFtProfileKippen TurnProfile
		{
			get 
      { 
        return m_iTurnProfile;
      }
			set 
      { 
        m_iTurnProfile = value;
      }
		}
    

    public PG_SteelProfileParam_Data()
    {
      m_Steelprofile = 0;
      m_bMirrorProfiles = false;
      m_bDoubleProfiles = false;
      m_iTurnProfile = NmFtProfileKippen.nichtKippen;
      // The commands must exist before SetVisibility runs, because it looks each one up by name.
      // These names must match the property names exactly.
      AddPropertyCommands();
      SetVisibility();
    }

	  //........................................................................
    private void AddPropertyCommands()
    {
			this.PropertyCommands.Add(new PropertyCommand( "Steelprofile", true, false));
			this.PropertyCommands.Add(new PropertyCommand( "MirrorProfiles", true, false));
			this.PropertyCommands.Add(new PropertyCommand( "DoubleProfiles", true, false));
			this.PropertyCommands.Add(new PropertyCommand( "TurnProfile", true, false));
    }

	  //........................................................................
    private void SetVisibility()
    {
      this.PropertyCommands["Steelprofile"].Visible = true;
      // The dependent entries are hidden when no profile is chosen (0), or whenever the dialog is
      // of type Fert_Anschlagschiene. For example, profile 12 in that dialog still shows only
      // Steelprofile.
      if(m_Steelprofile == 0 || (uint)SteelprofileParamDlg.DlgType == (uint)DialogType.Fert_Anschlagschiene ) 
      {
        this.PropertyCommands["MirrorProfiles"].Visible = false;
        this.PropertyCommands["DoubleProfiles"].Visible = false;
        this.PropertyCommands["TurnProfile"].Visible = false;
      }
      else 
      {
        this.PropertyCommands["MirrorProfiles"].Visible = true;
        this.PropertyCommands["DoubleProfiles"].Visible = true;
        this.PropertyCommands["TurnProfile"].Visible = true;
      }
    }
    
  }
}
