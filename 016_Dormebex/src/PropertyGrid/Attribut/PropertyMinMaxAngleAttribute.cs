/*
 * Attribute for properties that stores a minimum, maximum and step angle as doubles, each 0 when
 * not set. Nothing checks how the three relate. A usage that sets only MaxAngleValueAtt = 360
 * yields a minimum of 0, a maximum of 360 and a step of 0, and a minimum above the maximum is also
 * accepted, so readers must cope with such values.
 */
using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyMinMaxAngleAttribute : Attribute
        {
        private double _minanglevalue;
        private double _maxanglevalue;
        private double _stepanglevalue;

        public PropertyMinMaxAngleAttribute()
            {
            }

        public double MinAngleValueAtt
            {
            get
                {
                return _minanglevalue;
                }
            set
                {
                _minanglevalue = value;
                }
            }

        public double MaxAngleValueAtt
            {
            get
                {
                return _maxanglevalue;
                }
            set
                {
                _maxanglevalue = value;
                }
            }

        public double StepAngleValueAtt
            {
            get
                {
                return _stepanglevalue;
                }
            set
                {
                _stepanglevalue = value;
                }
            }
        }
    }
