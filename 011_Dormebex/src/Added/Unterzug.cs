// Beam (Unterzug) data of the FEM slab palette: the palette (NemAll_FemPlatteUC) and its host half
// (012) use them and no file holds them. Built like the parapet classes (Bruestung_Data,
// Bruestung_Abmessungen) with the members the callers use.
using System;
using System.ComponentModel;
using System.Xml.Serialization;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>PropertyGrid-Datenklasse für Unterzugdaten</summary>
    public class Unterzug_Data : AllDataBaseClass
    {
        private Unterzug_Abmessungen[] m_abmessungen;

        [GlobalizedProperty(DisplayNameId = "Unterzug_Eigensch")]
        [PropertyOrder(0)]
        [PropertySvg(ActiveSvgFile = "Unterzug_Unten")]
        [Browsable(true)]
        public Unterzug_Abmessungen[] Abmessungen
        {
            get { return m_abmessungen; }
            set { m_abmessungen = value; }
        }

        public Unterzug_Data()
            : base(true)
        {
            this.FavoritFileExtension = "(*.dat)|*.dat";
            Realloc_Data(1);
        }

        /// <summary>Switches the drawing of all beam entries to the given SVG file.</summary>
        public void ChangeSvgFile(Object sender, string svg_file)
        {
            if (sender is Unterzug_Abmessungen)
            {
                for (int i = 0; i < this.dataobjects.Count; ++i)
                {
                    DataBaseClass dataObject = (DataBaseClass)this.dataobjects[i];
                    if (dataObject.DataBaseClass_Datobject is Unterzug_Abmessungen ||
                        dataObject.DataBaseClass_Datobject is Unterzug_Abmessungen[])
                        dataObject.DataBaseClass_SvgFile = svg_file;
                }
            }
        }

        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            this.FillPrivateArray();
            return this;
        }

        public bool Realloc_Data(int length)
        {
            m_abmessungen = new Unterzug_Abmessungen[length];
            for (int i = 0; i < length; ++i)
            {
                m_abmessungen[i] = new Unterzug_Abmessungen();
                m_abmessungen[i].ChangeSvgFileEvent += new Unterzug_Abmessungen.ChangeSvgFileDelegate(ChangeSvgFile);
            }
            return true;
        }
    }

    /// <summary>Dimensions, reinforcement cover and axis of one beam.</summary>
    [GlobalizedType(BaseName = "FemPlatte_Unterzug")]
    public class Unterzug_Abmessungen : PG_BaseClass
    {
        public delegate void ChangeSvgFileDelegate(object sender, string svg_file);

        public event ChangeSvgFileDelegate ChangeSvgFileEvent;
        public event PGDataChangedDelegate PGDataChangedEvent;
        public event TakeOverDelegate TakeOverEvent;

        private NA_FP_Unterzug_Art_Enum m_art;
        private double m_b0;
        private double m_d0;
        private double m_bm;
        private double m_dp;
        private double m_lt;
        private double m_lb;
        private double m_oben;
        private double m_unten;
        private double m_frompointX;
        private double m_frompointY;
        private double m_topointX;
        private double m_topointY;
        private double m_lange;
        private double m_deltaX;
        private double m_deltaY;
        private double m_winkel;

        public Unterzug_Abmessungen()
        {
            m_art = NA_FP_Unterzug_Art_Enum.Unterzug;
            m_b0 = 300.0;
            m_d0 = 600.0;
            m_bm = 1000.0;
            m_dp = 200.0;
            m_lt = 0.3;
            m_lb = 1.0;
            m_oben = 40.0;
            m_unten = 40.0;
        }

        public void TakeOver()
        {
            if (TakeOverEvent != null)
                TakeOverEvent(this, null);
        }

        public void GetGeoParams(ref double x1, ref double y1, ref double x2, ref double y2, ref double dx, ref double dy, ref double l, ref double alfa)
        {
            x1 = m_frompointX;
            y1 = m_frompointY;
            x2 = m_topointX;
            y2 = m_topointY;
            dx = m_deltaX;
            dy = m_deltaY;
            l = m_lange;
            alfa = m_winkel;
        }

        public void SetGeoParams(double x1, double y1, double x2, double y2, double dx, double dy, double l, double alfa)
        {
            m_frompointX = x1;
            m_frompointY = y1;
            m_topointX = x2;
            m_topointY = y2;
            m_deltaX = dx;
            m_deltaY = dy;
            m_lange = l;
            m_winkel = alfa;
        }

        private void Changed()
        {
            if (PGDataChangedEvent != null)
                PGDataChangedEvent();
        }

        /// <summary>Display text of the beam kind, as the host lists it.</summary>
        [Browsable(false)]
        [XmlIgnore]
        public string strTyp
        {
            get { return CommonDataStrTable.GetString("Unterzug_Art_" + m_art.ToString()); }
        }

        [PropertyOrder(1)]
        [TypeConverter(typeof(NA_FP_Unterzug_Art_Converter))]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Art", DescriptionId = "Unterzug_Art_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public NA_FP_Unterzug_Art_Enum Art
        {
            get { return m_art; }
            set
            {
                m_art = value;
                if (ChangeSvgFileEvent != null)
                    ChangeSvgFileEvent(this, m_art == NA_FP_Unterzug_Art_Enum.Unterzug ? "Unterzug_Unten" : "Unterzug_Oben");
                Changed();
            }
        }

        [PropertyOrder(2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "AG01", SvgEditable = true)]
        [GlobalizedProperty(DisplayNameId = "Unterzug_B0", DescriptionId = "Unterzug_B0_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public double B0 { get { return m_b0; } set { m_b0 = value; Changed(); } }

        [PropertyOrder(3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "AG02", SvgEditable = true)]
        [GlobalizedProperty(DisplayNameId = "Unterzug_D0", DescriptionId = "Unterzug_D0_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public double D0 { get { return m_d0; } set { m_d0 = value; Changed(); } }

        [PropertyOrder(4)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Bm", DescriptionId = "Unterzug_Bm_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public double Bm { get { return m_bm; } set { m_bm = value; Changed(); } }

        [PropertyOrder(5)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Dp", DescriptionId = "Unterzug_Dp_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public double Dp { get { return m_dp; } set { m_dp = value; Changed(); } }

        [PropertyOrder(6)]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Lt", DescriptionId = "Unterzug_Lt_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public double Lt { get { return m_lt; } set { m_lt = value; Changed(); } }

        [PropertyOrder(7)]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Lb", DescriptionId = "Unterzug_Lb_Desc", CategoryId = "Unterzug_Eigensch", CategoryOrder = 1)]
        public double Lb { get { return m_lb; } set { m_lb = value; Changed(); } }

        [PropertyOrder(1)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Oben", DescriptionId = "Unterzug_Oben_Desc", CategoryId = "Unterzug_Bewehr", CategoryOrder = 2)]
        public double Oben { get { return m_oben; } set { m_oben = value; Changed(); } }

        [PropertyOrder(2)]
        [TypeConverter(typeof(Converter_Dimension))]
        [GlobalizedProperty(DisplayNameId = "Unterzug_Unten", DescriptionId = "Unterzug_Unten_Desc", CategoryId = "Unterzug_Bewehr", CategoryOrder = 2)]
        public double Unten { get { return m_unten; } set { m_unten = value; Changed(); } }
    }
}
