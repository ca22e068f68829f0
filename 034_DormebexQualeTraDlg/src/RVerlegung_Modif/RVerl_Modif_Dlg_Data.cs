/*
 * Holds the data shown in the property grid for the modification dialog: a General and a Rotation
 * array (one entry each after construction), a Geometry object and a Parameter object. Four flags
 * choose which of the four matching properties the grid shows. Every flag setter and both
 * constructors rerun SetVisibility, which first makes all four visible, then hides each one whose
 * flag is false, and then calls FillPrivateArray. By default only General is shown; a selected
 * item of "rotation" shows only Rotation. InitDataClassDelegats wires each General and Rotation
 * entry's BuegelDurchm event to the Parameter object's GetDurchmesser.
 */
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.QualeTraDlg.StringTables;
using Dormebex.SyvoLix.Forms;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.QualeTraDlg.RVerlegung_Modif
{
	/// <summary>
	/// Zusammenfassung für RVerl_Modif_Dlg_Data.
	/// </summary>
	[GlobalizedType(BaseName="NP_RVerlegung_StringTable")]
	public class RVerl_Modif_Dlg_Data: AllPG_Data
	{
		#region private Member
		/// <summary>
		/// Backing fields for the four visibility flags; a flag set to false hides the matching
		/// property.
		/// </summary>
		private bool m_bDlg_Modif_GeneralAktiv;
		private bool m_bDlg_Modif_RotationAktiv;
		private bool m_bDlg_Modif_GeneralGeometry;
		private bool m_bDlg_Modif_GeneralParam;

		//MODIFIKATIONS-KLASSEN
		private RVerlModif_General[] 	m_Data_ModifGeneral;
		private RVerlModif_Rotation[] 	m_Data_ModifRotation;
		private RVerlModif_Geometry		m_Data_ModifGeometry;
		private RVerlModif_Parameter	m_Data_ModifParameter;
		
		#endregion

		#region Properties
		/// <summary>
		/// Flags are excluded from XML serialization; only the data properties are persisted.
		/// </summary>
		[XmlIgnore]
		public bool Dlg_Modif_GeneralAktiv
		{
			get
			{
				return m_bDlg_Modif_GeneralAktiv;
			}
			set
			{
				m_bDlg_Modif_GeneralAktiv = value;
				// Each flag change immediately recomputes visibility, so the grid reflects it
				// without a separate call.
				SetVisibility();
			}
		}

		[XmlIgnore]
		public bool Dlg_Modif_RotationAktiv
		{
			get
			{
				return m_bDlg_Modif_RotationAktiv;
			}
			set
			{
				m_bDlg_Modif_RotationAktiv = value;
				SetVisibility();
			}
		}

		[XmlIgnore]
		public bool Dlg_Modif_GeneralGeometry
		{
			get
			{
				return m_bDlg_Modif_GeneralGeometry;
			}
			set
			{
				m_bDlg_Modif_GeneralGeometry = value;
				SetVisibility();
			}
		}

		[XmlIgnore]
		public bool Dlg_Modif_GeneralParam
		{
			get
			{
				return m_bDlg_Modif_GeneralParam;
			}
			set
			{
				m_bDlg_Modif_GeneralParam = value;
				SetVisibility();
			}
		}

		/// <summary>
		/// General and Rotation share order 0; the constructors make exactly one of the two
		/// visible.
		/// </summary>
		[Browsable(true)]
		[GlobalizedProperty(DisplayNameId="IDS_VERL_MODI_KARTEI_GENERAL")]
		[PropertyOrder(0)]
		public RVerlModif_General[] Data_ModifGeneral
		{
			get
			{
				return m_Data_ModifGeneral;
			}
			set
			{
				// Only stores the array; to wire the BuegelDurchm events of new entries,
				// InitDataClassDelegats has to be called afterwards, as Read_LastState does.
				m_Data_ModifGeneral=value;
			}
		}

		[Browsable(true)]
		[GlobalizedProperty(DisplayNameId="IDS_VERL_MODI_KARTEI_ROTATION")]
		[PropertyOrder(0)]
		public RVerlModif_Rotation[] Data_ModifRotation
		{
			get
			{
				return m_Data_ModifRotation;
			}
			set
			{
				m_Data_ModifRotation=value;
			}
		}

		[Browsable(true)]
		[GlobalizedProperty(DisplayNameId="IDS_VERL_MODI_KARTEI_GOMETRIE")]
		[PropertyOrder(1)]
		public RVerlModif_Geometry Data_ModifGeometry
		{
			get
			{
				return m_Data_ModifGeometry;
			}
			set
			{
				m_Data_ModifGeometry=value;
			}
		}

		[Browsable(true)]
		[GlobalizedProperty(DisplayNameId="IDS_VERL_MODI_KARTEI_PARAMETER")]
		[PropertyOrder(2)]
		public RVerlModif_Parameter Data_ModifParameter
		{
			get
			{
				return m_Data_ModifParameter;
			}
			set
			{
				m_Data_ModifParameter=value;
			}
		}
		#endregion

		#region default Konstruktor
		public RVerl_Modif_Dlg_Data() : base()
		{
			// One entry per array; last-state reading and writing work on index 0.
			Realloc_RVerlModif_Data(1);
			Realloc_RVerlModif_Rotation(1);
			m_Data_ModifGeometry = new RVerlModif_Geometry();
			m_Data_ModifParameter = new RVerlModif_Parameter();

			m_bDlg_Modif_GeneralAktiv = true;
			m_bDlg_Modif_RotationAktiv = false;
			m_bDlg_Modif_GeneralGeometry = false;
			m_bDlg_Modif_GeneralParam = false;

			// Must run before SetVisibility, which looks up these commands by name.
			AddPropertyCommands();
			SetVisibility();
		}
		//Konstruktor für SelectedItem
		public RVerl_Modif_Dlg_Data(string selectedItem):base()
		{
			Realloc_RVerlModif_Data(1);
			Realloc_RVerlModif_Rotation(1);
			m_Data_ModifGeometry = new RVerlModif_Geometry();
			m_Data_ModifParameter = new RVerlModif_Parameter();

			// Exact, case-sensitive match: "Rotation" or null falls through to the General page.
			if(selectedItem == "rotation")
			{
				m_bDlg_Modif_GeneralAktiv = false;
				m_bDlg_Modif_RotationAktiv = true;
			}
			else
			{
				m_bDlg_Modif_GeneralAktiv = true;
				m_bDlg_Modif_RotationAktiv = false;
			}
				
			m_bDlg_Modif_GeneralGeometry = false;
			m_bDlg_Modif_GeneralParam = false;

			AddPropertyCommands();
			SetVisibility();
		}
		#endregion

		#region Methoden
		public override void InitDataClassDelegats()
		{
			// Handlers are added with +=, so calling this twice subscribes each entry twice.
			// Entries are bound to the Parameter instance present at call time, and replacing
			// Data_ModifParameter later does not move them.
			for(int i=0; i<m_Data_ModifGeneral.Length; i++)
				m_Data_ModifGeneral[i].BuegelDurchm += new Dormebex.Delegates.BuegelDurchmesserDelegate(m_Data_ModifParameter.GetDurchmesser);
			for(int i=0; i<m_Data_ModifRotation.Length; i++)
				m_Data_ModifRotation[i].BuegelDurchm += new Dormebex.Delegates.BuegelDurchmesserDelegate(m_Data_ModifParameter.GetDurchmesser);
		}

		public bool Realloc_RVerlModif_Data(int length)
		{
			// Discards the previous entries along with their handlers; a length of 0 gives an
			// empty array, which the last-state methods skip, and a negative length throws.
			m_Data_ModifGeneral = new RVerlModif_General[length];

			for(int i=0; i<length; i++) 
				m_Data_ModifGeneral[i] = new RVerlModif_General();

			// Always returns true; failure can only surface as an exception.
			return true;
		}

		public bool Realloc_RVerlModif_Rotation(int length)
		{
			m_Data_ModifRotation = new RVerlModif_Rotation[length];

			for(int i=0; i<length; i++) 
				m_Data_ModifRotation[i] = new RVerlModif_Rotation();

			return true;
		}

		//Füge AttributeCommands hinzu
		//Diese PropertyCommands regeln welche Eigenschaften versteckt sind (BrowsableCommand.Invisible) bzw.
		//welche Eigenschaften nochmal als Komplex angeschaut werden können (PropertyCommand.Expandable).
		private void AddPropertyCommands()
		{
			//Property General
			this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Data_ModifGeneral",true,false));
			//Property Rotation
			this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Data_ModifRotation",true,false));
			//Property Geometry
			this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Data_ModifGeometry",true,false));
			//Property Parameter
			this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("Data_ModifParameter",true,false));
		}

		// Setze die Sichtbarkeiten aller Komponenten
		private void SetVisibility()
		{
			//Property General setze sichtbar
			this.PropertyCommands["Data_ModifGeneral"].Visible										= true;
			//Property Rotation setze sichtbar
			this.PropertyCommands["Data_ModifRotation"].Visible										= true;
			//Property Geometry setze sichtbar
			this.PropertyCommands["Data_ModifGeometry"].Visible										= true;
			//Property Parameter setze sichtbar
			this.PropertyCommands["Data_ModifParameter"].Visible									= true;
			
			//wenn m_bDlg_Modif_GeneralAktiv == false, dann PropertyCommands["Data_ModifGeneral"] verstecken
			if(m_bDlg_Modif_GeneralAktiv == false)
				this.PropertyCommands["Data_ModifGeneral"].Visible									= false;
			
			//wenn m_bDlg_Modif_RotationAktiv == false, dann PropertyCommands["Data_ModifRotation"] verstecken
			if(m_bDlg_Modif_RotationAktiv == false)
				this.PropertyCommands["Data_ModifRotation"].Visible									= false;
			
			//wenn m_bDlg_Modif_GeneralGeometry == false, dann PropertyCommands["Data_ModifGeometry"] verstecken
			if(m_bDlg_Modif_GeneralGeometry == false)
				this.PropertyCommands["Data_ModifGeometry"].Visible									= false;
			
			//wenn m_bDlg_Modif_GeneralParam == false, dann PropertyCommands["Data_ModifParameter"] verstecken
			if(m_bDlg_Modif_GeneralParam == false)
				this.PropertyCommands["Data_ModifParameter"].Visible								= false;
			
			// Runs last, so it sees the final Visible values; with the default constructor, that
			// is General visible and the other three hidden.
			this.FillPrivateArray();	//Muss sein, damit die PropertyGrid die Werte aktualisiert bekommt

		}
		#endregion
	}
}
