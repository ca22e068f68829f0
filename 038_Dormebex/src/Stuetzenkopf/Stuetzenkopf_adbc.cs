/*
 * Holds the data for one head: Stuetzenkopf_adbc wraps a single Kopf, and Kopf stores a position,
 * a width and a height that a property grid shows through attributes. Kopf_kein, Kopf_1 and Kopf_2
 * override the three properties only to attach different PropertySvg attributes, and Kopf_kein
 * also zeroes the size and registers property commands. The wrapper can copy its head by runtime
 * type, turn the position into localized text, and replace the head with one read from a
 * last-state file.
 */
using System.Text;
using Dormebex.DordaVik.UserControls;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using System.Drawing.Design;
using System.IO;
using System.Xml.Serialization;
using Dormebex.Modelierer.Editors;
using Dormebex.PropertyGrid.Design;
using Dormebex.PropertyGrid.UI;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.Modelierer.Converters;
using Dormebex.PropertyGrid.Editors;

namespace Dormebex.Stuetzenkopf {
    public class Stuetzenkopf_adbc : AllDataBaseClass {
        /// <summary>
        /// The default constructor sets a Kopf_kein here, so a new wrapper starts with a head of
        /// zero size at the front position.
        /// </summary>
        Kopf m_kopf;
        [Browsable(true)]
        public Kopf Kopf {      get {return m_kopf;}
                                set {m_kopf = value;}  }

        public Stuetzenkopf_adbc() {
            m_kopf = new Kopf_kein();
        }
        /// <summary>
        /// Picks the copy constructor by the runtime type of the source head; the three types are
        /// siblings, so at most one check matches. A plain Kopf or a null head matches none and
        /// leaves m_kopf null. A Kopf_kein is rebuilt fresh, so it comes back at Front with zero
        /// size whatever the source held.
        /// </summary>
        public Stuetzenkopf_adbc(Stuetzenkopf_adbc orig_data) {
            if (orig_data.m_kopf is Kopf_1) m_kopf = new Kopf_1(orig_data.m_kopf);
            if (orig_data.m_kopf is Kopf_2) m_kopf = new Kopf_2(orig_data.m_kopf);
            if (orig_data.m_kopf is Kopf_kein) m_kopf = new Kopf_kein();
        }

        /// <summary>
        /// Only Position affects the text; it is looked up in the string table, and any value
        /// outside the four cases gives an empty string.
        /// </summary>
        public override string ToString() {
            string res = string.Empty;
            switch (Kopf.Position)
            {
                case Positions.Front: res = Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_FRONT"); break;
                case Positions.Right: res = Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_RIGHT"); break;
                case Positions.Behind: res = Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_BEHIND"); break;
                case Positions.Left: res = Modelierer.StringTables.ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_LEFT"); break;
                default: res = string.Empty; break;
            }

            return res;
        }

        /// <summary>
        /// The file name is derived from the current head, so the variant in use decides which file
        /// is read. If that file does not exist, Kopf is left as it is.
        /// </summary>
        public void ReadLastState() {
            string LastState_Dataname = Palette_UserControl.GetStaticLastStateFileName(Kopf);
            if (File.Exists(LastState_Dataname)) {
                PG_BaseClass pg_baseclass = Kopf.GetSerializedClass();
                // The object is passed by ref, and whatever it holds afterwards is cast back; if
                // that is not a Kopf, the cast gives null and Kopf becomes null.
                Favorit_ReadWrite.FavoritFileRead(ref pg_baseclass, LastState_Dataname);
                Kopf = pg_baseclass as Kopf;
            }
        }
    }

    /// <summary>
    /// The XmlInclude attributes let XmlSerializer write and read the three subclasses wherever a
    /// Kopf is declared.
    /// </summary>
    [GlobalizedType(BaseName = @"NPModeliererStringTable", Properties_Sort = false)]
    [XmlInclude(typeof(Kopf_2))]
    [XmlInclude(typeof(Kopf_kein))]
    [XmlInclude(typeof(Kopf_1))]
    public class Kopf : PG_BaseClass {
		protected Positions     headPosition;
        protected double        headWidth;
        protected double        headHeight;

		private Converter_Dimension converter_Dimension = new Converter_Dimension();

		/// <summary>
		/// Kopf_1 and Kopf_2 keep these defaults, Front with width 200 and height 500, while
		/// Kopf_kein overwrites them with zero after this runs.
		/// </summary>
		public Kopf() {
			headPosition = Positions.Front;
            headWidth  = 200.0;
            headHeight = 500.0;
		}
		/// <summary>
		/// Copies the three fields one by one; the Kopf_1 and Kopf_2 copy constructors go through
		/// here.
		/// </summary>
		public Kopf(Kopf orig_data) {
			headPosition = orig_data.headPosition;
            headWidth  = orig_data.headWidth;
            headHeight = orig_data.headHeight;
		}

		[PropertyOrder(0)]
		[Browsable(true)]
		[GlobalizedProperty(CategoryId = "", CategoryOrder = 1, DisplayNameId = @"IDS_HEAD_POSITION", DescriptionId = @"IDS_HEAD_POSITION_DESC")]
		[Editor(typeof(Editor_Position), typeof(UITypeEditor))]
		public virtual Positions Position {
			get {
				return headPosition;
			}
			set {
				headPosition = value;
			}
		}

		/// <summary>
		/// Virtual so that each subclass can add its own PropertySvg attribute; the grid shows the
		/// value through Converter_Dimension with three decimal places.
		/// </summary>
		[PropertyOrder(1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[Browsable(true)]
		[GlobalizedProperty(CategoryId = "", CategoryOrder = 1, DisplayNameId = @"IDS_HEAD_HEIGHT", DescriptionId = @"IDS_HEAD_HEIGHT_DESC")]
		[PropertyDecPlaces(DecimalPlaces = 3)]
        public virtual double Height {
            get { return headHeight; }
            set { headHeight = value; }
        }

		[PropertyOrder(2)]
		[TypeConverter(typeof(Converter_Dimension))]
		[Browsable(true)]
		[GlobalizedProperty(CategoryId = "", CategoryOrder = 1, DisplayNameId = @"IDS_HEAD_WIDTH", DescriptionId = @"IDS_HEAD_WIDTH_DESC")]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public virtual double Width {
            get { return headWidth; }
            set { headWidth = value; }
        }

        /// <summary>
        /// Compares only the three fields, with exact double equality, and ignores the runtime
        /// type, so a Kopf_1 and a Kopf_2 holding the same values are equal.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj is Kopf) {
                Kopf check = obj as Kopf;
                if (headPosition == check.headPosition &&
                    headWidth == check.headWidth &&
                    headHeight == check.headHeight) {
                    return true;
                }
            }
            return false;
        }
        public override int GetHashCode() {
            return base.GetHashCode();
        }
    }

    /// <summary>
    /// Because the base constructor runs first, the 200 by 500 default is replaced here by 0 by 0.
    /// </summary>
    public class Kopf_kein : Dormebex.Stuetzenkopf.Kopf {
        public Kopf_kein()  {
            headPosition = Positions.Front;
            headHeight = 0.0;
            headWidth = 0.0;
            AddPropertyCommands();
        }
        /// <summary>
        /// Adds one command for each of the three grid properties by name, so the names must match
        /// the property names.
        /// </summary>
        private void AddPropertyCommands() {
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Position", false, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Height", false, false));
            PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Width", false, false));
        }

		/// <summary>
		/// The three overrides share one SVG file with no SvgId, unlike Kopf_1 and Kopf_2.
		/// </summary>
		[PropertySvg(ActiveSvgFile = @"STUETZENKOPF_KEIN")]
        public override Dormebex.Modelierer.Converters.Positions Position {
            get { return headPosition; }
            set { headPosition = value; }
        }

        [PropertySvg(ActiveSvgFile = @"STUETZENKOPF_KEIN")]
        public override double Height {
            get { return headHeight; }
            set { headHeight = value; }
        }

        [PropertySvg(ActiveSvgFile = @"STUETZENKOPF_KEIN")]
        public override double Width {
            get { return headWidth; }
            set { headWidth = value; }
        }
    }

    public class Kopf_1 : Kopf {
		public Kopf_1() {}
		public Kopf_1(Kopf data) : base(data) { }

		/// <summary>
		/// Position carries only the SVG file, while Height and Width are bound to the ids S1 and
		/// S2 and marked editable.
		/// </summary>
		[PropertySvg(ActiveSvgFile = @"STUETZENKOPF_1")]
        public override Dormebex.Modelierer.Converters.Positions Position {
            get {
                return headPosition;
            }
            set {
                headPosition = value;
            }
        }

		[PropertySvg(ActiveSvgFile = @"STUETZENKOPF_1", SvgId = @"S1", SvgEditable = true)]
        public override double Height {
            get { return headHeight; }
            set { headHeight = value; }
        }

		[PropertySvg(ActiveSvgFile = @"STUETZENKOPF_1", SvgId = @"S2", SvgEditable = true)]
        public override double Width {
            get { return headWidth; }
            set { headWidth = value; }
        }
    }
    /// <summary>
    /// Has the same layout as Kopf_1, with S1 for the height and S2 for the width, but it points to
    /// a different SVG file.
    /// </summary>
    public class Kopf_2 : Kopf {
        public Kopf_2() { }
        public Kopf_2(Kopf data) : base(data) { }

        [PropertySvg(ActiveSvgFile = @"STUETZENKOPF_2")]
        public override Dormebex.Modelierer.Converters.Positions Position {
            get {
                return headPosition;
            }
            set {
                headPosition = value;
            }
        }

        [PropertySvg(ActiveSvgFile = @"STUETZENKOPF_2", SvgId = @"S1", SvgEditable = true)]
        public override double Height {
            get { return headHeight; }
            set { headHeight = value; }
        }

        [PropertySvg(ActiveSvgFile = @"STUETZENKOPF_2", SvgId = @"S2", SvgEditable = true)]
        public override double Width {
            get { return headWidth; }
            set { headWidth = value; }
        }
    }
}
