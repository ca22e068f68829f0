/*
 * Collection_Data for piles. The constructors pass everything to the base, and Collection hands
 * the base list to XmlSerializer, which writes each entry as a Piles element and reads it back as
 * a Pile.
 */
using System;
using System.Xml;
using System.Collections;
using System.IO;
using System.Xml.Serialization;
using Dormebex.Collection;
using Dormebex.Interfaces;
using Dormebex.Resource;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
namespace Dormebex.Pfahle
{
    public class Pile_Data : Collection_Data 
    {
        public Pile_Data(Type typ, string endPartPath, string fileName, string regPath, string title, NemStringTable strTable, bool first)
            : base(typ, endPartPath, fileName, regPath, title, strTable,first)
        {
        }
        public Pile_Data()
        {
        }
        public Pile_Data(Collection_Data data)
            : base(data)
        {
        }
        // #2 Das XmlElement muß der Name der Liste im XML-File sein
        [XmlElement("Piles", typeof(Pile))]
		public ArrayList Collection
		{
			// Passes the base field itself, so a list set here replaces the one Collection_Data
			// holds.
			get { return collection; }
			set { collection = value; }
		}
    }
}
