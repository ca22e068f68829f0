using System.ComponentModel;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.Interfaces;
using System.Windows.Forms;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	/// <summary>
	/// UserTypeDescriptor-Klasse zur Editierung der Stahlprofile (Leibungsstreifen)
	/// </summary>
	[GlobalizedType(BaseName = "SteelProfileGUIStringTable")]
	public class PG_SteelProfile_Data : DynamicTypeDescriptor
	{
		#region class variables
		/// <summary>
		/// Katalog Katalogreferenz für das Stahlprofil am Ende Leibungen und Stürze, 
		/// über custom editor im Arbeitssegment aktualisierbar.
		/// </summary>
		uint m_SteelprofilEndEdge;
		/// <summary>
		/// Katalog Katalogreferenz für das Stahlprofil im Innenbereich Leibungen und Stürze
		/// </summary>
		uint m_SteelprofilInside;
		/// <summary>
		/// Flag zur Angabe, ob das Stahlprofil doppelt vorkommt in der Leibungslänge
		/// definiert bei Vorgabe von 4 Leibungsstreifen
		/// </summary>
		bool m_bDoubleProfiles;
		/// <summary>
		/// Abstand der Stahlprofile zueinander im Bereich Leibung und Sturz.
		/// </summary>
		double m_fDistance;
		/// <summary>
		/// Katalog Katalogreferenz für das Stahlprofil am Rand quer auf der Bauteilbreite
		/// </summary>
		uint m_SteelprofilEdge;
		/// <summary>
		/// Veränderung der Ansichtsgeometrie der zugehörigen Stahlprofile am Bauteil,
		/// Überlappung der Ansicht der Stahspriofile über die Bauteilbreite hinaus
		/// </summary>
		double m_fRoundingOffValue;
		/// <summary>
		/// Veränderung der Ansichtsgeometrie der zugehörigen Stahlprofile am Bauteil,
		/// Reduzierung der Ansicht der Stahprofile zum Bauteil hin 
		/// </summary>
		double m_fShorteningValue;
		/// <summary>
		/// Die minimale Länge für Stahlprofile am Bauteil
		/// </summary>
		double m_fMinimumLength;
		/// <summary>
		/// PG_LayerAttrib_Data
		/// </summary>
		PG_LayerAttrib_Data m_LayerAttrib_data;
		#endregion

		#region public properties
		/// <summary>
		/// Katalog Katalogreferenz für das Stahlprofil am Ende Leibungen und Stürze 
		/// </summary>
		[
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_IN_SPAN_END", DisplayNameId="IDS_STAHLPROF_IN_SPAN_END_REF", DescriptionId="IDS_STAHLPROF_IN_SPAN_END_REF_DESC", CategoryOrder = 1),
		PropertyOrder(0),
		PropertySvg(SvgId = "SP01" ),
		TypeConverter( typeof(Converter_Stahlprofil) ) 
		]
		public uint SteelprofilEndEdge
		{
			get
			{
				return m_SteelprofilEndEdge;
			}
			set
			{
				m_SteelprofilEndEdge = value;
			}
		}	
		/// <summary>
		/// Katalog Katalogreferenz für das Stahlprofil im Innenbereich Leibungen und Stürze
		/// </summary>
		[
		PropertyOrder(1),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_IN_SPAN_INNEN", DisplayNameId="IDS_STAHLPROF_IN_SPAN_INNEN_REF", DescriptionId="IDS_STAHLPROF_IN_SPAN_INNEN_REF_DESC", CategoryOrder = 2),
		PropertySvg(SvgId = "SP02" ),
		TypeConverter( typeof(Converter_Stahlprofil) ) 
		]
		public uint SteelprofilInside
		{
			get
			{
				return m_SteelprofilInside;
			}
			set
			{
				m_SteelprofilInside = value;
				// Changing the inside profile re-evaluates visibility at once, so DoubleProfiles
				// and Distance show or hide as soon as a reference is chosen or cleared. The other
				// setters do not do this because no other visibility depends on them.
				SetVisibility();
			}
		}
		/// <summary>
		/// Flag zur Angabe, ob das Stahlprofil doppelt vorkommt in der Leibungslänge
		/// definiert bei Vorgabe von 4 Leibungsstreifen
		/// </summary>
		[
		PropertyOrder(2),
		Editor( typeof( Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor) ),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_IN_SPAN_INNEN", DisplayNameId="IDS_STAHLPROF_IN_SPAN_INNEN_DOPP", DescriptionId="IDS_STAHLPROF_IN_SPAN_INNEN_DOPP_DESC", CategoryOrder = 2),
		PropertySvg(SvgId = "SP02" ),
		TypeConverter( typeof(Converter_CheckBox) )
		]
		public bool DoubleProfiles
		{
			get
			{
				return m_bDoubleProfiles;
			}
			set
			{
				m_bDoubleProfiles = value;
			}
		}		
		/// <summary>
		/// Abstand der Stahlprofile zueinander im Bereich Leibung und Sturz.
		/// </summary>
		[
		PropertyOrder(3),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_IN_SPAN_INNEN", DisplayNameId="IDS_STAHLPROF_IN_SPAN_INNEN_RASTER", DescriptionId="IDS_STAHLPROF_IN_SPAN_INNEN_RASTER_DESC", CategoryOrder = 2),
		PropertySvg(SvgId = "SP02" ),
		PropertyDecPlaces(DecimalPlaces=3),
		TypeConverter( typeof(Converter_Dimension) )
		]
		public double Distance
		{
			get
			{
				return m_fDistance;
			}
			set
			{
				m_fDistance = value;
			}
		}		
		/// <summary>
		/// Katalog Katalogreferenz für das Stahlprofil am Rand quer auf der Bauteilbreite
		/// </summary>
		[
		PropertyOrder(4),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_QUER_SPAN_RAND", DisplayNameId="IDS_STAHLPROF_QUER_SPAN_RAND_REF", DescriptionId="IDS_STAHLPROF_QUER_SPAN_RAND_REF_DESC", CategoryOrder = 3),
		TypeConverter( typeof(Converter_Stahlprofil) ),
		PropertySvg(SvgId = "SP03" )
		]
		public uint SteelprofilEdge
		{
			get
			{
				return m_SteelprofilEdge;
			}
			set
			{
				m_SteelprofilEdge = value;
			}
		}	
		/// <summary>
		/// Ändern der Ansichtsgeometrie 
		/// Überlappung der Stahlprofile über die Bauteilbreite hinaus
		/// </summary>
		[
		PropertyOrder(5),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_ALLG", DisplayNameId="IDS_STAHLPROF_ALLG_RUND", DescriptionId="IDS_STAHLPROF_ALLG_RUND_DESC", CategoryOrder = 4),
		PropertyDecPlaces(DecimalPlaces=3),
		TypeConverter( typeof(Converter_Dimension) )
		]
		public double RoundingOffValue
		{
			get
			{
				return m_fRoundingOffValue;
			}
			set
			{
				m_fRoundingOffValue = value;
			}
		}		
		/// <summary>
		/// Ändern der Ansichtsgeometrie 
		/// Reduzieren der ansicht vom Bauteil
		/// </summary>
		[
		PropertyOrder(6),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_ALLG", DisplayNameId="IDS_STAHLPROF_ALLG_VERKURZ", DescriptionId="IDS_STAHLPROF_ALLG_VERKURZ_DESC", CategoryOrder = 4),
		PropertyDecPlaces(DecimalPlaces=3),
		TypeConverter( typeof(Converter_Dimension) )
		]
		public double ShorteningValue
		{
			get
			{
				return m_fShorteningValue;
			}
			set
			{
				m_fShorteningValue = value;
			}
		}		
		/// <summary>
		/// die Mindestlänge der Stahlprofile
		/// </summary>
		[
		PropertyOrder(7),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_ALLG", DisplayNameId="IDS_STAHLPROF_ALLG_MIN_LAENGE", DescriptionId="IDS_STAHLPROF_ALLG_MIN_LAENGE_DESC", CategoryOrder = 4),
		PropertyDecPlaces(DecimalPlaces=3),
		TypeConverter( typeof(Converter_Dimension) )
		]
		public double MinimumLength
		{
			get
			{
				return m_fMinimumLength;
			}
			set
			{
				m_fMinimumLength = value;
			}
		}	
		/// <summary>
		/// PG_LayerAttrib_Data
		/// </summary>
		[
		TypeConverter( typeof(Expandable_LayerAttrib_DataConverter) ),
		PropertyOrder(8),
		GlobalizedProperty(CategoryId="IDS_STAHLPROF_ALLG", DisplayNameId="IDS_SCHALENATTRIBUTE", DescriptionId="IDS_SCHALENATTRIBUTE_DESC", CategoryOrder = 4)
		]
		public PG_LayerAttrib_Data LayerAttrib_data
		{
			get
			{
				return m_LayerAttrib_data;
			}
			set
			{
				m_LayerAttrib_data = value;
			}
		}

		#endregion
		
		/// <summary>
		/// Konstruktor
		/// </summary>
		public PG_SteelProfile_Data()
		{			
			// Standardwerte
			
			m_SteelprofilEndEdge = 0;
			// The fields are assigned directly, not through the properties. The SteelprofilInside
			// setter calls SetVisibility, which looks up PropertyCommands by name. Going through
			// the setter here would run before AddPropertyCommands has registered any commands.
			m_SteelprofilInside = 0;
			m_bDoubleProfiles = false;
			m_fDistance = 0.0;
			m_SteelprofilEdge = 0; 
			m_fRoundingOffValue = 0.0;
			m_fShorteningValue = 0.0;
			m_fMinimumLength = 0.0;
			m_LayerAttrib_data = new PG_LayerAttrib_Data();
			// The layer attribute object is created here, so LayerAttrib_data is never null after
			// construction unless it is later assigned null through its setter. The Steelprofile
			// flag marks this instance as belonging to the steel profile settings.
			m_LayerAttrib_data.Steelprofile = true;
			// ArrayLists mit PropertyCommands, Validierungslogik, Subeditoren zuordnen

			// PropertyCommands Logik zuordnen
			AddPropertyCommands();
			// Sichtbarkeit setzen
			SetVisibility();		
			// Validierungslogik zuordnen
			this.AddValidationCommands();
										
		} // public PG_SteelProfile_Data()

		/// <summary>
		/// Sichtbarkeit vom Properties setzen
		/// </summary>
		private void SetVisibility()
		{
			// Every property's visibility is set explicitly on each call. Repeated calls therefore
			// give the same result whatever the previous state was.
			this.PropertyCommands["SteelprofilEndEdge"].Visible = true;

			this.PropertyCommands["SteelprofilInside"].Visible = true;

			// A zero inside reference hides the doubled flag and the spacing. Their stored values
			// are left unchanged, so they come back as they were once a nonzero reference is set
			// again.
			if ( m_SteelprofilInside == 0 )
			{
				this.PropertyCommands["DoubleProfiles"].Visible = false;

				this.PropertyCommands["Distance"].Visible = false;
			}
			else
			{
				this.PropertyCommands["DoubleProfiles"].Visible = true;

				this.PropertyCommands["Distance"].Visible = true;
			}


			this.PropertyCommands["SteelprofilEdge"].Visible = true;
			this.PropertyCommands["RoundingOffValue"].Visible = true;
			this.PropertyCommands["ShorteningValue"].Visible = true;
			this.PropertyCommands["MinimumLength"].Visible = true;

			// The element type and dialog mode are read from static fields of SteelProfileDlg at
			// the moment this runs. Visibility is only recomputed in the constructor and in the
			// SteelprofilInside setter. If those static values change later, the layer group keeps
			// its old visibility until one of these runs again.
			if (SteelProfileDlg.elementtype == ElementTypeEnum.typ_wand)
			{
				// The layer attribute group is shown only for walls, and for walls only outside
				// the NMGraFormEin mode. Every other element type hides it.
				if (SteelProfileDlg.DlgType == DialogType.NMGraFormEin) 
					this.PropertyCommands["LayerAttrib_data"].Visible = false;	
				else
					this.PropertyCommands["LayerAttrib_data"].Visible = true;	
			}
			else
				this.PropertyCommands["LayerAttrib_data"].Visible = false;	

		}// private void SetVisibility()

		/// <summary>
		/// PropertyCommand Logik für die Properties
		/// </summary>
		private void AddPropertyCommands()
		{
			// Für alle Properties wird einfach nur die 
			// Grundeinstellung sichtbar und nicht readonly zugewiesen
			// weitere Zuordnungen werden im Konstruktor vorgenommen. 
			this.PropertyCommands.Add( new PropertyCommand( "SteelprofilEndEdge", true, false ) );
			// The names passed here must match the property names exactly. SetVisibility looks the
			// commands up by these strings, so a renamed property needs its string updated in both
			// places.
			this.PropertyCommands.Add( new PropertyCommand( "SteelprofilInside", true, false ));
			this.PropertyCommands.Add( new PropertyCommand( "DoubleProfiles", true, false ));
			this.PropertyCommands.Add( new PropertyCommand( "Distance", true, false ));
			this.PropertyCommands.Add( new PropertyCommand( "SteelprofilEdge", true, false ));
			this.PropertyCommands.Add( new PropertyCommand( "RoundingOffValue", true, false ));
			this.PropertyCommands.Add( new PropertyCommand( "ShorteningValue", true, false ));
			this.PropertyCommands.Add( new PropertyCommand( "MinimumLength", true, false ));
			// LayerAttrib_data is registered like the other properties, even though SetVisibility
			// decides afterwards whether it is shown.
			this.PropertyCommands.Add( new PropertyCommand( "LayerAttrib_data", true, false ));

		}	// private void AddPropertyCommands()
		
		/// <summary>
		/// Validierungslogik für die Properties
		/// </summary>
		private void AddValidationCommands()
		{
			// PropertyValidationCommands hinzufügen

			// Wertebereich [0.0,100000.0[ für doubles			
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("Distance",0.0,100000.0));
			// Only the four double values are range-checked. The catalogue references and the
			// doubled flag have no validation entry, so any uint or bool value is accepted for
			// them.
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("RoundingOffValue",0.0,100000.0));
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("ShorteningValue",0.0,100000.0));			
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("MinimumLength",0.0,100000.0));

		}	// private void AddValidationCommands()

	} // END OF CLASS

	/// <summary>
	/// Converterklasse zur Bereitstellung der StandardValues für die Stahlprofil-Properties
	/// </summary>
	public class NmComboInt012: Int16Converter
	{
	#region Variables		
		/// <summary>
		/// Array mit den int-Werten
		/// </summary>
		private int[] m_int;
		/// <summary>
		/// StandardValuesCollection mit den Elementen des Arrays
		/// </summary>
		private StandardValuesCollection svc;
	#endregion
		
		/// <summary>
		/// Initialisiert das Combofeld
		/// </summary>
		public NmComboInt012()
		{
			m_int = new int[3];	// Zuweisung der Werte 0,1,2
			m_int[0] = 0;
			m_int[1] = 1;
			m_int[2] = 2;

			// The collection is built once per converter instance. GetStandardValues then returns
			// the same object on every call.
			svc = new StandardValuesCollection(m_int);
		} // public NmComboInt012()

		/// <summary>
		/// required by converter standards
		/// </summary>
		/// <param name="context">context</param>
		/// <returns>true</returns>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		} // public override bool GetStandardValuesSupported(ITypeDescriptorContext context)

		/// <summary>
		/// required by converter standards
		/// </summary>
		/// <param name="context">context</param>
		/// <returns>StandardValuesCollection with m_int[] values</returns>
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			// The grid offers exactly the values 0, 1 and 2 as the list entries.
			return svc;
		} // public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)

		/// <summary>
		/// required by converter standards
		/// </summary>
		/// <param name="context">context</param>
		/// <returns>true</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			// Exclusive standard values make the property grid show a fixed drop-down list. A
			// value outside 0 to 2 cannot be typed in through the grid.
			return true;
		} // public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)

	} // class NmComboInt012

	/// <summary>
	/// Converterklasse zur Bereitstellung der StandardValues für die Stahlprofil-Properties
	/// </summary>
	public class NmComboInt0123: Int16Converter
	{
	#region Variables		
		/// <summary>
		/// Array mit den int-Werten
		/// </summary>
		private int[] m_int;
		/// <summary>
		/// StandardValuesCollection mit den Elementen des Arrays
		/// </summary>
		private StandardValuesCollection svc;
		#endregion
		
		/// <summary>
		/// Initialisiert das Combofeld
		/// </summary>
		public NmComboInt0123()
		{
			// Same setup as the three-value converter, with a fourth entry 3 added.
			m_int = new int[4];	// Zuweisung der Werte 0,1,2,3
			m_int[0] = 0;
			m_int[1] = 1;
			m_int[2] = 2;
			m_int[3] = 3;

			// The collection is built once per converter instance. GetStandardValues then returns
			// the same object on every call.
			svc = new StandardValuesCollection(m_int);
		} // public NmComboInt0123()

		/// <summary>
		/// required by converter standards
		/// </summary>
		/// <param name="context">context</param>
		/// <returns>true</returns>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		} // public override bool GetStandardValuesSupported(ITypeDescriptorContext context)

		/// <summary>
		/// required by converter standards
		/// </summary>
		/// <param name="context">context</param>
		/// <returns>StandardValuesCollection with m_int[] values</returns>
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return svc;
		} // public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)

		/// <summary>
		/// required by converter standards
		/// </summary>
		/// <param name="context">context</param>
		/// <returns>true</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			// Exclusive standard values restrict grid input to the list entries 0 to 3.
			return true;
		} // public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
	} // class NmComboInt0123

} // END OF NAMESPACE
