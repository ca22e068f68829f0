/*
 * Attribute for classes and interfaces that carries a single flag, AlowChangeReadOnly. The flag is
 * false unless a usage sets it, and only the code that reads the attribute gives it effect.
 */
using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface)]
    public class PropertyGridSettingsAttribute  : Attribute
        {
        private bool bAlowChangeReadOnly;

        public bool AlowChangeReadOnly
            {
            get
                {
                return bAlowChangeReadOnly;
                }
            set
                {
                bAlowChangeReadOnly = value;
                }
            }
        }
    }
