/*
 * An ArrayList whose new indexer casts each element to CN_PlanePair, so reading a slot that holds
 * another type throws InvalidCastException. Add still accepts any object.
 */
using System.Collections;
using System.Xml.Serialization;

namespace AlveMex
{
    public class PlanePairsList : ArrayList
    {
        public CN_PlanePair this[int index]
        {
            get
            {
                return (CN_PlanePair)base[index];
            }
            set
            {
                base[index] = value;
            }
        }
    }
}
