/*
 * Stores the display-format settings for a property-grid tab page. PG_BewFormat_Data wraps a
 * single PG_BewFormat, which holds pen widths and line colors for polygons and for points as plain
 * int fields. The attributes tell the grid how to label, group, order and edit each value. The
 * classes themselves only store and copy data and do no validation.
 */
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.NP_FFBew2000
{
    [GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
    public class PG_BewFormat_Data:PropertyTabPagesBaseClass
    {
        /// <summary>
        /// Set by both constructors, but the Format setter stores whatever it receives, including
        /// null, without checks.
        /// </summary>
        PG_BewFormat m_Format;

        [PropertySvg(ActiveSvgFile="FFBiegeform")]
        [GlobalizedProperty(DisplayNameId="IDS_FORMAT")]
        [PropertyOrder(2)]
        [Browsable(true)]
        public PG_BewFormat Format
        {
            get { return m_Format; }
            set { m_Format = value; }
        }

        public PG_BewFormat_Data()
        {
            m_Format = new PG_BewFormat();
        }
        /// <summary>
        /// Copies the reference, not the object, so the new instance and orig share one
        /// PG_BewFormat. A change to Format's fields through either one is seen through both, and a
        /// null orig throws NullReferenceException.
        /// </summary>
        public PG_BewFormat_Data(PG_BewFormat_Data orig)
        {
            m_Format = orig.m_Format;
        }
    }

    [GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
    public class PG_BewFormat : PG_BaseClass
    {

        /// <summary>
        /// All four fields start at 0 and have no range enforced here. The grid shows and edits
        /// them through the pen and color converters and editors named on each property.
        /// </summary>
        int m_PolygonStiftdicke;

        int m_PolygonLinienfarbe;
        int m_PunktStiftdicke;
        int m_PunktLinienfarbe;


        /// <summary>
        /// The polygon category has CategoryOrder 1 and the point category has 2, so polygon values
        /// are grouped first. PropertyOrder 1 to 4 then fixes the sequence of the four entries
        /// across both groups.
        /// </summary>
        [GlobalizedProperty(CategoryId = "IDS_BIEG_POLYGON", CategoryOrder = 1, DisplayNameId = "IDS_STIFTDICKE", DescriptionId = "IDS_STIFTDICKE_DESC")]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Pen))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Pen), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(1)]
        public int PolygonStiftdicke
        {
            get { return m_PolygonStiftdicke; }
            set { m_PolygonStiftdicke = value; }
        }

        [GlobalizedProperty(CategoryId = "IDS_BIEG_POLYGON", CategoryOrder = 1, DisplayNameId = "IDS_LINIENFARBE", DescriptionId = "IDS_LINIENFARBE_DESC")]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(2)]
        public int PolygonLinienfarbe
        {
            get { return m_PolygonLinienfarbe; }
            set { m_PolygonLinienfarbe = value; }
        }

        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "IDS_BIEG_PUNKT", CategoryOrder = 2, DisplayNameId = "IDS_STIFTDICKE", DescriptionId = "IDS_STIFTDICKE_DESC")]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Pen))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Pen), typeof(System.Drawing.Design.UITypeEditor))]
        public int PunktStiftdicke
        {
            get { return m_PunktStiftdicke; }
            set { m_PunktStiftdicke = value; }
        }

        [GlobalizedProperty(CategoryId = "IDS_BIEG_PUNKT", CategoryOrder = 2, DisplayNameId = "IDS_LINIENFARBE", DescriptionId = "IDS_LINIENFARBE_DESC")]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyOrder(4)]
        public int PunktLinienfarbe
        {
            get { return m_PunktLinienfarbe; }
            set { m_PunktLinienfarbe = value; }
        }

        public PG_BewFormat()
        {
            m_PolygonStiftdicke = 0;
            m_PolygonLinienfarbe = 0;
            m_PunktStiftdicke = 0;
            m_PunktLinienfarbe = 0;
        }
        /// <summary>
        /// Copies all four ints by value, so the result, unlike PG_BewFormat_Data's copy, is
        /// independent of orig. A null orig throws NullReferenceException.
        /// </summary>
        public PG_BewFormat(PG_BewFormat orig)
        {
            m_PolygonStiftdicke = orig.m_PolygonStiftdicke;
            m_PolygonLinienfarbe = orig.m_PolygonLinienfarbe;
            m_PunktStiftdicke = orig.m_PunktStiftdicke;
            m_PunktLinienfarbe = orig.m_PunktLinienfarbe;
        }
    }
}
