/*
 * Passes one untyped geometry object from the event raiser to GetRPGeometryPointsDelegate
 * handlers, which must cast the result of GetRPGeomData themselves.
 */
using System;

namespace Dormebex.Modelierer.PG_Data
{
    public class GetRPGeometryPointsEventArgs : EventArgs
    {
        #region Private Member

        private object m_objGeomData;

        #endregion

        #region Constructor

        public GetRPGeometryPointsEventArgs(object _objRPGeomData)
        {
            this.m_objGeomData = _objRPGeomData;
        }

        #endregion

        #region Public Methods

        public object GetRPGeomData()
        {
            return this.m_objGeomData;
        }

        #endregion
    }
}
