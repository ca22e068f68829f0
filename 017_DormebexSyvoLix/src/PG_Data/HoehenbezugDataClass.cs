/*
 * Wraps a Hoehenbezug_Data object in an AllDataBaseClass subclass and exposes it as one read-write
 * property, stored and returned unchecked.
 */
using System.ComponentModel;
using System.Windows.Forms;

using Dormebex.DordaVik.PG_Data;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Umhüllende Klasse für Höhenbezug-Data-Klasse
	/// </summary>
	public class HoehenbezugDataClass : AllDataBaseClass
	{
	    private Hoehenbezug_Data m_hoehenbezug;

        /// <summary>
        /// Browsable(true) keeps the property listed when the object is shown in a property grid.
        /// </summary>
        [Browsable(true)]
        public Hoehenbezug_Data Hoehenbezug
        {
            get { return m_hoehenbezug; }
            set { m_hoehenbezug = value; }
        }
	}
}
