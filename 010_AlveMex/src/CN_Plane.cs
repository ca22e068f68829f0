/*
 * Represents one plane by its height level. The public field is excluded from XML, so the value is
 * written once, through HeightLevel. Disposal only forwards to the base class.
 */
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace AlveMex
{
    public class CN_Plane : CN_Base
    {
        [XmlIgnore]
        public double m_rHeightLevel;

        public CN_Plane()
        {
        }
        
        public double HeightLevel
        {
            get
            {
                return this.m_rHeightLevel;
            }
            set
            {
                this.m_rHeightLevel = value;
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
            }
            finally
            {
                base.Dispose(true);
            }
        }

    }
}
