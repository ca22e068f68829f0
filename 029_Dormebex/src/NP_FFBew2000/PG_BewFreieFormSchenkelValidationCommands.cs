/*
 * Two range checks for the free-form leg grid. Schenkellange__ValidationCommand accepts a plain
 * double or an anchoring-length object and tests its length against an inclusive minimum and
 * maximum. Abbiegewinkel__ValidationCommand checks a bend angle between -180 and 180 and rejects
 * magnitudes under 1. It skips all checks while its linked leg is of type Kroepfung.
 */
using System;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Interfaces;
using Dormebex.TypeConverters;
using Dormebex.SyvoLix.PG_Data;


namespace Dormebex.NP_FFBew2000
{
    internal class Schenkellange__ValidationCommand : PropertyValidationCommand
    {
        public Schenkellange__ValidationCommand(double min, string name)
            : base(name, min, 100000.0)
        {
        }

        public override bool isValid(object value, FailureArgs args)
        {
            double laenge = 0;

            // This is an exact type test: a boxed int or float does not match and ends in the
            // "Invalid cast" failure.
            if (value.GetType() == typeof(double))
            {
                laenge = (double)value; ;
            }
            else if (value is PG_IngBauAnchoringLength_Data)
            {
                PG_IngBauAnchoringLength_Data orig = (PG_IngBauAnchoringLength_Data)value;
                laenge = orig.length;
            }
            else
            {
                args.Failure = true;
                args.Message = "Invalid cast";

                return false;
            }

            // Both ends are inclusive. With the bounds 0 and 100000.0, a length of 0 passes and
            // 100000.5 fails. The owning data object may change MinValue later.
            if (laenge < this.MinValue || laenge > this.MaxValue)
            {
                Converter_Dimension converter = new Converter_Dimension();
                args.Failure = true;
                args.Message = this.msgMinMax(
                    converter.ConvertToString(this.MinValue),
                    converter.ConvertToString(this.MaxValue));

                return false;
            }

            return true;
        }
    }


    internal class Abbiegewinkel__ValidationCommand : PropertyValidationCommand
    {
        private PG_BewFreieFormSchenkel_Data m_data;

        public Abbiegewinkel__ValidationCommand(string name)
            : base(name, -180.0, 180.0)
        {
            // Without linked data the Kroepfung exemption never applies.
            m_data = null;
        }

        public Abbiegewinkel__ValidationCommand(PG_BewFreieFormSchenkel_Data data, string name)
            : base(name, -180.0, 180.0)
        {
            m_data = data;
        }

        public override bool isValid(object value, FailureArgs args)
        {
            bool temp = false;

            if (m_data != null)
            {
                if (m_data.SchenkelTyp_n == SchenkelTyp.Kroepfung)
                {
                    temp = true;
                }
            }

            // Example: on a Standard leg, 0.5 and -0.5 are rejected by the magnitude check even
            // though they lie inside -180..180, while -45 passes.
            if (!temp)
            {
                temp = base.isValid(value, args);

                if (temp)
                {
                    // Toleranz für Betrag!!
                    double d = (double)value;

                    if (Math.Abs(d) < 1.0)
                        temp = false;
                }
            }

            return temp;
        }
    }
}
