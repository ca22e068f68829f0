/*
 * Holds sixteen independent boolean switches that a property grid shows as checkboxes through the
 * shared checkbox converter and editor. Every flag starts false, all share one category id and one
 * description id, and they differ only in display name id and in order, which runs from 1 to 16
 * without gaps. The constructor only assigns the catalog layout resource manager, and no setter
 * touches any other field, so values can be set in any order.
 */
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class CatVisibility : LayoutCategory
    {
        public CatVisibility()
        {
            // Uses the same Catalog.Layout resource manager as CatGeneral and CatViews, so all
            // three categories share one resource set.
            this.ResourceManager = Catalog.Layout.Resources.ResourceManager;
        }

        #region default Layoutparameter

        /// <summary>
        /// Order 1 heads the list; like every flag here it defaults to false, so a new instance
        /// shows all sixteen checkboxes unticked.
        /// </summary>
        private bool m_bReinforcementTop = false;
        /// <summary>
        /// DescriptionId 9700440 repeats on all sixteen entries, so they share one description and
        /// only DisplayNameId tells them apart.
        /// </summary>
        [PropertyOrderAttribute(1), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701414", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ReinforcementTop
        {
            get { return m_bReinforcementTop; }
            set { m_bReinforcementTop = value; }
        }

        /// <summary>
        /// Independent of ReinforcementTop: both, either or neither may be true, since neither
        /// setter reads the other field.
        /// </summary>
        private bool m_bReinforcementBottom = false;
        [PropertyOrderAttribute(2), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701415", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ReinforcementBottom
        {
            get { return m_bReinforcementBottom; }
            set { m_bReinforcementBottom = value; }
        }

        private bool m_bLongitBars = false;
        /// <summary>
        /// Orders 3 to 7 cover the bar flags; inserting a new entry means shifting every later
        /// order number to keep the sequence gap-free and unique.
        /// </summary>
        [PropertyOrderAttribute(3), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701335", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool LongitBars
        {
            get { return m_bLongitBars; }
            set { m_bLongitBars = value; }
        }

        private bool m_bCrossBars = false;
        [PropertyOrderAttribute(4), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701336", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool CrossBars
        {
            get { return m_bCrossBars; }
            set { m_bCrossBars = value; }
        }

        /// <summary>
        /// Plain store with no validation or change notification, the same as every other property
        /// in this class.
        /// </summary>
        private bool m_bSecBars = false;
        [PropertyOrderAttribute(5), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701337", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool SecBars
        {
            get { return m_bSecBars; }
            set { m_bSecBars = value; }
        }

        private bool m_bLooseBars = false;
        [PropertyOrderAttribute(6), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701416", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool LooseBars
        {
            get { return m_bLooseBars; }
            set { m_bLooseBars = value; }
        }

        private bool m_bAssemblyBars = false;
        [PropertyOrderAttribute(7), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701417", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool AssemblyBars
        {
            get { return m_bAssemblyBars; }
            set { m_bAssemblyBars = value; }
        }

        private bool m_bFixtures = false;
        /// <summary>
        /// Order 8 follows AssemblyBars at 7; keep the numbers consecutive when adding entries so
        /// no two share a value.
        /// </summary>
        [PropertyOrderAttribute(8), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701421", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool Fixtures
        {
            get { return m_bFixtures; }
            set { m_bFixtures = value; }
        }

        private bool m_bHollowObjects = false;
        /// <summary>
        /// HollowObjects uses a DisplayNameId from a different range than its neighbours, yet
        /// carries the same category id as the rest.
        /// </summary>
        [PropertyOrderAttribute(9), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9700649", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool HollowObjects
        {
            get { return m_bHollowObjects; }
            set { m_bHollowObjects = value; }
        }

        /// <summary>
        /// Orders 10 and 11 hold two mesh flags while BentUpMeshes comes later at 15, so the mesh
        /// entries are not contiguous in the list.
        /// </summary>
        private bool m_bBasicMeshes = false;
        [PropertyOrderAttribute(10), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701419", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool BasicMeshes
        {
            get { return m_bBasicMeshes; }
            set { m_bBasicMeshes = value; }
        }

        private bool m_bSecMeshes = false;
        [PropertyOrderAttribute(11), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701340", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool SecMeshes
        {
            get { return m_bSecMeshes; }
            set { m_bSecMeshes = value; }
        }

        private bool m_bGirders = false;
        /// <summary>
        /// Girder flags take orders 12 to 14; each is its own field, so setting Girders to false
        /// leaves SecGirders and ShearGirders unchanged.
        /// </summary>
        [PropertyOrderAttribute(12), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701418", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool Girders
        {
            get { return m_bGirders; }
            set { m_bGirders = value; }
        }

        private bool m_bSecGirders = false;
        [PropertyOrderAttribute(13), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701338", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool SecGirders
        {
            get { return m_bSecGirders; }
            set { m_bSecGirders = value; }
        }

        private bool m_bShearGirders = false;
        /// <summary>
        /// ShearGirders at order 14 closes the girder block, just before BentUpMeshes at 15.
        /// </summary>
        [PropertyOrderAttribute(14), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701339", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ShearGirders
        {
            get { return m_bShearGirders; }
            set { m_bShearGirders = value; }
        }

        private bool m_bBentUpMeshes = false;
        [PropertyOrderAttribute(15), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701341", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool BentUpMeshes
        {
            get { return m_bBentUpMeshes; }
            set { m_bBentUpMeshes = value; }
        }

        /// <summary>
        /// Order 16 is the last; a flag appended after it should take 17 and reuse the same
        /// category id, description id, converter and editor to match the rest.
        /// </summary>
        private bool m_bStirrupCages = false;
        [PropertyOrderAttribute(16), GlobalizedProperty(CategoryId = "9701422", DisplayNameId = "9701420", DescriptionId = "9700440")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool StirrupCages
        {
            get { return m_bStirrupCages; }
            set { m_bStirrupCages = value; }
        }

        #endregion default Layoutparameter
    }
}
