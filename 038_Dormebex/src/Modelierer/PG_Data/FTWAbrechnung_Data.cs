/*
 * Backs a property grid page for a billing position. Choosing a position text looks it up in the
 * shared FTW_Verrechnungs_Data; a hit fills in the position ID and the customer and plant units,
 * locks those rows and may push a concrete grade to listeners. Two nested objects,
 * AbrechKunden_Data and AbrechWerk_Data, each hold a unit and a value, and they get their property
 * commands and read-only state from the parent. Changes are reported through delegate-backed
 * events, which fire only when a handler is attached and base.DialogUpdate is true. Property
 * commands must be registered before SetVisibility runs, because it looks them up by name.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;

using Dormebex.Modelierer.Converters;

using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.UITypeEditors;

namespace Dormebex.Modelierer.PG_Data
{
    /// <summary>
    /// Zusammenfassung für FTWAbrechnung_Data.
    /// </summary>
    [TypeConverter(typeof(Expandable_AbrechnungAttribConverter))]
	[GlobalizedTypeAttribute(BaseName = "NPModeliererStringTable",
		 Properties_Sort = false)] 
    public class FTWAbrechnung_Data : PG_BaseClass
    {
        #region eventhandler
		/// <summary>
		/// Each event keeps its handlers in a private delegate field, so the setters can test that
		/// field for null and skip building event args when nobody listens.
		/// </summary>
		public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject 
		{
			add{ UpdateModifiedNOIObject_Event += value;}
			remove{ UpdateModifiedNOIObject_Event -= value;}
		}
		public event SetBetongueteDelegate SetBetonguete
		{
			add{ SetBetonguete_Event += value;}
			remove{ SetBetonguete_Event -= value;}
		}
		public event SetBillingConnectionStateDelegate SetBillingConnectionState 
		{
			add{ SetBillingConnectionState_Event += value;}
			remove{ SetBillingConnectionState_Event -= value;}
		}
        #endregion

        #region member
		private UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject_Event;
		private SetBetongueteDelegate SetBetonguete_Event;
		private SetBillingConnectionStateDelegate SetBillingConnectionState_Event;

		/// <summary>
		/// Backing field shared by Positionstext and PositionstextEdit, so whichever of the two
		/// rows is visible edits the same text.
		/// </summary>
		private string m_pos_text;
		private int m_pos_id;
		private AbrechKunden_Data	m_kunden;
		private AbrechWerk_Data		m_werk;
		/// <summary>
		/// Set to true once the current text was found among the billing positions; SetVisibility
		/// turns it into the read-only state of PositionsID and of both Einheit rows.
		/// </summary>
		private bool				m_vpos;
		
		private Converter_Betonguete converter_Betonguete = new Converter_Betonguete();// Converter um aus dem KurzText die art und die Güte zu erhalten
        #endregion

        #region constructor
		public FTWAbrechnung_Data()
		{
            m_pos_text = string.Empty;
            m_pos_id = 0;
            m_kunden = new AbrechKunden_Data();
            m_werk = new AbrechWerk_Data();

            m_vpos = false;

            m_pos_id = Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetAbrechnungsposition(m_pos_text);
            // Registers the short texts from the billing data under the name Positionstext, the
            // property that uses ComboDynamicConverter.
            AddItemToComboDynamicHT("Positionstext", Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetKurztextComboStrings());

            // The commands must exist before SetVisibility runs, because it indexes
            // PropertyCommands by name here and in Kunden and Werk; swapping these two calls would
            // look up commands not yet added.
            AddPropertyCommands();
            SetVisibility();
        }

        /// <summary>
        /// Adds the three position commands to this object and has each nested object add its own
        /// Einheit command, so both nested objects are registered whenever the parent is.
        /// </summary>
        private void AddPropertyCommands()
		{
			PropertyCommands.Add(new PropertyCommand("PositionsID", true, false));
			PropertyCommands.Add(new PropertyCommand("Positionstext", true, false));
			PropertyCommands.Add(new PropertyCommand("PositionstextEdit", true, false));

			m_kunden.AddPropertyCommands();
			m_werk.AddPropertyCommands();
		}

		/// <summary>
		/// Example: the text was found and three billing entries are loaded, so m_vpos is true;
		/// PositionsID and both Einheit rows become read-only, the combo row is shown and the
		/// free-text row is hidden. With zero entries, only PositionstextEdit is shown.
		/// </summary>
		private void SetVisibility()
		{
			PropertyCommands["PositionsID"].ReadOnly = m_vpos; 
			Kunden.SetVisibility(m_vpos);
			Werk.SetVisibility(m_vpos);
			// Exactly one of the two text rows is visible at a time, depending on whether any
			// billing entries exist.
			PropertyCommands["Positionstext"].Visible = (Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.Verrechnungen.Count > 0);
			PropertyCommands["PositionstextEdit"].Visible = (Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.Verrechnungen.Count == 0);
		}
		#endregion

		#region public attributes
		[PropertyOrder(0),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_POSTEXT",
		  DescriptionId = "IDS_ABRECH_ATTR_POSTEXT_DESC",
		  CategoryOrder = 1),
		 Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
		 TypeConverter(typeof(ComboDynamicConverter))]
		public string Positionstext
		{
			get
			{
				return m_pos_text;
			}

			set
			{
				m_pos_text = value;

				// GetAbrechnungsposition returns -1 for an unknown text; any other value is taken
				// as the position ID.
				int tmp = Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetAbrechnungsposition(m_pos_text);
				if (tmp != -1)	//Gefunden
				{
					m_vpos = true;
					m_pos_id = tmp;

					//Group Kunde
					Kunden.Einheit  = Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetVerrechnungseinheit(m_pos_text);		
																										
					//Group Werk
					Werk.Einheit    = Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetProduktionseinheit(m_pos_text);	

					// The grade lookup runs only when someone listens and the dialog is updating.
					// An empty first grade string suppresses the event, while the second string is
					// passed on as it is.
					if(SetBetonguete_Event != null && base.DialogUpdate)
					{
						string tmpstr = Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetBetonguete(m_pos_text);
						string tmpstr2 = Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetBetonguete2(m_pos_text);
						if(tmpstr != String.Empty)
						{
							SetBetongueteEventArgs e = new SetBetongueteEventArgs(converter_Betonguete.GetData(tmpstr), tmpstr2);
							SetBetonguete_Event(this, e);
						}
					}
				}
				else			//Nicht gefunden
				{
					// An unknown text unlocks the ID and unit rows again and resets the ID to 0,
					// but leaves the previously set units unchanged.
					m_vpos = false;
					m_pos_id = 0;
				}

				// This runs for both outcomes, so listeners receive either the found ID or 0.
				if(SetBillingConnectionState_Event != null && base.DialogUpdate)
				{
					SetBillingConnectionStateEventArgs e = new SetBillingConnectionStateEventArgs(m_pos_id);
					SetBillingConnectionState_Event(this, e);
				}

				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}

				// Refreshes the read-only flags, since m_vpos may have changed above.
				SetVisibility();
			}
		}

		[PropertyOrder(1),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_POSTEXT", 
		  DescriptionId = "IDS_ABRECH_ATTR_POSTEXT_DESC",
		  CategoryOrder = 1),
		 Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public string PositionstextEdit
		{
			get
			{
				return m_pos_text;
			}

			// Free-text path: stores the text without the lookup, so m_vpos, the ID, the units and
			// the visibility stay as they were, and no billing-state or grade event is raised.
			set
			{
				m_pos_text = value;

				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
		}

		[PropertyOrder(2),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_POSID",
		  DescriptionId = "IDS_ABRECH_ATTR_POSID_DESC",
		  CategoryOrder = 1),
		Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public int PositionsID
		{
			get
			{
				return m_pos_id;
			}

			// Setting the ID directly does not touch m_vpos or the text. It first reports the
			// change and then sends the new ID as the billing connection state.
			set
			{
				m_pos_id = value;

				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}

				if(SetBillingConnectionState_Event != null && base.DialogUpdate)
				{
					SetBillingConnectionStateEventArgs e = new SetBillingConnectionStateEventArgs(m_pos_id);
					SetBillingConnectionState_Event(this, e);
				}
			}
		}

		[PropertyOrder(3),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_KUNDEN",
		  DescriptionId = "IDS_ABRECH_ATTR_KUNDEN_DESC",
		  CategoryOrder = 1)]
		public AbrechKunden_Data Kunden
		{
			get
			{
				return m_kunden;
			}

			// The parent registers commands for nested objects only in its constructor, so an
			// object assigned here gets none from this class.
			set
			{
				m_kunden = value;
			}
		}

		[PropertyOrder(4),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_WERK",
		  DescriptionId = "IDS_ABRECH_ATTR_WERK_DESC", 
		  CategoryOrder = 1)]
		public AbrechWerk_Data Werk
		{
			get
			{
				return m_werk;
			}

			set
			{
				m_werk = value;
			}
		}
		#endregion
	}

	#region Template: Kunde unterer Bereich mit Daten
	/// <summary>
	/// Summary description for Template: Kunde unterer Bereich mit Daten.
	/// </summary>
	[TypeConverter(typeof(Expandable_AbrechKunden_DataConverter))]
	[GlobalizedTypeAttribute(BaseName = "NPModeliererStringTable")]
	public class AbrechKunden_Data:PG_BaseClass
	{
		#region eventhandler
		/// <summary>
		/// Raised by the Einheit and Wert setters, gated on attached handlers and base.DialogUpdate
		/// in the same way as the parent's events.
		/// </summary>
		public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject
		{
			add {UpdateModifiedNOIObject_Event += value;}
			remove {UpdateModifiedNOIObject_Event -= value;}
		}
		#endregion

		#region member
		private UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject_Event;
		private string m_einheit;
		private double m_wert;
		#endregion

		#region constructor
		public AbrechKunden_Data()
		{
			m_einheit = string.Empty;
			m_wert = 0.0;
		}

		/// <summary>
		/// Called from the parent's AddPropertyCommands; it must run before SetVisibility, which
		/// looks up the Einheit command by name.
		/// </summary>
		public void AddPropertyCommands()
		{
			PropertyCommands.Add(new PropertyCommand("Einheit", true, false));
		}

		/// <summary>
		/// Only Einheit can be locked; Wert stays editable whatever the parent's position state is.
		/// </summary>
		public void SetVisibility(bool read_only)
		{
			PropertyCommands["Einheit"].ReadOnly = read_only; 
		}
		#endregion

		#region dataattributes
		[PropertyOrder(0),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_EINHEIT",
		  DescriptionId = "IDS_ABRECH_ATTR_EINHEIT_DESC",
		  CategoryOrder = 1),
		Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
		TypeConverter(typeof(ComputationUnitConverter)),
		PropertyDecPlaces(DecimalPlaces = 3)]
		public string Einheit
		{
			get
			{
				return m_einheit;
			}

			// This setter is also reached from the parent's Positionstext setter when a position
			// is found, so that assignment reports a change here too if a handler is attached.
			set
			{
				m_einheit = value;

				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
		}

		[PropertyOrder(1),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_WERT",
		  DescriptionId = "IDS_ABRECH_ATTR_WERT_DESC",
		  CategoryOrder = 1),
		Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
		PropertyDecPlaces(DecimalPlaces = 3)]
		public double Wert
		{
			get
			{
				return m_wert;
			}

			set
			{
				m_wert = value;
				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
		}
		#endregion
	}
	#endregion

	#region Template: Werk unterer Bereich mit Daten
	/// <summary>
	/// Summary description for Template: Werk unterer Bereich mit Daten.
	/// </summary>
	[TypeConverter(typeof(Expandable_AbrechWerk_DataConverter))]
	[GlobalizedTypeAttribute(BaseName = "NPModeliererStringTable")]
	public class AbrechWerk_Data : PG_BaseClass
	{
		#region eventhandler
		public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject
		{
			add {UpdateModifiedNOIObject_Event += value;}
			remove {UpdateModifiedNOIObject_Event -= value;}
		}
		#endregion

		#region member
		private UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject_Event;
		private string m_einheit;
		private double m_wert;
		#endregion

		#region constructor
		public AbrechWerk_Data()
		{
			m_einheit = string.Empty;
			m_wert = 0.0;
		}

		/// <summary>
		/// Same registration and locking scheme as the customer object; the parent fills this
		/// Einheit from the production unit lookup instead of the billing unit.
		/// </summary>
		public void AddPropertyCommands()
		{
			PropertyCommands.Add(new PropertyCommand("Einheit", true, false));
		}

		public void SetVisibility(bool read_only)
		{
			PropertyCommands["Einheit"].ReadOnly = read_only;
		}
		#endregion

		#region dataattributes
		[PropertyOrder(0),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_EINHEIT",
		  DescriptionId = "IDS_ABRECH_ATTR_EINHEIT_DESC",
		  CategoryOrder = 1),
		Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
		TypeConverter(typeof(ComputationUnitConverter)),
		PropertyDecPlaces(DecimalPlaces = 3)]
		public string Einheit
		{
			get
			{
				return m_einheit;
			}

			set
			{
				m_einheit = value;

				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
		}

		[PropertyOrder(1),
		Browsable(true),
		GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB",
		  DisplayNameId = "IDS_ABRECH_ATTR_WERT",
		  DescriptionId = "IDS_ABRECH_ATTR_WERT_DESC",
		  CategoryOrder = 1),
		Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
		PropertyDecPlaces(DecimalPlaces = 3)]
		public double Wert
		{
			get
			{
				return m_wert;
			}

			// Stores the value and reports the change with MasseType.NP_None, as every setter in
			// this file does.
			set
			{
				m_wert = value;
				if (UpdateModifiedNOIObject_Event != null && base.DialogUpdate)
				{
					UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					UpdateModifiedNOIObject_Event(this, e);
				}
			}
		}
		#endregion
	}
	#endregion
}
