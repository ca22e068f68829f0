using System.ComponentModel;
using System.Xml.Serialization;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Masslinie.Editors;
using System.Drawing.Design;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Masslinie.StringTables;

namespace Dormebex.Masslinie.PG_Data
{
    /// <summary>
    /// The XmlInclude attributes let XmlSerializer write and read a VerlegetextBase-typed value as
    /// any of its three subclasses. A new subclass that lacks an XmlInclude here cannot be
    /// serialized through a base-typed member.
    /// </summary>
    [XmlInclude(typeof(VerlegetextC))]
    [XmlInclude(typeof(VerlegetextE))]
    [GlobalizedType(BaseName = "NPMasslinieStringTable", Properties_Sort = false)]
    [XmlInclude(typeof(VerlegetextABD))]
    public abstract class VerlegetextBase : PG_BaseClass
    {
        #region Properties

        #region "Eigenschaften"

        /// <summary>
        /// Placement of the text relative to the beginning or end of the dimension line.
        /// <br>OFF
        /// <br>HEAD
        /// <br>TAIL</br>
        /// </summary>
        private Places m_Place = Places.Off;
        /// <summary>
        /// Gets or sets the placement of the text relative to the beginning or end of the dimension line.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_ORT",
                            DescriptionId = "IDS_ORT_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(0)]
        [Editor(typeof(Editor_Place), typeof(UITypeEditor))]
        public Places Place
        {
            // The setter stores any value without checking it. A Places value that Converter_Place
            // has no pair for is kept as it is.
            get { return m_Place; }
            set { m_Place = value; }
        }


        /// <summary>
        /// Visibility of the end symbol.
        /// <br>OFF
        /// <br>SYMBOL TYPE A
        /// <br>SYMBOL TYPE B
        /// <br>SYMBOL TYPE C
        /// <br>SYMBOL TYPE D
        /// <br>SYMBOL TYPE E
        /// <br>SYMBOL TYPE F</br>
        /// </summary>
        private ShowSymbols m_ShowSymbol = ShowSymbols.ShowSymbol_A;
        /// <summary>
        /// Gets or sets the visibility of the end symbol.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_ZEIGERENDSYMBOL",
                            DescriptionId = "IDS_ZEIGERENDSYMBOL_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(2)]
        [Editor(typeof(Editor_ShowSymbol), typeof(UITypeEditor))]
        public ShowSymbols ShowSymbol
        {
            // The default is ShowSymbol_A, and every new instance starts with that end symbol. The
            // base constructor does not change it.
            get { return m_ShowSymbol; }
            set { m_ShowSymbol = value; }
        }


        /// <summary>
        /// Visibility of the quantity of the element.
        /// </summary>
        private bool m_bStuckzahl = false;
        /// <summary>
        /// Gets or sets the visibility of the quantity of the element.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_STUCKZAHL2",
                            DescriptionId = "IDS_STUCKZAHL2_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(3)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Stuckzahl
        {
            // The count is shown only when this flag is set. The flag defaults to false, like the
            // other detail flags below.
            get { return m_bStuckzahl; }
            set { m_bStuckzahl = value; }
        }


        /// <summary>
        /// Visibility of the diameter of the element.
        /// </summary>
        private bool m_bDurchmesser = false;
        /// <summary>
        /// Gets or sets the visibility of the diameter of the element.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_DURCHMESSER",
                            DescriptionId = "IDS_DURCHMESSER_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(4)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Durchmesser
        {
            // The diameter flag is independent of the other detail flags. Any combination of them,
            // including none, can be stored.
            get { return m_bDurchmesser; }
            set { m_bDurchmesser = value; }
        }


        /// <summary>
        /// Visibility of the steel grade of the element.
        /// </summary>
        private bool m_bStahlguete = false;
        /// <summary>
        /// Gets or sets the visibility of the steel grade of the element.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_STAHLGUETE",
                            DescriptionId = "IDS_STAHLGUETE_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(5)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Stahlguete
        {
            // PropertyOrder 5 places the steel grade after the diameter. The grid keeps this order
            // because the type sets Properties_Sort to false.
            get { return m_bStahlguete; }
            set { m_bStahlguete = value; }
        }


        /// <summary>
        /// Visibility of the shape type of the element.
        /// </summary>
        private bool m_bBiegeform = false;
        /// <summary>
        /// Gets or sets the visibility of the shape type of the element.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_BIEGEFORM",
                            DescriptionId = "IDS_BIEGEFORM_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(6)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Biegeform
        {
            // The shape flag uses the same checkbox editor and converter as the other detail
            // flags. Any change to that pairing should be made for all of them together.
            get { return m_bBiegeform; }
            set { m_bBiegeform = value; }
        }


        /// <summary>
        /// Visibility of the spacing of the element.
        /// </summary>
        private bool m_bAbstand = false;
        /// <summary>
        /// Gets or sets the visibility of the spacing of the element.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_ABSTAND2",
                            DescriptionId = "IDS_ABSTAND2_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(7)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Abstand
        {
            // The spacing flag is stored without checking it against the other flags. This setter
            // enforces no dependency between flags.
            get { return m_bAbstand; }
            set { m_bAbstand = value; }
        }


        /// <summary>
        /// Visibility of the length of the element.
        /// </summary>
        private bool m_bLaenge = false;
        /// <summary>
        /// Gets or sets the visibility of the length of the element.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_LAENGE2",
                            DescriptionId = "IDS_LAENGE2_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(8)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Laenge
        {
            // The length flag has PropertyOrder 8, the last of the detail flags. The text options
            // follow from order 9 onward.
            get { return m_bLaenge; }
            set { m_bLaenge = value; }
        }


        /// <summary>
        /// Position of the text.
        /// <br>DOWN
        /// <br>UP
        /// <br>LEFT
        /// <br>RIGHT
        /// <br>LEFTDOWN
        /// <br>RIGHTDOWN
        /// <br>RIGHTUP
        /// <br>LEFTUP
        /// <br>MIDDLE</br>
        /// </summary>
        private int m_nLage = 1;
        /// <summary>
        /// Gets or sets the position of the text.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_LAGE",
                            DescriptionId = "IDS_LAGE_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(9)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        public int Lage
        {
            // The position is stored as a plain int, not as Positions, and defaults to 1. Nothing
            // here limits it to the listed positions, so any int is accepted.
            get { return m_nLage; }
            set { m_nLage = value; }
        }


        /// <summary>
        /// Location of the text.
        /// </summary>
        private string m_sOrt = "";
        /// <summary>
        /// Gets or sets the location of the text.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_ORT2",
                            DescriptionId = "IDS_ORT2_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(10)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        public string Ort
        {
            // The location starts as an empty string, not null. A null assigned through the setter
            // is stored as it is.
            get { return m_sOrt; }
            set { m_sOrt = value; }
        }


        /// <summary>
        /// Additional text of the member.
        /// </summary>
        private string m_sFreiertext = "";
        /// <summary>
        /// Gets or sets the additional text of the member.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_FREIERTEXT",
                            DescriptionId = "IDS_FREIERTEXT_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(11)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_PaintBitmap), typeof(UITypeEditor))]
        public string Freiertext
        {
            // The additional text starts empty and has no length limit. It is edited through the
            // same bitmap editor as Lage and Ort.
            get { return m_sFreiertext; }
            set { m_sFreiertext = value; }
        }


        /// <summary>
        /// Indicates whether the label indication should be lit.
        /// </summary>
        private bool m_bZwbeschriftung = false;
        /// <summary>
        /// Gets or sets whether the label indication should be lit.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_ZWBESCHRIFTUNG",
                            DescriptionId = "IDS_ZWBESCHRIFTUNG_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(12)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Zwbeschriftung
        {
            // The label flag defaults to false and is stored independently of Verlegetext. Both
            // flags can be set at the same time.
            get { return m_bZwbeschriftung; }
            set { m_bZwbeschriftung = value; }
        }


        /// <summary>
        /// Indicates whether only one construction direction text should be lit.
        /// </summary>
        private bool m_bVerlegetext = false;
        /// <summary>
        /// Gets or sets whether only one construction direction text should be lit.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_VERLEGETEXT2",
                            DescriptionId = "IDS_VERLEGETEXT2_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(13)]
        [Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        public bool Verlegetext
        {
            // The flag's name matches the name of the class, but it is only a bool. It has no link
            // to the subclass type.
            get { return m_bVerlegetext; }
            set { m_bVerlegetext = value; }
        }

        #endregion

        #endregion

        #region Default Konstruktor

        /// <summary>
        /// Default constructor of VerlegetextBase;
        /// </summary>
        public VerlegetextBase()
        { }

        #endregion
    }
}
