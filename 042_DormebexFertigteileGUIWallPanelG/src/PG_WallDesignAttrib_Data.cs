/*
 * Holds the wall-panel design settings edited in a property grid: twelve fields covering the
 * standard element's height and type, optional base and curtain elements, location points, top
 * shortening and two joint profiles. The constructor sets defaults, registers one property command
 * per property, registers range checks for the five dimension values and then computes visibility.
 * Visibility depends on these calls happening in that order, because Set_Visibility looks commands
 * up by name. The type setter and the two create-flag setters copy their value into static fields
 * on dialog classes and call Set_Visibility again. Set_Visibility then raises SetVisibilityCommand
 * so a listener can refresh the grid.
 */
using Dormebex.Interfaces ;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.UITypeEditors;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using System.Drawing.Design;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
    /// <summary>
    ///     Class PG_WallDesignAttrib_Data.cs.
    ///     This class is for the Attributs and the relative validations for the PropertyGrid of the Wall Design in WallPanelGUI.
    /// </summary>
    [GlobalizedType(BaseName = "WallPanelGUIStringTable")]
    public class PG_WallDesignAttrib_Data : PG_BaseClass
    {

        #region Private Fields

        private double                              m_fHeightStdEle;        /**< m_fHeightStdEle*/
        /// <summary>
        /// Takes one of the two values offered by the NmFtElementTypeStr dropdown named in
        /// TypeStdEle's TypeConverter attribute.
        /// </summary>
        private NmFtElementType                     m_iTypeStdEle;          /**< m_iTypeStdEle*/
        /// <summary>
        /// Read by Set_Visibility: HeightBaseEle is revealed only while this is true.
        /// </summary>
        private bool                                m_bCreateBaseEle;       /**< m_bCreateBaseEle*/
        private double                              m_fHeightBaseEle;       /**< m_fHeightBaseEle*/
        /// <summary>
        /// Read by Set_Visibility: ProjectEndCurtainEle and JointCurtainEleFooting are revealed
        /// only while this is true.
        /// </summary>
        private bool                                m_bCreateCurtainEle;    /**< m_bCreateCurtainEle*/
        private double                              m_fProjectEndCurtainEle;/**< m_fProjectEndCurtainEle*/
        private double                              m_fJointCurtainEleFooting;/**< m_fJointCurtainEleFooting*/
        private bool                                m_bLocPointOppeningTop;/**< m_bLocPointOppeningTop*/
        private bool                                m_bLocPointOppeningBottom;/**< m_bLocPointOppeningBottom*/
        private double                              m_fShorteningOfTop;/** m_fShorteningOfTop*/
        /// <summary>
        /// Joint profile identifier, converted for display by Converter_FugenProfil; no validation
        /// command covers it, so any uint is kept as given.
        /// </summary>
        private uint                                m_JoiProfStdEle;/**< m_JoiProfStdEle*/
        private uint                                m_JoiProfBaseStdEle;/**< m_JoiProfBaseStdEle*/


        #endregion Private Fields

        #region Constructors

        /// <summary>
        ///     PG_WallDesignAttrib_Data Contructor.
        /// </summary>
        public PG_WallDesignAttrib_Data()
        {

            // The dimension defaults of 0.0 sit on the lower bound passed to the validation
            // commands registered in AddValidationCommands.
            m_fHeightStdEle = 0.0;
            // Assigned to the field directly rather than through TypeStdEle, so constructing an
            // instance does not write WallPanelDLGNew.WaTa_Type.
            m_iTypeStdEle = NmFtElementType.NmGT_SOLID_WALL_ELEMENT;
            m_bCreateBaseEle = false;
            // Kept even while CreateBaseEle is false; Set_Visibility only hides the property, and
            // the value is never cleared.
            m_fHeightBaseEle = 0.0;
            m_bCreateCurtainEle = false;
            m_fProjectEndCurtainEle = 0.0;
            m_fJointCurtainEleFooting = 0.0;
            m_bLocPointOppeningTop = false;
            m_bLocPointOppeningBottom = false;
            m_fShorteningOfTop = 0.0;
            // Both joint profile ids start at zero; neither setter nor any registered validation
            // changes or checks this value.
            m_JoiProfStdEle = (uint)0;
            m_JoiProfBaseStdEle = (uint)0;

            // Add the property commands
            AddPropertyCommands();
            // Add the property validation commands
            AddValidationCommands();
            // Set visibility
            Set_Visibility();
        }

        #endregion Constructors



        #region Public Properties

        /// <summary>
        ///     Property for m_fHeightStdEle
        /// </summary>
        [PropertyOrder(0)]
        [GlobalizedProperty(CategoryId = "IDS_WAND_TAFEL", DisplayNameId = "IDS_WAND_TAFEL_HOEHE",
                            DescriptionId = "IDS_WAND_TAFEL_HOEHE_DESC", CategoryOrder = 1)]
        [PropertySvg(SvgId = "WT01")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.NMFT_CTX_LK_DIMENSION)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double HeightStdEle
        {
            // A plain field access: changing the height neither recomputes visibility nor updates
            // any dialog static, and the range check lives in the validation command rather than
            // here.
            get { return m_fHeightStdEle; }
            set { m_fHeightStdEle = value; }
        }


        /// <summary>
        ///     Property for m_iTypeStdEle
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "IDS_WAND_TAFEL", DisplayNameId = "IDS_WAND_TAFEL_AUSFUEHRUNG",
                            DescriptionId = "IDS_WAND_TAFEL_AUSFUEHRUNG_DESC", CategoryOrder = 1)]
        [PropertySvg(SvgId = "WT01")]
        [PropertyGrResourcesType((GrResourcesType)12679)]
        [TypeConverter(typeof(NmFtElementTypeStr))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public NmFtElementType TypeStdEle
        {
            get { return m_iTypeStdEle; }
            set 
            { 
                // The field is set first so that the following static copy and visibility pass see
                // the new type.
                m_iTypeStdEle = value;
                // Copies the choice into a static on WallPanelDLGNew so dialog code can read it
                // without holding this object.
                WallPanelDLGNew.WaTa_Type = value;
                Set_Visibility();
            }
        }

        /// <summary>
        ///     Property for m_bCreateBaseEle
        /// </summary>
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "IDS_SOCKEL_ELEMENT", DisplayNameId = "IDS_SOCKEL_ELEMENT_ERZEUGEN",
                            DescriptionId = "IDS_SOCKEL_ELEMENT_ERZEUGEN_DESC", CategoryOrder = 2)]
        [PropertySvg(SvgId = "WT02")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        public bool CreateBaseEle
        {
            get { return m_bCreateBaseEle; }
            set 
            { 
                // Must precede Set_Visibility, which reads m_bCreateBaseEle. For example, in the
                // standard dialog with the matching element type, setting true reveals
                // HeightBaseEle, and setting false hides it again while its value is kept.
                m_bCreateBaseEle = value;
                // Mirrors the flag into a static on WallPanelDlg, a different class from the
                // WallPanelDLGNew used by TypeStdEle.
                WallPanelDlg.WaTa_sokel = value;
                Set_Visibility();
            }
        }


        /// <summary>
        ///     Property for m_fHeightBaseEle
        /// </summary>
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "IDS_SOCKEL_ELEMENT", DisplayNameId = "IDS_SOCKEL_ELEMENT_HOEHE",
                            DescriptionId = "IDS_SOCKEL_ELEMENT_HOEHE_DESC", CategoryOrder = 2)]
        [PropertySvg(SvgId = "WT02")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType(GrResourcesType.NMFT_CTX_LK_DIMENSION)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double HeightBaseEle
        {
            get { return m_fHeightBaseEle; }
            set { m_fHeightBaseEle = value; }
        }


        /// <summary>
        ///     Property for m_bCreateCurtainEle
        /// </summary>
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "IDS_VORSATZ_ELEMENT", DisplayNameId = "IDS_VORSATZ_ELEMENT_ERZEUGEN",
                            DescriptionId = "IDS_VORSATZ_ELEMENT_ERZEUGEN_DESC", CategoryOrder = 3)]
        [PropertySvg(SvgId = "WT03")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        public bool CreateCurtainEle
        {
            get { return m_bCreateCurtainEle; }
            set 
            { 
                // Set before Set_Visibility, which reads m_bCreateCurtainEle to decide whether the
                // two curtain dimension properties are shown.
                m_bCreateCurtainEle = value;
                // Mirrors the flag into a static on WallPanelDlg for the dialog to read.
                WallPanelDlg.WaTa_vorsatz = value;
                Set_Visibility();
            }
        }


        /// <summary>
        ///     Property for m_fProjectEndCurtainEle
        /// </summary>
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "IDS_VORSATZ_ELEMENT", DisplayNameId = "IDS_VORSATZ_UEBERSTAND",
                            DescriptionId = "IDS_VORSATZ_UEBERSTAND_DESC", CategoryOrder = 3)]
        [PropertySvg(SvgId = "WT03")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType((GrResourcesType)10127)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double ProjectEndCurtainEle
        {
            // Shown only when curtain creation is on; changing it does not trigger a visibility
            // pass.
            get { return m_fProjectEndCurtainEle; }
            set { m_fProjectEndCurtainEle = value; }
        }


        /// <summary>
        ///     Property for m_fJointCurtainEleFooting
        /// </summary>
        [PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "IDS_VORSATZ_ELEMENT", DisplayNameId = "IDS_VORSATZ_FUGE",
                            DescriptionId = "IDS_VORSATZ_FUGE_DESC", CategoryOrder = 3)]
        [PropertySvg(SvgId = "WT03")]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyGrResourcesType((GrResourcesType)13025)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public double JointCurtainEleFooting
        {
            // Like ProjectEndCurtainEle, visible only while m_bCreateCurtainEle is true, and
            // range-checked through its validation command.
            get { return m_fJointCurtainEleFooting; }
            set { m_fJointCurtainEleFooting = value; }
        }


        /// <summary>
        ///     Property for m_bLocPointOppeningTop
        /// </summary>
        [PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "IDS_ZWANGSPUNKTE", DisplayNameId = "IDS_OEFFNUNGKANTE_OBEN",
                            DescriptionId = "IDS_OEFFNUNGKANTE_OBEN_DESC", CategoryOrder = 4)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        public bool LocPointOppeningTop
        {
            // Shown whenever the standard dialog and matching element type apply, independent of
            // the create flags.
            get { return m_bLocPointOppeningTop; }
            set { m_bLocPointOppeningTop = value; }
        }


        /// <summary>
        ///     Property for m_bLocPointOppeningBottom
        /// </summary>
        [PropertyOrder(8)]
        [GlobalizedProperty(CategoryId = "IDS_ZWANGSPUNKTE", DisplayNameId = "IDS_OEFFNUNGKANTE_UNTEN",
                            DescriptionId = "IDS_OEFFNUNGKANTE_UNTEN_DESC", CategoryOrder = 4)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        public bool LocPointOppeningBottom
        {
            // Same visibility rule as LocPointOppeningTop; setting it does not trigger a
            // visibility pass.
            get { return m_bLocPointOppeningBottom; }
            set { m_bLocPointOppeningBottom = value; }
        }


        /// <summary>
        ///     Property for m_fShorteningOfTop
        /// </summary>
        [PropertyOrder(9)]
        [GlobalizedProperty(CategoryId = "IDS_ZWANGSPUNKTE", DisplayNameId = "IDS_VERKUERZUNG_OBEN",
                            DescriptionId = "IDS_VERKUERZUNG_OBEN_DESC", CategoryOrder = 4)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ShorteningOfTop
        {
            // Set_Visibility hides this property in every case and no branch reveals it, though it
            // still has a command and a validation range.
            get { return m_fShorteningOfTop; }
            set { m_fShorteningOfTop = value; }
        }

        /// <summary>
        ///     Property for m_JoiProfStdEle
        /// </summary>
        [PropertyOrder(10)]
        [GlobalizedProperty(CategoryId = "IDS_FUGEN_PROFILE", DisplayNameId = "IDS_FUGEN_PROFILE_WANDTAFEL",
                            DescriptionId = "IDS_FUGEN_PROFILE_WANDTAFEL_DESC", CategoryOrder = 5)]
        [PropertySvg(SvgId = "WT04")]
        [TypeConverter(typeof(Converter_FugenProfil))]
        [PropertyGrResourcesType(GrResourcesType.NMFT_CTX_LK_FJ_PROFILE)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public uint JoiProfStdEle
        {
            // Unlike the dimension properties, no validation command is registered for this value.
            get { return m_JoiProfStdEle; }
            set { m_JoiProfStdEle = value; }
        }

        /// <summary>
        ///     Property for m_JoiProfBaseStdEle
        /// </summary>
        [PropertyOrder(11)]
        [GlobalizedProperty(CategoryId = "IDS_FUGEN_PROFILE", DisplayNameId = "IDS_FUGEN_PROFILE_WANDTAFEL_SOCKEL",
                            DescriptionId = "IDS_FUGEN_PROFILE_WANDTAFEL_SOCKEL_DESC", CategoryOrder = 5)]
        [PropertySvg(SvgId = "WT05")]
        [TypeConverter(typeof(Converter_FugenProfil))]
        [PropertyGrResourcesType(GrResourcesType.NMFT_CTX_LK_FJ_PROFILE)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        public uint JoiProfBaseStdEle
        {
            // Visible under the same condition as JoiProfStdEle, not tied to whether a base
            // element is created.
            get { return m_JoiProfBaseStdEle; }
            set { m_JoiProfBaseStdEle = value; }
        }


        #endregion Public Properties

        #region Private function

        /// <summary>
        ///     Adds the PropertyCommands in PoperytComandCollections.
        /// </summary>
        private void AddPropertyCommands()
        {
            // Each name must match its property name exactly, because Set_Visibility looks
            // commands up by that string; all twelve entries pass the same two boolean arguments.
            base.PropertyCommands.Add(new PropertyCommand("HeightStdEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("TypeStdEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CreateBaseEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("HeightBaseEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CreateCurtainEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ProjectEndCurtainEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("JointCurtainEleFooting", true, false));
            base.PropertyCommands.Add(new PropertyCommand("LocPointOppeningTop", true, false));
            base.PropertyCommands.Add(new PropertyCommand("LocPointOppeningBottom", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ShorteningOfTop", true, false));
            base.PropertyCommands.Add(new PropertyCommand("JoiProfStdEle", true, false));
            base.PropertyCommands.Add(new PropertyCommand("JoiProfBaseStdEle", true, false));
        }


        /// <summary>
        ///     Private function to set visibility to properties depending on the other ocurrences (bool true, false; e.g)
        /// </summary>
        private void Set_Visibility()
        {
            // Every property is hidden first so that one revealed by an earlier pass is hidden
            // again when its condition no longer holds, such as a create flag switched off.
            base.PropertyCommands["HeightStdEle"].Visible = false;
            base.PropertyCommands["TypeStdEle"].Visible = false;
            base.PropertyCommands["CreateBaseEle"].Visible = false;
            base.PropertyCommands["HeightBaseEle"].Visible = false;
            base.PropertyCommands["CreateCurtainEle"].Visible = false;
            base.PropertyCommands["ProjectEndCurtainEle"].Visible = false;
            base.PropertyCommands["JointCurtainEleFooting"].Visible = false;
            base.PropertyCommands["LocPointOppeningTop"].Visible = false;
            base.PropertyCommands["LocPointOppeningBottom"].Visible = false;
            base.PropertyCommands["ShorteningOfTop"].Visible = false;
            base.PropertyCommands["JoiProfStdEle"].Visible = false;
            base.PropertyCommands["JoiProfBaseStdEle"].Visible = false;

            // Only the standard wall-panel dialog type has a case; for any other dialog type all
            // twelve properties stay hidden.
            switch (WallPanelDLGNew.DlgType)
            {
                case WallPanelDialogType.NmFT_DIALOG_WALLPANEL_STD:
                {
                    // The static element type is cast to int and compared with a fixed number; any
                    // other value leaves everything hidden even in the standard dialog.
                    if ((int)WallPanelDLGNew.fertigteiltype == 14098)
                    {  
                        base.PropertyCommands["TypeStdEle"].Visible = true;
                        base.PropertyCommands["HeightStdEle"].Visible = true;
                        base.PropertyCommands["CreateBaseEle"].Visible = true;
                        // Worked case: with m_bCreateBaseEle true, HeightBaseEle becomes visible;
                        // with it false, only CreateBaseEle itself remains shown in this group.
                        if (m_bCreateBaseEle)
                        {
                            base.PropertyCommands["HeightBaseEle"].Visible = true;
                        }
                        base.PropertyCommands["CreateCurtainEle"].Visible = true;
                        // Worked case: curtain creation on reveals both ProjectEndCurtainEle and
                        // JointCurtainEleFooting; off hides both.
                        if (m_bCreateCurtainEle)
                        {
                            base.PropertyCommands["ProjectEndCurtainEle"].Visible = true;
                            base.PropertyCommands["JointCurtainEleFooting"].Visible = true;
                        }
                        base.PropertyCommands["LocPointOppeningTop"].Visible = true;
                        base.PropertyCommands["LocPointOppeningBottom"].Visible = true;
                        base.PropertyCommands["JoiProfStdEle"].Visible = true;
                        base.PropertyCommands["JoiProfBaseStdEle"].Visible = true;
                    }

                    break;
                }
            }

            // The null check is needed because the event has no handler until someone subscribes.
            // During the constructor's own call nothing can be subscribed yet, so the first raise
            // happens only on a later setter call.
            if (SetVisibilityCommand != null)
                SetVisibilityCommand();
        }


        /// <summary>
        ///     Private function that adds the validation commands.
        /// </summary>
        private void AddValidationCommands()
        {
            // Only the five double dimension properties get a range, each from 0 to 100000; the
            // booleans, the element type and the uint profiles get none.
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("HeightStdEle", 0, 100000));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("HeightBaseEle", 0, 100000));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("ProjectEndCurtainEle", 0, 100000));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("JointCurtainEleFooting", 0, 100000));
            base.PropertyValidationCommands.Add(new PropertyValidationCommand("ShorteningOfTop", 0, 100000));
        }

        #endregion Private Function

        /// <summary>
        /// Parameterless delegate: listeners learn only that visibility was recomputed and must
        /// read the property commands themselves.
        /// </summary>
        public delegate void SetVisibilityCommandDelegate();
        /// <summary>
        /// Raised at the end of each Set_Visibility call that has a subscriber, which includes
        /// every change to TypeStdEle, CreateBaseEle or CreateCurtainEle.
        /// </summary>
        public event SetVisibilityCommandDelegate SetVisibilityCommand;
    }

}
