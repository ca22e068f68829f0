/*
 * Holds a color code, a name, a GUID and a marked flag for a named object, with the color, GUID
 * and mark written by XmlSerializer as XML attributes. It follows the dispose pattern, where
 * subclasses override the protected Dispose(Boolean) to free their own resources.
 */
using System;
using System.Xml.Serialization;

namespace AlveMex
{
    public class CN_Base : IDisposable
    {
        [XmlAttribute]
        public Int32 m_iColor;
	private Boolean bMarked;
        protected String m_sName;
        protected System.Guid m_ObjectGuid;

        ///<Summary>
        ///Constructor
        ///</Summary>
        public CN_Base()
        {
	    String sTemp = "";
	    m_sName      = String.Copy(sTemp);
	    // The color starts at -1 and the mark at false; the GUID is not set here.
	    m_iColor     = -1;
	    bMarked      = false;
        }

        private void Init()
        {
        }
        ///<Summary>
        ///Property.
        ///</Summary>
        public String Name
        {
            get { return m_sName; }
            // String.Copy throws on null, so setting Name to null fails.
            set { m_sName = String.Copy(value); }
        }

        [XmlAttribute]
        public System.Guid ObjectGuid
        {
            get { return m_ObjectGuid; }
            set { m_ObjectGuid = value; }
        }

        [XmlAttribute]
        public Boolean Marked
        {
            get
            {
                return bMarked;
            }
            set
            {
                bMarked = value;
            }
        }
        /// <Summary>
        /// Verwaltung des Speichers
        /// </Summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        protected virtual void Dispose(Boolean disposing)
        {
            // Only a call with disposing true goes past this check, and that branch is empty here.
            if (!disposing)
                return;


        }

    }
}
