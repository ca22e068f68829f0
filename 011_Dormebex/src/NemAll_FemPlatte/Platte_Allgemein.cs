/*
 * Holds the values shown for a Platte in a property grid: scalar fields behind setters that raise
 * PGDataChangedEvent when CommonData.EnablePGDataChange allows, a material index into the shared
 * CommonData.Material_Collection, and a GeometryPoint list of x/y points. The constructor sets
 * defaults and registers validation ranges, editor buttons and toggleable rows, which the
 * Bodenplatte, Bettungsziffer and Modify setters later show, hide or lock by name. The
 * MaterialList button opens a catalogue dialog on a Collection_Data built from the shared
 * collection. On return it commits or restores CommonData state and settles on a Stahlbeton entry.
 * Point-index buttons and grid selection changes are passed on to listeners through events rather
 * than handled here.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

using Dormebex.Delegates;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Collection;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Interfaces;


namespace Dormebex.NemAll_FemPlatte
{
	// Glossar Platte: m_modify = Geom. Änderung
	
	[ GlobalizedType( BaseName = "FemPlatte_Platte" )]
	public class Platte_Allgemein : PG_BaseClass
	{
		/// <summary>
		/// Backs Modify; changing it through that property also shows or hides the Points row.
		/// </summary>
		private bool m_modify;
    /// <summary>
    /// Index into CommonData.Material_Collection, not a material ID; Actual_Material stores -1 for
    /// an out-of-range value, and the MaterialList getter resets any out-of-range value to 0 when
    /// read.
    /// </summary>
    private int m_actual_material;
    
		private string				m_bezeichnung;
		private int						m_geschossnr;
		private double				m_geschosshoehe;
		private double				m_oberkante;
		private double				m_dicke;
    private bool					m_bodenplatte;
    private double				m_bettungsziffer;
    private bool					m_zugfeder;
    private double				m_abminderungsfaktor;
		private double				m_standige;
		private double				m_verkehr;
		private double				m_rand_oben_x;
		private double				m_rand_oben_y;
		private double				m_rand_unten_x;
		private double				m_rand_unten_y;
    /// <summary>
    /// The constructor wires this object's PGDataChangedEvent to PGDataChange; the Points setter
    /// assigns a new object without wiring it.
    /// </summary>
    private GeometryPoint m_geometry_point;

    /// <summary>
    /// Label text read from the string table in the constructor; XmlIgnore keeps it, like
    /// EditGeometry, out of the serialised data.
    /// </summary>
    [XmlIgnore]
    public string strPlatte;
    /// <summary>
    /// Gates the point-index buttons: while false, PointIndexInc and PointIndexDec tag the button
    /// part but raise nothing.
    /// </summary>
    [XmlIgnore]
    public bool EditGeometry;

    /// <summary>
    /// Raised by the value setters after storing, but only while CommonData.EnablePGDataChange is
    /// true; PGDataChange raises it without that check.
    /// </summary>
    public event PGDataChangedDelegate PGDataChangedEvent;
    public event GeometryPointIndexChanged PointIndexChangedEvent;
    public event HighlightPointsChangedDelegate HighlightPointsChangedEvent;
    /// <summary>
    /// Raised with null args by UdateMaterialParams when an entry in the dialog's collection
    /// reports a parameter change.
    /// </summary>
    public event MaterialParamsChangedDelegate MaterialParamsChangedEvent;
    /// <summary>
    /// When a listener is attached, StartMaterialTable hands it the new material index instead of
    /// assigning Actual_Material itself.
    /// </summary>
    public event MaterialChangedDelegate MaterialChangedEvent;
    public event TakeOverDelegate TakeOverEvent;
    /// <summary>
    /// When attached, it replaces both the direct CommonData.ActualHelpID update and the 905/906
    /// input messages around the material dialog.
    /// </summary>
    public event HelpIDUpdateDelegate HelpIDUpdateEvent;

    public Platte_Allgemein()
		{
			// Defaults are written to the fields, not through the setters, so no change event
			// fires during construction: Geschosshoehe and Oberkante 2850, Dicke 200,
			// Bettungsziffer 50000, Abminderungsfaktor 1, edge values 30 and 35.
			m_bezeichnung = CommonDataStrTable.GetString( "Default_Platte_Bezeichnung");
			m_geschossnr = 0;
			m_geschosshoehe = 2850.0;
			m_oberkante = 2850.0;
			m_dicke = 200.0;
      // Because the setter is bypassed, the Bodenplatte row toggling does not run here; the
      // Bettungsziffer and Zugfeder rows start in whatever state their registrations below give
      // them.
      m_bodenplatte = false;
		  m_bettungsziffer = 50000.0;
      m_zugfeder = false;
		  m_abminderungsfaktor = 1.0;
		  m_standige = 0.0;
		  m_verkehr = 0.0;
		  m_rand_oben_x = 30.0;
		  m_rand_oben_y = 35.0;
		  m_rand_unten_x = 30.0;
		  m_rand_unten_y = 35.0;
      m_geometry_point = new GeometryPoint();
      // Edits made on the point object reach this plate's listeners through PGDataChange.
      m_geometry_point.PGDataChangedEvent += new PGDataChangedDelegate( PGDataChange );
      strPlatte = CommonDataStrTable.GetString("PlateNameForLabels");

      EditGeometry = true;

      // Attribute validierung festlegen (Cancel MsgBox, Reset Value)
      this.PropertyValidationCommands.Add(new PropertyValidationCommand("Abminderungsfaktor", 0.0, 1.0 ));
      // The setters themselves never check these ranges; e.g. Abminderungsfaktor 1.5 or
      // Geschosshoehe 0.5 is only caught by these grid validation commands.
      this.PropertyValidationCommands.Add(new PropertyValidationCommand("Geschosshoehe", 1.0, 999999999));

      // The MaterialList row gets one extra button that opens the material dialog through
      // StartMaterialTable.
      UITypeEditorExCommand cmd1 = new UITypeEditorExCommand( "MaterialList" );
      cmd1.AddButton( (int)Item_Buttons.eButton3, new Dormebex.Delegates.Property_Edit( StartMaterialTable ));
			this.UITypeEditorExCommands.Add( cmd1 );

      // The Points row gets plus and minus buttons whose handlers only tag the direction and
      // forward to PointIndexChangedEvent.
      UITypeEditorExCommand cmd2 = new UITypeEditorExCommand( "Points" );
      cmd2.AddButton( (int)Item_Buttons.CursorPlus,  new Dormebex.Delegates.Property_Edit( PointIndexInc ));
			cmd2.AddButton( (int)Item_Buttons.CursorMinus, new Dormebex.Delegates.Property_Edit( PointIndexDec ));
			this.UITypeEditorExCommands.Add( cmd2 );


      // Property Commands festlegen
      this.PropertyCommands.Add(new PropertyCommand("Bettungsziffer", false, false));
      // The Bodenplatte, Bettungsziffer and Modify setters look these rows up in PropertyCommands
      // by these exact names, so renaming one here has to be matched there.
      this.PropertyCommands.Add(new PropertyCommand("Zugfeder", false, false));
      this.PropertyCommands.Add(new PropertyCommand("Points", false, false));
		}

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Bezeichnung",
                                   DescriptionId="Platte_Bezeichnung_Desc",
                                   CategoryId = "Platte_Geschoss",
                                   CategoryOrder = 1 ) ]
	  [ PropertyOrderAttribute( 1 ) ]
    [ System.ComponentModel.Browsable( true ) ]
    [System.ComponentModel.Category("Platte_Geschoss")]
    public string Bezeichnung
    {
      get { return m_bezeichnung;  }
      set
      {
        // The scalar setters in this class follow the same pattern: store first, then notify; with
        // CommonData.EnablePGDataChange false the value still changes but no listener hears of it.
        m_bezeichnung = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_GeschossNr",
                                   DescriptionId="Platte_GeschossNr_Desc",
                                   CategoryId = "Platte_Geschoss",
                                   CategoryOrder = 1 ) ]
	  [ PropertyOrderAttribute( 2 ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Geschoss")]
    public int GeschossNr
    {
      get { return m_geschossnr;  }
      set
      {
        m_geschossnr = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Geschosshoehe",
                                   DescriptionId="Platte_Geschosshoehe_Desc",
                                   CategoryId = "Platte_Geschoss",
                                   CategoryOrder = 1 ) ]
   	[ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P7",
                            SvgEditable = true ) ]
	  [ PropertyOrderAttribute( 3 ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Geschoss")]
    public double Geschosshoehe
    {
      get { return m_geschosshoehe;  }
      set
      {
        m_geschosshoehe = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Oberkante",
                                   DescriptionId="Platte_Oberkante_Desc",
                                   CategoryId = "Platte_Geschoss",
                                   CategoryOrder = 1 ) ]
	  [ PropertyOrderAttribute( 4 ) ]
   	[ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P6",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Geschoss")]
    public double Oberkante
    {
      get { return m_oberkante;  }
      set
      {
        m_oberkante = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute(DisplayNameId = "Platte_Material",
                                  DescriptionId = "Platte_Material_Desc",
                                  CategoryId = "Platte_Eigensch",
                                  CategoryOrder = 2)]
    [PropertyOrderAttribute(1)]
    [ TypeConverter( typeof( NA_FP_Material_List_Name_Converter ) )]
    [XmlIgnore]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Eigensch")]
    public string MaterialList
    {
      // Returns the name of the current entry, or an empty string for a null entry; an index left
      // at -1 by Actual_Material, or beyond the current collection, is reset to 0 first, so
      // reading this property can change m_actual_material.
      get
      {
        // Hard Fixes  Commondata.Deserialize
        if (m_actual_material < 0 || m_actual_material >= CommonData.Material_Collection.collection.Count)
          m_actual_material = 0;
        Console cons = (Console)((Material_Data)CommonData.Material_Collection).collection[m_actual_material];
        if (cons != null)
          return cons.Name;
        else
          return String.Empty;
      }
      set
      {
        // The name is looked up in the shared collection; an unknown name gives -1,
        // Actual_Material stores -1 without an event, and the check below swaps in the first
        // Stahlbeton index. The event then fires once more here, even if Actual_Material already
        // raised it.
        Actual_Material = ((Material_Data)CommonData.Material_Collection).GetMaterialIndex(value);
        // Falls in Materialliste der Stoff nicht gefunden wird, ersten Stoff vom Typ Stahlbeton
        // oder BetonTyp1 oder BetonTyp2 in die Paletteneinstellungsklasse nehmen
        if (Actual_Material == -1)
         Actual_Material = GetFirstCorrectMaterial();
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Dicke",
                                   DescriptionId="Platte_Dicke_Desc",
                                   CategoryId = "Platte_Eigensch",
                                   CategoryOrder = 2 ) ]
    [ PropertyOrderAttribute( 2 ) ]
    [ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P1",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Eigensch")]
    public double Dicke
    {
      get { return m_dicke;  }
      set
      {
        m_dicke = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Bodenplatte",
                                   DescriptionId="Platte_Bodenplatte_Desc",
                                   CategoryId = "Platte_Eigensch",
                                   CategoryOrder = 2 ) ]
	  [ PropertyOrderAttribute( 3 ) ]
    [ TypeConverter( typeof( Converter_CheckBox ) ) ]
    [ Editor( typeof( Editor_CheckBox ), typeof( UITypeEditor ) ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Eigensch")]
    public bool Bodenplatte
    {
      get { return m_bodenplatte;  }
      set
      {
        m_bodenplatte = value;
        // The Bettungsziffer and Zugfeder rows are shown only for a Bodenplatte; hiding them
        // leaves their stored values unchanged.
        if( m_bodenplatte == true )
        {
          this.PropertyCommands["Bettungsziffer"].Visible = true;
          this.PropertyCommands["Zugfeder"].Visible = true;
        }
        else
        {
          this.PropertyCommands["Bettungsziffer"].Visible = false;
          this.PropertyCommands["Zugfeder"].Visible = false;
        }
        if( PGDataChangedEvent != null && CommonData.EnablePGDataChange )
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Bettungsziffer",
                                   DescriptionId="Platte_Bettungsziffer_Desc",
                                   CategoryId = "Platte_Eigensch",
                                   CategoryOrder = 2 ) ]
	  [ PropertyOrderAttribute( 4 ) ]
    [ TypeConverter( typeof( Converter_Round_Double ) )]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -2 ) ]
    [ PropertySvgAttribute( SvgId = "P8",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Eigensch")]
    public double Bettungsziffer
    {
      get { return m_bettungsziffer;  }
      set
      {
        m_bettungsziffer = value;
        // A positive value unlocks Zugfeder; zero or less clears Zugfeder through its setter and
        // locks the row. E.g. setting 0 makes Zugfeder false, which can raise PGDataChangedEvent
        // once there and once more below.
        if( m_bettungsziffer > 0 )
        {
          this.PropertyCommands["Zugfeder"].ReadOnly = false;
        }
        else
        {
          Zugfeder = false;
          this.PropertyCommands["Zugfeder"].ReadOnly = true;
        }
        if( PGDataChangedEvent != null && CommonData.EnablePGDataChange )
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Zugfeder",
                                   DescriptionId="Platte_Zugfeder_Desc",
                                   CategoryId = "Platte_Eigensch",
                                   CategoryOrder = 2 ) ]
    [ PropertyOrderAttribute( 5 ) ]
    [ TypeConverter( typeof( Converter_CheckBox ) ) ]
    [ Editor( typeof( Editor_CheckBox ), typeof( UITypeEditor ) ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Eigensch")]
    public bool Zugfeder
    {
      get { return m_zugfeder;  }
      set
      {
        m_zugfeder = value;
        if( PGDataChangedEvent != null && CommonData.EnablePGDataChange )
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Abminderungsfaktor",
                                   DescriptionId="Platte_Abminderungsfaktor_Desc",
                                   CategoryId = "Platte_Eigensch",
                                   CategoryOrder = 2 ) ]
	  [ PropertyOrderAttribute( 6 ) ]
    [ TypeConverter( typeof( Converter_Round_Double ) )]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -2 ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Eigensch")]
    public double Abminderungsfaktor
    {
      get { return m_abminderungsfaktor;  }
      set
      {
        m_abminderungsfaktor = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    // Ständ. (gk) und Verkehrslast (qk) werden in Berecheung einbezogen,
    // deshalb nicht im Palettendialog sichtbar
    [System.ComponentModel.Browsable( false )]
    public double Standige
    {
      get { return m_standige;  }
      set
      {
        m_standige = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    // Ständ. (gk) und Verkehrslast (qk) werden in Berecheung einbezogen,
    // deshalb nicht im Palettendialog sichtbar
    [System.ComponentModel.Browsable( false )]
    public double Verkehr
    {
      get { return m_verkehr;  }
      set
      {
        m_verkehr = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Rand_Oben_X",
                                   DescriptionId="Platte_Rand_Oben_X_Desc",
                                   CategoryId = "Platte_Bewehrung",
                                   CategoryOrder = 4 ) ]
	  [ PropertyOrderAttribute( 2 ) ]
    [ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P2",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Bewehrung")]
    public double Rand_Oben_X
    {
      get { return m_rand_oben_x;  }
      set
      {
        m_rand_oben_x = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Rand_Oben_Y",
                                   DescriptionId="Platte_Rand_Oben_Y_Desc",
                                   CategoryId = "Platte_Bewehrung",
                                   CategoryOrder = 4 ) ]
	  [ PropertyOrderAttribute( 3 ) ]
    [ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P3",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Bewehrung")]
    public double Rand_Oben_Y
    {
      get { return m_rand_oben_y;  }
      set
      {
        m_rand_oben_y = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Rand_Unten_X",
                                   DescriptionId="Platte_Rand_Unten_X_Desc",
                                   CategoryId = "Platte_Bewehrung",
                                   CategoryOrder = 4 ) ]
	  [ PropertyOrderAttribute( 4 ) ]
    [ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P4",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Bewehrung")]
    public double Rand_Unten_X
    {
      get { return m_rand_unten_x;  }
      set
      {
        m_rand_unten_x = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_Rand_Unten_Y",
                                   DescriptionId="Platte_Rand_Unten_Y_Desc",
                                   CategoryId = "Platte_Bewehrung",
                                   CategoryOrder = 4 ) ]
	  [ PropertyOrderAttribute( 5 ) ]
    [ TypeConverter( typeof( Converter_Dimension ) ) ]
    [ PropertyDecPlacesAttribute( DecimalPlaces = -3 ) ]
    [ PropertySvgAttribute( SvgId = "P5",
                            SvgEditable = true ) ]
    [System.ComponentModel.Browsable(true)]
    [System.ComponentModel.Category("Platte_Bewehrung")]
    public double Rand_Unten_Y
    {
      get { return m_rand_unten_y;  }
      set
      {
        m_rand_unten_y = value;
        if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
          PGDataChangedEvent();
      }
    }

    [ GlobalizedPropertyAttribute( DisplayNameId="Platte_PunktNr",
                                   DescriptionId="Platte_PunktNr_Desc",
                                   CategoryId = "Platte_Geom",
                                   CategoryOrder = 5 ) ]
	  [ TypeConverter( typeof( Converter_PointIndex) ) ]
    [ PropertyOrderAttribute( 1 ) ]
    [XmlIgnore]
    [ System.ComponentModel.Browsable( true ) ]
    [System.ComponentModel.Category("Platte_Geom")]
    public GeometryPoint Points
    {
      get { return m_geometry_point; }
      set { m_geometry_point = value; }
    }

    [System.ComponentModel.Browsable(false)]
    public int Actual_Material
    {
      get { return m_actual_material; }
      set
      {
        // Assigning the current value does nothing. A new in-range value is stored and announced;
        // an out-of-range one, e.g. 5 with four entries, stores -1 with no event, and the
        // MaterialList and MaterialID setters then fall back to GetFirstCorrectMaterial.
        if (m_actual_material != value)
        {
          if (value >= 0 && value < CommonData.Material_Collection.collection.Count)
          {
            m_actual_material = value;
            if (PGDataChangedEvent != null && CommonData.EnablePGDataChange)
              PGDataChangedEvent();
          }
          else
            m_actual_material = -1;
        }
      }
    }

    [ System.ComponentModel.Browsable( false ) ]
    [ XmlIgnore ]
    public int MaterialID
    {
      // Reads the MatID of the entry at the current index.
      get { return ((Console)((Material_Data)CommonData.Material_Collection).Collection[m_actual_material]).MatID; }
      set
      {
        // Maps an ID back to an index and writes the field directly, so neither the equality check
        // nor the change event of Actual_Material applies; an unknown ID falls back to the first
        // Stahlbeton entry.
        m_actual_material = ((Material_Data)CommonData.Material_Collection).GetMaterialIndexFromID(value);
        if (m_actual_material == -1)
          m_actual_material = GetFirstCorrectMaterial();
      }
    }

    [ System.ComponentModel.Browsable( false ) ]
    [ XmlIgnore ]
    public string strBeton
    {
      // Derived through Material_Data from the current index on each read; nothing is stored.
      get { return ((Material_Data)CommonData.Material_Collection).Get_strBeton_FromIndex( m_actual_material ); }
    }

    [ System.ComponentModel.Browsable( false ) ]
    [ XmlIgnore ]
    public bool Modify
    {
      get { return m_modify; }
      set 
      {
        // No change event is raised here; only the visibility of the Points row follows the flag.
        m_modify = value;
        if( m_modify )
          this.PropertyCommands["Points"].Visible = true;
        else
          this.PropertyCommands["Points"].Visible = false;
      }
    }

    /// <summary>
    /// Handler for the MaterialList button. It starts by sending input message 904, which
    /// StartInputFunction turns into code 42 with parameter 1024 + 904 = 1928.
    /// </summary>
    private void StartMaterialTable( object sender, EventArgs e )
    {
      StartInputFunction(904);
		
		  Collection_Data col = null;
		  // The dialog gets its own Collection_Data built from the shared collection; that
		  // collection only replaces the shared one on OK.
		  col = new Collection_Data( CommonData.Material_Collection );

		  // Both collections are indexed with the same i, so the new collection must keep the
		  // count and order of the shared one; each entry also forwards its parameter changes to
		  // UdateMaterialParams.
		  for (int i = 0; i < col.collection.Count; i++)
		  {
			  ((Console)col.collection[i]).MatID = ((Console)CommonData.Material_Collection.collection[i]).MatID;
			  ((Console)col.collection[i]).MaterialUsed = ((Console)CommonData.Material_Collection.collection[i]).MaterialUsed;
			  ((Console)col.collection[i]).ConsoleParamsChangedEvent += new ConsoleParamsChangedDelegate(UdateMaterialParams);
		  }

		  // The dialog opens with the current material selected.
		  myColection_UC dlg_mykatalog = new myColection_UC( col );
		  dlg_mykatalog.SelectListViewItem( Actual_Material );
      dlg_mykatalog.SetAGVisibility(false);

      // Alte CommonData-Einstellungen merken, wird evtl. benötigt
		  bool cd_changed_bak = CommonData.CommonDataChanged;
		  NA_FP_Norm_Enum cd_norm_bak = CommonData.Actual_Norm;
  		
  		// With a HelpIDUpdateEvent listener, help ID 7089 is passed through the event; without one
  		// it is written to CommonData and message 905 is sent. After the dialog the same split
  		// resets it, either as an event with 0 or as message 906.
  		if (HelpIDUpdateEvent != null)
  			HelpIDUpdateEvent(this, new HelpIDEventArgs(7089, false));
  		else
  		{
		  	CommonData.ActualHelpID = 7089;
		  	StartInputFunction(905);
  		}
  		DialogResult res = dlg_mykatalog.ShowDialog();
  		if (HelpIDUpdateEvent != null)
  			HelpIDUpdateEvent(this, new HelpIDEventArgs(0, true));
  		else
		  	StartInputFunction(906);

		  if( res == DialogResult.OK ) 
		  { 
			  // On OK the dialog's collection becomes the shared one, and MatID and MaterialUsed
			  // are copied back entry by entry with the same index.
			  CommonData.Material_Collection = dlg_mykatalog.collection_data;
			  for( int i = 0; i < dlg_mykatalog.collection_data.collection.Count; i++ )
			  {
				  ((Console)CommonData.Material_Collection.collection[i]).MatID = ((Console)dlg_mykatalog.collection_data.collection[i]).MatID;
				  ((Console)CommonData.Material_Collection.collection[i]).MaterialUsed = ((Console)dlg_mykatalog.collection_data.collection[i]).MaterialUsed;
			  }
		  }
		  else		// bei Catalog Abbruch im Data Catalog wird CommonData evtl. noch veraendert
		  {
			  // Only CommonDataChanged and Actual_Norm are put back from the saved values.
			  CommonData.CommonDataChanged = cd_changed_bak;
			  CommonData.Actual_Norm = cd_norm_bak;
		  }

		  // This block runs after OK and after cancel: IDs are renumbered in both cases, but a new
		  // selection is only taken on OK.
		  if( ((Material_Data)CommonData.Material_Collection).IsCorrectList() == true  )
		  {
			  CommonData.SetNewIDsForMaterials();
			  // Used below as an index into CommonData.Material_Collection.
			  int new_material = dlg_mykatalog.SelectedMaterial;
			  if( res == DialogResult.OK )
			  {
				  // A Stahlbeton selection is taken as it is; e.g. picking index 2 sends 2 to
				  // MaterialChangedEvent, or sets Actual_Material to 2 when no listener is
				  // attached.
				  if( ((Console)CommonData.Material_Collection.collection[new_material]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton )
				  {
					  if (MaterialChangedEvent != null)
						  MaterialChangedEvent(new_material);
					  else
						  Actual_Material = new_material;
				  }
				  else	// wenn in der Materialliste aber KEIN Stahlbeton
				  {
                      // For a non-Stahlbeton selection the current material is kept if it is still
                      // an in-range Stahlbeton index; otherwise the first Stahlbeton entry is
                      // used. The bounds tests come first, so the cast never indexes out of range.
                      if ( Actual_Material < 0 || Actual_Material >= CommonData.Material_Collection.collection.Count ||
                           ((Console)CommonData.Material_Collection.collection[Actual_Material]).MaterialType != NA_FP_Material_Type_Enum.Stahlbeton )
					  {
						  if (MaterialChangedEvent != null)
							  MaterialChangedEvent(GetFirstCorrectMaterial());
						  else
							  Actual_Material = GetFirstCorrectMaterial();
					  }
				  }
			  }
		  }
		  else		// wenn in der Materialliste KEIN Stahlbeton
		  {
			  ((Material_Data)CommonData.Material_Collection).InitMaterials();
			  // Index 0 is used directly, which matches what GetFirstCorrectMaterial returns after
			  // InitMaterials.
			  Actual_Material = 0;
		  }
			
		  // Unlike the setters, this also requires CommonData.CommonDataChanged, so nothing is
		  // raised while that flag is false, e.g. after a cancel that restored a false value.
		  if( PGDataChangedEvent != null && CommonData.CommonDataChanged == true && CommonData.EnablePGDataChange )
			  PGDataChangedEvent();
	  }
		
		/// <summary>
		/// Passes a parameter change from any entry of the dialog's collection on to
		/// MaterialParamsChangedEvent, with this plate as sender.
		/// </summary>
		private void UdateMaterialParams()
		{
			if( MaterialParamsChangedEvent != null )
				MaterialParamsChangedEvent(this, null);
		}


    /// <summary>
    /// Linear scan for the first Stahlbeton entry; for types [other, other, Stahlbeton, Stahlbeton]
    /// it returns 2. With none found it reinitialises the shared list, which affects every object
    /// reading CommonData.Material_Collection, and returns 0.
    /// </summary>
    public int GetFirstCorrectMaterial()
    {
      for (int i = 0; i < CommonData.Material_Collection.collection.Count; i++)
        if (((Console)CommonData.Material_Collection.collection[i]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton)
          return i;
      // Wenn keins vom Typ Stahlbeton zu finden ist
      // Init Standard-Materialliste und neuen Index (evtl. war Index vorher ungültig),
      // für die ersten drei Stoffe gilt: sie sind auf jeden Fall korrekt! 
      ((Material_Data)CommonData.Material_Collection).InitMaterials();
      return 0;
    }

		/// <summary>
		/// Button part 1 marks plus and PointIndexDec uses 2, so a single PointIndexChangedEvent
		/// listener can tell the direction; nothing happens while EditGeometry is false or no
		/// listener is attached.
		/// </summary>
		private void PointIndexInc(object sender, Property_Edit_EventArgs e)
		{
			e.m_ButtonPart = 1;
			if (PointIndexChangedEvent != null && EditGeometry )
				PointIndexChangedEvent(e);
		}
		
		private void PointIndexDec(object sender, Property_Edit_EventArgs e)
		{
			e.m_ButtonPart = 2;
			if (PointIndexChangedEvent != null && EditGeometry )
				PointIndexChangedEvent(e);
    }

    public int GetGeoPointCount()
    {
      return m_geometry_point.GeomPoints.Count;
    }

    public void ClearGeoPoints()
    {
      m_geometry_point.GeomPoints.Clear();
    }


    /// <summary>
    /// An out-of-range index returns false and leaves x and y untouched; e.g. with 4 points, index
    /// 4 or -1 fails and 3 is the last valid one.
    /// </summary>
    public bool GetGeoPoint(int index, ref double x, ref double y)
    {
      if (index >= 0 && index < m_geometry_point.GeomPoints.Count)
      {
        x = ((GeomPoint)m_geometry_point.GeomPoints[index]).m_punktX;
        y = ((GeomPoint)m_geometry_point.GeomPoints[index]).m_punktY;
        return true;
      }
      return false;
    }

    /// <summary>
    /// Uses the same bounds rule as GetGeoPoint, writes the point in place and raises no change
    /// event.
    /// </summary>
    public bool SetGeoPoint(int index, double x, double y)
    {
      if (index >= 0 && index < m_geometry_point.GeomPoints.Count)
      {
        ((GeomPoint)m_geometry_point.GeomPoints[index]).m_punktX = x;
        ((GeomPoint)m_geometry_point.GeomPoints[index]).m_punktY = y;
        return true;
      }
      return false;
    }

    /// <summary>
    /// Appends at the end, so the new point's index equals the old count; no change event is
    /// raised.
    /// </summary>
    public void AddGeoPoint(double x, double y)
    {
      GeomPoint point = new GeomPoint();
      point.m_punktX = x;
      point.m_punktY = y;
      m_geometry_point.GeomPoints.Add(point);
    }

    /// <summary>
    /// Maps the grid selection to a highlight index: the Points row gives the negated PointIndex,
    /// PointX or PointY the positive one, and any other row 0. E.g. PointIndex 3 gives -3 on Points
    /// and 3 on PointX. CommonData.HighlightPointIndex is only updated, and the event raised, when
    /// a listener exists and the value differs. A selection without a PropertyDescriptor, such as a
    /// category row, changes nothing.
    /// </summary>
    public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
    {
			int new_point_index = 0;
			if (e.NewSelection.PropertyDescriptor != null)
			{
				if (e.NewSelection.PropertyDescriptor.Name == "Points" ||
                    e.NewSelection.PropertyDescriptor.Name == "PointX" ||
                    e.NewSelection.PropertyDescriptor.Name == "PointY")
				{
					new_point_index = m_geometry_point.PointIndex;
					if( e.NewSelection.PropertyDescriptor.Name == "Points" )
						new_point_index = -m_geometry_point.PointIndex;
				}
				else
					new_point_index = 0;
				if( HighlightPointsChangedEvent != null &&
					new_point_index != CommonData.HighlightPointIndex )
				{
					CommonData.HighlightPointIndex = new_point_index;
					HighlightPointsChangedEvent(this, null);
				}
			}
    }
	
    /// <summary>
    /// Sends function code 42 with parameter 1024 + nummer; e.g. 906 becomes 1930.
    /// </summary>
    private void StartInputFunction( int nummer )	// from PologonUC.cs
    {
      int function_code = 42;
      int function_param = 1024 + nummer;
      Dormebex.Interfaces.Allg2000FC.SendFunctionMessage(function_code, function_param);
    }

    /// <summary>
    /// Only raises TakeOverEvent with null args; no values are copied here.
    /// </summary>
    public void TakeOver()
    {
      if( TakeOverEvent !=null )
        TakeOverEvent(this, null);
    }
   
    /// <summary>
    /// Also the target of the GeometryPoint's change event, and raises without the
    /// EnablePGDataChange check.
    /// </summary>
    public void PGDataChange()
    {
      if( PGDataChangedEvent !=null )
        PGDataChangedEvent();
    }
	}
}
