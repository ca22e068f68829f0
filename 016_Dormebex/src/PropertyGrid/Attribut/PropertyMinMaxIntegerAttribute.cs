/*
 * Attribute for properties that stores an integer minimum, maximum and step, each 0 unless set. No
 * check ties them together. Setting only MinIntValueAtt = 10 gives a minimum of 10 above a maximum
 * of 0, with a step of 0, so code reading the attribute must handle such combinations.
 */
using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyMinMaxIntegerAttribute : Attribute
        {
        private int _minintvalue;
        private int _maxintvalue;
        private int _stepintvalue;

        public PropertyMinMaxIntegerAttribute()
            {
            }

        public int MinIntValueAtt
            {
            get
                {
                return _minintvalue;
                }
            set
                {
                _minintvalue = value;
                }
            }

        public int MaxIntValueAtt
            {
            get
                {
                return _maxintvalue;
                }
            set
                {
                _maxintvalue = value;
                }
            }

        public int StepIntValueAtt
            {
            get
                {
                return _stepintvalue;
                }
            set
                {
                _stepintvalue = value;
                }
            }
        }
    }
