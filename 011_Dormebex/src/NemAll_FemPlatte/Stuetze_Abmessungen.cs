/*
 * Holds the editable dimensions, support conditions, position and material choice of one column,
 * and drives a property grid through the PropertyCommands and PropertyValidationCommands lists
 * inherited from PG_BaseClass. Changing a property updates its backing field and raises
 * PGDataChangedEvent. Some setters also change which rows are visible or read-only, swap the SVG
 * sketch name, or rebuild a range check tied to another property. Material is stored as an index
 * into the shared CommonData.Material_Collection. StartMaterialTable edits a copy of that
 * collection in a modal dialog and writes the result back into the shared data.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml.Serialization;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Infrastructure;

using Dormebex.NemAll_FemPlatte;
using Dormebex.Interfaces;

using Dormebex.DordaVik;
using Dormebex.DordaVik.PG_Data;

using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;

namespace Dormebex.NemAll_FemPlatte
{
	[GlobalizedTypeAttribute(BaseName = "FemPlatte_Stutze")]
	public class Stuetze_Abmessungen : PG_BaseClass
	{
		// Свойства действия.
		public event ChangeSvgFileDelegate ChangeSvgFileEvent;
		/// <summary>
		/// Raised with no arguments at the end of nearly every setter. A setter that calls other
		/// setters raises it several times for one user change.
		/// </summary>
		public event PGDataChangedDelegate PGDataChangedEvent;
		public event MaterialParamsChangedDelegate MaterialParamsChangedEvent;
		public event MaterialChangedDelegate MaterialChangedEvent;
		public event TakeOverDelegate TakeOverEvent;
		public event HelpIDUpdateDelegate HelpIDUpdateEvent;

		/// <summary>
		/// Backs Modify, which is marked XmlIgnore, so this flag is not serialized with the column
		/// data.
		/// </summary>
		private bool m_modify;

		public delegate void ChangeSvgFileDelegate(object sender, string svg_file);

		/// <summary>
		/// Index into CommonData.Material_Collection.collection, not a material ID. Actual_Material
		/// can set it to -1, MaterialList's getter resets any out-of-range value to 0, and
		/// MaterialID's getter uses it as an index without a range check.
		/// </summary>
		private int m_actual_material;
		private NA_FP_Stuetze_Form_Enum m_form;
		private double m_b;
		private double m_d;
		private double m_bi;
		private double m_di;
		private double m_wink;
		private NA_FP_Lagerb_Count_Enum m_zricht_count;
		/// <summary>
		/// Support values use -1 for Starr and 0 for Frei, as the *_Count setters assign them. Any
		/// other value is a user-entered or calculated number.
		/// </summary>
		private double m_zricht;
		private bool m_zugfeder;
		private NA_FP_Lagerb_Count_Enum m_xachse_count;
		private double m_xachse;
		private NA_FP_Lagerb_Count_Enum m_yachse_count;
		private double m_yachse;
		private double m_pointX;
		private double m_pointY;
		/// <summary>
		/// Mat_Emodul, Mat_Type and strStuetze are public fields marked XmlIgnore. They are filled
		/// from the shared collection and the string table, not read back from serialized data.
		/// </summary>
		[XmlIgnore]
		public double Mat_Emodul;
		[XmlIgnore]
		public string Mat_Type = string.Empty;
		[XmlIgnore]
		public string strStuetze;

		/// <summary>
		/// The defaults give a 300 by 300 round column with all three supports set to Starr. The
		/// visibility flags registered below match that Kreis layout, so Stuetze_Form does not need
		/// to be set once to arrange the grid.
		/// </summary>
		public Stuetze_Abmessungen()
		{
			this.m_form = NA_FP_Stuetze_Form_Enum.Kreis;
			this.m_b = 300;
			this.m_d = 300;
			this.m_bi = 0;
			this.m_di = 0;
			this.m_wink = 0;
			this.m_zricht_count = NA_FP_Lagerb_Count_Enum.Starr;
			this.m_zricht = -1;
			this.m_zugfeder = false;
			this.m_xachse_count = NA_FP_Lagerb_Count_Enum.Starr;
			this.m_xachse = -1;
			this.m_yachse_count = NA_FP_Lagerb_Count_Enum.Starr;
			this.m_yachse = -1;
			this.m_pointX = 0;
			this.m_pointY = 0;

			// A localized label text looked up by key from the shared string table.
			strStuetze = CommonDataStrTable.GetString("ColumnNameForLabels");

			// m_actual_material is still 0 at this point, so the material type label and the
			// modulus come from the first entry of the global collection.
			Console material = (Console)CommonData.Material_Collection.collection[this.m_actual_material];
			if (material != null)
			{
				Mat_Type = CommonDataStrTable.GetString(material.MaterialType.ToString());
				Mat_Emodul = material.Emodul1;
			}

			// The inner sizes Bi and Di are limited to the range 0 up to the current outer size,
			// 300 by default. The B, D and DKreis setters replace these entries whenever the outer
			// size changes.
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("Bi", 0, this.m_b));
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("Di", 0, this.m_d));

			// Adds a "More" button to the MaterialList row. Pressing it runs StartMaterialTable.
			UITypeEditorExCommand mat = new UITypeEditorExCommand("MaterialList");
			mat.AddButton(ButtonKind.More, new Dormebex.Delegates.Property_Edit(this.StartMaterialTable));
			this.UITypeEditorExCommands.Add(mat);

			// Stuetze_Form, the three *_Count setters and Modify later look up these entries by
			// name to change Visible and ReadOnly. Each name they use must be registered here.
			this.PropertyCommands.Add(new PropertyCommand("B", false, false));
			this.PropertyCommands.Add(new PropertyCommand("D", false, false));
			this.PropertyCommands.Add(new PropertyCommand("DKreis", true, false));
			this.PropertyCommands.Add(new PropertyCommand("Bi", false, false));
			this.PropertyCommands.Add(new PropertyCommand("Di", false, false));
			this.PropertyCommands.Add(new PropertyCommand("DiKreis", false, false));
			this.PropertyCommands.Add(new PropertyCommand("Wink", false, false));
			this.PropertyCommands.Add(new PropertyCommand("Zricht", true, true));
			this.PropertyCommands.Add(new PropertyCommand("Zugfeder", true, false));
			this.PropertyCommands.Add(new PropertyCommand("Xachse", true, true));
			this.PropertyCommands.Add(new PropertyCommand("Yachse", true, true));
			this.PropertyCommands.Add(new PropertyCommand("PunktX", false, false));
			this.PropertyCommands.Add(new PropertyCommand("PunktY", false, false));

		}

		/// <summary>
		/// Opens the material table dialog on a copy of the shared material collection. On OK the
		/// copy replaces the shared one; on cancel the saved CommonDataChanged and Actual_Norm
		/// values are put back. The host is told about the dialog either through HelpIDUpdateEvent
		/// or through StartInputFunction messages, depending on whether a handler is attached.
		/// </summary>
		private void StartMaterialTable(object sender, EventArgs e)
		{
			StartInputFunction(904);
			Dormebex.Collection.Collection_Data collection = null;

			//Copy the constant list so I can change the properties in the list
			collection = new Dormebex.Collection.Collection_Data(CommonData.Material_Collection);
			// Each copied entry gets the original's MatID and MaterialUsed by index. It is also
			// wired to UdateMaterialParams, so parameter edits made inside the dialog are
			// forwarded through MaterialParamsChangedEvent while it is still open.
			for (int i = 0; i < collection.collection.Count; i++)
			{
				((Console)collection.collection[i]).MatID = ((Console)CommonData.Material_Collection.collection[i]).MatID;
				((Console)collection.collection[i]).MaterialUsed = ((Console)CommonData.Material_Collection.collection[i]).MaterialUsed;
				((Console)collection.collection[i]).ConsoleParamsChangedEvent += new ConsoleParamsChangedDelegate(this.UdateMaterialParams);
			}

			// The current material is preselected, using its index as the list position.
			myColection_UC frm_mat = new myColection_UC(collection);
			frm_mat.SelectListViewItem(this.Actual_Material);
			frm_mat.SetAGVisibility(false);
			// The dialog may change these global values. They are saved here so a cancel can undo
			// those changes.
			bool oldCommonDataChanged = CommonData.CommonDataChanged;
			NA_FP_Norm_Enum oldNorm = CommonData.Actual_Norm;
			// With a handler attached, the help ID goes through the event. Without one, the global
			// help ID is set directly and a further input message is sent.
			if (this.HelpIDUpdateEvent != null)
			{
				this.HelpIDUpdateEvent(this, new HelpIDEventArgs(7089, false));
			}
			else
			{
				CommonData.ActualHelpID = 7089;
				StartInputFunction(905);
			}
			// Blocks until the dialog closes. The matching help reset or closing message below is
			// sent whether the result is OK or not.
			DialogResult r = frm_mat.ShowDialog();
			if (HelpIDUpdateEvent != null)
			{
				this.HelpIDUpdateEvent(this, new HelpIDEventArgs(0, true));
			}
			else
			{
				StartInputFunction(906);
			}
			// On OK the dialog's collection becomes the shared one. MatID and MaterialUsed are
			// then copied entry by entry from the dialog's collection.
			if (r == DialogResult.OK)
			{
				CommonData.Material_Collection = frm_mat.collection_data;
				for (int i = 0; i < frm_mat.collection_data.collection.Count; i++)
				{
					((Console)CommonData.Material_Collection.collection[i]).MatID = ((Console)frm_mat.collection_data.collection[i]).MatID;
					((Console)CommonData.Material_Collection.collection[i]).MaterialUsed = ((Console)frm_mat.collection_data.collection[i]).MaterialUsed;
				}
			}
			else
			{
				CommonData.CommonDataChanged = oldCommonDataChanged;
				CommonData.Actual_Norm = oldNorm;
			}
			// This branch also runs after a cancel. The list is checked, and IDs are reassigned,
			// even when nothing was accepted; only the material selection is limited to OK.
			if (CommonData.Material_Collection.IsCorrectList())
			{
				CommonData.SetNewIDsForMaterials();
				int mat = frm_mat.SelectedMaterial;
				if (r == DialogResult.OK)
				{
					if (MaterialChangedEvent != null)
					{
						MaterialChangedEvent(mat);
					}
					else
					{
						Actual_Material = mat;
					}
				}
			}
			else
			{
				// When the list is not valid, the materials are reinitialized and the column falls
				// back to the first material. This happens through MaterialChangedEvent when a
				// handler exists, or otherwise by setting Actual_Material directly.
				CommonData.Material_Collection.InitMaterials();
				if (MaterialChangedEvent != null)
				{
					MaterialChangedEvent(0);
				}
				else
				{
					Actual_Material = 0;
				}
			}
		}
		/// <summary>
		/// Relays a parameter change from a copied material entry. The sender is this column and
		/// the argument is null.
		/// </summary>
		private void UdateMaterialParams()
		{
			if (MaterialParamsChangedEvent != null)
			{
				MaterialParamsChangedEvent(this, null);
			}
		}

		/// <summary>
		/// Sends the function message with code 42 and an action code offset by 1024. For example,
		/// 904 becomes 1928 and 906 becomes 1930.
		/// </summary>
		private void StartInputFunction(int nummer)
		{
			const int FC_PUTASCOMMAND = 42;
			int actioncode = 1024 + nummer;
			Allg2000FC.SendFunctionMessage(FC_PUTASCOMMAND, actioncode);
		}

		/// <summary>
		/// Forwards the take-over request to whoever subscribed. Nothing happens here if no handler
		/// is attached.
		/// </summary>
		public void TakeOver()
		{
			if (this.TakeOverEvent != null)
			{
				this.TakeOverEvent(this, null);
			}
		}

		// Свойства.
		/// <summary>Актуальное материал.</summary>
		[PropertyOrderAttribute(1)]
		[XmlIgnore]
		[Browsable(true)]
		[Category("Stutze_Eigensch")]
		[GlobalizedProperty(DisplayNameId = "Stutze_Material", DescriptionId = "Stutze_Material_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
		[TypeConverter(typeof(Dormebex.NemAll_FemPlatte.NA_FP_Material_List_Name_Converter))]
		public string MaterialList
		{
			get
			{
				// Any stored index outside the collection, including the -1 that Actual_Material
				// may leave behind, is silently reset to 0 before the lookup. This getter
				// therefore always shows a material while the collection has entries.
				if (this.m_actual_material < 0 || this.m_actual_material >= CommonData.Material_Collection.collection.Count)
				{
					this.m_actual_material = 0;
				}
				Console material = (Console)CommonData.Material_Collection.collection[m_actual_material];
				if (material != null)
				{
					return material.Name;
				}
				else
				{
					return string.Empty;
				}
			}
			set
			{
				// The name is turned into an index through Actual_Material. An unknown name gives
				// -1, which is then replaced by the first material, index 0.
				this.Actual_Material = CommonData.Material_Collection.GetMaterialIndex(value);
				if (this.Actual_Material == -1)
				{
					this.Actual_Material = 0;
				}
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

		/// <summary>Актуальное форма</summary>
		[PropertyOrderAttribute(2)]
		[Browsable(true)]
		[Category("Stutze_Eigensch")]
		[GlobalizedProperty(DisplayNameId = "Stutze_Form", DescriptionId = "Stutze_Form_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
		public NA_FP_Stuetze_Form_Enum Stuetze_Form
		{
			get
			{
				return this.m_form;
			}
			set
			{
				m_form = value;
				// Each form shows a fixed set of dimension rows and picks its sketch: Rechteck
				// shows B, D and Wink; Kreis shows DKreis only; Hohl_Rechteck adds Bi and Di;
				// Hohl_Kreis shows DKreis and DiKreis. The backing values of hidden rows are left
				// unchanged.
				switch(this.m_form)
				{
					case NA_FP_Stuetze_Form_Enum.Rechteck:
						this.PropertyCommands["B"].Visible = true;
						this.PropertyCommands["D"].Visible = true;
						this.PropertyCommands["DKreis"].Visible = false;
						this.PropertyCommands["Bi"].Visible = false;
						this.PropertyCommands["Di"].Visible = false;
						this.PropertyCommands["DiKreis"].Visible = false;
						this.PropertyCommands["Wink"].Visible = true;
						if (this.ChangeSvgFileEvent != null)
						{
							this.ChangeSvgFileEvent(this, "Stuetze_R");
						}
						break;
					case NA_FP_Stuetze_Form_Enum.Kreis:
						this.PropertyCommands["B"].Visible = false;
						this.PropertyCommands["D"].Visible = false;
						this.PropertyCommands["DKreis"].Visible = true;
						this.PropertyCommands["Bi"].Visible = false;
						this.PropertyCommands["Di"].Visible = false;
						this.PropertyCommands["DiKreis"].Visible = false;
						this.PropertyCommands["Wink"].Visible = false;
						if (this.ChangeSvgFileEvent != null)
						{
							this.ChangeSvgFileEvent(this, "Stuetze_K");
						}
						break;
					case NA_FP_Stuetze_Form_Enum.Hohl_Rechteck:
						this.PropertyCommands["B"].Visible = true;
						this.PropertyCommands["D"].Visible = true;
						this.PropertyCommands["DKreis"].Visible = false;
						this.PropertyCommands["Bi"].Visible = true;
						this.PropertyCommands["Di"].Visible = true;
						this.PropertyCommands["DiKreis"].Visible = false;
						this.PropertyCommands["Wink"].Visible = true;
						if (this.ChangeSvgFileEvent != null)
						{
							this.ChangeSvgFileEvent(this, "Stuetze_HR");
						}
						break;
					case NA_FP_Stuetze_Form_Enum.Hohl_Kreis:
						this.PropertyCommands["B"].Visible = false;
						this.PropertyCommands["D"].Visible = false;
						this.PropertyCommands["DKreis"].Visible = true;
						this.PropertyCommands["Bi"].Visible = false;
						this.PropertyCommands["Di"].Visible = false;
						this.PropertyCommands["DiKreis"].Visible = true;
						this.PropertyCommands["Wink"].Visible = false;
						if (this.ChangeSvgFileEvent != null)
						{
							this.ChangeSvgFileEvent(this, "Stuetze_HK");
						}
						break;
				}
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}

		}
        /// <summary>Высота.</summary>
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvgAttribute(SvgId = "S1", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(3)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_D", DescriptionId = "Stutze_D_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double D
		{
			get
			{
				return this.m_d;
			}
			// D and DKreis share the field m_d. Setting it rebuilds the "Di" range check so that
			// Di may not exceed it. For example, D = 400 allows Di from 0 to 400.
			set
			{
				this.m_d = value;
				this.PropertyValidationCommands.Remove(this.PropertyValidationCommands["Di"]);
				this.PropertyValidationCommands.Add(new PropertyValidationCommand("Di", 0, this.m_d));
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvgAttribute(SvgId = "S5", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(4)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_DKreis", DescriptionId = "Stutze_DKreis_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double DKreis
		{
			get
			{
				return this.m_d;
			}
			set
			{
				// The round outer diameter writes the same field as D and rebuilds the same "Di"
				// check, so the inner size is bounded by whichever of the two was set last.
				this.m_d = value;
				this.PropertyValidationCommands.Remove(this.PropertyValidationCommands["Di"]);
				this.PropertyValidationCommands.Add(new PropertyValidationCommand("Di", 0, this.m_d));
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}

			}
		}

        /// <summary>Ширина.</summary>
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvgAttribute(SvgId = "S2", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(5)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_B", DescriptionId = "Stutze_B_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double B
		{
			get
			{
				return this.m_b;
			}
			set
			{
				// Rebuilds the "Bi" range check with the new width as its upper bound, as D does
				// for "Di".
				this.m_b = value;
				this.PropertyValidationCommands.Remove(this.PropertyValidationCommands["Bi"]);
				this.PropertyValidationCommands.Add(new PropertyValidationCommand("Bi", 0, this.m_b));
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvgAttribute(SvgId = "S3", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(6)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_Di", DescriptionId = "Stutze_Di_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double Di
		{
			get
			{
				return this.m_di;
			}
			set
			{
				// Di and DiKreis share m_di. Neither setter checks against the outer size; that
				// limit comes only from the "Di" validation entry.
				this.m_di = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvgAttribute(SvgId = "S6", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(6)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_DiKreis", DescriptionId = "Stutze_DiKreis_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double DiKreis
		{
			get
			{
				return this.m_di;
			}
			set
			{
				this.m_di = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvgAttribute(SvgId = "S4", SvgEditable = true)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(7)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_Bi", DescriptionId = "Stutze_Bi_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double Bi
		{
			get
			{
				return this.m_bi;
			}
			set
			{
				this.m_bi = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        /// <summary>Угл. вращения</summary>
        [TypeConverter(typeof(Converter_Angle))]
        [PropertyDecPlacesAttribute(DecimalPlaces = -6)]
        [PropertyOrderAttribute(8)]
        [Browsable(true)]
        [Category("Stutze_Eigensch")]
        [GlobalizedProperty(DisplayNameId = "Stutze_Drehwinkel", DescriptionId = "Stutze_Drehwinkel_Desc", CategoryId = "Stutze_Eigensch", CategoryOrder = 1)]
        public double Wink
		{
			get
			{
				return this.m_wink;
			}
			set
			{
				this.m_wink = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

		/// <summary>Актуальная кол-во закреплений.</summary>
		[PropertyOrderAttribute(1)]
		[Browsable(true)]
		[Category("Stutze_Lagerbed")]
		[GlobalizedProperty(DisplayNameId = "Stutze_ZrichtungCount", DescriptionId = "Stutze_ZrichtungCount_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
		public NA_FP_Lagerb_Count_Enum Zricht_Count
		{
			get
			{
				return m_zricht_count;
			}
			set
			{
				// The old range check for Zricht is dropped first. Only the Manual branch adds it
				// back, so the other modes leave Zricht with no range check.
				this.PropertyValidationCommands.Remove(this.PropertyValidationCommands["Zricht"]);
				this.m_zricht_count = value;
				switch (this.m_zricht_count)
				{
					// Frei forces Zricht to 0 and clears and locks Zugfeder. Together with the
					// final notification, one change raises PGDataChangedEvent three times.
					case NA_FP_Lagerb_Count_Enum.Frei:
						this.Zricht = 0; this.PropertyCommands["Zricht"].ReadOnly = true;
						this.Zugfeder = false; this.PropertyCommands["Zugfeder"].ReadOnly = true;
						break;
					// Starr stores -1 in Zricht, while Zugfeder stays editable.
					case NA_FP_Lagerb_Count_Enum.Starr:
						this.Zricht = -1; this.PropertyCommands["Zricht"].ReadOnly = true;
						this.PropertyCommands["Zugfeder"].ReadOnly = false;
						break;
					// Berechnen keeps whatever value Zricht already holds and only locks the row.
					case NA_FP_Lagerb_Count_Enum.Berechnen:
						this.PropertyCommands["Zricht"].ReadOnly = true;
						this.PropertyCommands["Zugfeder"].ReadOnly = false;
						break;
					// Manual makes the value editable in the range 0 to 999999999. A leftover -1
					// from Starr becomes 0 before the range check is added, so the range holds
					// from the start.
					case NA_FP_Lagerb_Count_Enum.Manual:
						if (this.Zricht < 0)
						{
							this.Zricht = 0;
						}
						this.PropertyValidationCommands.Add(new PropertyValidationCommand("Zricht", 0, 999999999));
						this.PropertyCommands["Zricht"].ReadOnly = false;
						this.PropertyCommands["Zugfeder"].ReadOnly = false;
						break;
				}
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}
        /// <summary>Z-yзгибание?.</summary>
        [TypeConverter(typeof(NA_FP_Round_Double_N1_Converter))]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(2)]
        [Browsable(true)]
        [Category("Stutze_Lagerbed")]
        [GlobalizedProperty(DisplayNameId = "Stutze_Zrichtung", DescriptionId = "Stutze_Zrichtung_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
        public double Zricht
		{
			get
			{
				return this.m_zricht;
			}
			set
			{
				this.m_zricht = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}


		/// <summary>Zugfeder?.</summary>
		[Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[PropertyOrderAttribute(3)]
		[Browsable(true)]
		[Category("Stutze_Lagerbed")]
		[GlobalizedProperty(DisplayNameId = "Stutze_Zugfeder", DescriptionId = "Stutze_Zugfeder_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
		public bool Zugfeder
		{
			get
			{
				return this.m_zugfeder;
			}
			set
			{
				this.m_zugfeder = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        /// <summary>Актуальная кол-во закреплений - Xрасположение.</summary>
        [PropertyOrderAttribute(4)]
        [Browsable(true)]
        [Category("Stutze_Lagerbed")]
        [GlobalizedProperty(DisplayNameId = "Stutze_XachseCount", DescriptionId = "Stutze_XachseCount_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
        public NA_FP_Lagerb_Count_Enum Xachse_Count
		{
			get
			{
				return m_xachse_count;
			}
			set
			{
				// Same pattern as Zricht_Count without the Zugfeder coupling. Frei stores 0, Starr
				// stores -1, Berechnen keeps the value, and Manual clamps a negative value to 0
				// and adds a 0 to 999999999 check.
				this.PropertyValidationCommands.Remove(this.PropertyValidationCommands["Xachse"]);
				this.m_xachse_count = value;
				switch (this.m_xachse_count)
				{

					case NA_FP_Lagerb_Count_Enum.Frei:
						this.Xachse = 0; this.PropertyCommands["Xachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Starr:
						this.Xachse = -1; this.PropertyCommands["Xachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Berechnen:
						this.PropertyCommands["Xachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Manual:
						if (this.Xachse < 0)
						{
							this.Xachse = 0;
						}
						this.PropertyValidationCommands.Add(new PropertyValidationCommand("Xachse", 0, 999999999));
						this.PropertyCommands["Xachse"].ReadOnly = false;
						break;
				}
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}

		}

        /// <summary>X-yзгибание?.</summary>
        [TypeConverter(typeof(NA_FP_Round_Double_N1_Converter))]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(5)]
        [Browsable(true)]
        [Category("Stutze_Lagerbed")]
        [GlobalizedProperty(DisplayNameId = "Stutze_Xachse", DescriptionId = "Stutze_Xachse_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
        public double Xachse
		{
			get
			{
				return this.m_xachse;
			}
			set
			{
				this.m_xachse = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        /// <summary>Актуальная кол-во закреплений - Yрасположение.</summary>
        [PropertyOrderAttribute(6)]
        [Browsable(true)]
        [Category("Stutze_Lagerbed")]
        [GlobalizedProperty(DisplayNameId = "Stutze_YachseCount", DescriptionId = "Stutze_YachseCount_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
        public NA_FP_Lagerb_Count_Enum Yachse_Count
		{
			get
			{
				return m_yachse_count;
			}
			set
			{
				// Mirrors Xachse_Count for the Y direction, using the "Yachse" row and validation
				// entry.
				this.PropertyValidationCommands.Remove(this.PropertyValidationCommands["Yachse"]);
				this.m_yachse_count = value;
				switch (this.m_yachse_count)
				{
					case NA_FP_Lagerb_Count_Enum.Frei:
						this.Yachse = 0; this.PropertyCommands["Yachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Starr:
						this.Yachse = -1; this.PropertyCommands["Yachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Berechnen:
						this.PropertyCommands["Yachse"].ReadOnly = true;
						break;
					case NA_FP_Lagerb_Count_Enum.Manual:
						if (this.Yachse < 0)
						{
							this.Yachse = 0;
						}
						this.PropertyValidationCommands.Add(new PropertyValidationCommand("Yachse", 0, 999999999));
						this.PropertyCommands["Yachse"].ReadOnly = false;
						break;
				}
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}

		}

        /// <summary>Y-yзгибание?.</summary>
        [TypeConverter(typeof(NA_FP_Round_Double_N1_Converter))]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(7)]
        [Browsable(true)]
        [Category("Stutze_Lagerbed")]
        [GlobalizedProperty(DisplayNameId = "Stutze_Yachse", DescriptionId = "Stutze_Yachse_Desc", CategoryId = "Stutze_Lagerbed", CategoryOrder = 2)]
        public double Yachse
		{
			get
			{
				return this.m_yachse;
			}
			set
			{
				this.m_yachse = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        /// <summary>X-координата точки.</summary>
        [PropertyOrderAttribute(1)]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [Browsable(true)]
        [Category("Stutze_Geom")]
        [GlobalizedProperty(DisplayNameId = "Stutze_PunktX", DescriptionId = "Stutze_PunktX_Desc", CategoryId = "Stutze_Geom", CategoryOrder = 3)]
        public double PunktX
		{
			get
			{
				return this.m_pointX;
			}
			set
			{
				this.m_pointX = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

        /// <summary>Y-координата точки.</summary>
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertyDecPlacesAttribute(DecimalPlaces = -3)]
        [PropertyOrderAttribute(2)]
        [Browsable(true)]
        [Category("Stutze_Geom")]
        [GlobalizedProperty(DisplayNameId = "Stutze_PunktY", DescriptionId = "Stutze_PunktY_Desc", CategoryId = "Stutze_Geom", CategoryOrder = 3)]
        public double PunktY
		{
			get
			{
				return this.m_pointY;
			}
			set
			{
				this.m_pointY = value;
				if (this.PGDataChangedEvent != null)
				{
					this.PGDataChangedEvent();
				}
			}
		}

		[Browsable(false)]
		public int Actual_Material
		{
			get
			{
				return this.m_actual_material;
			}
			// The setter does nothing when the index is unchanged, so no event fires for a
			// repeated value. A valid new index refreshes Mat_Emodul and Mat_Type from the shared
			// collection before notifying. For example, with three materials, a value of 2 is
			// accepted.
			set
			{
				if (m_actual_material != value)
				{
					if (value >= 0 && value < CommonData.Material_Collection.collection.Count)
					{
						this.m_actual_material = value;
						this.Mat_Emodul = ((Console)CommonData.Material_Collection.Collection[m_actual_material]).Emodul1;
						Mat_Type = CommonDataStrTable.GetString(((Console)CommonData.Material_Collection.Collection[m_actual_material]).MaterialType.ToString());
						if (this.PGDataChangedEvent != null)
						{
							this.PGDataChangedEvent();
						}
					}
					else
					{
						// An out-of-range value, such as 3 with three materials, stores -1 without
						// raising an event and leaves Mat_Emodul and Mat_Type holding the previous
						// material's data.
						this.m_actual_material = -1;
					}
				}
			}
		}

		[XmlIgnore]
		[Browsable(false)]
		public int MaterialID
		{
			get
			{
				// Reads the ID at the stored index directly, so the index must be valid when this
				// getter runs.
				return ((Console)CommonData.Material_Collection.Collection[this.m_actual_material]).MatID;
			}
			set
			{
				// Maps an ID back to an index, falling back to 0 when the ID is unknown. The field
				// is written directly, so Mat_Emodul and Mat_Type are not refreshed and no change
				// event is raised.
				this.m_actual_material = CommonData.Material_Collection.GetMaterialIndexFromID(value);
				if (this.m_actual_material == -1)
				{
					this.m_actual_material = 0;
				}
			}
		}

		/// <summary>Признак изменения. Только для интерна.</summary>
		[Browsable(false)]
		[XmlIgnore]
		public bool Modify
		{
			get
			{
				return this.m_modify;
			}
			set
			{
				// Shows the PunktX and PunktY rows only while Modify is true. The constructor
				// registers them hidden, matching the default false.
				this.m_modify = value;
				if (this.m_modify)
				{
					this.PropertyCommands["PunktX"].Visible = true;
					this.PropertyCommands["PunktY"].Visible = true;
				}
				else
				{
					this.PropertyCommands["PunktX"].Visible = false;
					this.PropertyCommands["PunktY"].Visible = false;
				}
			}
		}


	}
}
