/*
 * Attribute for classes and interfaces that stores per-type settings: a base name, a sort flag, a
 * selectable-object string and an all-from-file flag. It only holds values, which the code that
 * reads the attribute acts on.
 */
using System;

namespace Dormebex.PropertyGrid.Attribut
{
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface)]
    public class GlobalizedTypeAttribute : Attribute
    {
        private string baseName;
        /// <summary>
        /// Sorting is on by default, so a usage must set Properties_Sort = false to turn it off.
        /// </summary>
        private bool properties_sort = true;                // true - Standardeinstellung
        /// <summary>
        /// Starts as string.Empty rather than null, so an unset value can be compared with
        /// string.Empty without a null check.
        /// </summary>
        private string selectableGOinSVG = string.Empty;

        /// <summary>
        /// Off unless a usage sets AllGOfromSVGFileActiv = true.
        /// </summary>
        private bool allGOfromSVGFileActiv = false;

        public string BaseName
        {
            get
            {
                return baseName;
            }
            set
            {
                baseName = value;
            }
        }

        public bool Properties_Sort
        {
            get
            {
                return properties_sort;
            }
            set
            {
                properties_sort = value;
            }
        }

        public string SelectableGOinSVG
        {
            get
            {
                return selectableGOinSVG;
            }
            set
            {
                selectableGOinSVG = value;
            }
        }

        public bool AllGOfromSVGFileActiv
        {
            get
            {
                return allGOfromSVGFileActiv;
            }
            set
            {
                allGOfromSVGFileActiv = value;
            }
        }

    }
}
