/*
 * Holds the attribute values of one element for a property grid. Each property setter stores the
 * new value first and then, if handlers are attached, raises UpdateModifiedNOIObject through
 * __UpdateModifiedNOIObject, which also requires DialogUpdate. As a result, assignments made while
 * DialogUpdate is false change the stored values silently. The constructor registers the property
 * commands before applying visibility, because SetVisibility looks up a command that
 * AddPropertyCommands creates. Positionsnummer lets SetPosNr handlers replace the number just
 * entered, and the OvertakeParameters editor button starts an input function through
 * StartInputFunction.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;
using Dormebex.PGEditorControls;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Delegates;
using Dormebex.Modelierer.StringTables;
using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer.PG_Data
{
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	public class FTWAttribute_Data : PG_BaseClass
	{
		public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject;
        /// <summary>
        /// Fires only when handlers are attached and DialogUpdate is true. Every setter in this
        /// class routes its notification through here, so the DialogUpdate gate applies to all of
        /// them even though the setters only test for null.
        /// </summary>
        protected void __UpdateModifiedNOIObject(object obj, UpdateModifiedNOIObjectEventArgs e)
        {
            if (null != UpdateModifiedNOIObject && DialogUpdate)
                UpdateModifiedNOIObject(obj, e);
        }


        public event StartInputFunctionDelegate StartInputFunction;
        /// <summary>
        /// Unlike the update helper, this one does not check DialogUpdate. A button click starts
        /// the input function whenever a handler is attached.
        /// </summary>
        protected void __StartInputFunction(object obj, StartInputFunctionEventArgs e)
		{
			if (StartInputFunction != null)
				StartInputFunction(obj, e);
		}

        /// <summary>
        /// Handlers may change e.pos_nr, and the Positionsnummer setter writes that value back into
        /// the field.
        /// </summary>
        public event SetPosNrDelegate SetPosNr;

		/// <summary>
		/// The constructor does not initialise this field, so OvertakeParameters returns null until
		/// it is first assigned.
		/// </summary>
		private string m_OvertakeParameters;
        /// <summary>
        /// This field is public and also exposed through Elementtype. Writing the field directly
        /// skips the change notification that the property setter raises.
        /// </summary>
        public ushort m_element_type; 

		private string m_stuetzentyp;
        /// <summary>
        /// Set only by the constructor and read through the get-only StuetzentypDarstellung
        /// property. It decides whether SetVisibility forces the Stuetzentyp row visible.
        /// </summary>
        private bool m_StuetzentypDarstellung;
		private uint m_werk;
        private int m_pos_nr;
		private string m_zusatztext;
		private string m_bet_guete;
		private uint m_bet_guete_addr;
        private string m_expoklasse;
		private uint m_feuer;
		private FTWStatusFortschritt_Data m_status_fortschritt;
		private string m_bauteilbez;
		private int m_stuckfaktor;

		/// <summary>
		/// Every text field starts as string.Empty and every number as zero. StatusFortschritt gets
		/// its own fresh FTWStatusFortschritt_Data instance.
		/// </summary>
		public FTWAttribute_Data(bool stuetzentyp_darstellung)
		{
            m_stuetzentyp = string.Empty;
			m_werk = 0;
            m_pos_nr = 0;
            m_zusatztext = string.Empty;
            m_bet_guete = string.Empty;
            m_bet_guete_addr = 0;
            m_expoklasse = string.Empty;
            m_feuer = 0;
			m_status_fortschritt = new FTWStatusFortschritt_Data();
			m_bauteilbez = string.Empty;
			m_stuckfaktor = 0;
            m_element_type = 0;

            m_StuetzentypDarstellung = stuetzentyp_darstellung;
		

			// This order is required: SetVisibility indexes PropertyCommands by the name
			// "Stuetzentyp", and that entry exists only after AddPropertyCommands has run.
			AddPropertyCommands();
			SetVisibility();
		}

		public void AddPropertyCommands()
		{
			// Registered by name so that SetVisibility can find and change this command later.
			PropertyCommands.Add(new PropertyCommand("Stuetzentyp", false, false));

			PropertyCommands.Add(new PropertyCommand("OvertakeParameters", true, false));
			UITypeEditorExCommand uitec_elemAusw = new UITypeEditorExCommand("OvertakeParameters");
			// Button 3 on the OvertakeParameters editor calls Attribut_Change_UP, which turns the
			// click into a StartInputFunction request.
			uitec_elemAusw.AddButton(3, new Property_Edit(this.Attribut_Change_UP));
			UITypeEditorExCommands.Add(uitec_elemAusw);
		}

		public void SetVisibility()
		{
            // This only ever switches the row on. When the flag is false, the command keeps
            // whatever visibility it was created with.
            if (m_StuetzentypDarstellung)
                PropertyCommands["Stuetzentyp"].Visible = true;
        }

        [GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_GEOM_OVERTAKE_PARAMETERS",
                                DescriptionId = "IDS_GEOM_OVERTAKE_PARAMETERS_DECS", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_StringEmpty))]
		[PropertyOrder(0)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		public string OvertakeParameters
		{ 
			get
			{
				return m_OvertakeParameters;
			} 
			set
			{
				// The value is stored before notifying, so handlers that read the property already
				// see the new value.
				m_OvertakeParameters = value;
				if (UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(StuetzentypConverter))]
		[Browsable(true)]
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_STUETZENTYP",
                                DescriptionId = "IDS_STUETZENTYP_DESC", CategoryOrder = 1)]
		public string Stuetzentyp 
		{ 
			get 
			{ 
				return m_stuetzentyp; 
			} 
			set 
			{
			    m_stuetzentyp = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    // Unlike the other attributes, a Stuetzentyp change is reported with NP_Masse
                    // and with the create-object, set-masse and change-geometry flags all set.
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
					e.m_createObject = true;
					e.m_setMasse = true;
					e.m_changeGeometry = true;
					__UpdateModifiedNOIObject(this, e);
				}
			}
        }

		[TypeConverter(typeof(Converter_Werk))]
		[Browsable(true)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_WERK",
                                DescriptionId = "IDS_ATTR_WERK_DESC", CategoryOrder = 1)]
        public uint Werk
		{ 
			get 
			{ 
				return m_werk; 
			} 
			set 
			{
				// Plain attribute: store the value, then report the change with NP_None and no
				// extra flags. Zusatztext, BetongueteAddr, Expositionsklasse, FeuerwiderSt,
				// Bauteilbezeichnung, Stuckfaktor and Elementtype follow the same pattern.
				m_werk = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this,e);
				}
			}
		}

		[Browsable(true)]
		[PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_POSNR",
                                DescriptionId = "IDS_ATTR_POSNR_DESC", CategoryOrder = 1)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public int Positionsnummer
		{ 
			get 
			{ 
				return m_pos_nr; 
			} 
			set
			{
				m_pos_nr = value;

                // SetPosNr is consulted only while DialogUpdate is true. Whatever e.pos_nr holds
                // after the handlers return replaces the stored number. For example, if 5 is
                // entered and a handler sets pos_nr to 7, the getter then returns 7.
                if (SetPosNr != null && DialogUpdate)
                {
                    SetPosNrEventArgs e = new SetPosNrEventArgs(value);
                    SetPosNr(this, e);
                    m_pos_nr = e.pos_nr;
                }

                // The modification notice is sent after any SetPosNr adjustment, so listeners see
                // the final number.
                if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[Browsable(true)]
		[PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_ZUSATZ",
                                DescriptionId = "IDS_ATTR_ZUSATZ_DESC", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public string Zusatztext
		{ 
			get 
			{ 
				return m_zusatztext; 
			} 
			set 
			{
				m_zusatztext = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[Browsable(true)]
		[TypeConverter(typeof(Converter_Betonguete))]
		[PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_BET_GUETE",
                                DescriptionId = "IDS_ATTR_BET_GUETE_DESC", CategoryOrder = 1)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [PropertyGrResourcesType(Dormebex.Interfaces.GrResourcesType.StatusLeiste 
            | Dormebex.Interfaces.GrResourcesType.SPRListe
            | Dormebex.Interfaces.GrResourcesType.OtherModules)]
        public uint BetongueteAddr
		{ 
			get 
			{ 
				return m_bet_guete_addr; 
			} 
			set 
			{
				m_bet_guete_addr = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this,e);
				}
			}
		}

		[Browsable(true)]
		[PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_EXPO_KLASSE",
                                DescriptionId = "IDS_ATTR_EXPO_KLASSE_DESC", CategoryOrder = 1)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public string Expositionsklasse
		{ 
			get 
			{ 
				return m_expoklasse; 
			} 
			set 
			{
				m_expoklasse = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[TypeConverter(typeof(Converter_Feuerwiderstandsklasse))]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[Browsable(true)]
		[PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_FEUER",
                                DescriptionId = "IDS_ATTR_FEUER_DESC", CategoryOrder = 1)]
        public uint FeuerwiderSt
		{ 
			get 
			{ 
				return m_feuer; 
			} 
			set 
			{
				m_feuer = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(8)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_STATUS_FORTSCHRITT", 
                                DescriptionId = "IDS_ATTR_STATUS_FORTSCHRITT_DESC", CategoryOrder = 2)]
        public FTWStatusFortschritt_Data StatusFortschritt
		{ 
			get 
			{ 
				return m_status_fortschritt; 
			} 
			set 
			{
				// Only assigning a whole new FTWStatusFortschritt_Data raises the notification.
				// Edits made inside the existing instance do not pass through this setter.
				m_status_fortschritt = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[PropertyOrder(9)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_BAUTEIL_BEZ",
                                DescriptionId = "IDS_ATTR_BAUTEIL_BEZ_DESC", CategoryOrder = 1)]
        public string Bauteilbezeichnung
		{ 
			get 
			{ 
				return m_bauteilbez; 
			} 
			set 
			{
				m_bauteilbez = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[Browsable(true)]
        [GlobalizedProperty(CategoryId = "IDS_VAL_ATTRIB", DisplayNameId = "IDS_ATTR_STUCK_FAKTOR",
                                DescriptionId = "IDS_ATTR_STUCK_FAKTOR_DESC", CategoryOrder = 1)]
        [PropertyOrder(10)]
        public Int32 Stuckfaktor
		{ 
			get 
			{ 
				return m_stuckfaktor; 
			} 
			set 
			{
				m_stuckfaktor = value;
				if (this.UpdateModifiedNOIObject != null)
				{
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
					__UpdateModifiedNOIObject(this, e);
				}
			}
		}

        /// <summary>
        /// Hidden from the grid but still settable in code, and a set still raises the NOI update.
        /// </summary>
        [Browsable(false)]
        public UInt16 Elementtype
        {
            get
            {
                return m_element_type;
            }
            set
            {
                m_element_type = value;

                if (this.UpdateModifiedNOIObject != null)
                {
                    UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_None);
                    __UpdateModifiedNOIObject(this, e);
                }
            }
        }

        [Browsable(false)]
        public bool StuetzentypDarstellung
        {
            get
            {
                return m_StuetzentypDarstellung;
            }
        }

		/// <summary>
		/// Handler for button 3 on OvertakeParameters. It asks the host to start an input function,
		/// passing the localized IDS_KONST_FERT_PARAM_AUSW text and NP_None.
		/// </summary>
		private void Attribut_Change_UP(object sender, Property_Edit_EventArgs e)
		{
			if (StartInputFunction != null)
			{
				StartInputFunctionEventArgs eIP = new StartInputFunctionEventArgs(ModeliererStringTbl.GetString("IDS_KONST_FERT_PARAM_AUSW"), 
					MasseType.NP_None);
				__StartInputFunction(this, eIP);
			}
		}
	}
}
