using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// Geometry page of a part: the base of every *Bauteil. It holds what all parts share (height
	/// reference, input option, how the input was started) and passes changes to the host through
	/// UpdateModifiedNOIObject and StartInputFunction, as the other pages do.
	/// </summary>
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	public class BauteilBase : PG_BaseClass
	{
		public event UpdateModifiedNOIObjectDelegate UpdateModifiedNOIObject;
		public event StartInputFunctionDelegate StartInputFunction;
		/// <summary>Raised when a change alters the masses, so the production page recalculates them.</summary>
		public event PGRefreshDelegate PGRefresh;

		private Hoehenbezug_Data m_hoehenbezug;
		private InputOption m_eingabevariante;
		private InputFunctionType m_inputType;
		private bool m_runningIF;
		private string m_overtakeGeometry;

		public BauteilBase()
		{
			m_hoehenbezug = new Hoehenbezug_Data();
			m_eingabevariante = InputOption.NP_OnePoint_Input;
			m_inputType = InputFunctionType.NP_CreateNOIObject;
			m_runningIF = false;
			m_overtakeGeometry = string.Empty;

			// The button starts the host's input that takes the geometry from an existing object
			// (Attribut_Change_UG, overridden per part), as OvertakeParameters does on the attribute page.
			PropertyCommands.Add(new PropertyCommand("OvertakeGeometry", true, false));
			UITypeEditorExCommand uitec_ug = new UITypeEditorExCommand("OvertakeGeometry");
			uitec_ug.AddButton(3, new Property_Edit(this.Attribut_Change_UG));
			UITypeEditorExCommands.Add(uitec_ug);
			PropertyCommands.Add(new PropertyCommand("Eingabevariante", true, true));
		}

		/// <summary>
		/// Notifications reach the host only while DialogUpdate is set, so loading values does not
		/// mark the object as modified; a change of the masses also refreshes the production page.
		/// </summary>
		protected void __UpdateModifiedNOIObject(object obj, UpdateModifiedNOIObjectEventArgs e)
		{
			if (!DialogUpdate)
				return;
			if (e.m_setMasse && PGRefresh != null)
				PGRefresh();
			if (UpdateModifiedNOIObject != null)
				UpdateModifiedNOIObject(obj, e);
		}

		protected void __StartInputFunction(object obj, StartInputFunctionEventArgs e)
		{
			if (StartInputFunction != null)
				StartInputFunction(obj, e);
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_GEOM_OVERTAKE_GEOMETRY",
			DescriptionId = "IDS_GEOM_OVERTAKE_GEOMETRY_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_StringEmpty))]
		[PropertyOrder(0)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[XmlIgnore()]
		public string OvertakeGeometry
		{
			get { return m_overtakeGeometry; }
			set { m_overtakeGeometry = value; }
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_GEOM_EINGABEVARIANTE",
			DescriptionId = "IDS_GEOM_EINGABEVARIANTE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(InputOptionConverter))]
		[PropertyOrder(1)]
		[Browsable(true)]
		public InputOption Eingabevariante
		{
			get { return m_eingabevariante; }
			set { m_eingabevariante = value; }
		}

		/// <summary>How the host started the input: NP_SelectArchObject locks the taken-over dimensions.</summary>
		[Browsable(false)]
		[XmlIgnore()]
		public InputFunctionType InputType
		{
			get { return m_inputType; }
			set { m_inputType = value; }
		}

		/// <summary>True while the host's input function for this part runs.</summary>
		[Browsable(false)]
		[XmlIgnore()]
		public bool RunningIF
		{
			get { return m_runningIF; }
			set { m_runningIF = value; }
		}

		/// <summary>
		/// Height reference; the parts override it only to give it their editor, converter and
		/// picture. A new reference changes the body, so the host rebuilds it.
		/// </summary>
		[Browsable(false)]
		public virtual Hoehenbezug_Data Hoehenbezug
		{
			get { return m_hoehenbezug; }
			set
			{
				m_hoehenbezug = value;
				UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				e.m_createObject = true;
				e.m_setMasse = true;
				e.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, e);
			}
		}

		/// <summary>Starts the host's input that takes the geometry from an existing object; none for a plain part.</summary>
		public virtual void Attribut_Change_UG(object sender, Property_Edit_EventArgs e)
		{
		}

		/// <summary>The part's outline in plan around its insertion point (System.Drawing.Point); none for a plain part.</summary>
		public virtual ArrayList GetGeometryPoints()
		{
			return new ArrayList();
		}
	}
}
