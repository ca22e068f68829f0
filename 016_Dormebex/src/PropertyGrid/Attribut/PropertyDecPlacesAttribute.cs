/*
 * Attribute for properties that stores one decimal-place count. It is 0 unless set, and it is not
 * validated, so a negative value is kept as given.
 */
using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyDecPlacesAttribute : Attribute
        {
        private int _decimalplaces;

        public PropertyDecPlacesAttribute()
            {
            }

        public int DecimalPlaces
            {
            get
                {
                return _decimalplaces;
                }
            set
                {
                _decimalplaces = value;
                }
            }
        }
    }
