using System;
using System.ComponentModel;

namespace Dormebex.PropertyGrid.Attribut
{
    /// <summary>
    /// Hier in den Attributen werden die SVG infos für den Ctrl gesammelt
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertySvgAttribute : Attribute
    {
        #region SVG-Infos
        /// <summary>
        /// These fields are null until they are set, because no constructor assigns them.
        /// </summary>
        private string activesvgfile;
        private string svgId;
        #endregion

        #region Textfields
        private bool propertySvgEditable;
        #endregion

        #region set/get
        #region svg Id
        /// <summary>
        /// pool-id in der die Datei liegt -e.g -  pool(foldername.svg)
        /// </summary>
        public string SvgId
        {
            get
            {
                return svgId;
            }
            set
            {
                svgId = value;
            }
        }

        /// <summary>
        /// die Datei  - e.g foldername.svgg
        /// </summary>
        public string ActiveSvgFile
        {
            get
            {
                return activesvgfile;
            }
            set
            {
                activesvgfile = value;
            }
        }
        #endregion

        #region text activation
   

        /// <summary>
        /// Manual Activation of the svg text together with the control
        /// </summary>
        public bool SvgEditable
        {
            get
            {
                return propertySvgEditable;
            }
            set
            {
                propertySvgEditable = value;
            }
        }
        #endregion
        #endregion

        #region static methods
        /// <summary>
        /// es werden die SVGID´s gesetzt
        /// ebenfalls auch die SVG-Textaktivierung
        /// </summary>
        /// <param name="Attributes"></param>
        /// <param name="svgfile"></param>
        /// <param name="svgid"></param>
        public static void SetAttributes(AttributeCollection Attributes, string svgfile, string svgid, bool editable)
        {
            foreach (Attribute attrib in Attributes)
            {
                if (attrib is PropertySvgAttribute)
                {
                    // Only the empty string is skipped here.
                    if (svgfile != string.Empty)
                        (attrib as PropertySvgAttribute).ActiveSvgFile = svgfile;

                    if (svgid != string.Empty)
                        (attrib as PropertySvgAttribute).SvgId = svgid;

                    (attrib as PropertySvgAttribute).SvgEditable = editable;
                    }

                }
            }

        #endregion
        }
    }
