/*
 * Holds the property-grid models for a layout category of precast unit types and for a caption
 * cell key. CatElementTypes keeps one flag per unit type in three groups. Setting any flag to true
 * clears every flag of the other two groups and then runs a data exchange, so only one group can
 * hold true flags at a time, while several flags in the same group may be on together. CaptionKey
 * stores a path, a file number and an entry number, and Converter_CaptionKey turns it to and from
 * text such as "8/18 (Standard)". CaptionCellGeneral exposes one such key, and CaptionCellEntry
 * wraps a CaptionCellGeneral as its cell.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Drawing.Design;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Interfaces;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
  /// <summary>
  /// Each settable flag belongs to one of three groups, numbered 0, 1 and 2, and passes that number
  /// to applyCategoryBehaviour. The group follows the CategoryId in the flag's attributes, so a new
  /// flag must use the group number matching its category.
  /// </summary>
  public class CatElementTypes : LayoutCategory
  {
    /// <summary>
    /// Backing fields for the settable flags. applyCategoryBehaviour writes them directly rather
    /// than through the setters, so clearing one group never starts another clearing pass.
    /// </summary>
    private bool m_bHalfFloor,
      m_bSolidFloor, m_bHollowPlankUnits, m_bPrestrHollowCoreElem, m_bTTSlab,
      m_bBubbleSlab, m_bSteelSectionSlab, m_bDoubleWall, m_bSolidWall,
      m_bSteelSectionWall, m_bWallPanel,
      m_bSpuColumn, m_bSpuFoundation, m_bSpuBeam,
      m_bSpuBinder, m_bSpuStair, m_bSpuWall, m_bSpuSlab, m_bSpuOther;

    /// <summary>
    /// Gives the base the catalogue's resource manager before the grid reads any of the globalized
    /// display ids.
    /// </summary>
    public CatElementTypes ()
    {
      ResourceManager = Resources.ResourceManager;
    }

    /// <summary>
    /// Every settable flag follows this pattern: store the value, then enforce group exclusivity
    /// only when the value is true. Clearing a flag leaves the other groups untouched and runs no
    /// data exchange.
    /// </summary>
    [PropertyOrder (0), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701476", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool HalfFloor
    {
      get { return m_bHalfFloor; }
      set
      {
        m_bHalfFloor = value;
        // Assigning true again to a flag that is already true still clears the other groups and
        // repeats the data exchange.
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (1), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701477", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SolidFloor
    {
      get { return m_bSolidFloor; }
      set
      {
        m_bSolidFloor = value;
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (2), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701478", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool HollowPlankUnits
    {
      get { return m_bHollowPlankUnits; }
      set
      {
        m_bHollowPlankUnits = value;
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (3), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701479", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool PrestrHollowCoreElem
    {
      get { return m_bPrestrHollowCoreElem; }
      set
      {
        m_bPrestrHollowCoreElem = value;
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (4), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701966", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool TTSlab
    {
      get { return m_bTTSlab; }
      set
      {
        m_bTTSlab = value;
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (5), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9700610", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool BubbleSlab
    {
      get { return m_bBubbleSlab; }
      set
      {
        m_bBubbleSlab = value;
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (6), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9700161", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SteelSectionSlab
    {
      get { return m_bSteelSectionSlab; }
      set
      {
        m_bSteelSectionSlab = value;
        if (value == true)
          applyCategoryBehaviour (0);
      }
    }

    [PropertyOrder (7), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701480", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool BrickFloor
    {
      // Has no setter and always returns false, so the grid shows it as a fixed, unchecked box. No
      // field backs it and applyCategoryBehaviour never touches it.
      get { return false; }
    }

    [PropertyOrder (8), GlobalizedProperty (CategoryId = "9700616", CategoryOrder = 1, DisplayNameId = "9701481", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool AeratedConcrSlab
    {
      get { return false; }
    }

    /// <summary>
    /// Walls start here, as group 1. A true value clears the group 0 and group 2 flags but keeps
    /// the other wall flags.
    /// </summary>
    [PropertyOrder (0), GlobalizedProperty (CategoryId = "9700617", CategoryOrder = 2, DisplayNameId = "9701482", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool DoubleWall
    {
      get { return m_bDoubleWall; }
      set
      {
        m_bDoubleWall = value;
        if (value == true)
          applyCategoryBehaviour (1);
      }
    }

    [PropertyOrder (1), GlobalizedProperty (CategoryId = "9700617", CategoryOrder = 2, DisplayNameId = "9701483", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SolidWall
    {
      get { return m_bSolidWall; }
      set
      {
        m_bSolidWall = value;
        if (value == true)
          applyCategoryBehaviour (1);
      }
    }

    [PropertyOrder (2), GlobalizedProperty (CategoryId = "9700617", CategoryOrder = 2, DisplayNameId = "9700162", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SteelSectionWall
    {
      get { return m_bSteelSectionWall; }
      set
      {
        m_bSteelSectionWall = value;
        if (value == true)
          applyCategoryBehaviour (1);
      }
    }

    [PropertyOrder (3), GlobalizedProperty (CategoryId = "9700617", CategoryOrder = 2, DisplayNameId = "9700112", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool WallPanel
    {
      get { return m_bWallPanel; }
      set
      {
        m_bWallPanel = value;
        if (value == true)
          applyCategoryBehaviour (1);
      }
    }

    [PropertyOrder (4), GlobalizedProperty (CategoryId = "9700617", CategoryOrder = 2, DisplayNameId = "9701484", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool BrickWall
    {
      // Read-only and always false, like BrickFloor in the first group.
      get { return false; }
    }

    [PropertyOrder (5), GlobalizedProperty (CategoryId = "9700617", CategoryOrder = 2, DisplayNameId = "9701485", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool AeratedConcrWall
    {
      get { return false; }
    }

    /// <summary>
    /// Group 2 starts here. It has eight flags, and a true value clears all seven settable group 0
    /// flags and all four group 1 flags.
    /// </summary>
    [PropertyOrder (0), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700611", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuColumn
    {
      get { return m_bSpuColumn; }
      set
      {
        m_bSpuColumn = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (1), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700612", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuFoundation
    {
      get { return m_bSpuFoundation; }
      set
      {
        m_bSpuFoundation = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (2), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700613", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuBeam
    {
      get { return m_bSpuBeam; }
      set
      {
        m_bSpuBeam = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (3), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700614", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuBinder
    {
      get { return m_bSpuBinder; }
      set
      {
        m_bSpuBinder = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (4), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700615", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuStair
    {
      get { return m_bSpuStair; }
      set
      {
        m_bSpuStair = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (5), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700002", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuWall
    {
      get { return m_bSpuWall; }
      set
      {
        m_bSpuWall = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (6), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700001", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuSlab
    {
      get { return m_bSpuSlab; }
      set
      {
        m_bSpuSlab = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    [PropertyOrder (7), GlobalizedProperty (CategoryId = "9702017", CategoryOrder = 3, DisplayNameId = "9700428", DescriptionId = "9700429"), Editor (typeof (Dormebex.UITypeEditors.Editor_CheckBox), typeof (UITypeEditor)), TypeConverter (typeof (Dormebex.TypeConverters.Converter_CheckBox))]
    public bool SpuOther
    {
      get { return m_bSpuOther; }
      set
      {
        m_bSpuOther = value;
        if (value == true)
          applyCategoryBehaviour (2);
      }
    }

    /// <summary>
    /// The mode is the group that stays as it is, and the other two groups are forced to false. For
    /// example, setting SpuBeam to true calls this with 2: the first two blocks run and clear the
    /// floor and wall fields, and the third is skipped, so SpuColumn or SpuStair keep their values.
    /// A mode outside 0 to 2 would clear all three groups.
    /// </summary>
    private void applyCategoryBehaviour (int mode)
    {
      if (mode != 0)
      {
        m_bHalfFloor = false;
        m_bSolidFloor = false;
        m_bHollowPlankUnits = false;
        m_bPrestrHollowCoreElem = false;
        m_bTTSlab = false;
        m_bBubbleSlab = false;
        m_bSteelSectionSlab = false;
      }
      if (mode != 1)
      {
        m_bDoubleWall = false;
        m_bSolidWall = false;
        m_bSteelSectionWall = false;
        m_bWallPanel = false;
      }
      if (mode != 2)
      {
        m_bSpuColumn = false;
        m_bSpuFoundation = false;
        m_bSpuBeam = false;
        m_bSpuBinder = false;
        m_bSpuStair = false;
        m_bSpuWall = false;
        m_bSpuSlab = false;
        m_bSpuOther = false;
      }

      // Runs only after all the clearing is done, so the exchange sees the final state of every
      // flag. It runs even when the other groups were already all false.
      LayoutCategory.doDataExchange(-1, -1);
    }
  }

  /// <summary>
  /// Pairs each DormerioPath value with a display text from the resource catalogue. Both calls
  /// share one id, and each passes its own default text and a distinct number.
  /// </summary>
  internal class Converter_DormerioPath : Converter_EnumString
  {
    public Converter_DormerioPath ()
      : base (typeof (DormerioPath))
    {
      int id = 9701951;

      addPair (DormerioPath.Standard, Resources.getStringCatalog (id, "Standard", 1));
      addPair (DormerioPath.Office, Resources.getStringCatalog (id, "Büro", 2));
    }
  }

  public class CaptionCellGeneral : CellID
  {
    /// <summary>
    /// Starts with a default key, so Key is not null unless a caller later assigns null.
    /// </summary>
    public CaptionCellGeneral ()
    {
      m_Key = new CaptionKey ();
      ResourceManager = Resources.ResourceManager;
    }

    /// <summary>
    /// Because it derives from ExpandableObjectConverter, the grid can show the key both as one
    /// line of text and as its separate sub-properties.
    /// </summary>
    class Converter_CaptionKey : ExpandableObjectConverter
    {
      public Converter_CaptionKey ()
      {
      }

      /// <summary>
      /// A false result tells the grid not to rebuild the key from its sub-property values. Edits
      /// to Path, File or Entry are therefore made on the existing key object.
      /// </summary>
      public override bool GetCreateInstanceSupported (System.ComponentModel.ITypeDescriptorContext context)
      {
        return false;
      }

      public override object CreateInstance (System.ComponentModel.ITypeDescriptorContext context, IDictionary propertyValues)
      {
        // A new key starts at file 8 and entry 18, so any value not given in the dictionary keeps
        // that default.
        CaptionCellGeneral.CaptionKey key = new CaptionCellGeneral.CaptionKey ();

        // Path must be in the dictionary as a DormerioPath, because the cast has no fallback. File
        // and Entry are optional.
        key.Path = (DormerioPath)propertyValues["Path"];
        // The plain File setter is used here, not FileDormerio, so the order of these assignments
        // never resets the entry.
        if (propertyValues.Contains ("File"))
          key.File = (int)propertyValues["File"];
        // The Dormerio variants are read after the plain ones, so when both are given, FileDormerio
        // and EntryDormerio win.
        if (propertyValues.Contains ("FileDormerio"))
          key.File = (int)propertyValues["FileDormerio"];
        if (propertyValues.Contains ("Entry"))
          key.Entry = (int)propertyValues["Entry"];
        if (propertyValues.Contains ("EntryDormerio"))
          key.Entry = (int)propertyValues["EntryDormerio"];

        return key;
      }

      public override bool CanConvertFrom (
        System.ComponentModel.ITypeDescriptorContext context,
        Type sourceType)
      {
        if (sourceType == typeof (string))
          return true;
        return false;
      }

      public override bool CanConvertTo (
        System.ComponentModel.ITypeDescriptorContext context,
        Type destinationType)
      {
        if (destinationType == typeof (string))
          return true;
        return false;
      }

      /// <summary>
      /// Returns the trimmed text in front of the separator. An empty or blank piece, such as the
      /// one in "/18 (Standard)", throws FormatException.
      /// </summary>
      private string getCheckedValue (string text, int index)
      {
        string sTmp = text.Substring (0, index);
        sTmp = sTmp.Trim ();
        if (sTmp == string.Empty)
          throw new FormatException ();

        return sTmp;
      }

      /// <summary>
      /// Finds only the first occurrence of the separator. A missing separator is reported as
      /// FormatException, the same as an empty piece.
      /// </summary>
      private int getCheckedIndex (string text, char lookFor)
      {
        int nIndex = text.IndexOf (lookFor);
        if (nIndex == -1)
          throw new FormatException ();
        return nIndex;
      }

      public override object ConvertFrom (
        System.ComponentModel.ITypeDescriptorContext context,
        System.Globalization.CultureInfo culture,
        object value)
      {
        // to convert from string: "File/Entry (Path)" e.g.: "8 / 18 (Standard)"
        if (value is string)
        {
          // Trace for "8 / 18 (Standard)": '/' is at 2, so "8 " trims to "8" and gives file 8. The
          // rest is " 18 (Standard)", where '(' is at 4, so " 18 " gives entry 18. Then
          // "Standard)" has ')' at 8 and gives "Standard".
          string sText = (string)value;

          int nIndex = getCheckedIndex (sText, '/');
          string sTmp = getCheckedValue (sText, nIndex);
          // Int32.Parse uses the current culture, not the culture argument. Non-numeric text
          // throws FormatException, and a number too large for int throws OverflowException.
          int nFile = Int32.Parse (sTmp);

          sText = sText.Substring (nIndex + 1);

          nIndex = getCheckedIndex (sText, '(');
          sTmp = getCheckedValue (sText, nIndex);
          int nEntry = Int32.Parse (sTmp);

          sText = sText.Substring (nIndex + 1);

          // Any text after the closing ')' is ignored.
          nIndex = getCheckedIndex (sText, ')');
          sTmp = getCheckedValue (sText, nIndex);

          // The path text is parsed by whatever converter TypeDescriptor returns for DormerioPath,
          // so accepted names depend on that converter.
          DormerioPath eDormerioPath =
            (DormerioPath)TypeDescriptor.GetConverter (typeof (DormerioPath)).
                      ConvertFromString (sTmp);

          CaptionCellGeneral.CaptionKey key = new CaptionCellGeneral.CaptionKey ();

          key.File = nFile;
          key.Entry = nEntry;
          key.Path = eDormerioPath;

          return key;
        }
        // Types other than string are passed to the base conversion.
        return base.ConvertFrom (context, culture, value);
      }

      public override object ConvertTo (
        System.ComponentModel.ITypeDescriptorContext context,
        System.Globalization.CultureInfo culture,
        object value,
        Type destType)
      {
        if (
          (destType == typeof (string)) &&
          (value is CaptionCellGeneral.CaptionKey)
          )
        {
          CaptionCellGeneral.CaptionKey key = (CaptionCellGeneral.CaptionKey)value;
          // Writes no spaces around '/', giving for example "8/18 (Standard)". ConvertFrom trims
          // each piece, so this output reads back to the same key.
          return
            key.File.ToString () + "/" +
            key.Entry.ToString () + " (" +
            TypeDescriptor.GetConverter (typeof (DormerioPath)).ConvertToString (key.Path) + ")";
        }
        return base.ConvertTo (context, culture, value, destType);
      }
    }

    /// <summary>
    /// Path, File and Entry live in plain fields. FileDormerio and EntryDormerio are second views
    /// of the same file and entry fields, each with its own editor.
    /// </summary>
    [TypeConverter (typeof (CaptionCellGeneral.Converter_CaptionKey))]
    public class CaptionKey : DynamicTypeDescriptor, IEnumeration
    {
      private DormerioPath m_Path;
      private int m_File,
                  m_Entry;
      private bool m_bInDormerio;

      public CaptionKey ()
      {
        // Defaults: Standard path, file 8, entry 18. The File and Entry setters used here never
        // reset anything.
        m_Path = DormerioPath.Standard;
        File = 8;
        Entry = 18;

        // The flag is read once, here. It decides which pair of properties the commands below
        // enable: either File and Entry, or FileDormerio and EntryDormerio. The two pairs are always
        // set the opposite way to each other.
        m_bInDormerio = Dormebex.Interfaces.mallpl.IsDormerioStartDone ();

        ResourceManager = Resources.ResourceManager;
        PropertyCommands.Add (new PropertyCommand ("File", !m_bInDormerio, m_bInDormerio));
        PropertyCommands.Add (new PropertyCommand ("FileDormerio", m_bInDormerio, !m_bInDormerio));
        PropertyCommands.Add (new PropertyCommand ("Entry", !m_bInDormerio, m_bInDormerio));
        PropertyCommands.Add (new PropertyCommand ("EntryDormerio", m_bInDormerio, !m_bInDormerio));

        // Validation commands are registered only for File and Entry, not for the FileDormerio and
        // EntryDormerio views of the same values.
        PropertyValidationCommands.Add (new PropertyValidationCommand ("File", true, 0, true, 67));
        PropertyValidationCommands.Add (new PropertyValidationCommand ("Entry", true, 0, true, 128));
      }

      [PropertyOrder (0), GlobalizedProperty (DisplayNameId = "9700426_1", DescriptionId = "9700426_2")]
      public DormerioPath Path
      {
        get { return m_Path; }
        set
        {
          // Assigning the current path does nothing, so it never triggers the reset below.
          if (m_Path != value)
          {
            m_Path = value;
            // Inside Dormerio the old file and entry numbers belong to the previous path, so both
            // are reset to 0. Outside Dormerio they are kept.
            if (m_bInDormerio)
            {
              m_File = 0;
              m_Entry = 0;
            }
          }
        }
      }

      [PropertyOrder (1), GlobalizedProperty (DisplayNameId = "9700343_1", DescriptionId = "9700343_2")]
      public int File
      {
        get { return m_File; }
        set
        {
          m_File = value;
        }
      }

      [PropertyOrder (2), Editor (typeof (Editor_LabelStyleFile), typeof (UITypeEditor)), TypeConverter (typeof (Converter_LabelStyleFile)), GlobalizedProperty (DisplayNameId = "9700343_1", DescriptionId = "9700343_2")]
      public int FileDormerio
      {
        get { return m_File; }
        set
        {
          // A different file number resets the entry to 0, because an entry number is only
          // meaningful within its file. Assigning the same number keeps the entry.
          if (m_File != value)
          {
            m_File = value;
            m_Entry = 0;
          }
        }
      }

      [PropertyOrder (3), GlobalizedProperty (DisplayNameId = "9700424_1", DescriptionId = "9700424_2")]
      public int Entry
      {
        // Entry and EntryDormerio read and write the same field without any side effect, so they
        // differ only in how the grid edits them.
        get { return m_Entry; }
        set { m_Entry = value; }
      }

      [PropertyOrder (4), Editor (typeof (Editor_LabelStyleEntry), typeof (UITypeEditor)), TypeConverter (typeof (Converter_LabelStyleEntry)), GlobalizedProperty (DisplayNameId = "9700424_1", DescriptionId = "9700424_2")]
      public int EntryDormerio
      {
        get { return m_Entry; }
        set { m_Entry = value; }
      }

      /**
       * converts the key to a printable string
       */
      public override string ToString ()
      {
        // Goes through Converter_CaptionKey, so the default key prints as "8/18 (Standard)", the
        // format ConvertFrom reads.
        return TypeDescriptor.GetConverter (typeof (CaptionCellGeneral.CaptionKey)).ConvertToString (this);
      }

      #region IEnumeration Members
      public virtual DormerioPath getDormerioPath ()
      {
        return Path;
      }

      public virtual int getFileNr ()
      {
        // Returns the shared file field, so it also reflects values set through FileDormerio.
        return File;
      }
      #endregion
    } //  public class CaptionKey

    [PropertyOrder (5), TypeConverter (typeof (CaptionCellGeneral.Converter_CaptionKey)), GlobalizedProperty (CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700427_1", DescriptionId = "9700427_2")]
    public CaptionCellGeneral.CaptionKey Key
    {
      // Returns whatever key was last assigned, null included, because the setter does no check.
      get { return (CaptionKey)m_Key; }
      set { m_Key = value; }
    }
    #region members
    private CaptionCellGeneral.CaptionKey m_Key;
    #endregion
  } // public class CaptionCellGeneral : CellID

  public class CaptionCellEntry : IdEntry
  {
    public CaptionCellEntry ()
        : base (new CaptionCellGeneral ())
    {
    }

    /**
     * overrides IdEntry.General
     */
    [PropertyOrder (1), Browsable (true), GlobalizedProperty (DisplayNameId = "9700382_6")]
    public new CaptionCellGeneral General
    {
      // Relies on CellID still holding the CaptionCellGeneral passed to the base constructor. If
      // another kind of CellID is stored there, this cast throws InvalidCastException.
      get { return (CaptionCellGeneral)CellID; }
    }
  }
}
