/*
 * Describes a roof terrain with a bottom level, an editing state and an XmlDocument, starting in
 * the Normal state with an empty document. BottomLevel and State are written as XML attributes,
 * while CanSetLevel is derived from State and left out of XML. Disposal disposes the document when
 * it is IDisposable, then always disposes the base class.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml;
using System.Xml.Serialization;

namespace AlveMex
{
    public class CN_RoofTerrain : CN_Base
    {
        private double _bottomLevel;

        protected XmlDocument m_XmlNoiDoc;

        protected RoofTerrainState m_State;

        public CN_RoofTerrain()
        {
            // The flag pattern disposes the base if creating the document throws.
            bool flag = false;
            try
            {
                this.m_XmlNoiDoc = new XmlDocument();
                this.m_State = RoofTerrainState.Normal;
                flag = true;
            }
            finally
            {
                if (!flag)
                {
                    base.Dispose(true);
                }
            }
        }

        public XmlDocument XmlNOIDoc
        {
            get
            {
                return this.m_XmlNoiDoc;
            }
            set
            {
                this.m_XmlNoiDoc = value;
            }
        }
        [XmlAttribute]
        public double BottomLevel
        {
            get
            {
                return this._bottomLevel;
            }
            set
            {
                this._bottomLevel = value;
            }
        }
        [XmlAttribute]
        public RoofTerrainState State
        {
            get
            {
                return this.m_State;
            }
            set
            {
                this.m_State = value;
            }
        }
        [XmlIgnore]
        public bool CanSetLevel
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // True for any state other than Normal, such as SetBottom (0x02), Move (0x04) or a
                // value outside the enum. The byte cast and comparison reduce to this single
                // inequality.
                return (byte)((this.m_State != RoofTerrainState.Normal) ? 1 : 0) != 0;
            }
        }

        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (!disposing)
            {
                base.Dispose(false);
                return;
            }
            try
            {
                if (this.m_XmlNoiDoc as IDisposable != null)
                {
                    (this.m_XmlNoiDoc as IDisposable).Dispose();
                }
            }
            finally
            {
                base.Dispose(true);
            }
        }

    }
}
