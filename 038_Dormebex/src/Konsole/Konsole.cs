/*
 * Holds consoles edited in a property grid and kept as a list in an XML file. Console_Data is a
 * Collection_Data whose Collection property hands the base list to XmlSerializer, so each entry is
 * written as a Consoles element and read back as a Console. Each Console has a position and six
 * dimensions. It starts from fixed defaults, can be copied field by field, and equals another
 * console only when all seven values match exactly. ToString builds a display label from localized
 * strings, with lengths formatted by Converter_Dimension.
 */
using System;
using System.Xml;
using System.ComponentModel;
using System.Collections;
using System.Text;
using System.IO;
using System.Xml.Serialization;
using Dormebex.Collection;
using Dormebex.Interfaces;
using Dormebex.Resource;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Modelierer;
using Dormebex.Modelierer.Converters;
using Dormebex.Modelierer.StringTables;
using Dormebex.DordaVik.PG_Data;
using Dormebex.TypeConverters;

namespace Dormebex.Konsole
{
    /// <summary>
    /// Has no state of its own. All three constructors pass their arguments to Collection_Data
    /// unchanged.
    /// </summary>
    public class Console_Data : Collection_Data 
    {
        public Console_Data(Type typ, string endPartPath, string fileName, string regPath, string title, NemStringTable strTable, bool first)
            : base(typ, endPartPath, fileName, regPath, title, strTable, first)
        {
        }
        public Console_Data()
        {
        }
        public Console_Data(Collection_Data data)
            : base(data)
        {
        }
        // #2 Das XmlElement muß der Name der Liste im XML-File sein
        [XmlElement("Consoles", typeof(Console))]
        public ArrayList Collection
        {
            // Getter and setter pass the base field collection through directly, so any list set
            // here becomes the one Collection_Data works with.
            get { return collection; }
            set { collection = value; }
        }
    }

    /// <summary>
    /// Display names and descriptions come from NPModeliererStringTable, the same resource name
    /// that ModeliererStringTbl loads. Each property carries a PropertyOrder from 0 for Position to
    /// 6 for DistanceH0.
    /// </summary>
    [GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
    public class Console : PG_BaseClass 
    {
        /// <summary>
        /// ToString maps four values of this field to localized words.
        /// </summary>
        private Positions conPosition;
        private double conLength;
        private double conWidth;
        private double conHeight;
        private double conSlopeHeight;
        private double conDistanceL0;
        private double conDistanceH0;

		/// <summary>
		/// The converter field is set by its own initializer, which runs before this body and
		/// before the copy constructor's body.
		/// </summary>
		public Console()
		{
            conPosition = Positions.Front;
            conLength   = 500.0;
            conWidth    = 200.0;
            conHeight   = 300.0;
            conSlopeHeight = 300.0;
            conDistanceL0 = 0.0;
            conDistanceH0 = 2200.0;
		}
		/// <summary>
		/// Copies all seven values. A null orig_data throws NullReferenceException. The copy gets
		/// its own Converter_Dimension from the field initializer.
		/// </summary>
		public Console(Console orig_data)
        {
            conPosition = orig_data.conPosition;
            conLength = orig_data.conLength;
            conWidth = orig_data.conWidth;
            conHeight = orig_data.conHeight;
            conSlopeHeight = orig_data.conSlopeHeight;
            conDistanceL0 = orig_data.conDistanceL0;
            conDistanceH0 = orig_data.conDistanceH0;
		}

		#region Aufbereitungs-Methoden

        /// <summary>
        /// Used only by ToString, to turn Length and Width into text.
        /// </summary>
        private Converter_Dimension converter_Dimension = new Converter_Dimension();
        public override string ToString()
        {
            // The label is the IDS_KONSOLE text, then length x width, then the position text. With
            // the defaults that is the console text, the formatted 500 and 200 joined by x, and
            // the IDS_POSITION_FRONT text.
            string position = string.Empty;
            // Only Front, Right, Behind and Left are mapped. Any other Positions value leaves
            // position empty, so the label ends with a trailing space.
            switch (conPosition)
            {
                case Positions.Front: position = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_FRONT"); break;
                case Positions.Right: position = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_RIGHT"); break;
                case Positions.Behind: position = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_BEHIND"); break;
                case Positions.Left: position = ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_POSITION_LEFT"); break;
            }
            string Con =  ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_KONSOLE");
            return Con + " " + converter_Dimension.ConvertTo(conLength, typeof(string)) + "x" + converter_Dimension.ConvertTo(conWidth, typeof(string)) + " " + position;
        }

        /// <summary>
        /// The nested ifs act as one long AND, so the first differing field falls through to false.
        /// Doubles are compared with ==, so 500.0 and 500.0000001 differ. A null obj fails the is
        /// test and gives false.
        /// </summary>
        public override bool Equals(object obj)
	    {
		    if (obj is Console)
            {
                Console console = obj as Console;
                if (this.conPosition == console.conPosition)
                if(this.conLength == console.conLength)
                if (this.conWidth == console.conWidth)
                if (this.conHeight == console.conHeight)
                if (this.conSlopeHeight == console.conSlopeHeight)
                if (this.conDistanceL0 == console.conDistanceL0)
                if (this.conDistanceH0 == console.conDistanceH0)
                return true;
            }
            return false;
	    }
        public override int GetHashCode() 
        {
           return base.GetHashCode();
        }
        #endregion

        #region Properties

        // Position
        [Browsable(true), GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_POSITION", DescriptionId = "IDS_CON_POSITION_DESC", CategoryOrder = 1), PropertyOrder(0), PropertySvg(ActiveSvgFile = "KONSOLE")]
        [System.ComponentModel.Editor(typeof(Dormebex.Modelierer.Editors.Editor_Position), typeof(System.Drawing.Design.UITypeEditor))]
        public Positions Position
        {
            get { return conPosition; }
            set { conPosition = value; } 
        }
        // Länge
        [PropertyOrder(1), Browsable(true), TypeConverter(typeof(Converter_Dimension)), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "KONSOLE", SvgId = "S1", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_LENGTH", DescriptionId = "IDS_CON_LENGTH_DESC", CategoryOrder = 1)]
        public double Length
        {
            // Each dimension uses Converter_Dimension for its text, three decimal places and its
            // own editable SVG id, from S1 for Length to S6 for DistanceH0. The setters store
            // values unchecked, so zero or negative values are accepted.
            get { return conLength; }
            set { conLength = value; }
        }
        // Breite
        [PropertyOrder(2), Browsable(true), TypeConverter(typeof(Converter_Dimension)), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "KONSOLE", SvgId = "S2", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_WIDTH", DescriptionId = "IDS_CON_WIDTH_DESC", CategoryOrder = 1)]
        public double Width
        {
            get { return conWidth; }
            set { conWidth = value; }
        }
        // Höhe vorn
        [PropertyOrder(3), Browsable(true), TypeConverter(typeof(Converter_Dimension)), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "KONSOLE", SvgId = "S3", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_HEIGHT", DescriptionId = "IDS_CON_HEIGHT_DESC", CategoryOrder = 1)]
        public double Height
        {
            // Height and SlopeHeight both start at 300 but are set independently, and nothing here
            // keeps them related.
            get { return conHeight; }
            set { conHeight = value; }
        } 
        // Höhe hinten
        [PropertyOrder(4), Browsable(true), TypeConverter(typeof(Converter_Dimension)), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "KONSOLE", SvgId = "S4", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_SLOPEHEIGHT", DescriptionId = "IDS_CON_SLOPEHEIGHT_DESC", CategoryOrder = 1)]
        public double SlopeHeight
        {
            get { return conSlopeHeight; }
            set { conSlopeHeight = value; }
        }
        // Abstand L0
        [PropertyOrder(5), Browsable(true), TypeConverter(typeof(Converter_Dimension)), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "KONSOLE", SvgId = "S5", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_DISTANCEL0", DescriptionId = "IDS_CON_DISTANCEL0_DESC", CategoryOrder = 1)]
        public double DistanceL0
        {
            get { return conDistanceL0; }
            set { conDistanceL0 = value; }
        }

        // Abstand H0
        [PropertyOrder(6), Browsable(true), TypeConverter(typeof(Converter_Dimension)), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(ActiveSvgFile = "KONSOLE", SvgId = "S6", SvgEditable = true)]
        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_CON_DISTANCEH0", DescriptionId = "IDS_CON_DISTANCEH0_DESC", CategoryOrder = 1)]
        public double DistanceH0
        {
            get { return conDistanceH0; }
            set { conDistanceH0 = value; }
        }

        #endregion
    }
}
