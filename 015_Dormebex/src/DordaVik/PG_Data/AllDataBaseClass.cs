/*
 * Holds a property-grid data object and flattens its browsable properties into lists of
 * DataBaseClass entries. FillPrivateArray and FillAllPrivateArray walk the type descriptor's
 * properties. They wrap each browsable value with its display-name id, SVG file and data kind, and
 * descend into tab pages, PG_BaseClass objects and arrays of them. The first list also drops
 * properties whose property command is hidden. SetObject writes an entry's value back by matching
 * the same id, UpdateAfterDeserialize rebuilds both lists because neither is serialized, and the
 * static strings are file-dialog filters.
 */
using System;
using System.IO;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel;
using System.Reflection;
using System.CodeDom;
using System.Xml.Serialization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.Interfaces;


namespace Dormebex.DordaVik.PG_Data
{
	public class AllDataBaseClass : DynamicTypeDescriptor
	{
		/// <summary>
		/// XmlSerializer requires a parameterless constructor; this one delegates with
		/// visibleQuickInput false, so the quick-input property is left out of dataobjects by
		/// default.
		/// </summary>
		public AllDataBaseClass() : this(false)
		{
		}

		/// <summary>
		/// Backing store for QuickInput_Data, created in the constructor with a reference to this
		/// object.
		/// </summary>
		private PG_QuickInput_Data m_Quick_Input_data;

		/// <summary>
		/// Entries for visible properties, filled by FillPrivateArray; it is marked XmlIgnore, so
		/// after deserialization it is only the empty list from the constructor until
		/// UpdateAfterDeserialize runs.
		/// </summary>
		[XmlIgnore]
		public ArrayList dataobjects;

		/// <summary>
		/// Entries for every property whose BrowsableAttribute is true, regardless of
		/// property-command visibility, filled by FillAllPrivateArray.
		/// </summary>
		[XmlIgnore]
		public ArrayList alldataobjects;

		public AllDataBaseClass(bool visibleQuickInput)
		{
			// Registers the command that FillPrivateArray reads for QuickInput_Data; the
			// visibleQuickInput value passed here decides whether that property reaches
			// dataobjects.
			PropertyCommands.Add(new PropertyCommand("QuickInput_Data", visibleQuickInput, false));

			dataobjects = new ArrayList();
			alldataobjects = new ArrayList();
			m_Quick_Input_data = new PG_QuickInput_Data(this);
		}

		/// <summary>
		/// Each filter has the form display text, pipe, pattern, as file dialogs expect. These are
		/// public static fields, not constants, so any code can reassign them at run time.
		/// </summary>
		public static string ALLDATABASECLASS_EXT											= "(*.adbc)|*.adbc";

		public static string WANDABSTURZHUELSENDATA_EXT               = "(*.wabsthue)|*.wabsthue";

		public static string WALLPARAMDATA_EXT               = "(*.wparam)|*.wparam";
		public static string WALLMASSIVDATA_EXT              = "(*.wsolid)|*.wsolid";
		public static string WALLSABDWITSCHDATA_EXT          = "(*.wsand)|*.wsand";
		public static string WALLSOKELDATA_EXT               = "(*.wbase)|*.wbase";
		public static string WALLVORSATZDATA_EXT             = "(*.wface)|*.wface";
	  public static string WALLMASSIVTRIMDATA_EXT          = "(*.wmtrimsolid)|*.wmtrimsolid";
	  public static string WALLSANDWITCHTRIMDATA_EXT       = "(*.wmtrimsand)|*.wmtrimsand";
	  public static string WALLDESIGNDATA_EXT              = "(*.wdesign)|*.wdesign";

		public static string FFBAUTEIL_STUETZE3_EXT                   = "(*.bautst3)|*.bautst3";

		public static string PREFAB_CONNECTION_CB_1_OUTER_EXT         = "(*.concb1o)|*.concb1o";
		public static string PREFAB_CONNECTION_CB_1_INNER_EXT         = "(*.concb1i)|*.concb1i";
		public static string PREFAB_CONNECTION_CB_2_OUTER_EXT         = "(*.concb2o)|*.concb2o";
		public static string PREFAB_CONNECTION_CB_2_INNER_EXT         = "(*.concb2i)|*.concb2i";
		public static string PREFAB_CONNECTION_CB_3_OUTER_EXT         = "(*.concb3o)|*.concb3o";
		public static string PREFAB_CONNECTION_CB_3_INNER_EXT         = "(*.concb3i)|*.concb3i";
		public static string PREFAB_CONNECTION_CB_4_EXT						    = "(*.concb4)|*.concb4";
		public static string PREFAB_CONNECTION_CF_C_EXT						    = "(*.concfc)|*.concfc";
		public static string PREFAB_CONNECTION_CF_CF_EXT						  = "(*.concfcf)|*.concfcf";

		public static string KOFERASTER_RASTER_EXT						        = "(*.coprast)|*.coprast";
		public static string KOFERASTER_AX_EXT						              = "(*.copax)|*.copax";

    public static string FFBEW2000_STABFORM_EXPFORM_13                     = "(*.expform13)|*.expform13";
    public static string FFBEW2000_STABFORM_EXPFORM_12                     = "(*.expform12)|*.expform12";
    public static string FFBEW2000_STABFORM_EXPFORM_24e                    = "(*.expform24e)|*.expform24e";
    public static string FFBEW2000_STABFORM_EXPFORM_24f                    = "(*.expform24f)|*.expform24f";
    public static string FFBEW2000_STABFORM_EXPFORM_15                     = "(*.expform15)|*.expform15";
    public static string FFBEW2000_STABFORM_EXPFORM_16_1                   = "(*.expform16_1)|*.expform16_1";
    public static string FFBEW2000_STABFORM_EXPFORM_16_2                   = "(*.expform16_2)|*.expform16_2";
    public static string FFBEW2000_STABFORM_EXPFORM_17                     = "(*.expform17)|*.expform17";
    public static string FFBEW2000_STABFORM_EXPFORM_21                     = "(*.expform21)|*.expform21";
    public static string FFBEW2000_STABFORM_EXPFORM_1                      = "(*.expform1)|*.expform1";
    public static string FFBEW2000_STABFORM_EXPFORM_27                     = "(*.expform27)|*.expform27";
    public static string FFBEW2000_STABFORM_EXPFORM_4                      = "(*.expform4)|*.expform4";
    public static string FFBEW2000_STABFORM_EXPFORM_2                      = "(*.expform2)|*.expform2";
    public static string FFBEW2000_STABFORM_EXPFORM_18                     = "(*.expform18)|*.expform18";
    public static string FFBEW2000_STABFORM_EXPFORM_19                     = "(*.expform19)|*.expform19";
    public static string FFBEW2000_STABFORM_FREI_1                         = "(*.frei_1)|*.frei_1";
    public static string FFBEW2000_STABFORM_FREI_2                         = "(*.frei_2)|*.frei_2";
    public static string FFBEW2000_STABFORM_FLAECHE                        = "(*.flaeche)|*.flaeche";
    public static string FFBEW2000_STABFORM_KREIS                          = "(*.kreis)|*.kreis";
    public static string FFBEW2000_STABFORM_EXPFORM26                      = "(*.expform26)|*.expform26";
    public static string FFBEW2000_STABFORM_EXPFORM20                      = "(*.expform20)|*.expform20";
    public static string FFBEW2000_STABFORM_EXPFORM51                      = "(*.expform51)|*.expform51";
    public static string FFBEW2000_STABFORM_EXPFORM52                      = "(*.expform52)|*.expform52";
    public static string FFBEW2000_STABFORM_EXPFORM25                      = "(*.expform25)|*.expform25";

    public static string CIRCULAR_AREA_REINF_CIRCLE                        = "(*.circlernf)|*.circlernf";
    public static string CIRCULAR_AREA_REINF_SPIRAL                        = "(*.spiralrnf)|*.spiralrnf";

		public static string REINF_GROUP_DEF                                   = "(*.reinfgrp)|*.reinfgrp";

		public static string FEM_PLT_EXT_PLATTE																= "(*.femplt_plt)|*.femplt_plt";
		public static string FEM_PLT_EXT_WAND             										= "(*.femplt_wnd)|*.femplt_wnd";
		public static string FEM_PLT_EXT_STUETZE             									= "(*.femplt_stz)|*.femplt_stz";
		public static string FEM_PLT_EXT_UNTERZUG             								= "(*.femplt_unt)|*.femplt_unt";
		public static string FEM_PLT_EXT_AUSSPARUNG														= "(*.femplt_aus)|*.femplt_aus";
		public static string FEM_PLT_EXT_DICKENBEREICH												= "(*.femplt_dck)|*.femplt_dck";
		public static string FEM_PLT_EXT_BETTUNGSBEREICH											= "(*.femplt_bet)|*.femplt_bet";
		public static string FEM_PLT_EXT_BEWEHRUNGSBEREICH										= "(*.femplt_bew)|*.femplt_bew";
		public static string FEM_PLT_EXT_TRAGRICHTUNGSBEREICH									= "(*.femplt_trg)|*.femplt_trg";
		public static string FEM_PLT_EXT_PUNKTLAST														= "(*.femplt_ptl)|*.femplt_ptl";
		public static string FEM_PLT_EXT_LINIENLAST														= "(*.femplt_lnl)|*.femplt_lnl";
		public static string FEM_PLT_EXT_FLAECHENLAST													= "(*.femplt_fll)|*.femplt_fll";
		public static string FEM_PLT_EXT_TEMPERATURLAST												= "(*.femplt_tpl)|*.femplt_tpl";
		public static string FEM_PLT_EXT_FENETZ					        						  = "(*.femplt_net)|*.femplt_net";


    /// <summary>
    /// Default filter for this object's files; it is a public field, so callers can replace it with
    /// one of the strings above, and XmlIgnore keeps it out of the stored data.
    /// </summary>
    [XmlIgnore]
    public string FavoritFileExtension = ALLDATABASECLASS_EXT;


    /// <summary>
    /// Carries PropertyOrder -1000 and the display-name id IDS_QUICK_INPUT from a local string
    /// table; the setter lets callers replace the instance the constructor made.
    /// </summary>
    [XmlIgnore]
    [Browsable(true)]
    [PropertyOrder(-1000)]
    [GlobalizedProperty(DisplayNameId = "IDS_QUICK_INPUT", LocalStringTable = true)]
    public PG_QuickInput_Data QuickInput_Data
    {
      get
      {
        return m_Quick_Input_data;
      }
      set
      {
        m_Quick_Input_data = value;
      }
    }

		/// <summary>
		/// The base version does nothing; subclasses override it to wire their own handlers.
		/// </summary>
		public virtual void InitDataClassDelegats()
		{
		}

    /// <summary>
    /// Builds the path from the user path, creating that directory first if it is missing. Because
    /// it uses the runtime type name, a subclass WallData gets &lt;usr&gt;\WallData_NQI.xml, so
    /// each subclass has its own file.
    /// </summary>
    public virtual string InitNQIFileName()
    {
      string path = NemAll_FileAccess.GetUSRPath();
      if (!Directory.Exists(path))
      {
        Directory.CreateDirectory(path);
      }

      path = path + "\\" + this.GetType().Name + "_NQI.xml";
      return path;
    }

    /// <summary>
    /// Clears dataobjects first, so repeated calls do not duplicate entries. A property is kept
    /// only if its first BrowsableAttribute is true and, for a DynamicPropertyDescriptor whose
    /// instance has a property command of the same name, that command is visible.
    /// </summary>
    public virtual void FillPrivateArray()
		{
			this.dataobjects.Clear();
			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this);
			foreach (PropertyDescriptor pd in pdc)
			{
				// Starts false, so a property with no BrowsableAttribute in its collection is
				// excluded.
				bool b = false;
				foreach (Attribute attr in pd.Attributes)
				{
					Type type = attr.GetType();
					if (type.Equals(typeof(BrowsableAttribute)))
					{
						b = ((BrowsableAttribute) attr).Browsable;
						break;
					}
				}

        // Example: with the default constructor, QuickInput_Data is Browsable(true) but its
        // command was added with false. If its descriptor is a DynamicPropertyDescriptor, b
        // becomes false and the property appears only in alldataobjects.
        if (b && pd.GetType() == typeof(DynamicPropertyDescriptor))
        {
          string name = pd.Name;
          // The command is looked up on the descriptor's Instance rather than on this object, so a
          // property that belongs to another descriptor is checked against that descriptor's own
          // command list.
          PropertyCommand q = ((DynamicPropertyDescriptor) pd).Instance.PropertyCommands[name];

          if (q != null)
          {
            b = ((PropertyCommand) q).Visible;
          }
        }

				if (b)
				{
          DataBaseClass dataobject = new DataBaseClass();

					// Starts with the raw property name; a GlobalizedPropertyAttribute below
					// replaces it with its display-name id, the same key SetObject matches on.
					dataobject.DataBaseClass_NameID = pd.Name;

          #region ISvgCommand
          // An SVG command registered under the property name is attached, so the entry's SVG
          // getters read from it instead of the stored fields.
          if (base.SvgCommands[pd.Name] != null)
          {
            dataobject.SvgCommand = base.SvgCommands[pd.Name];
          }
          #endregion

          // There is no break here: if several matching attributes exist, the last one encountered
          // wins.
          foreach (Attribute attr in pd.Attributes)
					{
						Type type = attr.GetType();
						if (type.Equals(typeof(GlobalizedPropertyAttribute)))
						{
							dataobject.DataBaseClass_NameID = ((GlobalizedPropertyAttribute) attr).DisplayNameId;
							dataobject.DataBaseClass_LocalStringTable = ((GlobalizedPropertyAttribute) attr).LocalStringTable;
						}
						else if (type.Equals(typeof(PropertySvgAttribute)))
						{
							dataobject.DataBaseClass_SvgFile = ((PropertySvgAttribute) attr).ActiveSvgFile;
						}
					}
					// Reads the live value; the branches below tag its kind and recurse so that
					// nested objects build their own lists too. Any other value keeps the
					// DataType.TabPage kind set by the DataBaseClass constructor.
					dataobject.DataBaseClass_Datobject = pd.GetValue(this);

					if (dataobject.DataBaseClass_Datobject is PropertyTabPagesBaseClass)
					{
						dataobject.DataBaseClass_Type = DataType.TabPages;
						PropertyTabPagesBaseClass tabpages = (PropertyTabPagesBaseClass) dataobject.DataBaseClass_Datobject;
						tabpages.FillPrivateArray();
					}
					else if (dataobject.DataBaseClass_Datobject is PG_BaseClass)
					{
						dataobject.DataBaseClass_Type = DataType.PG_Object;
						PG_BaseClass baseclass = (PG_BaseClass) dataobject.DataBaseClass_Datobject;
						baseclass.DialogUpdate = true;
						baseclass.FillPrivateArray(null);
					}
					else if (dataobject.DataBaseClass_Datobject is Array)
					{
						dataobject.DataBaseClass_Type = DataType.PG_ArrayObject;
						for (int i = 0; i < dataobject.Get_ArrayObjectCount(); i++)
						{
							dataobject.Get_ArrayObject(i).FillPrivateArray(null);
							dataobject.Get_ArrayObject(i).DialogUpdate = true;
						}
					}
					this.dataobjects.Add(dataobject);
				}
			}
		}

    /// <summary>
    /// Runs the same walk as FillPrivateArray but fills alldataobjects. It skips the
    /// property-command visibility check, attaches no SVG commands and calls the
    /// FillAllPrivateArray variants on nested objects, so it lists every property whose
    /// BrowsableAttribute is true.
    /// </summary>
    public virtual void FillAllPrivateArray()
		{
			this.alldataobjects.Clear();

			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this);
			foreach (PropertyDescriptor pd in pdc)
			{
				bool b = false;
				foreach (Attribute attr in pd.Attributes)
				{
					Type type = attr.GetType();
					if (type.Equals(typeof(BrowsableAttribute)))
					{
						b = ((BrowsableAttribute) attr).Browsable;
						break;
					}
				}

				if (b)
				{
          DataBaseClass dataobject = new DataBaseClass();
					dataobject.DataBaseClass_NameID = pd.Name;

					foreach (Attribute attr in pd.Attributes)
					{
						Type type = attr.GetType();
						if (type.Equals(typeof(GlobalizedPropertyAttribute)))
						{
							dataobject.DataBaseClass_NameID = ((GlobalizedPropertyAttribute) attr).DisplayNameId;
							dataobject.DataBaseClass_LocalStringTable = ((GlobalizedPropertyAttribute) attr).LocalStringTable;
						}
						else if (type.Equals(typeof(PropertySvgAttribute)))
						{
							dataobject.DataBaseClass_SvgFile = ((PropertySvgAttribute) attr).ActiveSvgFile;
						}
					}
					dataobject.DataBaseClass_Datobject = pd.GetValue(this);

					if (dataobject.DataBaseClass_Datobject is PropertyTabPagesBaseClass)
					{
						dataobject.DataBaseClass_Type = DataType.TabPages;
						PropertyTabPagesBaseClass tabpages = (PropertyTabPagesBaseClass) dataobject.DataBaseClass_Datobject;
						tabpages.FillAllPrivateArray();
					}
					else if (dataobject.DataBaseClass_Datobject is PG_BaseClass)
					{
						dataobject.DataBaseClass_Type = DataType.PG_Object;
						PG_BaseClass baseclass = (PG_BaseClass) dataobject.DataBaseClass_Datobject;
						baseclass.DialogUpdate = true;
						baseclass.FillAllPrivateArray(null);
					}
					else if (dataobject.DataBaseClass_Datobject is Array)
					{
						dataobject.DataBaseClass_Type = DataType.PG_ArrayObject;
						for (int i = 0; i < dataobject.Get_ArrayObjectCount(); i++)
						{
							dataobject.Get_ArrayObject(i).FillAllPrivateArray(null);
							dataobject.Get_ArrayObject(i).DialogUpdate = true;
						}
					}

					this.alldataobjects.Add(dataobject);
				}
			}
		}

		/// <summary>
		/// Writes dataobject's value into every property whose id equals DataBaseClass_NameID. The
		/// id is computed as in the fill methods: the display-name id if a
		/// GlobalizedPropertyAttribute is present, else the name. No match leaves this object
		/// unchanged, Browsable is not checked, and a null NameID throws NullReferenceException.
		/// </summary>
		public void SetObject(DataBaseClass dataobject)
		{
			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this);
			foreach (PropertyDescriptor pd in pdc)
			{
				string namid = pd.Name;
				foreach (Attribute attr in pd.Attributes)
				{
					Type type = attr.GetType();
					if (type.Equals(typeof(GlobalizedPropertyAttribute)))
					{
						namid = ((GlobalizedPropertyAttribute) attr).DisplayNameId;
					}
				}
				if (dataobject.DataBaseClass_NameID.Equals(namid))
				{
					pd.SetValue(this, dataobject.DataBaseClass_Datobject);
				}
			}
		}

    /// <summary>
    /// Rebuilds both lists, which XmlIgnore keeps out of the stored data, and returns this so the
    /// call can be chained on a freshly deserialized object.
    /// </summary>
    public virtual AllDataBaseClass UpdateAfterDeserialize()
    {
      FillPrivateArray();
      FillAllPrivateArray();

      return this;
    }

    #region ISerialized 
    /// <summary>
    /// The base version hands back this object itself as the thing to serialize; subclasses can
    /// override it to supply another object.
    /// </summary>
    public virtual AllDataBaseClass GetSerializedClass()
    {
	    return this;
    }

	  /// <summary>
	  /// The base version returns the deserialized argument unchanged and ignores this instance.
	  /// </summary>
	  public virtual AllDataBaseClass SetSerializedClass(AllDataBaseClass class_obj)
    {
      return class_obj; 
    }
    #endregion
	}
}
