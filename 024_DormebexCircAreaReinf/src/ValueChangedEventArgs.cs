using System;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Definition of type ValueChangedEventArgs.
	/// </summary>
	public class ValueChangedEventArgs : EventArgs
	{
		/// <summary>
		/// Member variable declaration.
		/// </summary>
		private bool m_RecalcGeo;
		/// <summary>
		/// Only the constructor sets the recalculation flag; the other three flags start false and
		/// are filled in by the raiser afterwards.
		/// </summary>
		private bool m_ReinfTypeChanged;
		private bool m_CreateCircularReinf;
		private bool m_CreateSpiralReinf;

		
		/// <summary>
		/// RecalcGeo is true when values changed that require the host to rebuild the geometry.
		/// </summary>
		public ValueChangedEventArgs(bool RecalcGeo)
		{
			m_RecalcGeo = RecalcGeo;
		}

		/// <summary>
		/// Return value of member variable m_RecalcGeo.
		/// </summary>
		public bool RecalcGeometry
		{
			get
			{
				return m_RecalcGeo;
			}
		}

		/// <summary>
		/// Return or sets value of member variable m_ReinfTypeChanged.
		/// </summary>
		public bool ReinfTypeChanged
		{
			get
			{
				return m_ReinfTypeChanged;
			}
			set
			{
				m_ReinfTypeChanged = value;
			}
		}

		/// <summary>
		/// Return or sets value of member variable m_CreateCircularReinf.
		/// </summary>
		public bool CreateCircularReinf
		{
			get
			{
				return m_CreateCircularReinf;
			}
			set
			{
				m_CreateCircularReinf = value;
			}
		}

		/// <summary>
		/// Return or sets value of member variable m_CreateSpiralReinf.
		/// </summary>
		public bool CreateSpiralReinf
		{
			get
			{
				return m_CreateSpiralReinf;
			}
			set
			{
				m_CreateSpiralReinf = value;
			}
		}
	}
}
