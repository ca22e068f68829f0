// General data of one line load: Linienlast_Data and the palette (NemAll_FemPlatteUC) use it and no
// file holds it. Built like the area load (Flaechenlast_Allgemien): load case by name, constant
// or linear load (qz, m at start and end), and the load line's geometry as the parapet keeps it.
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
    [GlobalizedType(BaseName = "FemPlatte_Linienlast")]
    public class Linienlast_Allgemien : PG_BaseClass
    {
        private bool m_modify;
        private string m_name;
        private bool m_konst;
        private double m_qz;
        private double m_m;
        private double m_qz2;
        private double m_m2;
        private double m_frompointX;
        private double m_frompointY;
        private double m_topointX;
        private double m_topointY;
        private double m_lange;
        private double m_deltaX;
        private double m_deltaY;
        private double m_winkel;

        public event PGDataChangedDelegate PGDataChangedEvent;
        public event TakeOverDelegate TakeOverEvent;
        public event LoadcasesUpdateDelegate LoadcasesUpdateEvent;
        public event HelpIDUpdateDelegate HelpIDUpdateEvent;

        public Linienlast_Allgemien()
        {
            // A new load takes the name of the selected load case.
            Lastfall lastfall = Lastfalls.GetAt(Lastfalls.Lastfall_Selected);
            m_name = lastfall != null ? lastfall.Name : string.Empty;
            m_konst = true;

            UITypeEditorExCommand command1 = new UITypeEditorExCommand("NameList");
            command1.AddButton((int)Dormebex.PropertyGrid.ButtonType.Modify, new Property_Edit(StartLastfallTable));
            UITypeEditorExCommands.Add(command1);
            PropertyCommands.Add(new PropertyCommand("Qz", true, false));
            PropertyCommands.Add(new PropertyCommand("M", true, false));
            PropertyCommands.Add(new PropertyCommand("Qz2", false, false));
            PropertyCommands.Add(new PropertyCommand("M2", false, false));
        }

        /// <summary>Opens the load-case table; on OK the load takes the case the table left selected.</summary>
        private void StartLastfallTable(object sender, EventArgs e)
        {
            NemAll_FemPlatte_Last_Form last_form = new NemAll_FemPlatte_Last_Form();
            if (Modify)
                last_form.LoadcasesChangedEvent += new LoadcasesChangedDelegate(LoadcasesChanged);

            int index_save = Lastfalls.Lastfall_Selected;
            bool common_data_changed = CommonData.CommonDataChanged;
            if (HelpIDUpdateEvent != null)
                HelpIDUpdateEvent(this, new HelpIDEventArgs(7090, false));
            DialogResult result = last_form.ShowDialog();
            if (HelpIDUpdateEvent != null)
                HelpIDUpdateEvent(this, new HelpIDEventArgs(0, true));

            if (result != DialogResult.OK)
            {
                NameList = Lastfalls.GetAt(index_save).Name;
                CommonData.CommonDataChanged = common_data_changed;
            }
            else
                NameList = Lastfalls.GetAt(Lastfalls.Lastfall_Selected).Name;
        }

        public void TakeOver()
        {
            if (TakeOverEvent != null)
                TakeOverEvent(this, null);
        }

        public void LoadcasesChanged(object sender, LoadcaseUdateEventArgs e)
        {
            if (LoadcasesUpdateEvent != null)
                LoadcasesUpdateEvent(sender, e);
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

        [TypeConverter(typeof(NA_FP_Lastfall_List_Name_Converter))]
        [PropertyOrder(1)]
        [XmlIgnore]
        [GlobalizedProperty(DisplayNameId = "Linienlast_Lastfall", DescriptionId = "Linienlast_Lastfall_Desc", CategoryId = "Linienlast_Eigensch", CategoryOrder = 1)]
        public string NameList
        {
            get { return m_name; }
            set
            {
                // An unknown name selects the first load case, as for the area load.
                Lastfalls.Lastfall_Selected = Lastfalls.GetLastfallIndex(value);
                m_name = value;
                if (Lastfalls.Lastfall_Selected == -1) Lastfalls.Lastfall_Selected = 0;
                Changed();
            }
        }

        [PropertyOrder(2)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [GlobalizedProperty(DisplayNameId = "Linienlast_Konst", DescriptionId = "Linienlast_Konst_Desc", CategoryId = "Linienlast_Eigensch", CategoryOrder = 1)]
        public bool Konst
        {
            get { return m_konst; }
            set
            {
                // A constant load shows one pair of values, a linear one the start and end pair.
                m_konst = value;
                PropertyCommands["Qz2"].Visible = !m_konst;
                PropertyCommands["M2"].Visible = !m_konst;
                Changed();
            }
        }

        [PropertyOrder(3)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [TypeConverter(typeof(Converter_Round_Double))]
        [GlobalizedProperty(DisplayNameId = "Linienlast_Qz", DescriptionId = "Linienlast_Qz_Desc", CategoryId = "Linienlast_Eigensch", CategoryOrder = 1)]
        public double Qz { get { return m_qz; } set { m_qz = value; Changed(); } }

        [PropertyOrder(4)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [TypeConverter(typeof(Converter_Round_Double))]
        [GlobalizedProperty(DisplayNameId = "Linienlast_M", DescriptionId = "Linienlast_M_Desc", CategoryId = "Linienlast_Eigensch", CategoryOrder = 1)]
        public double M { get { return m_m; } set { m_m = value; Changed(); } }

        [PropertyOrder(5)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [TypeConverter(typeof(Converter_Round_Double))]
        [GlobalizedProperty(DisplayNameId = "Linienlast_Qz2", DescriptionId = "Linienlast_Qz2_Desc", CategoryId = "Linienlast_Eigensch", CategoryOrder = 1)]
        public double Qz2 { get { return m_qz2; } set { m_qz2 = value; Changed(); } }

        [PropertyOrder(6)]
        [PropertyDecPlaces(DecimalPlaces = -3)]
        [TypeConverter(typeof(Converter_Round_Double))]
        [GlobalizedProperty(DisplayNameId = "Linienlast_M2", DescriptionId = "Linienlast_M2_Desc", CategoryId = "Linienlast_Eigensch", CategoryOrder = 1)]
        public double M2 { get { return m_m2; } set { m_m2 = value; Changed(); } }

        [XmlIgnore]
        [Browsable(false)]
        public bool Modify
        {
            get { return m_modify; }
            set { m_modify = value; }
        }

        /// <summary>ID of the load case, -1 when the name matches none.</summary>
        [XmlIgnore]
        [Browsable(false)]
        public int LastfallID
        {
            get
            {
                Lastfall lastfall = Lastfalls.GetAt(Lastfalls.GetLastfallIndex(NameList));
                return lastfall != null ? lastfall.ID : -1;
            }
            set
            {
                Lastfall lastfall = Lastfalls.GetLastfall(value);
                NameList = lastfall != null ? lastfall.Name : string.Empty;
            }
        }
    }
}
