// The concrete covers of an opening edge (PG_BewRandEinf_Data), which 013 and 027 name in this namespace.
using System;
using System.Collections;
using System.Globalization;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// The concrete covers of a reinforcement part, one value (mm) a position: 3 for the stirrups,
	/// 5 for the bars of an opening edge (PG_BewRandEinf_Data.tb_buegel, tb_eisen).
	/// </summary>
	[Serializable]
	public class BetondeckungArray
	{
		private ArrayList m_betDeckungen;

		public BetondeckungArray() : this(0)
		{
		}

		/// <summary>
		/// anzahl covers, each 30 mm.
		/// </summary>
		public BetondeckungArray(int anzahl)
		{
			m_betDeckungen = new ArrayList();
			for (int i = 0; i < anzahl; i++)
				m_betDeckungen.Add(30.0);
		}

		/// <summary>
		/// The covers (double, mm); the global set and replace write them one by one.
		/// </summary>
		public ArrayList BetDeckungen
		{
			get { return m_betDeckungen; }
			set { m_betDeckungen = value; }
		}

		public BetondeckungArray Clone()
		{
			BetondeckungArray copy = new BetondeckungArray(0);
			copy.m_betDeckungen = new ArrayList(m_betDeckungen);
			return copy;
		}

		/// <summary>
		/// The covers as "30 / 30 / 30".
		/// </summary>
		public override string ToString()
		{
			string[] texte = new string[m_betDeckungen.Count];
			for (int i = 0; i < texte.Length; i++)
				texte[i] = Convert.ToDouble(m_betDeckungen[i]).ToString("0.###", CultureInfo.CurrentCulture);
			return string.Join(" / ", texte);
		}
	}
}
