/*
 * Keeps an editable copy of fifteen integer colour values for a property grid, apart from the
 * values held in Colors. The constructor fills the copy from Colors through GetColorSettings.
 * Edits made in the grid change only this copy until SetColorSettings writes every field back to
 * Colors. Labels is the one exception: it has no field here and reads and writes CommonData.Labels
 * directly, so its changes take effect at once.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Zusammenfassung für Colors.
	/// </summary>
	[GlobalizedType(BaseName="FemPlatte_CommonData")]
    public class ColorSettings : Dormebex.DordaVik.PG_Data.PG_BaseClass
	{
         #region Globale Variable
        // Ab 1100
        private int m_PlatteColor;
        /// <summary>
        /// Each field mirrors the Colors member with the matching name. The fields are loaded only
        /// by GetColorSettings and reach Colors again only through SetColorSettings.
        /// </summary>
        private int m_WandColor;
        private int m_StuetzeColor;
        private int m_UnterzugColor;
        private int m_AussparungColor;
        private int m_DickenbColor;
        private int m_BettungsbColor;
        private int m_BewehrungColor;
        private int m_TragrichtungColor;
        private int m_ZwangsObjectColor;
        private int m_PunktlastColor;
        private int m_LinienlastColor;
        private int m_FlaechenlastColor;
        private int m_TemplastColor;
        private int m_NetColor;
        #endregion

        #region Konstruktoren
        public ColorSettings()
        {
            // Loading here means a new instance, such as the one Allgemein_Data creates, shows the
            // current Colors values in the grid. Without this call every colour would start as the
            // int default of 0.
            GetColorSettings();
        }
        #endregion

        #region Methoden
        
        /// <summary>
        /// Overwrites all fifteen fields with the current Colors values, which discards any grid
        /// edits not yet written back. Call it again to resync the copy after Colors has changed
        /// elsewhere.
        /// </summary>
        public void GetColorSettings()
        {
            // Each assignment is independent of the others, so their order carries no meaning;
            // adding a colour needs a matching line here and in SetColorSettings.
            m_PlatteColor = Colors.PlatteColor;
            m_WandColor =  Colors.WandColor;
            m_StuetzeColor = Colors.StuetzeColor;
            m_UnterzugColor = Colors.UnterzugColor;
            m_AussparungColor = Colors.AussparungColor; 
            m_DickenbColor = Colors.DickenbColor;
            m_BettungsbColor = Colors.BettungsbColor; 
            m_BewehrungColor = Colors.BewehrungColor;
            m_TragrichtungColor = Colors.TragrichtungColor;
            m_ZwangsObjectColor = Colors.ZwangsObjectColor;
            m_PunktlastColor = Colors.PunktlastColor;
            m_LinienlastColor = Colors.LinienlastColor;
            m_FlaechenlastColor = Colors.FlaechenlastColor;
            m_TemplastColor = Colors.TemplastColor;
            m_NetColor = Colors.NetColor;
        }

        /// <summary>
        /// Pushes all fifteen fields to Colors in one pass, including ones the user never touched,
        /// so unchanged values are simply rewritten. The setters accept any int without a range
        /// check, and this method writes whatever the fields hold.
        /// </summary>
        public void SetColorSettings()
        {
            // Every Colors value is replaced by the edited copy, so Colors changes made after the
            // last GetColorSettings call are overwritten here.
            Colors.PlatteColor = m_PlatteColor;
            Colors.WandColor = m_WandColor;
            Colors.StuetzeColor = m_StuetzeColor;
            Colors.UnterzugColor = m_UnterzugColor;
            Colors.AussparungColor = m_AussparungColor;
            Colors.DickenbColor = m_DickenbColor;
            Colors.BettungsbColor = m_BettungsbColor;
            Colors.BewehrungColor = m_BewehrungColor;
            Colors.TragrichtungColor = m_TragrichtungColor;
            Colors.ZwangsObjectColor = m_ZwangsObjectColor;
            Colors.PunktlastColor = m_PunktlastColor;
            Colors.LinienlastColor = m_LinienlastColor;
            Colors.FlaechenlastColor = m_FlaechenlastColor;
            Colors.TemplastColor = m_TemplastColor;
            Colors.NetColor = m_NetColor;
        }
        #endregion

        #region properties

        /// <summary>
        /// Farbe - Platte
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Platte", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(2)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int PlatteColor
        {
            // The getter and setter touch only the local field and raise no change notification.
            // The attributes decide how the grid shows it: Converter_Color and Editor_Color
            // present and pick the int as a colour. CategoryOrder 1 groups all colours ahead of
            // the Labels category, which has order 2, and PropertyOrder sets their position inside
            // that group.
            get { return m_PlatteColor; }
            set { m_PlatteColor = value; }
        }

        /// <summary>
        /// Farbe - Wand
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Wand", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(3)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int WandColor
        {
            // Same pattern as PlatteColor: the value stays local until SetColorSettings runs, and
            // the grid shows it right after PlatteColor because its PropertyOrder is 3.
            get { return m_WandColor; }
            set { m_WandColor = value; }
        }

        /// <summary>
        /// Farbe - Stuetze
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Stuetze", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(4)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int StuetzeColor
        {
            get { return m_StuetzeColor; }
            set { m_StuetzeColor = value; }
        }

        /// <summary>
        /// Farbe - Unterzug
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Unterzug", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(5)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int UnterzugColor
        {
            get { return m_UnterzugColor; }
            set { m_UnterzugColor = value; }
        }
        
        /// <summary>
        /// Farbe - Aussparung
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Aussparung", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(7)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int AussparungColor
        {
            // Same local-only pattern; PropertyOrder 7 places it after UnterzugColor, which has
            // order 5, since no property here uses order 6.
            get { return m_AussparungColor; }
            set { m_AussparungColor = value; }
        }

        /// <summary>
        /// Farbe - Dickenbeschreibung
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Dickenb", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(8)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int DickenbColor
        {
            get { return m_DickenbColor; }
            set { m_DickenbColor = value; }
        }

        /// <summary>
        /// Farbe - Bettungsbeschreibung
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Bettungsb", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(9)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int BettungsbColor
        {
            get { return m_BettungsbColor; }
            set { m_BettungsbColor = value; }
        }

        /// <summary>
        /// Farbe - Bewehrung
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Bewehrung", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(10)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int BewehrungColor
        {
            get { return m_BewehrungColor; }
            set { m_BewehrungColor = value; }
        }
        
        /// <summary>
        /// Farbe - Tragrichtung
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Tragrichtung", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(11)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int TragrichtungColor
        {
            get { return m_TragrichtungColor; }
            set { m_TragrichtungColor = value; }
        }
        
        /// <summary>
        /// Farbe - ZwangsObjekt
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Zwangs", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(12)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int ZwangsObjectColor
        {
            // Shown under the display name id "Zwangs", so the grid label key differs from the
            // property name; a maintainer searching resources should look for that id.
            get { return m_ZwangsObjectColor; }
            set { m_ZwangsObjectColor = value; }
        }

        /// <summary>
        /// Farbe - Punktlast
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Punktlast", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(13)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int PunktlastColor
        {
            get { return m_PunktlastColor; }
            set { m_PunktlastColor = value; }
        }

        /// <summary>
        /// Farbe - Linienlast
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Linienlast", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(14)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int LinienlastColor
        {
            get { return m_LinienlastColor; }
            set { m_LinienlastColor = value; }
        }

        /// <summary>
        /// Farbe - Flaechenlast
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Flaechenlast", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(15)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int FlaechenlastColor
        {
            get { return m_FlaechenlastColor; }
            set { m_FlaechenlastColor = value; }
        }

        /// <summary>
        /// Farbe - Temolast
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Templast", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(16)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int TemplastColor
        {
            // Local-only like the other colours; its value reaches Colors.TemplastColor only
            // through SetColorSettings.
            get { return m_TemplastColor; }
            set { m_TemplastColor = value; }
        }

        /// <summary>
        /// Farbe - Netz
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "Net", DescriptionId = "Desc", CategoryId = "Colors_Txt", CategoryOrder = 1)]
        [Category("Colors_Txt")]
        [PropertyOrder(17)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_Color))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_Color), typeof(System.Drawing.Design.UITypeEditor))]
        public int NetColor
        {
            // Last colour in the grid with PropertyOrder 17, so a new colour property needs a
            // higher order to appear after it.
            get { return m_NetColor; }
            set { m_NetColor = value; }
        }
        /// <summary>
        /// Labels
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "CreateLabels", DescriptionId = "CreateLabelsDesc", CategoryId = "LabelsForFemPlt", CategoryOrder = 2)]
        [Category("LabelsForFemPlt")]
        [PropertyOrder(18)]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool Labels
        {
            // Unlike the colour properties, Labels has no backing field and passes straight
            // through to CommonData.Labels. A change takes effect immediately, needs no
            // SetColorSettings call, and is not undone by GetColorSettings. Its checkbox converter
            // and editor show it as a tick box in its own category.
            get { return CommonData.Labels; }
            set { CommonData.Labels = value; }
        }
        #endregion
	}
}
