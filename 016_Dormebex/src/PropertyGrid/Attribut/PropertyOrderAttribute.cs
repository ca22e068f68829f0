/*
 * Attribute for properties that carries an ordering number fixed at construction. Order has no
 * setter, so the value must be given as the positional argument, as in [PropertyOrder(3)], and
 * cannot be supplied as a named argument.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing.Design;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyOrderAttribute : Attribute
        {
        private int _order;

        public PropertyOrderAttribute(int order)
            {
            this._order = order;
            }

        public int Order
            {
            get 
              {
              return _order;
              }
            }
        
        }
    }
