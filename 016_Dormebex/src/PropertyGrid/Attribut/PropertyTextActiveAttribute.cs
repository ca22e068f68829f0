/*
 * Attribute for properties that stores a file id, an active-text id and a manual-control flag. The
 * constructor sets the ids to string.Empty and the flag to false, and any named arguments in a
 * usage then override those starting values. Like the other attributes here, it only holds data
 * for the code that reads it.
 */
using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyTextActiveAttribute : Attribute
        {
        #region Zuweisung des SVGGO
        private string svgfileID;
        private string activetextID;
        #endregion

        #region DynStrings
        /// <summary>
        /// Defaults to false through the constructor, so a usage that does not mention
        /// TextManualControl reads as false.
        /// </summary>
        private bool textactivManual;
        #endregion
        #region set/get
        /// <summary>
        /// pool-id in der die Datei liegt -e.g -  pool(foldername.svg)
        /// </summary>
        /// 
        public string SvgFileID
            {
            get
                {
                return svgfileID;
                }
            set
                {
                svgfileID = value;
                }
            }

        /// <summary>
        /// die Datei  - e.g foldername.svgg
        /// </summary>
        /// 
        public string ActiveTextID
            {
            get
                {
                return activetextID;
                }
            set
                {
                activetextID = value;
                }
            }

        /// <summary>
        /// Hat der Svg Text eine eigene Steuerung in Version 1.1 von SVG?
        /// </summary>
        /// 
        public bool TextManualControl
            {
            get
                {
                return textactivManual;
                }
            set
                {
                textactivManual = value;
                }
            }
        #endregion

        /// <summary>
        /// Because named arguments are applied after this constructor, a usage that sets only
        /// ActiveTextID = "t1" ends with ActiveTextID "t1", SvgFileID string.Empty and
        /// TextManualControl false. An empty id should be read as "not assigned".
        /// </summary>
        public PropertyTextActiveAttribute()
            {
            svgfileID = string.Empty;
            activetextID = string.Empty;
            textactivManual = false;
            }
        }
    }
