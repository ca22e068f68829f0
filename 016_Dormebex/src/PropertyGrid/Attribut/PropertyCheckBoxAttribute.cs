/*
 * Attribute for properties that stores two string ids, a file id and a check-box id. The
 * constructor starts both as string.Empty, so they are null only when a usage assigns null
 * explicitly.
 */
using System;
namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyCheckBoxAttribute : Attribute
        {
        #region Zuweisung des SVGGO für Aktivierung
        string svgfileID;
        string checkboxID;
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
        public string CheckBoxID
            {
            get
                {
                return checkboxID;
                }
            set
                {
                checkboxID = value;
                }
            }

        #endregion

        /// <summary>
        /// Named arguments in a usage are applied after this constructor runs. A usage that sets
        /// only CheckBoxID therefore keeps its value while SvgFileID stays string.Empty, and
        /// readers must treat the empty string as "not assigned".
        /// </summary>
        public PropertyCheckBoxAttribute()
            {
            svgfileID = string.Empty;
            checkboxID = string.Empty;
            }
        }
    }
