/*
 * Holds the layout settings for the table cells of a precast units catalog as plain values that a
 * property grid edits. The only state is the private backing fields, and no property validates or
 * derives anything from another. Attributes on each property carry string ids for display name,
 * description and category, plus a category order and a property order, which place the property
 * within its section. The three enums get readable texts through nested converters that pair each
 * member with a string fetched by `Resources.getStringCatalog`. Bool options use the checkbox
 * editor and converter, and the constructor hands the base class the resource manager.
 */
using System.Collections.Generic;

using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    /// <summary>
    /// The class has no logic of its own beyond the constructor. Each property reads and writes one
    /// field, so a new instance holds zero, false or the first enum member everywhere until
    /// something assigns values.
    /// </summary>
    public class TableCellSequence : LayoutCategory
    {
        /// <summary>
        /// A `TypeConverterAttribute` on the enum type applies the nested converter wherever this
        /// type is described, including the `BarCrossSection` property, which has no converter of
        /// its own.
        /// </summary>
        [TypeConverter(typeof(Converter_BarCrossSection))]
        public enum BarCrossSectionType
        {
            /// <summary>
            /// This member has the value 0, so a new instance's `BarCrossSection` starts here.
            /// </summary>
            as_no,
            as_required,
            as_present
        }

        [TypeConverter(typeof(Converter_BasicReinforcementSortMode))]
        public enum BasicReinforcementSortModes
        {
            /// <summary>
            /// This member has the value 0, so it is the default of `BasicReinforcementSortMode`.
            /// </summary>
            diameter_bending_shape,
            diameter_position,
            layer_position,
            layer_length
        }

        [TypeConverter(typeof(Converter_StandardGirderSortMode))]
        public enum StandardGirderSortModes
        {
            /// <summary>
            /// This member has the value 0, so it is the default of `StandardGirderSortMode`.
            /// </summary>
            type_position,
            position_length,
            length_type
        }

        /// <summary>
        /// The class is private and nested, yet the enum's attribute can name it with `typeof`
        /// because both sit inside `TableCellSequence`. The base receives the enum type, and each
        /// `addPair` call links one member to its text.
        /// </summary>
        private class Converter_BarCrossSection : Converter_EnumString
        {
            /// <summary>
            /// Initializes a new instance of the <see cref="Converter_BarCrossSection"/> class.
            /// </summary>
            public Converter_BarCrossSection()
                : base(typeof(BarCrossSectionType))
            {
                // The id is shared by all three lookups. Each call passes the id, a key string and
                // a running index 1 to 3 that follows the order of the enum's members.
                int catalogId = 9701397; //!Dokualookmode

                // Each member of `BarCrossSectionType` gets exactly one pair here. A member added
                // to the enum without a matching `addPair` would have no text from this converter.
                addPair(BarCrossSectionType.as_no, Resources.getStringCatalog(catalogId, "nein", 1));
                addPair(BarCrossSectionType.as_required, Resources.getStringCatalog(catalogId, "as_erforderlich", 2));
                addPair(BarCrossSectionType.as_present, Resources.getStringCatalog(catalogId, "as_vorhanden", 3));
            }
        }

        private class Converter_BasicReinforcementSortMode : Converter_EnumString
        {
            /// <summary>
            /// Initializes a new instance of the <see cref="Converter_BasicReinforcementSortMode"/> class.
            /// </summary>
            public Converter_BasicReinforcementSortMode()
                : base(typeof(BasicReinforcementSortModes))
            {
                // The pattern matches the bar cross-section converter, with four members and
                // indices 1 to 4, one per `BasicReinforcementSortModes` member.
                int catalogId = 9701368; // !Sortierung Grundbewehrung

                addPair(BasicReinforcementSortModes.diameter_bending_shape, Resources.getStringCatalog(catalogId, "Durchm_BF", 1));
                addPair(BasicReinforcementSortModes.diameter_position, Resources.getStringCatalog(catalogId, "Durchm_Pos", 2));
                addPair(BasicReinforcementSortModes.layer_position, Resources.getStringCatalog(catalogId, "Lage_Pos", 3));
                addPair(BasicReinforcementSortModes.layer_length, Resources.getStringCatalog(catalogId, "Lage_Länge", 4));
            }
        }

        private class Converter_StandardGirderSortMode : Converter_EnumString
        {
            /// <summary>
            /// Initializes a new instance of the <see cref="Converter_StandardGirderSortMode"/> class.
            /// </summary>
            public Converter_StandardGirderSortMode()
                : base(typeof(StandardGirderSortModes))
            {
                // This converter covers the three `StandardGirderSortModes` members with indices 1
                // to 3, under its own catalog id.
                int catalogId = 9701369; // !Sortierung Stahlbinder

                addPair(StandardGirderSortModes.type_position, Resources.getStringCatalog(catalogId, "Typ_Pos", 1));
                addPair(StandardGirderSortModes.position_length, Resources.getStringCatalog(catalogId, "Pos_Länge", 2));
                addPair(StandardGirderSortModes.length_type, Resources.getStringCatalog(catalogId, "Länge_Typ", 3));
            }
        }

        /// <summary>
        /// The constructor sets only the resource manager. Every option keeps its default field
        /// value.
        /// </summary>
        public TableCellSequence()
            : base()
        {
            // This line runs after `base()` returns, so the base constructor cannot yet see this
            // resource manager.
            ResourceManager = Resources.ResourceManager;
        }

        #region Properties

        //Category Section Panel Views
        //ID: 9701381

        ushort m_General;
        /// <summary>
        /// `General` opens the first section at property order 1. Each section's leading `ushort`
        /// uses the same display name and description ids, "9700519_1" and "9700519_2", so these
        /// leading entries share one label across sections. No range is enforced beyond the
        /// `ushort` range of 0 to 65535.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701381", CategoryOrder = 1)]
        [PropertyOrder(1)]
        public ushort General
        {
            get { return m_General; }
            set { m_General = value; }
        }

        bool m_AreaOfPanel;
        /// <summary>
        /// The four bool options in this section share description id "9700530" and differ only in
        /// display name and property order, 2 to 5. This description id recurs on the checkboxes in
        /// the Concrete Detail section.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9701404", DescriptionId = "9700530", CategoryId = "9701381", CategoryOrder = 1)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(2)]
        public bool AreaOfPanel
        {
            get { return m_AreaOfPanel; }
            set { m_AreaOfPanel = value; }
        }

        bool m_ConcreteGrade;
        [GlobalizedProperty(DisplayNameId = "9701409", DescriptionId = "9700530", CategoryId = "9701381", CategoryOrder = 1)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(3)]
        public bool ConcreteGrade
        {
            get { return m_ConcreteGrade; }
            set { m_ConcreteGrade = value; }
        }

        bool m_PanelThickness;
        [GlobalizedProperty(DisplayNameId = "9701407", DescriptionId = "9700530", CategoryId = "9701381", CategoryOrder = 1)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(4)]
        public bool PanelThickness
        {
            get { return m_PanelThickness; }
            set { m_PanelThickness = value; }
        }

        bool m_PanelVolume;
        [GlobalizedProperty(DisplayNameId = "9701408", DescriptionId = "9700530", CategoryId = "9701381", CategoryOrder = 1)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(5)]
        public bool PanelVolume
        {
            get { return m_PanelVolume; }
            set { m_PanelVolume = value; }
        }

        //Category Section Concrete Detail
        ushort m_BasicReinforcementTotal;
        /// <summary>
        /// The Concrete Detail section has category order 2. Property order restarts at 1 in every
        /// section, so an order value is only unique within its `CategoryId`.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9700555", CategoryOrder = 2)]
        [PropertyOrder(1)]
        public ushort BasicReinforcementTotal
        {
            get { return m_BasicReinforcementTotal; }
            set { m_BasicReinforcementTotal = value; }
        }

        bool m_SteelGrade;
        [GlobalizedProperty(DisplayNameId = "9701410", DescriptionId = "9700530", CategoryId = "9700555", CategoryOrder = 2)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(2)]
        public bool SteelGrade
        {
            get { return m_SteelGrade; }
            set { m_SteelGrade = value; }
        }

        bool m_ConcreteOverlap;
        [GlobalizedProperty(DisplayNameId = "9701411", DescriptionId = "9700530", CategoryId = "9700555", CategoryOrder = 2)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(3)]
        public bool ConcreteOverlap
        {
            get { return m_ConcreteOverlap; }
            set { m_ConcreteOverlap = value; }
        }

        bool m_ReinforcementType;
        [GlobalizedProperty(DisplayNameId = "9701406", DescriptionId = "9700530", CategoryId = "9700555", CategoryOrder = 2)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(4)]
        public bool ReinforcementType
        {
            get { return m_ReinforcementType; }
            set { m_ReinforcementType = value; }
        }

        BarCrossSectionType m_BarCrossSection;
        /// <summary>
        /// No editor or converter is set on this property. The `Converter_BarCrossSection` declared
        /// on `BarCrossSectionType` supplies the three texts.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700531_1", DescriptionId = "9700531_2", CategoryId = "9700555", CategoryOrder = 2)]
        [PropertyOrder(5)]
        public BarCrossSectionType BarCrossSection
        {
            get { return m_BarCrossSection; }
            set { m_BarCrossSection = value; }
        }

        bool m_BarsSum;
        /// <summary>
        /// `BarsSum` and `MeshSum` use display-name ids without a suffix, while several other
        /// entries use "_1" and "_2" pairs. Both forms appear side by side in this class.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700532", DescriptionId = "9700530", CategoryId = "9700555", CategoryOrder = 2)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(6)]
        public bool BarsSum
        {
            get { return m_BarsSum; }
            set { m_BarsSum = value; }
        }

        bool m_MeshSum;
        [GlobalizedProperty(DisplayNameId = "9700533", DescriptionId = "9700530", CategoryId = "9700555", CategoryOrder = 2)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(7)]
        public bool MeshSum
        {
            get { return m_MeshSum; }
            set { m_MeshSum = value; }
        }

        //Category Section Parts List
        ushort m_BasicReinforcementDetails;
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9700556", CategoryOrder = 3)]
        [PropertyOrder(1)]
        public ushort BasicReinforcementDetails
        {
            get { return m_BasicReinforcementDetails; }
            set { m_BasicReinforcementDetails = value; }
        }

        BasicReinforcementSortModes m_SortReinforcement;
        /// <summary>
        /// The backing field is named `m_SortReinforcement`, which differs from the property name,
        /// so renaming one leaves the other unchanged.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9701361", DescriptionId = "9700534", CategoryId = "9700556", CategoryOrder = 3)]
        [PropertyOrder(2)]
        public BasicReinforcementSortModes BasicReinforcementSortMode
        {
            get { return m_SortReinforcement; }
            set { m_SortReinforcement = value; }
        }

        ushort m_StandardGirder;
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701384", CategoryOrder = 4)]
        [PropertyOrder(1)]
        public ushort StandardGirder
        {
            get { return m_StandardGirder; }
            set { m_StandardGirder = value; }
        }

        StandardGirderSortModes m_SortGirder;
        /// <summary>
        /// The display name id "9701361" matches that of `BasicReinforcementSortMode`, so both sort
        /// options share a label. Their description ids differ: "9700535" here and "9700534" there.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9701361", DescriptionId = "9700535", CategoryId = "9701384", CategoryOrder = 4)]
        [PropertyOrder(2)]
        public StandardGirderSortModes StandardGirderSortMode
        {
            get { return m_SortGirder; }
            set { m_SortGirder = value; }
        }

        ushort m_SecondaryBars;
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701385", CategoryOrder = 5)]
        [PropertyOrder(1)]
        public ushort SecondaryBars
        {
            get { return m_SecondaryBars; }
            set { m_SecondaryBars = value; }
        }

        bool m_ArcBarsGraphic;
        /// <summary>
        /// The arc-bar graphic option is the only checkbox in the Secondary Bars section, which has
        /// category order 5, and it sits between the leading `ushort` and the drawing size.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700536_1", DescriptionId = "9700536_2", CategoryId = "9701385", CategoryOrder = 5)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(2)]
        public bool ArcBarsGraphic
        {
            get { return m_ArcBarsGraphic; }
            set { m_ArcBarsGraphic = value; }
        }

        ushort m_BarsDrawingWidth;
        /// <summary>
        /// Width and height reuse the ids "9701372"/"9700537" and "9701373"/"9700538", which
        /// `StirrupMeshesDrawingWidth` and `StirrupMeshesDrawingHeight` also use. The labels match,
        /// but the values are separate fields with no link or bounds beyond `ushort`.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9701372", DescriptionId = "9700537", CategoryId = "9701385", CategoryOrder = 5)]
        [PropertyOrder(3)]
        public ushort BarsDrawingWidth
        {
            get { return m_BarsDrawingWidth; }
            set { m_BarsDrawingWidth = value; }
        }

        ushort m_BarsDrawingHeight;
        [GlobalizedProperty(DisplayNameId = "9701373", DescriptionId = "9700538", CategoryId = "9701385", CategoryOrder = 5)]
        [PropertyOrder(4)]
        public ushort BarsDrawingHeight
        {
            get { return m_BarsDrawingHeight; }
            set { m_BarsDrawingHeight = value; }
        }

        ushort m_SecondaryGirders;
        /// <summary>
        /// Categories 6, 7 and 8 each hold a single `ushort` at property order 1:
        /// `SecondaryGirders`, `ShearGirders` and `SecondaryMeshes`.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701386", CategoryOrder = 6)]
        [PropertyOrder(1)]
        public ushort SecondaryGirders
        {
            get { return m_SecondaryGirders; }
            set { m_SecondaryGirders = value; }
        }

        ushort m_ShearGirders;
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701387", CategoryOrder = 7)]
        [PropertyOrder(1)]
        public ushort ShearGirders
        {
            get { return m_ShearGirders; }
            set { m_ShearGirders = value; }
        }

        ushort m_SecondaryMeshes;
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701388", CategoryOrder = 8)]
        [PropertyOrder(1)]
        public ushort SecondaryMeshes
        {
            get { return m_SecondaryMeshes; }
            set { m_SecondaryMeshes = value; }
        }

        ushort m_StirrupMeshes;
        /// <summary>
        /// Category 9, with id "9701389", is the last section and the largest after Concrete
        /// Detail. It holds five entries ordered 1 to 5.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700519_1", DescriptionId = "9700519_2", CategoryId = "9701389", CategoryOrder = 9)]
        [PropertyOrder(1)]
        public ushort StirrupMeshes
        {
            get { return m_StirrupMeshes; }
            set { m_StirrupMeshes = value; }
        }

        bool m_StirrupMeshesForm;
        /// <summary>
        /// `StirrupMeshesForm` is a plain flag, and nothing in this class ties it to the drawing
        /// size or segment-length options that follow.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700540_1", DescriptionId = "9700540_2", CategoryId = "9701389", CategoryOrder = 9)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(2)]
        public bool StirrupMeshesForm
        {
            get { return m_StirrupMeshesForm; }
            set { m_StirrupMeshesForm = value; }
        }

        ushort m_StirrupMeshesDrawingWidth;
        /// <summary>
        /// This pair mirrors `BarsDrawingWidth` and `BarsDrawingHeight`, with the same ids and
        /// orders 3 and 4, but applies to the stirrup meshes section.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9701372", DescriptionId = "9700537", CategoryId = "9701389", CategoryOrder = 9)]
        [PropertyOrder(3)]
        public ushort StirrupMeshesDrawingWidth
        {
            get { return m_StirrupMeshesDrawingWidth; }
            set { m_StirrupMeshesDrawingWidth = value; }
        }

        ushort m_StirrupMeshesDrawingHeight;
        [GlobalizedProperty(DisplayNameId = "9701373", DescriptionId = "9700538", CategoryId = "9701389", CategoryOrder = 9)]
        [PropertyOrder(4)]
        public ushort StirrupMeshesDrawingHeight
        {
            get { return m_StirrupMeshesDrawingHeight; }
            set { m_StirrupMeshesDrawingHeight = value; }
        }

        bool m_StirrupMeshesShowSegmentLengths;
        /// <summary>
        /// `StirrupMeshesShowSegmentLengths` is the last property at order 5. A new option here
        /// would take order 6 and category id "9701389" to stay in this section.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "9700539_1", DescriptionId = "9700539_2", CategoryId = "9701389", CategoryOrder = 9)]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(5)]
        public bool StirrupMeshesShowSegmentLengths
        {
            get { return m_StirrupMeshesShowSegmentLengths; }
            set { m_StirrupMeshesShowSegmentLengths = value; }
        }

        #endregion
    }
}
