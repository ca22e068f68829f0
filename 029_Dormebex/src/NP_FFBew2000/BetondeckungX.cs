/*
 * Holds one concrete-cover value for a numbered item and exposes it to the property grid as the
 * single editable property Betondeckung_X. The parameterless constructor registers the property,
 * its display name, the object itself as its SVG command and a validation command limiting input
 * to -1000..1000. Setting the value raises Betondeckung_X_Changed with the item number and new
 * value, and a handler result of 1 restores the previous value. LfNr drives both the visible label
 * suffix and ElementId, so the two always share one number.
 */
using Dormebex.SyvoLix.Converters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.Resource;
using Dormebex.UITypeEditors;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Reflection;
using System.Windows.Forms;

namespace Dormebex.NP_FFBew2000
{
	[GlobalizedType(BaseName = "NP_FFBew2000StringTable")]
	public class BetondeckungX : DynamicTypeDescriptor, ISvgCommand
	{
		private double m_dBetondeckung;
		private int m_iLfNr;
		private static string m_strIDS_BETONDECKUNG;


		public delegate int Betondeckung_X_Changed_Delegate(int iLfNr, double dBetondeckung);

		public event Betondeckung_X_Changed_Delegate Betondeckung_X_Changed;

		static BetondeckungX()
		{
			NemStringTable strTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
			// The label is read once per type and gets a trailing space so LfNr can append its
			// number, e.g. the label followed by " 3".
			m_strIDS_BETONDECKUNG = strTable.GetString("IDS_BETONDECKUNG") + " ";
		}

		public BetondeckungX(int iLfNr, double dBetondeckung) : this()
		{
			// Runs after this(), so the DisplayNameCommand that the LfNr setter indexes already
			// exists; no handler can be attached yet, so the value below is stored without a veto.
			LfNr = iLfNr;
			Betondeckung_X = dBetondeckung;
		}

		public BetondeckungX()
		{
			m_iLfNr = 0;
			m_dBetondeckung = 0.0;
			PropertyCommands.Add(new PropertyCommand("Betondeckung_X", true, false));
			DisplayNameCommands.Add(new DisplayNameCommand("Betondeckung_X", m_strIDS_BETONDECKUNG));
			SvgCommands.Add(this);
			PropertyValidationCommands.Add(new Double_ValidationCommand_bdx("Betondeckung_X"));
		}

		[GlobalizedProperty(CategoryId = "IDS_GEOMETRIE", DisplayNameId = "", DescriptionId = "IDS_BETONDECKUNG_DESC")]
		[PropertyGrResourcesType(Interfaces.GrResourcesType.BarMarkerForGraphicEditor)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(BetondeckungConverter))]
		[PropertyOrder(120)]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		public double Betondeckung_X
		{
			get { return m_dBetondeckung; }
			set
			{
				// An equal value returns early, so re-entering the same number never raises the
				// event.
				if (m_dBetondeckung != value)
				{
					double dOld = m_dBetondeckung;
					m_dBetondeckung = value;
					if (Betondeckung_X_Changed != null)
					{
						// Handlers can veto: a result of 1 restores dOld. With several
						// subscribers, only the last handler's return value reaches this check.
						int res = Betondeckung_X_Changed(m_iLfNr, m_dBetondeckung);
						if (res == 1)
						{
							m_dBetondeckung = dOld;
						}
					}
				}
			}
		}

		[Browsable(false)]
		public int LfNr
		{
			get { return m_iLfNr; }
			set
			{
				m_iLfNr = value;
				// For example LfNr 3 gives the label text plus "3" in the grid.
				DisplayNameCommands["Betondeckung_X"].DisplayName = m_strIDS_BETONDECKUNG + m_iLfNr.ToString();
			}
		}

		[Browsable(false)]
		public string DrawingId
		{
			get { return string.Empty; }
		}

		[Browsable(false)]
		public bool EditInPlace
		{
			get { return true; }
		}

		[Browsable(false)]
		public string ElementId
		{
			// For example LfNr 3 gives "BD3".
			get { return ("BD" + m_iLfNr.ToString()); }
		}

		[Browsable(false)]
		public bool isNamed(string name)
		{
			if (name == "Betondeckung_X") return true;
			else return false;
		}

		internal class Double_ValidationCommand_bdx : PropertyValidationCommand
		{
			public Double_ValidationCommand_bdx(string name) : base(name, true, -1000, true, 1000)
			{
			}

			public override bool isValid(object value, FailureArgs args)
			{
				// The unboxing cast requires the value to be a boxed double.
				double d = (double)value;
				// Inclusive range matching the bounds passed to the base constructor, so -1000 and
				// 1000 both pass.
				if (d <= 1000 && d >= -1000)
					return true;
				else
				{
					args.Failure = true;
					args.Message = msgMinMax("-1000.0", "1000.0");
					return false;
				}
			}

			public override bool isNamed(string name)
			{
				// Answers true for any property name, unlike the outer isNamed, which matches only
				// Betondeckung_X.
				return true;
			}
		}
	}


}
