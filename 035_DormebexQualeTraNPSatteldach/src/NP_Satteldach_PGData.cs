/*
 * Holds the property-grid data of the Satteldach palette: PG_Satteldach_Data owns one
 * Satteldach_Tabs, which owns one Satteldach_Geometrie, and the grid reaches the editable values
 * through that chain. Satteldach_Geometrie keeps outline, ridge line and cut line texts plus a
 * bottom edge, two heights, two slopes and a ridge height, with defaults set in its constructor.
 * Setting Unterkante, Hoehe135, Hoehe246, Neigung_links or Neigung_rechts raises
 * PGDataChangedEvent with 603 to 607, and pressing the red flag button on Firsthoehe raises 609.
 * The three strings and the Firsthoehe setter raise nothing, and subscribers receive only the
 * number, not the new value.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using System;
using System.ComponentModel;

namespace Dormebex.QualeTra.NP_Satteldach
{
	/// <summary>
	/// Carries only an event number, so a handler must read the changed value back from the data
	/// object itself.
	/// </summary>
	public delegate void PGDataChangedDelegate(int eventnr);

	[GlobalizedType(BaseName = "NP_Satteldach")]
	public class PG_Satteldach_Data : AllDataBaseClass
	{
		#region member
		/// <summary>
		/// Created in the constructor, so Tabs is non-null after construction unless a caller
		/// assigns null.
		/// </summary>
		Satteldach_Tabs m_tabs;

		#endregion

		#region PGProperties
		[Browsable(true)]
		public Satteldach_Tabs Tabs
		{
			get
			{
				return m_tabs;
			}
			set
			{
				m_tabs = value;
			}
		}
		#endregion

		#region constructor
		public PG_Satteldach_Data()
		{
			// Filter string in the description|pattern form used by file dialogs.
			FavoritFileExtension = "(*.dat)|*.dat";
			m_tabs = new Satteldach_Tabs();
		}
		#endregion

		/// <summary>
		/// Called after loading: runs the base FillPrivateArray step and returns this same instance
		/// rather than a new one, so callers keep working with the deserialized object.
		/// </summary>
		public override Dormebex.DordaVik.PG_Data.AllDataBaseClass
		  UpdateAfterDeserialize()
		{
			FillPrivateArray();
			return this;
		}		
	}

	public class Satteldach_Tabs : PropertyTabPagesBaseClass
	{
		#region private member

		private Satteldach_Geometrie m_geometrie;

		/// <summary>
		/// Each tab object builds its own geometry object, so Tabs.Geometrie can be reached as soon
		/// as the data class exists.
		/// </summary>
		public Satteldach_Tabs()
		{
			m_geometrie = new Satteldach_Geometrie();
		}

		#endregion

		#region public property declaration

		[PropertyOrder(0)]
		[PropertySvg(ActiveSvgFile = "Tentdach1")]
		[GlobalizedProperty(DisplayNameId = "Satteldach_Geometrie_Txt")]
		[Browsable(true)]
		public Satteldach_Geometrie Geometrie
		{
			get
			{
				return m_geometrie;
			}
			set
			{
				m_geometrie = value;
			}
		}

		#endregion
	}

	[GlobalizedType(BaseName = "NP_Satteldach")]
	public class Satteldach_Geometrie : PG_BaseClass
	{
		#region private member

		/// <summary>
		/// Backing delegate for PGDataChangedEvent; the custom add and remove accessors combine
		/// handlers into it, and OnPGDataChanged invokes it.
		/// </summary>
		private PGDataChangedDelegate m_PGDataChangedEvent;
		/// <summary>
		/// The three text fields stay null until they are set; the grid shows them through
		/// Converter_StringEmpty, and they are marked as not editable in the SVG view.
		/// </summary>
		private string m_dachkontour;
		private string m_firstlinie;
		private string m_schneidelinien;
		private double m_unterkante;
		private double m_hoehe135;
		private double m_hoehe246;
		private double m_neigung_links;
		private double m_neigung_rechts;
		private double m_firsthoehe;

		#endregion

		#region event
		// Trigger für weitere Nachrichten
		public event PGDataChangedDelegate PGDataChangedEvent
		{
			add
			{
				m_PGDataChangedEvent += value;
			}
			remove
			{
				m_PGDataChangedEvent -= value;
			}
		}
		#endregion

		#region konstructor

		public Satteldach_Geometrie()
		{
			// Fields are written directly, not through the setters, so construction raises no
			// change events. Defaults: bottom edge 0, both heights 2000, both slopes 35, ridge
			// height 0.
			m_unterkante = 0.0;
			m_hoehe135 = 2000;
			m_hoehe246 = 2000;
			m_neigung_links = 35.0;
			m_neigung_rechts = 35.0;
			m_firsthoehe = 0.0;

			// Attaches a red flag button to the Firsthoehe row; pressing it calls
			// OvertakeFirstHoehe, which reports 609. This is the only way a Firsthoehe change is
			// announced, because its setter raises nothing.
			Dormebex.PropertyGrid.Commands.UITypeEditorExCommand edit03 =
			  new Dormebex.PropertyGrid.Commands.UITypeEditorExCommand("Firsthoehe");
			edit03.AddButton(
			   Dormebex.PropertyGrid.PropertyButton.ButtonID.Flag_Red,
			   new Dormebex.Delegates.Property_Edit(this.OvertakeFirstHoehe));
			UITypeEditorExCommands.Add(edit03);
		}
		#endregion

		#region public property declaration

		[PropertyOrder(0)]
		[PropertySvg(ActiveSvgFile = "Tentdach1", SvgId = "ID_CONTOUR",
		  SvgEditable = false)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_StringEmpty))]
		[GlobalizedProperty(DisplayNameId = "Dachkontour_Txt",
		  DescriptionId = "Dachkontour_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public string Dachkontour
		{
			get
			{
				return m_dachkontour;
			}
			set
			{
				m_dachkontour = value;
			}
		}

		[PropertyOrder(1)]
		[PropertySvg(ActiveSvgFile = "Tentdach1", SvgId = "ID_RIDGELINE",
		  SvgEditable = false)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_StringEmpty))]
		[GlobalizedProperty(DisplayNameId = "Firstlinie_Txt",
		  DescriptionId = "Firstlinie_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public string Firstlinie
		{
			get
			{
				return m_firstlinie;
			}
			set
			{
				m_firstlinie = value;
			}
		}

		[PropertyOrder(2)]
		[PropertySvg(ActiveSvgFile = "Tentdach1", SvgId = "ID_FALLLINE",
		  SvgEditable = false)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_StringEmpty))]
		[GlobalizedProperty(DisplayNameId = "Schneidelinien_Txt",
		  DescriptionId = "Schneidelinien_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public string Schneidelinien
		{
			get
			{
				return m_schneidelinien;
			}
			set
			{
				m_schneidelinien = value;
			}
		}

		[PropertyOrder(3)]
		[PropertySvg(ActiveSvgFile = "Tentdach2", SvgId = "ID_UK", SvgEditable = true)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(DisplayNameId = "Unterkante_Txt",
		  DescriptionId = "Unterkante_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public double Unterkante
		{
			get
			{
				return m_unterkante;
			}
			set
			{
				m_unterkante = value;
				// Notifies on every assignment, even when the value is unchanged; 603 here, and
				// 604 to 607 in the following numeric setters in the same order.
				OnPGDataChanged(603);
			}
		}

		[PropertyOrder(4)]
		[PropertySvg(ActiveSvgFile = "Tentdach3", SvgId = "ID_H135", SvgEditable = true)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(DisplayNameId = "Hoehe135_Txt",
		  DescriptionId = "Hoehe135_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public double Hoehe135
		{
			get
			{
				return m_hoehe135;
			}
			set
			{
				m_hoehe135 = value;
				OnPGDataChanged(604);
			}
		}

		[PropertyOrder(4)]
		[PropertySvg(ActiveSvgFile = "Tentdach3", SvgId = "ID_H246", SvgEditable = true)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(DisplayNameId = "Hoehe246_Txt",
		  DescriptionId = "Hoehe246_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public double Hoehe246
		{
			get
			{
				return m_hoehe246;
			}
			set
			{
				m_hoehe246 = value;
				OnPGDataChanged(605);
			}
		}

		[PropertyOrder(5)]
		[PropertySvg(ActiveSvgFile = "Tentdach2", SvgId = "ID_AL", SvgEditable = true)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Angle))]
		[GlobalizedProperty(DisplayNameId = "Neigung_links_Txt",
		  DescriptionId = "Neigung_links_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public double Neigung_links
		{
			get
			{
				return m_neigung_links;
			}
			set
			{
				m_neigung_links = value;
				OnPGDataChanged(606);
			}
		}

		[PropertyOrder(6)]
		[PropertySvg(ActiveSvgFile = "Tentdach2", SvgId = "ID_AR", SvgEditable = true)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Angle))]
		[GlobalizedProperty(DisplayNameId = "Neigung_rechts_Txt",
		  DescriptionId = "Neigung_rechts_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public double Neigung_rechts
		{
			get
			{
				return m_neigung_rechts;
			}
			set
			{
				m_neigung_rechts = value;
				OnPGDataChanged(607);
			}
		}

		[PropertyOrder(7)]
		[PropertySvg(ActiveSvgFile = "Tentdach4", SvgId = "ID_FIRSTH", SvgEditable = true)]
		[Category("Geometrie")]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		[GlobalizedProperty(DisplayNameId = "Firsthoehe_Txt",
		  DescriptionId = "Firsthoehe_Desc_Txt",
		  CategoryId = "Geometrie_Cat_Txt",
		  CategoryOrder = 1)]
		public double Firsthoehe
		{
			get
			{
				return m_firsthoehe;
			}
			set
			{
				// Unlike the other numeric values, this raises no event; a change is reported only
				// through the flag button (609).
				m_firsthoehe = value;
			}
		}
		#endregion

		private void OvertakeFirstHoehe(Object sender, EventArgs e)
		{
			OnPGDataChanged(609);
		}

		#region onPGData
		/// <summary>
		/// Public, so other code can raise any number; does nothing while no handler is attached.
		/// </summary>
		public void OnPGDataChanged(int eventnr)
		{
			if (m_PGDataChangedEvent != null)
			{
				m_PGDataChangedEvent(eventnr);
			}
		}
		#endregion

	}
}
