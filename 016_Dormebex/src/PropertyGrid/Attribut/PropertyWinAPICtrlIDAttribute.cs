using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    /// <summary>
    /// ermöglicht eine Zuordnug von DIFRex4_Propertygrid DropDownliste Winid zu Resourcen-Id - für die Übergangsphase
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyWinAPICtrlIDAttribute : Attribute
        {
        /// <summary>
        /// Holds the control ID given to the constructor. The public setter can replace it later.
        /// </summary>
        private int _WinAPICtrlID;

        /// <summary>
        /// Marks a property with an integer control ID for the drop-down list.
        /// </summary>
        public PropertyWinAPICtrlIDAttribute(int winAPICtrlID)
            {
            this._WinAPICtrlID = winAPICtrlID;
            }

        public int WinAPICtrlID
            {
            get
                { 
                return _WinAPICtrlID;
                }
            set
                {
                _WinAPICtrlID = value;
                }
            }
        }
    }
