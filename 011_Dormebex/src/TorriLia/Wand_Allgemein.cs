/*
 * Holds the editable data of one wall for a property grid: its material, its thickness, three
 * support conditions and the wall's start and end points. It keeps the derived delta, length and
 * angle in step with those points. Materials are chosen by index from the shared
 * CommonData.Material_Collection, and they can be edited in a table dialog that works on a copy
 * and commits it only on OK. Each support direction pairs a mode with a value, and the mode
 * decides the value, whether it is read-only and which validation range applies. Most setters
 * raise PGDataChangedEvent so the host can redraw or recompute.
 */
using System;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.ScriptObjects;
using Dormebex.Interfaces;
using Dormebex.Delegates;
using Dormebex.UITypeEditors;
using System.ComponentModel;
using System.Xml.Serialization;
using Dormebex.xDimValue;
using Dormebex.TorriLia.Properties;
using System.Drawing.Design;
using Dormebex.Collection;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Wall data object shown in the property grid, with its display texts looked up under the
	/// FemPlatte_Wand base name.
	/// </summary>
	[GlobalizedTypeAttribute( BaseName = "FemPlatte_Wand" )]
	public class Wand_Allgemein : PG_BaseClass
	{
		/// <summary>
		/// Backing field for Modify, which shows or hides the geometry rows.
		/// </summary>
		bool m_modify;
		/// <summary>
		/// Index into CommonData.Material_Collection, not a material ID. It starts at 0 and becomes
		/// -1 when Actual_Material is given an out-of-range index.
		/// </summary>
		int m_actual_material;
		double m_dicke;

		/// <summary>
		/// Support in Z direction: the mode selects how m_zricht is treated. The constructor pairs
		/// Starr with the value -1, and the Frei branch of the setter uses 0.
		/// </summary>
		NA_FP_Lagerb_Count_Enum m_zricht_count;
		double m_zricht;
		bool   m_zugfeder;
		/// <summary>
		/// Support along the wall axis, with the same mode and value pairing as the Z direction.
		/// </summary>
		NA_FP_Lagerb_Count_Enum m_wandachse_count;
		double m_wandachse;
		/// <summary>
		/// Support perpendicular to the axis; its enum has no compute case, so only Frei, Starr and
		/// Manual are handled.
		/// </summary>
		NA_FP_Lagerb_Count_Enum_NoCompute m_achsesenkrecht_count;
		double m_achsesenkrecht;
		/// <summary>
		/// Start and end points of the wall; deltas, length and angle below are derived from them
		/// and must stay consistent.
		/// </summary>
		double m_frompointX;
		double m_frompointY;
		double m_topointX;
		double m_topointY;
		
		/// <summary>
		/// Derived geometry: length is the Euclidean distance, and m_winkel is the angle in degrees
		/// as returned by Atan2, in the range -180 to 180.
		/// </summary>
		double m_lange;
		double m_deltaX;
		double m_deltaY;
		double m_winkel;
		/// <summary>
		/// Cached from the selected material by the constructor and by Actual_Material; not
		/// serialized.
		/// </summary>
		[XmlIgnore]
		public double Mat_Emodul =  0.0;
		[XmlIgnore]
		public String Mat_Type = String.Empty;

		/// <summary>
		/// Localized wall label text, read once in the constructor.
		/// </summary>
		[XmlIgnore]
		public String strWand;


		/// <summary>
		/// Defaults: thickness 200, all three supports rigid with the value -1, and a zero-length
		/// wall at the origin.
		/// </summary>
		public Wand_Allgemein()
		{
			m_dicke = 200.0;
			m_zricht_count = NA_FP_Lagerb_Count_Enum.Starr;
			m_zricht = -1.0;
			m_zugfeder = false;
			m_wandachse_count = NA_FP_Lagerb_Count_Enum.Starr;
			m_wandachse = -1.0;
			m_achsesenkrecht_count = NA_FP_Lagerb_Count_Enum_NoCompute.Starr;
			m_achsesenkrecht = -1.0;
			m_frompointX = 0;
			m_frompointY = 0;
			m_topointX = 0;
			m_topointY = 0;
			
			m_lange = 0.0;
			m_deltaX = 0.0;
			m_deltaY = 0.0;
			m_winkel = 0.0;
			strWand =CommonDataStrTable.GetString( "WallNameForLabels" );

			// m_actual_material is still 0 here, so the first entry of the shared material list
			// supplies the initial E-modulus and type.
			Console cons = (Console)((Material_Data)CommonData.Material_Collection).collection[m_actual_material];
			if (cons != null)
			{
				Mat_Type = CommonDataStrTable.GetString(cons.MaterialType.ToString());
				Mat_Emodul = cons.Emodul1;
			}



			// Panel-Command
			UITypeEditorExCommand command = new UITypeEditorExCommand( "MaterialList" );
			// The button on the MaterialList row opens the material table through
			// StartMaterialTable.
			command.AddButton( 3,
							   new Property_Edit( StartMaterialTable ) );
			this.UITypeEditorExCommands.Add( command );


			// Registers row commands by property name. The support-count setters later flip
			// ReadOnly on these, and Modify flips Visible on the geometry ones, so every name used
			// there must be registered here.
			PropertyCommands.Add( new PropertyCommand("Zricht", true, true ) );
			PropertyCommands.Add( new PropertyCommand("Zugfeder", true, false ) );
			PropertyCommands.Add( new PropertyCommand("Wandachse", true, true ) );
			PropertyCommands.Add( new PropertyCommand("Achsesenkrecht", true, true ) );
			// Geometry
			PropertyCommands.Add( new PropertyCommand("AnfPunktX", false, false ) );
			PropertyCommands.Add( new PropertyCommand("AnfPunktY", false, false ) );
			PropertyCommands.Add( new PropertyCommand("EndPunktX", false, false ) );
			PropertyCommands.Add( new PropertyCommand("EndPunktY", false, false ) );
			PropertyCommands.Add( new PropertyCommand("Lange", false, false ) );
			PropertyCommands.Add( new PropertyCommand("DeltaX", false, false ) );
			PropertyCommands.Add( new PropertyCommand("DeltaY", false, false ) );
			PropertyCommands.Add( new PropertyCommand("Winkel", false, false ) );
		}



		/// <summary>
		/// Opens the material table dialog on a copy of the shared list. It commits the copy on OK,
		/// restores the saved flags on Cancel, and then picks a usable material for this wall.
		/// </summary>
		void StartMaterialTable( object sender, EventArgs e )
		{
			// Sends function 904, which StartInputFunction turns into 1928 for app 42.
			StartInputFunction( 904 );
			Collection_Data temp_col = null;
			temp_col = new Collection_Data( CommonData.Material_Collection );

			// Carries MatID and MaterialUsed over from the shared list by index and hooks each
			// entry's change event, so edits inside the dialog are relayed through
			// UdateMaterialParams to MaterialParamsChangedEvent.
			for (int i = 0; i < temp_col.collection.Count; i++)
			{
				((Console)temp_col.collection[i]).MatID = ((Console)CommonData.Material_Collection.collection[i]).MatID;
				((Console)temp_col.collection[i]).MaterialUsed = ((Console)CommonData.Material_Collection.collection[i]).MaterialUsed;
				((Console)temp_col.collection[i]).ConsoleParamsChangedEvent +=new ConsoleParamsChangedDelegate(UdateMaterialParams);
			}

			// Preselects the wall's current material in the list.
			myColection_UC m_mat_collection = new myColection_UC( temp_col );
			m_mat_collection.SelectListViewItem(Actual_Material);
			m_mat_collection.SetAGVisibility( false );

			// Backup originaler CommonData
			bool actual_data_changed = CommonData.CommonDataChanged;
			// The dialog may change the change flag and the norm; these saved values are written
			// back if the user cancels.
			NA_FP_Norm_Enum actual_norm = CommonData.Actual_Norm;

			// Materialtabelle anzeigen
			if(HelpIDUpdateEvent != null)
				HelpIDUpdateEvent( this, new HelpIDEventArgs( 7089, false ) );
			else
			{	
				// Without a help subscriber the help ID is set directly and function 905 is sent
				// instead; after the dialog, either the subscriber gets 0 or function 906 is sent.
				CommonData.ActualHelpID = 7089;
				StartInputFunction( 905 );
			}
			
			// Modal: the code below runs only after the dialog closes.
			System.Windows.Forms.DialogResult dlg = m_mat_collection.ShowDialog();
			
			if(HelpIDUpdateEvent != null)
				HelpIDUpdateEvent( this, new HelpIDEventArgs( 0, true ) );
			else
				StartInputFunction( 906 );
			
			if(dlg == System.Windows.Forms.DialogResult.OK)
			{
				// On OK the dialog's list replaces the shared one, and the IDs and usage flags are
				// copied back entry by entry by index.
				CommonData.Material_Collection = m_mat_collection.collection_data;
				//#307 - collections are now programmed generally -> copy ALL data
				for (int i = 0; i < m_mat_collection.collection_data.collection.Count; i++)
				{
					((Console)CommonData.Material_Collection.collection[i]).MatID = ((Console)m_mat_collection.collection_data.collection[i]).MatID;
					((Console)CommonData.Material_Collection.collection[i]).MaterialUsed = ((Console)m_mat_collection.collection_data.collection[i]).MaterialUsed;
				}
			}
			else // Cancel
			{
				// Cancel: the shared list was never replaced, so only the two saved flags need
				// restoring.
				CommonData.CommonDataChanged = actual_data_changed;
				CommonData.Actual_Norm = actual_norm;
			}
			

			// A valid list gets fresh IDs. An invalid one is reset through InitMaterials, and the
			// wall falls back to index 0.
			if(((Material_Data)CommonData.Material_Collection).IsCorrectList())
			{
				CommonData.SetNewIDsForMaterials(); //is needed in index (localised string) mode
				// The dialog's selection is used only on OK. A Stahlbeton or Mauerwerk entry is
				// taken as is; any other type is replaced by the first entry of those types.
				int selected = m_mat_collection.SelectedMaterial;
				if (dlg == System.Windows.Forms.DialogResult.OK)
				{
					if( ((Console)CommonData.Material_Collection.collection[selected]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton 
						|| ((Console)CommonData.Material_Collection.collection[selected]).MaterialType == NA_FP_Material_Type_Enum.Mauerwerk)
					{
						// When a host listens for MaterialChangedEvent it applies the index
						// itself; otherwise the wall sets Actual_Material directly.
						if( this.MaterialChangedEvent != null )
							this.MaterialChangedEvent( selected );
						else
							Actual_Material = selected;
					}
					else
					{
						// Reached only for types other than Stahlbeton and Mauerwerk, so the wall
						// is moved to the first entry that is one of those.
						if (((Console)CommonData.Material_Collection.collection[selected]).MaterialType != NA_FP_Material_Type_Enum.Stahlbeton)
						{
							if (((Console)CommonData.Material_Collection.collection[selected]).MaterialType != NA_FP_Material_Type_Enum.Mauerwerk)
							{
								if (this.MaterialChangedEvent != null)
									this.MaterialChangedEvent(this.GetFirstCorrectMaterial());
								else
									Actual_Material = this.GetFirstCorrectMaterial();
							}
						}
					}
				}
			}
			else
			{
				((Material_Data)CommonData.Material_Collection).InitMaterials();
				// Actual_Material only acts when the value differs, so if the wall was already on
				// 0, Mat_Emodul and Mat_Type are not refreshed and no event is raised.
				Actual_Material = 0;
			}

		}
		/// <summary>
		/// Returns the index of the first Stahlbeton or Mauerwerk entry. For example, if entries 0
		/// and 1 are of other types and entry 2 is Mauerwerk, it returns 2. If there is none, the
		/// list is reinitialized and 0 is returned.
		/// </summary>
		public int GetFirstCorrectMaterial()
		{
			for (int i = 0; i < CommonData.Material_Collection.collection.Count; i++)
			{
				if (((Console)CommonData.Material_Collection.collection[i]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton
				   || ((Console)CommonData.Material_Collection.collection[i]).MaterialType == NA_FP_Material_Type_Enum.Mauerwerk)
				{
					return i;
				}
			}
			((Material_Data)CommonData.Material_Collection).InitMaterials();
			return 0;
		}

		/// <summary>
		/// Sends a function message for app 42 with the number offset by 1024, so 905 goes out as
		/// 1929.
		/// </summary>
		void StartInputFunction( int nummer )
		{
			int OwnAppNummer = 42;
			int FunctionNumber = 1024+nummer;
			Allg2000FC.SendFunctionMessage( OwnAppNummer, FunctionNumber );
		}

		public event PGDataChangedDelegate PGDataChangedEvent;
		public event HighlightPointsChangedDelegate HighlightPointsChangedEvent;
		public event MaterialParamsChangedDelegate MaterialParamsChangedEvent;
		public event MaterialChangedDelegate MaterialChangedEvent;
		public event TakeOverDelegate TakeOverEvent;
		public event HelpIDUpdateDelegate HelpIDUpdateEvent;
		/// <summary>
		/// Copies the eight geometry fields out unchanged, with the angle in degrees.
		/// </summary>
		public void GetGeoParams(ref double x1,ref double y1,ref double x2,ref double y2,
			ref double dx,ref double dy,ref double l,ref double alfa)
		{
			x1 = m_frompointX;
			y1 = m_frompointY;
			x2 = m_topointX;
			y2 = m_topointY;
			dx = m_deltaX;
			dy = m_deltaY;
			l = m_lange;
			alfa = m_winkel;
		}
		/// <summary>
		/// Writes the fields first, so each following property assignment finds the same value,
		/// fails its tolerance check and returns. No Update_* runs, no event is raised, and the
		/// caller must pass consistent values.
		/// </summary>
		public void SetGeoParams(double x1,double y1,double x2,double y2,double dx,
			double dy,double l,double alfa)
		{
			m_frompointX = x1;
			m_frompointY = y1;
			m_topointX = x2;
			m_topointY = y2;
			m_deltaX = dx;
			m_deltaY = dy;
			m_lange = l;
			m_winkel = alfa;
			AnfPunktX = m_frompointX;
			AnfPunktY = m_frompointY;
			EndPunktX = m_topointX;
			EndPunktY = m_topointY;
			DeltaX = m_deltaX;
			DeltaY = m_deltaY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Start X moved: recomputes DeltaX from the points and then the angle and length, using
		/// the stored DeltaY. For example, (0,0) to (3000,4000) gives a length of 5000 and an angle
		/// of about 53.13°.
		/// </summary>
		public void Update_X1_Changed()
		{

			m_deltaX = m_topointX - m_frompointX;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX) * (180.0 / Math.PI);
			m_lange = Math.Sqrt(m_deltaX * m_deltaX + m_deltaY * m_deltaY);

			// The fields already hold these values, so these property assignments see no
			// difference and do not re-enter the update chain.
			DeltaX = m_deltaX;
			Lange = m_lange;
			Winkel = m_winkel;

		}
		/// <summary>
		/// End X moved: same recomputation as for the start X, because only the difference matters.
		/// </summary>
		public void Update_X2_Changed()
		{
			m_deltaX = m_topointX - m_frompointX;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX) * (180.0 / Math.PI);
			m_lange = Math.Sqrt(m_deltaX * m_deltaX + m_deltaY * m_deltaY);
			DeltaX = m_deltaX;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Start Y moved: recomputes DeltaY, then the angle and length with the stored DeltaX.
		/// </summary>
		public void Update_Y1_Changed()
		{
      
			m_deltaY = m_topointY - m_frompointY;
			m_winkel = Math.Atan2(m_deltaY , m_deltaX) * (180.0 / Math.PI);
			m_lange = Math.Sqrt(m_deltaX * m_deltaX + m_deltaY * m_deltaY);
			DeltaY = m_deltaY;
			Lange = m_lange;
			Winkel = m_winkel;

		}
		public void Update_Y2_Changed()
		{
			m_deltaY = m_topointY - m_frompointY;
			m_winkel = Math.Atan2(m_deltaY , m_deltaX) * (180.0 / Math.PI);
			m_lange = Math.Sqrt(m_deltaX * m_deltaX + m_deltaY * m_deltaY);
			DeltaY = m_deltaY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// DeltaX edited: the start stays fixed and the end X moves to start plus delta; for
		/// example, a start X of 1000 and a DeltaX of 500 puts the end at 1500.
		/// </summary>
		public void Update_DX_Changed()
		{
          
			m_topointX = m_frompointX + m_deltaX;
			m_winkel = Math.Atan2(m_deltaY, m_deltaX) * (180.0 / Math.PI);
			m_lange = Math.Sqrt(m_deltaX * m_deltaX + m_deltaY * m_deltaY);
			EndPunktX = m_topointX;
			Lange = m_lange;
			Winkel = m_winkel;

		}
		/// <summary>
		/// DeltaY edited: the end Y moves by the same rule, start plus delta.
		/// </summary>
		public void Update_DY_Changed()
		{
			m_topointY = m_frompointY + m_deltaY;
			m_winkel = Math.Atan2(m_deltaY , m_deltaX) * (180.0 / Math.PI);
			m_lange = Math.Sqrt(m_deltaX * m_deltaX + m_deltaY * m_deltaY);
			EndPunktY = m_topointY;
			Lange = m_lange;
			Winkel = m_winkel;
		}
		/// <summary>
		/// Length or angle edited: rebuilds the end point from the start in polar form, with the
		/// degrees converted to radians. At 90° the cosine is not exactly zero in floating point,
		/// so DeltaX comes out as a tiny value rather than 0.
		/// </summary>
		public void Update_AlfaL_Changed()
		{
			m_topointX = m_frompointX + m_lange * Math.Cos(m_winkel * Math.PI / 180.0);
			m_topointY = m_frompointY + m_lange * Math.Sin(m_winkel * Math.PI / 180.0);

			m_deltaX = m_topointX - m_frompointX;
			m_deltaY = m_topointY - m_frompointY;
			EndPunktX = m_topointX;
			EndPunktY = m_topointY;
			DeltaX = m_deltaX;
			DeltaY = m_deltaY;
		}
		/// <summary>
		/// Maps the selected grid row to a highlight index: 1 for the start point rows, 2 for the
		/// end point, length, delta and angle rows, and 0 for anything else.
		/// </summary>
		public override void SelectedItemChanged(
			object sender,
			System.Windows.Forms.SelectedGridItemChangedEventArgs e)
		{
			int  selection = 0;
			// Category rows have no property descriptor and leave the highlight unchanged.
			if(e.NewSelection.PropertyDescriptor != null)
			{
				if(e.NewSelection.PropertyDescriptor.Name == "AnfPunktX" 
					|| e.NewSelection.PropertyDescriptor.Name == "AnfPunktY")
				{
					selection = 1;	// Anfangspunkt
				}
				else 
					if(e.NewSelection.PropertyDescriptor.Name == "EndPunktX"
						|| e.NewSelection.PropertyDescriptor.Name == "EndPunktY"
						|| e.NewSelection.PropertyDescriptor.Name == "Lange"
						|| e.NewSelection.PropertyDescriptor.Name == "DeltaX"
						|| e.NewSelection.PropertyDescriptor.Name == "DeltaY"
						|| e.NewSelection.PropertyDescriptor.Name == "Winkel" )
				{
					selection = 2;	// Endpunkt
				}
				else
					selection = 0;	// nichts
				
				// The shared index is updated only when someone listens and the value actually
				// changes, which avoids redundant redraws.
				if( this.HighlightPointsChangedEvent != null && selection != CommonData.HighlightPointIndex)
				{
					CommonData.HighlightPointIndex = selection;
					this.HighlightPointsChangedEvent( this, null );
				}
			}
		}
		/// <summary>
		/// Forwards a take-over request to the host; nothing happens without a subscriber.
		/// </summary>
		public void TakeOver()
		{
			if( this.TakeOverEvent != null )
				TakeOverEvent( this, null );
		}



		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Material", DescriptionId = "Wand_Material_Desc", CategoryId = "Wand_Eigensch", CategoryOrder = 1 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(1)]
		[System.ComponentModel.Browsable(true)]
		[System.ComponentModel.Category("Wand_Eigensch")]
		[TypeConverter(typeof(NA_FP_Material_List_Name_Converter))]
		[XmlIgnore]
		public String MaterialList
		{
			// Resets an out-of-range index, including -1, to 0 in the field itself before reading
			// the name.
			get 
			{
				if((m_actual_material < 0)
					||(m_actual_material >= CommonData.Material_Collection.collection.Count))
					m_actual_material = 0;

				Console cons = (Console)((Material_Data)CommonData.Material_Collection).collection[m_actual_material];
				if (cons != null)
					return cons.Name;

				return String.Empty; 
			}
			set
			{
				// The name is mapped to an index; a result of -1 makes the Actual_Material setter
				// store -1, and the wall falls back to the first Stahlbeton or Mauerwerk entry.
				Actual_Material = ((Material_Data)CommonData.Material_Collection).GetMaterialIndex(value);
				if(Actual_Material == -1)
				{
					Actual_Material = GetFirstCorrectMaterial();
				}
				// Raised after any assignment, even when the index did not change.
				if(this.PGDataChangedEvent != null)
					PGDataChangedEvent();
			}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Dicke", DescriptionId = "Wand_Dicke_Desc", CategoryId = "Wand_Eigensch", CategoryOrder = 1 )]
		[Dormebex.PropertyGrid.Attribut.PropertySvgAttribute(SvgId = "W1", SvgEditable = true)]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(2)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[Category("Wand_Eigensch")]
		[Browsable(true)]
		public double Dicke
		{
			get 
			{ 
				return m_dicke; 
			}
			set
			{
				// Stored without range checks; the converter and the decimal-places attribute only
				// affect display.
				m_dicke = value;
				if(this.PGDataChangedEvent != null)
					PGDataChangedEvent();
			}
		}



		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_ZrichtungCount", DescriptionId = "Wand_ZrichtungCount_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(1)]
		[System.ComponentModel.Browsable(true)]
		[System.ComponentModel.Category("Wand_Lagerb")]
		public NA_FP_Lagerb_Count_Enum Zricht_Count
		{
			get 
			{ 
				return m_zricht_count; 
			}
			set
			{
				// The old range check is removed first, so switching to Manual repeatedly does not
				// stack duplicate validations.
				this.PropertyValidationCommands.Remove( this.PropertyValidationCommands["Zricht"] );
				m_zricht_count = value;
				switch (m_zricht_count)
				{
					// Free support forces the value to 0, switches Zugfeder off, and locks both
					// rows.
					case NA_FP_Lagerb_Count_Enum.Frei:
						Zricht = 0.0;
						PropertyCommands["Zricht"].ReadOnly = true;
						Zugfeder=false;
						PropertyCommands["Zugfeder"].ReadOnly = true;
						break;
					// Rigid support restores the -1 value and locks the row, but Zugfeder stays
					// editable.
					case NA_FP_Lagerb_Count_Enum.Starr:
						Zricht = -1.0;
						PropertyCommands["Zricht"].ReadOnly = true;
						PropertyCommands["Zugfeder"].ReadOnly = false;
						break;
					// Computed support keeps the current value but makes it read-only.
					case NA_FP_Lagerb_Count_Enum.Berechnen:
						PropertyCommands["Zricht"].ReadOnly = true;
						PropertyCommands["Zugfeder"].ReadOnly = false;
						break;
					// Manual: a negative value, such as the rigid -1, becomes 0. Entry is limited
					// to 0 through 999999999.
					case NA_FP_Lagerb_Count_Enum.Manual:
						if(Zricht < 0.0) 
							Zricht = 0.0;
						PropertyValidationCommands.Add(new PropertyValidationCommand("Zricht", 0.0, 999999999.0));
						PropertyCommands["Zricht"].ReadOnly = false;
						PropertyCommands["Zugfeder"].ReadOnly = false;
						break;
				}

				// Zricht and Zugfeder raise the event themselves inside the switch, so subscribers
				// may be notified more than once per mode change.
				if(this.PGDataChangedEvent != null)
					PGDataChangedEvent();
			}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Zrichtung", DescriptionId = "Wand_Zrichtung_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(2)]
		[PropertyDecPlaces(DecimalPlaces=-2)]
		[TypeConverter(typeof(NA_FP_Round_Double_N1_Converter))]
		[System.ComponentModel.Category("Wand_Lagerb")]
		[System.ComponentModel.Browsable(true)]
		public double Zricht
		{
			get{ return m_zricht;}
			// Stored as given; the allowed range is enforced only through the validation command
			// set by Zricht_Count.
			set{ m_zricht = value; if(this.PGDataChangedEvent != null)PGDataChangedEvent();}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Zugfeder", DescriptionId = "Wand_Zugfeder_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(3)]
		[System.ComponentModel.Category("Wand_Lagerb")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor) )]
		[System.ComponentModel.Browsable(true)]
		public bool Zugfeder
		{
			get
			{
				return m_zugfeder;
			}
			set
			{
				// Stored as given; Zricht_Count locks this row and clears it for free support.
				m_zugfeder = value;
					if(this.PGDataChangedEvent != null)
					PGDataChangedEvent();
					
			}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_WandachseCount", DescriptionId = "Wand_WandachseCount_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(4)]
		[System.ComponentModel.Category("Wand_Lagerb")]
		[System.ComponentModel.Browsable(true)]
		public NA_FP_Lagerb_Count_Enum Wandachse_Count
		{
			get 
			{ 
				return m_wandachse_count; 
			}
			set
			{
				// Same mode handling as Zricht_Count, without the Zugfeder coupling.
				this.PropertyValidationCommands.Remove( this.PropertyValidationCommands["Wandachse"] );
				m_wandachse_count = value;
				switch (m_wandachse_count)
				{
					case NA_FP_Lagerb_Count_Enum.Frei:
						Wandachse = 0.0;
						PropertyCommands["Wandachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Starr:
						Wandachse = -1.0;
						PropertyCommands["Wandachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Berechnen:
						PropertyCommands["Wandachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Manual:
						if(Wandachse < 0.0) 
							Wandachse = 0.0; 
						PropertyValidationCommands.Add( new PropertyValidationCommand("Wandachse", 0.0, 999999999.0 ) );
						PropertyCommands["Wandachse"].ReadOnly = false;
						break;
				}

				if(this.PGDataChangedEvent != null)
					PGDataChangedEvent();
			}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Wandachse", DescriptionId = "Wand_Wandachse_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(5)]
		[PropertyDecPlaces(DecimalPlaces=-2)]
		[TypeConverter(typeof(NA_FP_Round_Double_N1_Converter))]
		[System.ComponentModel.Category("Wand_Lagerb")]
		[System.ComponentModel.Browsable(true)]
		public double Wandachse
		{
			get{ return m_wandachse;}
			set{ m_wandachse = value; if(this.PGDataChangedEvent != null)PGDataChangedEvent();}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_SenkrechtCount", DescriptionId = "Wand_SenkrechtCount_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(6)]
		[System.ComponentModel.Category("Wand_Lagerb")]
		[System.ComponentModel.Browsable(true)]
		public NA_FP_Lagerb_Count_Enum_NoCompute Achse_Count
		{
			get 
			{ 
				return m_achsesenkrecht_count; 
			}
			set
			{
				// This enum has no compute mode, so there are three cases; Manual again clamps
				// negatives to 0 and adds the 0 through 999999999 range.
				this.PropertyValidationCommands.Remove( this.PropertyValidationCommands["Achsesenkrecht"] );
				m_achsesenkrecht_count = value;
				switch (m_achsesenkrecht_count)
				{
					case NA_FP_Lagerb_Count_Enum_NoCompute.Frei:
						Achsesenkrecht = 0.0;
						PropertyCommands["Achsesenkrecht"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum_NoCompute.Starr:
						Achsesenkrecht = -1.0;
						PropertyCommands["Achsesenkrecht"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum_NoCompute.Manual:
						if(Achsesenkrecht < 0.0) 
							Achsesenkrecht = 0.0;
						PropertyValidationCommands.Add( new PropertyValidationCommand("Achsesenkrecht", 0.0, 999999999.0 ) );
						PropertyCommands["Achsesenkrecht"].ReadOnly = false;
						break;
				}

				if(this.PGDataChangedEvent != null)
					PGDataChangedEvent();
			}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Senkrecht", DescriptionId = "Wand_Senkrecht_Desc", CategoryId = "Wand_Lagerb", CategoryOrder = 2 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(7)]
		[PropertyDecPlaces(DecimalPlaces=-2)]
		[TypeConverter(typeof(NA_FP_Round_Double_N1_Converter))]
		[System.ComponentModel.Category("Wand_Lagerb")]
		[System.ComponentModel.Browsable(true)]
		public double Achsesenkrecht
		{
			get{ return m_achsesenkrecht;}
			set{ m_achsesenkrecht = value; if(this.PGDataChangedEvent != null)PGDataChangedEvent();}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_AnfPunktX", DescriptionId = "Wand_AnfPunktX_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(1)]
		[TypeConverter( typeof(Converter_Dimension) )]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double AnfPunktX
		{
			get {return m_frompointX;}
			set {
				// Changes of 1e-05 or less are ignored, which also stops the property assignments
				// made by the Update_* methods from re-running the update chain.
				if(Math.Abs( m_frompointX - value ) > 1e-05)
				{
					// Rejects a start X within 1 of the end X while DeltaY is also 1 or less,
					// which would make the wall almost zero length. With the end at (1000,0), a
					// value of 999.5 is dropped silently and 998 is accepted.
					if(Math.Abs( m_topointX - value ) > 1 || Math.Abs(m_deltaY) > 1)
					{
						m_frompointX = value;
						Update_X1_Changed();
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
				}
			}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_AnfPunktY", DescriptionId = "Wand_AnfPunktY_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(2)]
		[TypeConverter( typeof(Converter_Dimension) )]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double AnfPunktY
		{
			get {return m_frompointY;}
			set {
				if(Math.Abs( m_frompointY - value ) > 1e-05)
				{
					// Mirror of the X check: a start Y within 1 of the end Y is rejected only if
					// DeltaX is also 1 or less.
					if(Math.Abs( m_topointY - value ) > 1 || Math.Abs(m_deltaX) > 1)
					{
						m_frompointY = value;
						Update_Y1_Changed();
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
				}
			}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_EndPunktX", DescriptionId = "Wand_EndPunktX_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(3)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double EndPunktX
		{
			get {return m_topointX;}
			set {
				if(Math.Abs( m_topointX - value ) > 1e-05)
				{
					// Same minimum-length guard from the end point side, measured against the
					// start X.
					if(Math.Abs( value - m_frompointX ) > 1 || Math.Abs(m_deltaY) > 1)
					{
						m_topointX = value;
						Update_X2_Changed();
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
				}
			}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_EndPunktY", DescriptionId = "Wand_EndPunktY_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(4)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double EndPunktY
		{
			get {return m_topointY;}
			set {
				if(Math.Abs( m_topointY - value ) > 1e-05)
				{
					// Same guard for the end Y, against the start Y and the current DeltaX.
					if( Math.Abs(value - m_frompointY) > 1 || Math.Abs(m_deltaX) > 1)
					{
						m_topointY = value;
						Update_Y2_Changed();
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
				}
			}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Lange", DescriptionId = "Wand_Lange_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(5)]
		[TypeConverter(typeof(Converter_DormerioLength))]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double Lange
		{
			get {return m_lange;}
			set {
				// Only lengths above 1 that differ by more than 1e-06 are taken; the end point is
				// then moved along the current angle.
				if(Math.Abs( m_lange - value ) > 1e-06 && value > 1)
				{
					m_lange = value;
					Update_AlfaL_Changed();
					if(this.PGDataChangedEvent != null)
						PGDataChangedEvent();
				}
			}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_DeltaX", DescriptionId = "Wand_DeltaX_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(6)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double DeltaX
		{
			get {return m_deltaX;}
			set {
				if(Math.Abs( m_deltaX - value ) > 1e-05)
				{
					// Accepted if either delta stays above 1 in magnitude, so the end point cannot
					// collapse onto the start.
					if( Math.Abs(value) > 1 || Math.Abs(m_deltaY) > 1)
					{
						m_deltaX = value;
						Update_DX_Changed();
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
				}
			}
		}
		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_DeltaY", DescriptionId = "Wand_DeltaY_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(7)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces=-3)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double DeltaY
		{
			get {return m_deltaY;}
			set {
				if(Math.Abs( m_deltaY - value ) > 1e-05)
				{
					if( Math.Abs(value) > 1 || Math.Abs(m_deltaX) > 1)
					{
						m_deltaY = value;
						Update_DY_Changed();
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
				}
			}
		}

		[GlobalizedPropertyAttribute( DisplayNameId = "Wand_Winkel", DescriptionId = "Wand_Winkel_Desc", CategoryId = "Wand_Geom", CategoryOrder = 3 )]
		[Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute(8)]
		[TypeConverter(typeof(Converter_Angle))]
		[PropertyDecPlaces(DecimalPlaces=-6)]
		[System.ComponentModel.Category("Wand_Geom")]
		[System.ComponentModel.Browsable(true)]
		public double Winkel
		{
			get {return m_winkel;}
			set 
			{
				// Any angle in degrees is accepted without normalization. Later point edits
				// recompute it through Atan2, so a stored 450 comes back as 90 after the next
				// point change.
				if(Math.Abs(m_winkel - value) > 1e-06)
				{
					m_winkel = value;
					Update_AlfaL_Changed();
					if(this.PGDataChangedEvent != null)
						PGDataChangedEvent();
				}
			}
		}

		[Browsable( false )]
		public int Actual_Material
		{
			get{ return m_actual_material; }
			set
			{
				// Out-of-range values store -1 without refreshing the cached material data or
				// raising the event; MaterialList resets that -1 to 0 the next time it is read.
				if(m_actual_material != value)
				{
					if((value >= 0) && (value < CommonData.Material_Collection.collection.Count))
					{
						m_actual_material = value;
						// Refreshes the cached E-modulus and localized type name from the newly
						// selected entry.
						Mat_Emodul = ((Console)((Material_Data)CommonData.Material_Collection).Collection[m_actual_material]).Emodul1;
						Mat_Type = CommonDataStrTable.GetString(((Console)((Material_Data)CommonData.Material_Collection).Collection[m_actual_material]).MaterialType.ToString());
						if(this.PGDataChangedEvent != null)
							PGDataChangedEvent();
					}
					else
						m_actual_material = -1;
				}
			}
		}
		[XmlIgnore]
		[Browsable( false )]
		public int MaterialID
		{
			get{ return ((Console)((Material_Data)CommonData.Material_Collection).Collection[m_actual_material]).MatID; }
			set
			{
				// An unknown ID falls back to the first Stahlbeton or Mauerwerk entry.
				m_actual_material = ((Material_Data)CommonData.Material_Collection).GetMaterialIndexFromID(value);
				if (m_actual_material == -1)
					m_actual_material = GetFirstCorrectMaterial();
			}
		}

		[Browsable( false )]
		[XmlIgnore]
		public bool Modify
		{
			set
			{
				// Shows the eight geometry rows when true and hides them when false; the values
				// themselves are unchanged.
				m_modify = value;
				if(m_modify)
				{
					this.PropertyCommands["AnfPunktX"].Visible = true;
					this.PropertyCommands["AnfPunktY"].Visible = true;
					this.PropertyCommands["EndPunktX"].Visible = true;
					this.PropertyCommands["EndPunktY"].Visible = true;
					this.PropertyCommands["Lange"].Visible = true;
					this.PropertyCommands["DeltaX"].Visible = true;
					this.PropertyCommands["DeltaY"].Visible = true;
					this.PropertyCommands["Winkel"].Visible = true;
				}
				else
				{
					this.PropertyCommands["AnfPunktX"].Visible = false;
					this.PropertyCommands["AnfPunktY"].Visible = false;
					this.PropertyCommands["EndPunktX"].Visible = false;
					this.PropertyCommands["EndPunktY"].Visible = false;
					this.PropertyCommands["Lange"].Visible = false;
					this.PropertyCommands["DeltaX"].Visible = false;
					this.PropertyCommands["DeltaY"].Visible = false;
					this.PropertyCommands["Winkel"].Visible = false;
				}
			}
			get
			{
				return m_modify;
			}
		}

		/// <summary>
		/// Hooked to each material copy in StartMaterialTable, so parameter edits in the dialog
		/// reach MaterialParamsChangedEvent subscribers.
		/// </summary>
		private void UdateMaterialParams()
		{
			if( this.MaterialParamsChangedEvent != null )
				this.MaterialParamsChangedEvent( this, null );
		}
	}
}
