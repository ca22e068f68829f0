/*
 * Tells UpdateModifiedNOIObjectDelegate handlers how an object was changed: the activity, its
 * geometry type and the input option used. All three are set once in the constructor and read
 * through getters.
 */
using System;

using Dormebex.Modelierer;
using Dormebex.Modelierer.Geometrie;

namespace Dormebex.Modelierer.PG_Data
{
    public class UpdateModifiedNOIObjectEventArgs : System.EventArgs
    {
        #region Private Member

        /// <summary>
        /// Combines the phase, creation or modification, with what is overtaken, the geometry or
        /// the parameters.
        /// </summary>
        private ActivityType m_ActivityType;

        private GeometryType m_GeometryType;
        private InputOption m_InputOption;

        #endregion

        #region Constructor

        /// <summary>
        /// The input option is not checked against the geometry type or activity; any combination
        /// is stored as given.
        /// </summary>
        public UpdateModifiedNOIObjectEventArgs(ActivityType _ActivityType,
                                                GeometryType _GeometryType,
                                                InputOption _InputOption)
        {
            this.m_ActivityType = _ActivityType;

            this.m_GeometryType = _GeometryType;
            this.m_InputOption  = _InputOption;
        }
        #endregion

        #region Public Methods

        public ActivityType GetActivityType()
        {
            return this.m_ActivityType;
        }

        public GeometryType GetGeometryType()
        {
            return this.m_GeometryType;
        }

        public InputOption GetInputOption()
        {
            return this.m_InputOption;
        }

        #endregion
    }
}
