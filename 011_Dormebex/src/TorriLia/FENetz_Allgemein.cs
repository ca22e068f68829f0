using System.ComponentModel;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Collection;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// FE-Netzeinstellungen für die Eigenschaftensteuerung
	/// </summary>
	[GlobalizedType(BaseName ="FemPlatte_Netz")]
	public class FENetz_Allgemein : Dormebex.DordaVik.PG_Data.PG_BaseClass
	{
		#region globale Variablen...

		/// <summary>
		/// Mesh sizes are stored as plain doubles with no range check, so zero or negative values
		/// pass through unchanged; the constructor defaults are 500.0 and 100.0.
		/// </summary>
		private double m_durch;
		private double m_mindest;
		/// <summary>
		/// Viereck and Dreieck are hidden from the grid but still kept, and their setters never let
		/// both become false at the same time.
		/// </summary>
		private bool m_viereck;	    // (nicht'mehr in der GUI vorhanden!)
		private bool m_dreieck;		// bleibt aus Kompatibilität
		private NA_FP_Netz_Erg_Enum m_ergebnisse;
		private bool m_schub;

		#endregion

		#region Eventhandler für die Kommunikation...

		#region eventhandler
		/// <summary>
		/// Eventhandler, welcher registriert wird wenn sich geänder Daten gibt. 
		/// Dieses CommonData-Objekt an die ParameterUnterfläche und an den Dialog.
		/// </summary>
		public event PGDataChangedDelegate PGDataChangedEvent;
		#endregion

		#endregion

		#region Konstruktoren...

		/// <summary>
		/// Defaultkonstruktor für netz-Klasse
		/// </summary>
		public FENetz_Allgemein() : base()
		{
			//neue Defaultwerte
			m_durch = 500.0;
			m_mindest = 100.0;
			m_viereck = true;
			m_dreieck = false;
			// A new object starts as a quadrilateral mesh with results at the element centre and
			// shear output switched off.
			m_ergebnisse = NA_FP_Netz_Erg_Enum.Mittelp;
		    m_schub      = false;
		}
		#endregion

		#region properties...

		// English...
		// Defines the visibility in the Property grid, NOT the state if the parameter is
		// used anywhere or is to be saved !
		/// <summary>
		/// Diese Property ist Bestandteil der Oberflächensteuerung.
		/// </summary>
		[GlobalizedProperty(DisplayNameId = "Netz_Durch", DescriptionId="Netz_Durch_Desc", CategoryId = "Netz_Eigensch", CategoryOrder = 1)]
		[Browsable(true), System.ComponentModel.Category("Netz_Eigensch"), System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(1)]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		public double Durch
		{
			// Every setter below raises PGDataChangedEvent even when the value is unchanged, so
			// listeners must tolerate repeated notifications.
			get {return m_durch; }
			set {m_durch = value;
					if (PGDataChangedEvent != null) PGDataChangedEvent();
				}
		}

		/// <summary>
		/// Diese Property ist Bestandteil der Oberflächensteuerung.
		/// </summary>
		[GlobalizedProperty(DisplayNameId = "Netz_Mindest", DescriptionId="Netz_Mindest_Desc", CategoryId = "Netz_Eigensch", CategoryOrder = 1)]
		[Browsable(true), System.ComponentModel.Category("Netz_Eigensch"), System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(2)]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		public double Mindest
		{
			get {return m_mindest; }
			set {m_mindest = value;
				if (PGDataChangedEvent != null) PGDataChangedEvent();
			}
		}

		/// <summary>
		/// Diese Property ist Bestandteil der Oberflächensteuerung.
		/// </summary>
		[Browsable(false)]
		public bool Viereck
		{
			get {return m_viereck; }
			// Setting false is ignored while Dreieck is also false, so at least one element shape
			// always stays enabled; an unchanged value raises no event.
			set	{if (value || m_dreieck)	// wenn kein vieroder dreieck zu setzen is passiert nicht's!
					 {if (m_viereck != value)
						{ m_viereck = value;
						  if (PGDataChangedEvent != null) { PGDataChangedEvent();}
						}
					 }
				}
		}

		/// <summary>
		/// Diese Property ist Bestandteil der Oberflächensteuerung.
		/// </summary>
		[Browsable(false)]
		public bool Dreieck
		{
			get {return m_dreieck; }
			// Mirror of Viereck: clearing Dreieck is refused unless Viereck is set, and the event
			// fires only on a real change.
			set	{if (value || m_viereck)	// wenn kein vieroder dreieck zu setzen is passiert nicht's!
					 {if (m_dreieck != value)
					  {m_dreieck = value;
					   if (PGDataChangedEvent != null) { PGDataChangedEvent();}
					  }
					 }
				}
		}

		
		/// <summary>
		/// Displayed as a check box through the shared editor and converter; the stored value is a
		/// plain bool.
		/// </summary>
		[GlobalizedProperty(DisplayNameId = "Netz_Schub", DescriptionId="Netz_Schub_Desc", CategoryId = "Netz_Eigensch", CategoryOrder = 1)]
		[Browsable(true), System.ComponentModel.Category("Netz_Eigensch")]
		[System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(5)]
		public bool Schub
		{
			get {return m_schub;}
			set { m_schub = value;
				if (PGDataChangedEvent != null) { PGDataChangedEvent();}
			}
		}


		/// <summary>
		/// Diese Property ist Bestandteil der Oberflächensteuerung.
		/// </summary>
		[GlobalizedProperty(DisplayNameId = "Netz_Ergebnisse", DescriptionId="Netz_Ergebnisse_Desc", CategoryId = "Netz_Eigensch", CategoryOrder = 1)]
		[Browsable(true), System.ComponentModel.Category("Netz_Eigensch")]
		[Dormebex.PropertyGrid.Attribut.PropertyOrder(6)]
		public NA_FP_Netz_Erg_Enum Ergebnisse
		{
			// Any enum value is accepted as is; the grid offers the values of NA_FP_Netz_Erg_Enum.
			get {return m_ergebnisse; }
			set {m_ergebnisse = value;
				if (PGDataChangedEvent != null) PGDataChangedEvent();
			}
		}
		#endregion

	}
}
