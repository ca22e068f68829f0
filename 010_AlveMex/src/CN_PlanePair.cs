/*
 * Pairs a bottom plane and a top plane, both created empty by the constructor, with an optional
 * roof terrain and a floor index, and is serialized as "Planepair". Contains reports which of the
 * two planes carries a given object GUID. FloorIndexFundation is a static, settable value that
 * starts at int.MinValue and is never read by this class.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace AlveMex
{
    [XmlType(TypeName="Planepair")]
    public class CN_PlanePair : CN_NodeBase
    {
        private CN_RoofTerrain RoofTerrainRef;

        /// <summary>
        /// Static and not readonly, so every pair shares one value and any assignment changes it
        /// for all callers.
        /// </summary>
        public static int FloorIndexFundation = int.MinValue;

        protected CN_Plane m_BottomPlane;

        protected CN_Plane m_TopPlane;

        private int _floorIndex;

        public CN_PlanePair()
        {
            bool flag = false;
            try
            {
                this.m_BottomPlane = new CN_Plane();
                this.m_TopPlane = new CN_Plane();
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
        public CN_Plane BottomPlane
        {
            get
            {
                return this.m_BottomPlane;
            }
            set
            {
                this.m_BottomPlane = value;
            }
        }
        public CN_Plane TopPlane
        {
            get
            {
                return this.m_TopPlane;
            }
            set
            {
                this.m_TopPlane = value;
            }
        }
        public CN_RoofTerrain RoofTerrain
        {
            get
            {
                return this.RoofTerrainRef;
            }
            set
            {
                this.RoofTerrainRef = value;
            }
        }
        public int FloorIndex
        {
            get
            {
                return this._floorIndex;
            }
            set
            {
                this._floorIndex = value;
            }
        }
        /// <summary>
        /// Checks the bottom plane first, so if both planes share the GUID the bottom one is
        /// returned. Returns null when neither matches. Throws NullReferenceException if the bottom
        /// plane was set to null, or if the top plane was set to null and the bottom does not
        /// match.
        /// </summary>
        public CN_Plane Contains(Guid ObjectGuid)
        {
            Guid mObjectGuid = this.m_BottomPlane.ObjectGuid;
            if (mObjectGuid.Equals(ObjectGuid))
            {
                return this.m_BottomPlane;
            }
            mObjectGuid = this.m_TopPlane.ObjectGuid;
            if (mObjectGuid.Equals(ObjectGuid))
            {
                return this.m_TopPlane;
            }
            return null;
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
