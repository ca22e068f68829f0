/*
 * Holds a level model that XmlSerializer reads and writes as a "Levelmodel" element. It keeps an
 * ordered list of plane pairs, separate foundation and building pairs, and rollback data that is
 * kept out of the XML. The constructor creates an empty pair list, so PlanePairs and
 * m_iPlanePairSize work before any pair is added. Disposal disposes the list when it is
 * IDisposable and then always forwards to the base class, even if that list disposal throws.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace AlveMex
{
    [XmlType(TypeName = "Levelmodel", Namespace = "")]
    [XmlRoot(IsNullable = false)]
    public class CN_LevelModel : CN_NodeBase
    {
        private LevelModelToBWSRollbackInfo _toBWSRollbackInfo;

        protected PlanePairsList m_PlanePairArray;

        private CN_PlanePair _foundation;

        private CN_PlanePair _building;

        public CN_LevelModel()
        {
            // The flag stays false only if creating the list throws. The finally block then
            // disposes the base before the exception leaves the constructor.
            bool flag = false;
            try
            {
                this.m_PlanePairArray = new PlanePairsList();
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
        /// <summary>
        /// Left out of XML, so this data lives only in memory and is lost on a
        /// serialize-then-deserialize round trip.
        /// </summary>
        [XmlIgnore]
        public LevelModelToBWSRollbackInfo ToBWSRollbackInfo
        {
            get
            {
                return this._toBWSRollbackInfo;
            }
            set
            {
                this._toBWSRollbackInfo = value;
            }
        }
        [XmlIgnore]
        public int m_iPlanePairSize
        {
            get
            {
                // Reads Count on the current list, so it throws NullReferenceException if
                // PlanePairs was set to null.
                return this.m_PlanePairArray.Count;
            }
        }
        [XmlArrayItem(ElementName = "Planepair", IsNullable = false, Type = typeof(CN_PlanePair))]
        [XmlArray]
        public PlanePairsList PlanePairs
        {
            get
            {
                return this.m_PlanePairArray;
            }
            set
            {
                this.m_PlanePairArray = value;
            }
        }
        public CN_PlanePair Foundation
        {
            get
            {
                return this._foundation;
            }
            set
            {
                this._foundation = value;
            }
        }
        public CN_PlanePair Building
        {
            get
            {
                return this._building;
            }
            set
            {
                this._building = value;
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
                if (this.m_PlanePairArray as IDisposable != null)
                {
                    (this.m_PlanePairArray as IDisposable).Dispose();
                }
            }
            finally
            {
                base.Dispose(true);
            }
        }
    }
}
