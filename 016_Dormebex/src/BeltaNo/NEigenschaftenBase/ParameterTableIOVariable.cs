/*
 * ParameterTableIOVariable bundles an XML document, a list of section nodes, a string table, a
 * data list and an input-type number, so that these can be handed around as one object. It does no
 * processing itself; each value is only stored and returned through a property. The default
 * constructor leaves every reference null and the type 0. The five-argument constructor stores the
 * given references without copying them.
 */
using System.Xml;
using Dormebex.Resource;
using Dormebex.BeltaNo.Daten;

namespace Dormebex.BeltaNo.NEigenschaftenBase
{
	public class ParameterTableIOVariable
	{



        private XmlNodeList xmlSectionList;
        private XmlDocument xmlDoc;
        private NemStringTable strTable_PG;
        private DatenListBG datenlist;
        private int eingabeTyp;


        public XmlNodeList XmlSectionList
        {
            get
            {
                return xmlSectionList;
            }
            set
            {
                xmlSectionList = value;
            }
        }


        public XmlDocument XmlDoc
        {
            get
            {
                return xmlDoc;
            }
            set
            {
                xmlDoc = value;
            }
        }


        public NemStringTable StrTable_PG
        {
            get
            {
                return strTable_PG;
            }
            set
            {
                strTable_PG = value;
            }
        }

        public DatenListBG Datenlist
        {
            get
            {
                return datenlist;
            }
            set
            {
                datenlist = value;
            }
        }
        
        public int EingabeTyp
        {
            get
            {
                return eingabeTyp;
            }
            set
            {
                eingabeTyp = value;
            }
        }


        public ParameterTableIOVariable()
        {
            xmlSectionList = null;
            xmlDoc = null;
            strTable_PG = null;
            datenlist = null;
            eingabeTyp = 0;
        }

        /// <summary>
        /// Only references are stored, so later changes to the document, the node list or the data
        /// list made elsewhere are visible through this object. The section list is not checked
        /// against xmld.
        /// </summary>
        public ParameterTableIOVariable(XmlNodeList xmlsl, XmlDocument xmld, NemStringTable strt, DatenListBG datenl, int etyp)
        {
            xmlSectionList = xmlsl;
            xmlDoc = xmld;
            strTable_PG = strt;
            datenlist = datenl;
            eingabeTyp = etyp;

        }
    }
}
