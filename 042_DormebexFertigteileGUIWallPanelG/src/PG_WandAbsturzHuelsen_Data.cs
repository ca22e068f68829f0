/*
 * Holds the settings for fall-protection sleeves on a wall panel, as shown in a property grid: the
 * side choice, the fixture and two distances. The constructor registers one property command per
 * property, then sets them visible, then adds range checks, and SetVisibility needs the commands
 * to exist already. Setting Side raises SetPropertyAttributes, so an owner such as
 * WandAbsturzHuelsen_Data can change its displayed image. The other setters only store their
 * value.
 */
using System;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Interfaces;
using Dormebex.UITypeEditors;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
   // autoamtische Locolization der PropertyGrid Einträge
   [Dormebex.PropertyGrid.Attribut.GlobalizedType(BaseName = "WallPanelGUIStringTable", Properties_Sort = false)]
   public class PG_WandAbsturzHuelsen_Data : Dormebex.DordaVik.PG_Data.PG_BaseClass
   {

      // Property External Hulls Falz - Element
      private Dormebex.FertigteileGUI.Input_Einbauteil.Input_Fixture m_HuelsenAbsturzEBT = null;

      /// <summary>
      /// Takes the codes 0 to 2 that NmFtComboSideStr offers. Nothing in the setter rejects other
      /// values.
      /// </summary>
      private int m_Side = 0;

      // Property Huelsen Kleber - Abstand von oben
      private double m_Distance_From_Top = 0.0;

      // Property Huelsen Kleber - Abstand zwischen
      private double m_Distance_Between = 0.0;



      #region Set_Attributes Part ____________________________________________________________________________________

      public delegate void SetPropertyAttributesDelegate();
      /// <summary>
      /// Raised only from the Side setter, so changing the fixture or the distances does not notify
      /// subscribers.
      /// </summary>
      public event SetPropertyAttributesDelegate SetPropertyAttributes;

      #endregion



      #region Properties __________________________________________________________________________________________

      [PropertyOrder(0)]
      [GlobalizedProperty(CategoryId = "IDS_ABSTURZ_HUELSEN", DisplayNameId = "IDS_ABSTURZ_HUELSEN_SIDE", DescriptionId = "IDS_ABSTURZ_HUELSEN_SIDE_DESC", CategoryOrder = 1)]
      [System.ComponentModel.TypeConverter(typeof(NmFtComboSideStr))]
      [System.ComponentModel.Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
      public int Side
      {
         get { return m_Side; }
         set
         {
            // The value is stored before the event is raised, so a handler that reads Side sees
            // the new code. For example, setting 2 lets the handler pick the image for code 2.
            m_Side = value;
            Set_Attributes();
         }
      }



      /// <summary>
      /// ReadOnly keeps the grid from replacing the fixture object, but the public setter still
      /// accepts a new one from code or deserialization.
      /// </summary>
      [PropertyOrder(1)]
      [GlobalizedProperty(CategoryId = "IDS_ABSTURZ_HUELSEN", DisplayNameId = "IDS_EINBAUTEIL", DescriptionId = "IDS_EINBAUTEIL_PUNKT_DESC", CategoryOrder = 1)]
      [PropertyGrResourcesType(Dormebex.Interfaces.GrResourcesType.EINBAUTEIL)]
      [System.ComponentModel.ReadOnly(true)]
      [PropertySvg(SvgId = "HUE01")]
      [System.ComponentModel.Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
      public Dormebex.FertigteileGUI.Input_Einbauteil.Input_Fixture HuelsenAbsturzEBT
      {
         get { return m_HuelsenAbsturzEBT; }
         set { m_HuelsenAbsturzEBT = value; }

      }



      /// <summary>
      /// The setter does no checking. The 0.0 to 100000 range comes from the validation command
      /// added in AddValidationCommands.
      /// </summary>
      [PropertyOrder(2)]
      [GlobalizedProperty(CategoryId = "IDS_ABSTURZ_HUELSEN", DisplayNameId = "IDS_ABSTURZ_HUELSEN_ABSTAND_OBEN", DescriptionId = "IDS_ABSTURZ_HUELSEN_ABSTAND_OBEN_DESC", CategoryOrder = 1)]
      [PropertyDecPlaces(DecimalPlaces = 3)]
      [PropertyGrResourcesType(GrResourcesType.FALZHOEHE)]
      [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
      [PropertySvg(SvgId = "HUE02", SvgEditable = true)]
      [System.ComponentModel.Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
      public double Distance_From_Top
      {
         get { return m_Distance_From_Top; }
         set { m_Distance_From_Top = value; }
      }



      [PropertyOrder(3)]
      [GlobalizedProperty(CategoryId = "IDS_ABSTURZ_HUELSEN", DisplayNameId = "IDS_ABSTURZ_HUELSEN_ABSTAND_ZWISCHEN", DescriptionId = "IDS_ABSTURZ_HUELSEN_ABSTAND_ZWISCHEN_DESC", CategoryOrder = 1)]
      [PropertyDecPlaces(DecimalPlaces = 3)]
      [PropertyGrResourcesType(GrResourcesType.FALZBREITE)]
      [PropertySvg(SvgId = "HUE03", SvgEditable = true)]
      [System.ComponentModel.TypeConverter(typeof(Converter_Dimension))]
      [System.ComponentModel.Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
      public double Distance_Between
      {
         get { return m_Distance_Between; }
         set { m_Distance_Between = value; }
      }

      #endregion



      #region Konstruktor __________________________________________________________________________________________

      public PG_WandAbsturzHuelsen_Data()
      {
         // Created here so the property is never null on a freshly built object.
         m_HuelsenAbsturzEBT = new Dormebex.FertigteileGUI.Input_Einbauteil.Input_Fixture(1u, 1u);
         m_Side = 0;       // Combo Box Wert [enum] Abzugselemnt auf Innen, Aussenseite oder beide anbringen [ 0 = beide | 1 = sichtbare Seite | 2 = unsichtbare Seite ]
         m_Distance_From_Top = 0.0;       
         m_Distance_Between = 0.0;        
         
         // Order matters: SetVisibility looks up the commands by name, so they must be added
         // first.
         AddPropertyCommands();
         SetVisibility();
         AddValidationCommands();
      }

      #endregion



      #region Methoden _____________________________________________________________________________________________

      // Property Commands
      // if the return value isn't considered so a Pair(String, PropertyCommand) must be added
      private void AddPropertyCommands()
      {
         // Each command is keyed by a string that must equal the property name exactly, because
         // SetVisibility and the grid look it up by that text.
         PropertyCommands.Add(new PropertyCommand("HuelsenAbsturzEBT",     true, false));
         
         PropertyCommands.Add(new PropertyCommand("Side",                  true, false));
         PropertyCommands.Add(new PropertyCommand("Distance_From_Top",     true, false));
         PropertyCommands.Add(new PropertyCommand("Distance_Between",      true, false));

      }



      // Property Validation Commands
      // if the return value isn't considered so a Pair(String, PropertyValidationCommand) must be added
      private void AddValidationCommands()
      {
         // Only the two distances get range checks, each from 0.0 to 100000. Side and the fixture
         // have none.
         PropertyValidationCommands.Add(new PropertyValidationCommand("Distance_From_Top", 0.0, 100000 ));
         PropertyValidationCommands.Add(new PropertyValidationCommand("Distance_Between", 0.0, 100000 ));
      }



      // Show or hide a property in the G_PropertyGrid
      // Switch as required in external class
      private void SetVisibility()
      {
         // All four properties start visible. Callers outside this class may switch them
         // afterwards.
         PropertyCommands["HuelsenAbsturzEBT"].Visible     = true;

         PropertyCommands["Side"].Visible                  = true;
         PropertyCommands["Distance_From_Top"].Visible     = true;
         PropertyCommands["Distance_Between"].Visible      = true;
      }



      private void Set_Attributes()
      {
         // With no subscriber the event is skipped. WandAbsturzHuelsen_Data subscribes in its
         // constructor and again after deserialization.
         if (SetPropertyAttributes != null)
            SetPropertyAttributes();
      }



      #endregion

   }
}
