/*
 * Top-level dialog data that exposes one PG_WallDesignAttrib_Data as the grid entry for the wall
 * division settings, shown with the WANDTAFEL drawing. The constructor sets the favourites file
 * extension and creates the inner object, so the property starts non-null.
 */
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.FertigteileGUI.WallPanelGUI;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
   // autoamtische Locolization der PropertyGrid Einträge
   [Dormebex.PropertyGrid.Attribut.GlobalizedType(BaseName = "WallPanelGUIStringTable")]
   public class WallDesignDlg_Data : AllDataBaseClass
   {
      #region Member Klassen

      private PG_WallDesignAttrib_Data m_walldesign = null;

      #endregion

      #region Properties

      [PropertySvg(ActiveSvgFile = "WANDTAFEL")]
      [GlobalizedProperty(DisplayNameId = "IDS_TEILUNGS_PARAM")]
      [Browsable(true)]
      [PropertyOrder(0)]
      public PG_WallDesignAttrib_Data WallDesign
      {
         get { return m_walldesign; }
         set { m_walldesign = value; }
      }

      #endregion

      #region Constructors

      public WallDesignDlg_Data()
      {
         // The extension constant comes from AllDataBaseClass and marks favourites saved from this
         // dialog.
         FavoritFileExtension = WALLDESIGNDATA_EXT;
         m_walldesign = new PG_WallDesignAttrib_Data();
      }

      #endregion
   }

}
