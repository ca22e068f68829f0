/*
 * Adds an Expanded flag, written as an XML attribute, to the base node type that level models and
 * plane pairs derive from. The flag starts false and is marshalled as a one-byte boolean. Disposal
 * has no resources of its own and only forwards to the base class.
 */
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace AlveMex
{
    public class CN_NodeBase : CN_Base
    {
        private bool _expanded;

        public CN_NodeBase()
        {
            // If setting the field threw, the finally block disposes the base before the exception
            // propagates.
            bool flag = false;
            try
            {
                this._expanded = false;
                flag = true;
            }
            finally
            {
                if (!flag)
                {
                    base.Dispose(true);
                }
            }
        }
        [XmlAttribute]
        public bool Expanded
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return this._expanded;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                this._expanded = value;
            }
        }

        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (!disposing)
            {
                base.Dispose(false);
                return;
            }
            try
            {
            }
            finally
            {
                base.Dispose(true);
            }
        }

    }
}
