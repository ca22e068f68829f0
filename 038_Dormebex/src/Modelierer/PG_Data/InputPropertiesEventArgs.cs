/*
 * Five EventArgs classes, each holding one value: a concrete grade string, a mass, a position
 * number, a running input function name and a billing connection state. The constructor sets the
 * value, and only a Get method reads it back, so it cannot change afterwards. Each class is the
 * payload of the matching Set delegate in ModelierungEventArgs.cs. Nothing is validated, so null
 * strings, negative masses or zero position numbers reach handlers exactly as passed.
 */
using System;

namespace Dormebex.Modelierer.PG_Data
{
    public class SetBetongueteEventArgs : System.EventArgs
    {
        private string m_Betongüte;

        public SetBetongueteEventArgs(string _Betongüte)
        {
            this.m_Betongüte = _Betongüte;
        }

        public string GetBetongüte()
        {
            return m_Betongüte;
        }
    }

    public class SetMasseEventArgs : System.EventArgs
    {
        private double m_Masse;

        public SetMasseEventArgs(double _Masse)
        {
            this.m_Masse = _Masse;
        }

        public double GetMasse()
        {
            return m_Masse;
        }
    }

    public class SetPosNrEventArgs : System.EventArgs
    {
        private int m_PosNr;

        public SetPosNrEventArgs(int _PosNr)
        {
            this.m_PosNr = _PosNr;
        }

        public int GetPosNr()
        {
            return m_PosNr;
        }
    }

    public class SetRunningIFEventArgs : System.EventArgs
    {
        /// <summary>
        /// The running input function travels as a plain string, so handlers must compare names
        /// themselves.
        /// </summary>
        private string m_StrRunningIf;

        public SetRunningIFEventArgs(string _StrRunningIf)
        {
            this.m_StrRunningIf = _StrRunningIf;
        }

        public string GetStrRunningIf()
        {
            return m_StrRunningIf;
        }
    }

    public class SetBillingConnectionStateEventArgs : System.EventArgs
    {
        #region Private Member

        /// <summary>
        /// True and false are the only states; there is no value for an unknown billing connection.
        /// </summary>
        private bool m_BillingState;

        #endregion

        #region Constructor

        public SetBillingConnectionStateEventArgs( bool _BillingState )
        {
            this.m_BillingState = _BillingState;
        }

        #endregion

        #region Public Methods

        public bool GetBillingState()
            {
            return m_BillingState; 
            }

        #endregion
    }
}
