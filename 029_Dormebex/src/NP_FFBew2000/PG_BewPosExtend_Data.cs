/*
 * Holds four fabrication choices as enum values (Einbauort, Hersteller, Lieferant, Verfugbarkeit)
 * for display in a property grid, all under the IDS_FABRICATION category. The constructor sets
 * fixed defaults, and Serialize overwrites all four values from another instance. The class adds
 * no checks of its own on the stored values.
 */
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.SyvoLix;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Interfaces;



namespace Dormebex.NP_FFBew2000
{
    [GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
    public class PG_BewPosExtend_Data:PG_DynamicBaseClass
    {

        Einbauort m_Einbauort;

        Hersteller m_Hersteller;

        Lieferant m_Lieferant;

        Verfugbarkeit m_Verfugbarkeit;


        /// <summary>
        /// PropertyOrder 4 to 7 places these four entries in declaration order. Each one pairs its
        /// own converter with Editor_PaintBitmap and the IMAGE resource type, so the grid presents
        /// the value through that converter and editor rather than as a bare enum name.
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_FABRICATION",DisplayNameId ="IDS_EINBAUORT",DescriptionId="IDS_EINBAUORT_DESC")]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Convertor_EinbauortTyp))]
        [PropertyOrder(4)]
        [PropertyGrResourcesType(GrResourcesType.IMAGE)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public Einbauort Einbauort
        {
            get { return m_Einbauort; }
            set { m_Einbauort = value; }
        }
        [GlobalizedProperty(CategoryId = "IDS_FABRICATION", DisplayNameId = "IDS_HERSTELLER", DescriptionId = "IDS_HERSTELLER_DESC")]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Convertor_HerstellerTyp))]
        [PropertyGrResourcesType(GrResourcesType.IMAGE)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(5)]
        public Hersteller Hersteller
        {
            get { return m_Hersteller; }
            set { m_Hersteller = value; }
        }

        [GlobalizedProperty(CategoryId = "IDS_FABRICATION", DisplayNameId = "IDS_LIEFERANT", DescriptionId = "IDS_LIEFERANT_DESC")]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Convertor_LieferantTyp))]
        [PropertyGrResourcesType(GrResourcesType.IMAGE)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(6)]
        public Lieferant Lieferant
        {
            get { return m_Lieferant; }
            set { m_Lieferant = value; }
        }

        [GlobalizedProperty(CategoryId = "IDS_FABRICATION", DisplayNameId = "IDS_VERFUGBARKEIT", DescriptionId = "IDS_VERFUGBARKEIT_DESC")]
        [TypeConverter(typeof(Dormebex.SyvoLix.Converters.Convertor_VerfugbarkeitTyp))]
        [PropertyGrResourcesType(GrResourcesType.IMAGE)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(7)]
        public Verfugbarkeit Verfugbarkeit
        {
            get { return m_Verfugbarkeit; }
            set { m_Verfugbarkeit = value; }
        }
        /// <summary>
        /// Einbauort and Verfugbarkeit start at NA, and Hersteller and Lieferant start at BST.
        /// </summary>
        public PG_BewPosExtend_Data()
        {
            m_Einbauort = Einbauort.NA;
            m_Hersteller = Hersteller.BST;
            m_Lieferant = Lieferant.BST;
            m_Verfugbarkeit = Verfugbarkeit.NA;
        }

        /// <summary>
        /// Nothing is written anywhere: the four fields are copied from data into this instance,
        /// replacing its current values. Enum values copy by value, so later changes to data do not
        /// affect this object, and a null data throws NullReferenceException.
        /// </summary>
        internal void Serialize(PG_BewPosExtend_Data data)
        {
            m_Einbauort = data.m_Einbauort;
            m_Hersteller = data.m_Hersteller;
            m_Lieferant = data.m_Lieferant;
            m_Verfugbarkeit = data.m_Verfugbarkeit;
        }

    }
}
