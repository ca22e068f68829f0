using System.ComponentModel;
using System.Collections;
using System.Windows.Forms;

using Dormebex;
using Dormebex.GraphText;
using Dormebex.Graph2DCtrl;
using Dormebex.AktiveGrafik;
using Dormebex.PropertyGrid;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.VectorMng;

using Reinforcement.Common;
using Reinforcement.Calculation.WayDrawing;
using Reinforcement.Graphic.Common;
using Reinforcement.Graphic.Element;
using Reinforcement.User.BaseData;
using Reinforcement.User.Calculate;
using Reinforcement.User.GUI;
using Reinforcement.User.ProofData;

namespace Dormebex.FertigteileGUI.Input_Einbauteil
{
	/// <summary>
	/// Zusammenfassung für Input_Einbauteil_Nr1.
	/// </summary>
	[TypeConverter(typeof(Input_EinbauteilConverter))]
	public class Input_Einbauteil_Nr1 : Input_Einbauteil
	{
		/// <summary>
		/// Delegatendeklaration für Ereignis
		/// Item changed
		/// </summary>
		public delegate void OnItemchanged();
		private OnItemchanged m_OnItemchanged;
		/// <summary>
		/// Ereignis
		/// </summary>
		public event OnItemchanged Itemchanged
		{
			add
			{
				m_OnItemchanged += value;
			}
			remove
			{
				m_OnItemchanged -= value;
			}
		}// Ereignis Itemchanged

		/// <summary>
		/// Key in the shared lookup table. It matches the name of the converter on Eintrag, so each
		/// slot keeps its own selected file there.
		/// </summary>
		private string m_strConverter = "Converter_EinbauteileEintrag_Nr1" ;

		/// <summary>
		/// Konstruktor für Eingabeklasse für Nr.1
		/// </summary>
		/// <param name="uiEinbauteilDatei">
		/// Einbauteildatei
		/// </param>
		/// <param name="uiEinbauteilEintrag">
		/// Einbauteileintrag
		/// </param>
		public Input_Einbauteil_Nr1(uint uiEinbauteilDatei, uint uiEinbauteilEintrag) : base(uiEinbauteilDatei, uiEinbauteilEintrag) 
		{
			// Hashtable.Add throws on a duplicate key, so a later instance for the same slot
			// overwrites the file stored by an earlier one.
			if (m_htEintrag.ContainsKey(m_strConverter))
				m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
			else
				m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);

		} // Constructor Input_Einbauteil_Nr1()

		/// <summary>
		/// Destruktor für Eingabeklasse für Nr.1
		/// </summary>
		~Input_Einbauteil_Nr1()
		{
		} // ~Input_Einbauteil_Nr1()

		#region Properties

		/// <summary>
		/// Einbauteildatei
		/// </summary>
		[TypeConverter(typeof(Converter_EinbauteileDatei))]
		public override uint Datei
		{
			get
			{
				return m_uiEinbauteilDatei;
			}
			set
			{
				m_uiEinbauteilDatei = value;
				// An entry number belongs to one file, so it is not carried over. File 0 leaves
				// entry 0, and any other file starts at entry 1.
				if (m_uiEinbauteilDatei == 0)
					m_uiEinbauteilEintrag = 0;
				else
					m_uiEinbauteilEintrag = 1;

				// Only updates an existing key. After RemoveHashTab the file is not stored again
				// until a new instance of this slot is constructed.
				if (m_htEintrag.ContainsKey(m_strConverter))
					m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;

				// Both fields are set before the event, so listeners read the new file and entry.
				// With no subscriber the delegate is null.
				if (m_OnItemchanged != null)
					m_OnItemchanged();
			}
		} // Datei()

		/// <summary>
		/// Einbauteileintrag
		/// </summary>
		[TypeConverter(typeof(Converter_EinbauteileEintrag_Nr1))]
		public override uint Eintrag
		{
			get
			{
				return m_uiEinbauteilEintrag;
			}
			set
			{
				m_uiEinbauteilEintrag = value;
				if (m_OnItemchanged != null)
					m_OnItemchanged();
			}
		} // Eintrag()
		#endregion

		#region Methods
		/// <summary>
		/// PROTOTYP zum Entfernen der Einträge in der Hashtable, falls man
		/// neue Dateinamen einspielt wegen der Änderung im Pfad
		/// </summary>
		public void RemoveHashTab()
		{
            // Clears every key in the table, including those of the other slots, not only this
            // one.
            m_htEintrag.Clear();
		} // RemoveHashTab()
		#endregion
	} // public class Input_Einbauteil_Nr1 : Input_Einbauteil

	/// <summary>
	/// Zusammenfassung für Input_Einbauteil_Nr2.
	/// </summary>
	[TypeConverter(typeof(Input_EinbauteilConverter))]
	public class Input_Einbauteil_Nr2 : Input_Einbauteil
	{
		/// <summary>
		/// Delegatendeklaration für Ereignis
		/// Item changed
		/// </summary>
		public delegate void OnItemchanged();
		private OnItemchanged m_OnItemchanged;
		/// <summary>
		/// Ereignis
		/// </summary>
		public event OnItemchanged Itemchanged
		{
			add
			{
				m_OnItemchanged += value;
			}
			remove
			{
				m_OnItemchanged -= value;
			}
		}// Ereignis Itemchanged

		/// <summary>
		/// Same scheme as Nr1, with its own key matching the Eintrag converter of slot 2.
		/// </summary>
		private string m_strConverter = "Converter_EinbauteileEintrag_Nr2" ;

		/// <summary>
		/// Konstruktor für Eingabeklasse für Nr.2
		/// </summary>
		/// <param name="uiEinbauteilDatei">
		/// Einbauteildatei
		/// </param>
		/// <param name="uiEinbauteilEintrag">
		/// Einbauteileintrag
		/// </param>
		public Input_Einbauteil_Nr2(uint uiEinbauteilDatei, uint uiEinbauteilEintrag) : base(uiEinbauteilDatei, uiEinbauteilEintrag) 
		{
			// Overwrites rather than adds, since a duplicate Add would throw.
			if (m_htEintrag.ContainsKey(m_strConverter))
				m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
			else
				m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);

		} // Constructor Input_Einbauteil_Nr2()

		/// <summary>
		/// Destruktor für Eingabeklasse für Nr.2
		/// </summary>
		~Input_Einbauteil_Nr2()
		{
		} // ~Input_Einbauteil_Nr2()

		#region Properties

		/// <summary>
		/// Einbauteildatei
		/// </summary>
		[TypeConverter(typeof(Converter_EinbauteileDatei))]
		public override uint Datei
		{
			get
			{
				return m_uiEinbauteilDatei;
			}
			set
			{
				m_uiEinbauteilDatei = value;
				// Same reset as Nr1: file 0 gives entry 0, otherwise entry 1.
				if (m_uiEinbauteilDatei == 0)
					m_uiEinbauteilEintrag = 0;
				else
					m_uiEinbauteilEintrag = 1;

				// Existing key only; a cleared table is refilled only by the constructor.
				if (m_htEintrag.ContainsKey(m_strConverter))
					m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;

				if (m_OnItemchanged != null)
					m_OnItemchanged();
			}
		} // Datei()

		/// <summary>
		/// Einbauteileintrag
		/// </summary>
		[TypeConverter(typeof(Converter_EinbauteileEintrag_Nr2))]
		public override uint Eintrag
		{
			get
			{
				return m_uiEinbauteilEintrag;
			}
			set
			{
				m_uiEinbauteilEintrag = value;
				if (m_OnItemchanged != null)
					m_OnItemchanged();
			}
		} // Eintrag()
		#endregion

		#region Methods
		/// <summary>
		/// PROTOTYP zum Entfernen der Einträge in der Hashtable, falls man
		/// neue Dateinamen einspielt wegen der Änderung im Pfad
		/// </summary>
		public void RemoveHashTab()
		{
			// Clears the keys of all slots, not only Nr2's.
			m_htEintrag.Clear();
		} // RemoveHashTab()
		#endregion
	} // public class Input_Einbauteil_Nr2 : Input_Einbauteil

	/// <summary>
	/// Zusammenfassung für Input_Einbauteil_Nr3.
	/// </summary>
	[TypeConverter(typeof(Input_EinbauteilConverter))]
	public class Input_Einbauteil_Nr3 : Input_Einbauteil
	{
		/// <summary>
		/// Delegatendeklaration für Ereignis
		/// Item changed
		/// </summary>
		public delegate void OnItemchanged();
		private OnItemchanged m_OnItemchanged;
		/// <summary>
		/// Ereignis
		/// </summary>
		public event OnItemchanged Itemchanged
		{
			add
			{
				m_OnItemchanged += value;
			}
			remove
			{
				m_OnItemchanged -= value;
			}
		}// Ereignis Itemchanged

		/// <summary>
		/// Same scheme as Nr1, with its own key matching the Eintrag converter of slot 3.
		/// </summary>
		private string m_strConverter = "Converter_EinbauteileEintrag_Nr3" ;

		/// <summary>
		/// Konstruktor für Eingabeklasse für Nr.3
		/// </summary>
		/// <param name="uiEinbauteilDatei">
		/// Einbauteildatei
		/// </param>
		/// <param name="uiEinbauteilEintrag">
		/// Einbauteileintrag
		/// </param>
		public Input_Einbauteil_Nr3(uint uiEinbauteilDatei, uint uiEinbauteilEintrag) : base(uiEinbauteilDatei, uiEinbauteilEintrag) 
		{
			// Overwrites rather than adds, since a duplicate Add would throw.
			if (m_htEintrag.ContainsKey(m_strConverter))
				m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
			else
				m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);

		} // Constructor Input_Einbauteil_Nr3()

		/// <summary>
		/// Destruktor für Eingabeklasse für Nr.3
		/// </summary>
		~Input_Einbauteil_Nr3()
		{
		} // ~Input_Einbauteil_Nr3()

		#region Properties

		/// <summary>
		/// Einbauteildatei
		/// </summary>
		[TypeConverter(typeof(Converter_EinbauteileDatei))]
		public override uint Datei
		{
			get
			{
				return m_uiEinbauteilDatei;
			}
			set
			{
				m_uiEinbauteilDatei = value;
				// Same reset as Nr1: file 0 gives entry 0, otherwise entry 1.
				if (m_uiEinbauteilDatei == 0)
					m_uiEinbauteilEintrag = 0;
				else
					m_uiEinbauteilEintrag = 1;

				// Existing key only; a cleared table is refilled only by the constructor.
				if (m_htEintrag.ContainsKey(m_strConverter))
					m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;

				if (m_OnItemchanged != null)
					m_OnItemchanged();
			}
		} // Datei()

		/// <summary>
		/// Einbauteileintrag
		/// </summary>
		[TypeConverter(typeof(Converter_EinbauteileEintrag_Nr3))]
		public override uint Eintrag
		{
			get
			{
				return m_uiEinbauteilEintrag;
			}
			set
			{
				m_uiEinbauteilEintrag = value;
				if (m_OnItemchanged != null)
					m_OnItemchanged();
			}
		} // Eintrag()
		#endregion

		#region Methods
		/// <summary>
		/// PROTOTYP zum Entfernen der Einträge in der Hashtable, falls man
		/// neue Dateinamen einspielt wegen der Änderung im Pfad
		/// </summary>
		public void RemoveHashTab()
		{
			// Clears the keys of all slots, not only Nr3's.
			m_htEintrag.Clear();
		} // RemoveHashTab()
		#endregion
	} // public class Input_Einbauteil_Nr3 : Input_Einbauteil
}
