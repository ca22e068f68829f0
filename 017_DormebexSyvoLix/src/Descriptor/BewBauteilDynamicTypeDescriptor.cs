using System;
using System.ComponentModel;
using System.Reflection;
using System.Xml.Serialization;

using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.PG_Data;

namespace Dormebex.SyvoLix.Descriptor
{
	/// <summary>
	/// Base of the reinforcement pages of a component (cover, stirrups, bars ...). A page says
	/// through KannSetzenErsetzen which values the global set and replace dialogs may change, and
	/// reports changes that alter the reinforcement cage to the preview.
	/// </summary>
	public class BewBauteilDynamicTypeDescriptor : PG_BaseClass
	{
		/// <summary>
		/// What the global dialogs may change on this page; NONE_AVAILABLE keeps them closed.
		/// </summary>
		protected EB m_KannSetzenErsetzen;

		/// <summary>
		/// The value a setter held before its last input, so the input can be taken back when the
		/// preview refuses it.
		/// </summary>
		protected object m_oAktEing;

		/// <summary>
		/// Asks the owner to rebuild the reinforcement cage in the preview; false means the input was
		/// refused.
		/// </summary>
		public event AktualiseBewKorbDelegate AktualiserungBewehrungsKorb;

		public BewBauteilDynamicTypeDescriptor()
		{
			m_KannSetzenErsetzen = EB.NONE_AVAILABLE;
			m_oAktEing = null;
		}

		/// <summary>
		/// A copy of a page takes what the global dialogs may change on it.
		/// </summary>
		public BewBauteilDynamicTypeDescriptor(BewBauteilDynamicTypeDescriptor orig) : this()
		{
			m_KannSetzenErsetzen = orig.m_KannSetzenErsetzen;
		}

		[XmlIgnore()]
		[Browsable(false)]
		public EB KannSetzenErsetzen
		{
			get { return m_KannSetzenErsetzen; }
		}

		#region preview of the reinforcement cage

		/// <summary>
		/// Rebuilds the cage after a yes/no input; a refused input gets its old value back.
		/// </summary>
		public bool AktualiseBewKorbInPreview_b(ref bool wert)
		{
			if (AktualiseBewKorb())
				return true;
			if (m_oAktEing is bool)
				wert = (bool)m_oAktEing;
			return false;
		}

		/// <summary>
		/// Rebuilds the cage after a length input; a refused input gets its old value back.
		/// </summary>
		public bool AktualiseBewKorbInPreview_d(ref double wert)
		{
			if (AktualiseBewKorb())
				return true;
			if (m_oAktEing is double)
				wert = (double)m_oAktEing;
			return false;
		}

		private bool AktualiseBewKorb()
		{
			if (AktualiserungBewehrungsKorb == null)
				return true;
			return AktualiserungBewehrungsKorb();
		}

		#endregion

		#region global set and replace

		/// <summary>
		/// Writes the values of the global set dialog into this page: every writable property whose
		/// converter marks it as concrete cover, diameter or bar count, and every anchorage or leg
		/// length object, gets the new value, unless the dialog shows that value read-only.
		/// </summary>
		public virtual void SetDataByGlobalData(PG_GlobalSetzen_Data data)
		{
			foreach (PropertyInfo pi in GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance))
			{
				string name = GlobalName(pi);
				if (name == null || data.PropertyCommands[name].ReadOnly)
					continue;
				SetGlobalValue(pi, data.GetValue(name));
			}
		}

		/// <summary>
		/// Replaces old by new values: only the properties (as in SetDataByGlobalData) whose value is
		/// exactly the old one change.
		/// </summary>
		public virtual void ReplaceDataByGlobalData(PG_GlobalErsetzen_Data data)
		{
			foreach (PropertyInfo pi in GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance))
			{
				string name = GlobalName(pi);
				if (name == null || data.PropertyCommands[name + "Alt"].ReadOnly)
					continue;
				object alt = data.GetValue(name + "Alt");
				object aktuell = GetGlobalValue(pi);
				if (aktuell != null && Convert.ToDouble(aktuell).Equals(Convert.ToDouble(alt)))
					SetGlobalValue(pi, data.GetValue(name + "Neu"));
			}
		}

		/// <summary>
		/// Which global value a property takes: "Betondeckung", "Durchmesser", "Eisenanzahl",
		/// "Schenkellange", or null for none.
		/// </summary>
		private static string GlobalName(PropertyInfo pi)
		{
			if (!pi.CanRead || pi.GetIndexParameters().Length != 0)
				return null;
			if (typeof(PG_AnchoringLength_Data).IsAssignableFrom(pi.PropertyType) || typeof(PG_VerAnkLanR_Data).IsAssignableFrom(pi.PropertyType))
				return "Schenkellange";
			if (!pi.CanWrite)
				return null;
			TypeConverterAttribute tc = (TypeConverterAttribute)Attribute.GetCustomAttribute(pi, typeof(TypeConverterAttribute));
			if (tc == null)
				return null;
			Type converter = Type.GetType(tc.ConverterTypeName);
			if (converter == null)
				return null;
			if (typeof(BetondeckungConverter).IsAssignableFrom(converter))
				return "Betondeckung";
			if (typeof(Converter_Diameter).IsAssignableFrom(converter))
				return "Durchmesser";
			if (typeof(EisenanzahlConverter).IsAssignableFrom(converter))
				return "Eisenanzahl";
			return null;
		}

		private object GetGlobalValue(PropertyInfo pi)
		{
			object value = pi.GetValue(this, null);
			if (value is PG_AnchoringLength_Data)
				return ((PG_AnchoringLength_Data)value).length;
			if (value is PG_VerAnkLanR_Data)
				return ((PG_VerAnkLanR_Data)value).lb_value;
			return value;
		}

		private void SetGlobalValue(PropertyInfo pi, object value)
		{
			object current = pi.GetValue(this, null);
			if (current is PG_AnchoringLength_Data)
			{
				((PG_AnchoringLength_Data)current).length = Convert.ToDouble(value);
				((PG_AnchoringLength_Data)current).LengthIsModify = true;
			}
			else if (current is PG_VerAnkLanR_Data)
			{
				((PG_VerAnkLanR_Data)current).lb_value = Convert.ToDouble(value);
			}
			else if (current != null || !pi.PropertyType.IsValueType)
			{
				pi.SetValue(this, Convert.ChangeType(value, pi.PropertyType), null);
			}
		}

		#endregion
	}
}
