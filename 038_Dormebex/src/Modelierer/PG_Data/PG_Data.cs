/*
 * Defines the event argument types used by the modeller, and the Bauteil_Pages container that
 * groups a component's property-grid pages. Each EventArgs class carries public fields that its
 * constructor sets; flags start false and lists start empty. Bauteil_Pages holds five pages:
 * geometry (a BauteilBase), attributes, production, additional attributes and billing. Its string
 * constructor maps a tree item ID to a concrete component class and presets that component's
 * height reference and input option. It then creates the other four pages and passes a column flag
 * to the attribute page only.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.ValleLia.TreeNode;
using Dormebex.Interfaces;
using Dormebex.Reinforcement.Converters;
using Dormebex.SyvoLix.Converters;
using Dormebex.Reinforcement;
using Dormebex.Reinforcement.Layout;

namespace Dormebex.Modelierer.PG_Data
{
    #region EventArgs
    /// <summary>
    /// Pairs the name of an input function with a MasseType. Both are plain public fields that
    /// callers can overwrite after construction.
    /// </summary>
    public class StartInputFunctionEventArgs : System.EventArgs
    {
        public string strInputFunction;
        public MasseType type;
        public StartInputFunctionEventArgs(string _strInputFunction, MasseType _type)
        {
            this.strInputFunction = _strInputFunction;
            this.type = _type;
        }
    }
    /// <summary>
    /// Only the type comes from the constructor. The three flags start false, so code holding the
    /// args must set them on the instance afterwards.
    /// </summary>
    public class UpdateModifiedNOIObjectEventArgs : System.EventArgs
    {
        public MasseType m_type;
        public bool m_createObject;
        public bool m_setMasse;
        public bool m_changeGeometry;
        public UpdateModifiedNOIObjectEventArgs(MasseType _type)
        {
            this.m_type = _type;
            this.m_setMasse = false;
            this.m_createObject = false;
            this.m_changeGeometry = false;
        }
    }
    /// <summary>
    /// Pairs an unsigned number with a grade string. Neither value is checked here, so an empty or
    /// null string passes through unchanged.
    /// </summary>
    public class SetBetongueteEventArgs : System.EventArgs
    {
        public uint i_nr;
        public string strBetonGuete2;

        public SetBetongueteEventArgs(uint _i_nr,string _strBetonGuete2)
        {
            this.i_nr = _i_nr;
            this.strBetonGuete2 = _strBetonGuete2;
        }
    }
    /// <summary>
    /// Carries no data; the event itself is the whole message.
    /// </summary>
    public class SetRunningIFEventArgs : System.EventArgs
    {
        public SetRunningIFEventArgs(){}
    }
    /// <summary>
    /// Carries a single signed position id, stored as given.
    /// </summary>
    public class SetBillingConnectionStateEventArgs : System.EventArgs
    {
        public int i_pos_id;

        public SetBillingConnectionStateEventArgs(int _i_pos_id)
        {
            this.i_pos_id = _i_pos_id;
        }
    }
    /// <summary>
    /// Carries a single position number, stored without range checks.
    /// </summary>
    public class SetPosNrEventArgs : System.EventArgs
    {
        public int pos_nr;

        public SetPosNrEventArgs(int _pos_nr)
        {
            this.pos_nr = _pos_nr;
        }
    }
    /// <summary>
    /// Pairs a view direction (Blickrichtung) with a MasseType. Both fields stay public and
    /// writable.
    /// </summary>
    public class SetMasseEventArgs : System.EventArgs
    {
        public Blickrichtung richtung;
        public MasseType m_type;

        public SetMasseEventArgs(Blickrichtung _richtung, MasseType _type)
        {
            this.richtung = _richtung;
            this.m_type = _type;
        }


    }
    /// <summary>
    /// Both lists are created empty and transform starts false, so code that receives the args can
    /// add points and edges without a null check. The lists are untyped ArrayLists, so nothing
    /// enforces the element type.
    /// </summary>
    public class GetRPGeometryPointsEventArgs : System.EventArgs
    {
        public System.Collections.ArrayList points;
        public System.Collections.ArrayList edges;
        public bool transform;
        public GetRPGeometryPointsEventArgs()
        {
            this.points = new System.Collections.ArrayList();
            this.edges = new System.Collections.ArrayList();
            this.transform = false;
        }

    }
    #endregion

    #region Pages
    [PropertyGrid.Attribut.GlobalizedType(BaseName = "NPModeliererStringTable")]
    public class Bauteil_Pages : PropertyTabPagesBaseClass
    {	
        #region Variablen Definitionen
        /// <summary>
        /// The geometry page. Its runtime type comes from the string constructor, for example
        /// ColumnBauteil, WallBauteil, FreeBauteil or a plain BauteilBase.
        /// </summary>
        private BauteilBase m_bauteil;

        /// <summary>
        /// The attribute page. It is built with the column flag that is true only for the two
        /// column tree IDs.
        /// </summary>
        private FTWAttribute_Data m_attribute;

        private FTWProduction_Data m_production;

        private FTWZusatzAttribute_Data m_zusatz_attr;

        private FTWAbrechnung_Data m_abrechnung;
        #endregion

        /// <summary>
        /// The five page properties carry PropertyOrder 0 to 4 in the order they are declared. Each
        /// is Browsable(true), so it is shown in the grid.
        /// </summary>
        [PropertyOrder(0)]
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_PAGES", DisplayNameId = "IDS_GEOMETRIE", DescriptionId = "IDS_GEOMETRIE_DESC", CategoryOrder = 1)]
        [PropertySvg(ActiveSvgFile = "Pic:1")]
        public BauteilBase BauteilInput
        {
            get { return m_bauteil; }
            set { m_bauteil = value; }
        }


        [PropertyOrder(1)]
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_PAGES", DisplayNameId = "IDS_FTW_ATTRIBUTE", DescriptionId = "IDS_FTW_ATTRIBUTE_DESC", CategoryOrder = 1)]
        [PropertySvg(ActiveSvgFile = "Pic:1")]
        public FTWAttribute_Data AttributeInput
        {
            get { return m_attribute; }
            set { m_attribute = value; }
        }
        [PropertyOrder(2)]
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_PAGES", DisplayNameId = "IDS_FTW_PRODUKTION", DescriptionId = "IDS_FTW_PRODUKTION_DESC", CategoryOrder = 1)]
        [PropertySvg(ActiveSvgFile = "Pic:1")]
        public FTWProduction_Data ProductionInput
        {
            get { return m_production; }
            set { m_production = value; }
        }        
        [PropertyOrder(3)]
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_PAGES", DisplayNameId = "IDS_ZUSATZ_ATTRIBUTE", DescriptionId = "IDS_ZUSATZ_ATTRIBUTE_DESC", CategoryOrder = 1)]
        [PropertySvg(ActiveSvgFile = "Pic:1")]
        public FTWZusatzAttribute_Data ZusatzAttrInput
        {
            get { return m_zusatz_attr; }
            set { m_zusatz_attr = value; }
        }
        [PropertyOrder(4)]
        [Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_PAGES", DisplayNameId = "IDS_ATTR_ABRECHNUNG", DescriptionId = "IDS_ATTR_ABRECHNUNG_DESC", CategoryOrder = 1)]
        [PropertySvg(ActiveSvgFile = "Pic:1")]
        public FTWAbrechnung_Data Abrechnung
        {
            get { return m_abrechnung; }
            set { m_abrechnung = value; }
        }
        /// <summary>
        /// Default pages use a plain BauteilBase and pass false to the attribute page. The string
        /// constructor does the same for every item except ID_RectangleColumn and ID_Column.
        /// </summary>
        public Bauteil_Pages()
        {
            m_bauteil = new BauteilBase();
            m_attribute = new FTWAttribute_Data(false);
            m_production = new FTWProduction_Data();
            m_zusatz_attr = new FTWZusatzAttribute_Data();
            m_abrechnung = new FTWAbrechnung_Data();
        }
        public Bauteil_Pages(string selectedTreeItem)
        {
            // Only ID_RectangleColumn and ID_Column set this to true. It reaches FTWAttribute_Data
            // at the end of the constructor. The comparisons below are exact and case-sensitive.
            bool isColumn_bInSlab = false;
            // selectedTreeItem:
            // ID_RectangleColumn, ID_RectangleFoundation, ID_6EdgesFoundation, ID_TieBeam1, ID_Girder1, ID_Board1, ID_Wall1, ID_Column, ID_Foundation, ID_TieBeam, ID_Girder, ID_Stairs, ID_Board, ID_Wall
            if (selectedTreeItem == "ID_RectangleColumn")
            {
                // In every preset branch, Hoehenbezug equals Ober_Abstand minus Unter_Abstand.
                // Examples: 2500 - 0 = 2500 here, 0 - (-500) = 500 for both foundations, 2500 -
                // 1900 = 600 for tie beam and girder, and 2700 - 2500 = 200 for the slab. Keep the
                // three values consistent when changing any one of them.
                m_bauteil = new ColumnBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 2500;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 2500;
                m_bauteil.Hoehenbezug.Unter_Abstand = 0;
                // Single-point input. RunningIF is cleared here and in the two foundation branches
                // and the slab branch, but not in the two-point branches.
                m_bauteil.Eingabevariante = InputOption.NP_OnePoint_Input;
                m_bauteil.RunningIF = false;
                isColumn_bInSlab = true;
            }
            else if (selectedTreeItem == "ID_RectangleFoundation")
            {
                m_bauteil = new FoundationBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 500;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 0;
                m_bauteil.Hoehenbezug.Unter_Abstand = -500;
                m_bauteil.Eingabevariante = InputOption.NP_OnePoint_Input;
                m_bauteil.RunningIF = false;
            }
            else if (selectedTreeItem == "ID_6EdgesFoundation")
            {
                // Same heights and input option as the rectangular foundation; only the component
                // class differs.
                m_bauteil = new Foundation6EdgesBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 500;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 0;
                m_bauteil.Hoehenbezug.Unter_Abstand = -500;
                m_bauteil.Eingabevariante = InputOption.NP_OnePoint_Input;
                m_bauteil.RunningIF = false;
            }
            else if (selectedTreeItem == "ID_TieBeam1")
            {
                m_bauteil = new TieBeamBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 600;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 2500;
                m_bauteil.Hoehenbezug.Unter_Abstand = 1900;
                // Beam and wall items use two-point input. They call SetVisibility_L through a
                // cast to the concrete class instead of clearing RunningIF.
                m_bauteil.Eingabevariante = InputOption.NP_TwoPoints_Input;
                ((TieBeamBauteil)m_bauteil).SetVisibility_L();
            }
            else if (selectedTreeItem == "ID_Girder1")
            {
                m_bauteil = new GirderBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 600;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 2500;
                m_bauteil.Hoehenbezug.Unter_Abstand = 1900;
                m_bauteil.Eingabevariante = InputOption.NP_TwoPoints_Input;
                ((GirderBauteil)m_bauteil).SetVisibility_L();
            }
            else if (selectedTreeItem == "ID_Board1")
            {
                // The slab sits between offsets 2500 and 2700, so its Unter_Abstand matches the
                // Ober_Abstand of the column and wall presets.
                m_bauteil = new SlabBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 200;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 2700;
                m_bauteil.Hoehenbezug.Unter_Abstand = 2500;
                m_bauteil.Eingabevariante = InputOption.NP_OnePoint_Input;
                m_bauteil.RunningIF = false;
            }
            else if (selectedTreeItem == "ID_Wall1")
            {
                // The wall copies the column's heights but uses two-point input like the beams.
                m_bauteil = new WallBauteil();
                m_bauteil.Hoehenbezug.Hoehenbezug = 2500;
                m_bauteil.Hoehenbezug.Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante;
                m_bauteil.Hoehenbezug.Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.Geschossunterkante;
                m_bauteil.Hoehenbezug.Ober_Abstand = 2500;
                m_bauteil.Hoehenbezug.Unter_Abstand = 0;
                m_bauteil.Eingabevariante = InputOption.NP_TwoPoints_Input;
                ((WallBauteil)m_bauteil).SetVisibility_L();
            }
            else if (selectedTreeItem == "ID_Column" ||
                 selectedTreeItem == "ID_Foundation" ||
                 selectedTreeItem == "ID_TieBeam" ||
                 selectedTreeItem == "ID_Girder" ||
                 selectedTreeItem == "ID_Stairs" ||
                 selectedTreeItem == "ID_Board" ||
                 selectedTreeItem == "ID_Wall")
            {
                // These IDs, which lack the 1 suffix, all get a FreeBauteil without preset heights
                // or an input option. ID_Stairs appears only in this group. ID_Column additionally
                // sets the column flag for the attribute page.
                if (selectedTreeItem == "ID_Column")
                    isColumn_bInSlab = true;
                m_bauteil = new FreeBauteil();
            }
            else
                m_bauteil = new BauteilBase();

            // Any other string ends in the plain BauteilBase above, and so does null, because the
            // == comparisons with null are simply false. The remaining four pages are created the
            // same way for every item.
            m_attribute = new FTWAttribute_Data(isColumn_bInSlab);
            m_production = new FTWProduction_Data();
            m_zusatz_attr = new FTWZusatzAttribute_Data();
            m_abrechnung = new FTWAbrechnung_Data();
        }
    }
    #endregion
}
