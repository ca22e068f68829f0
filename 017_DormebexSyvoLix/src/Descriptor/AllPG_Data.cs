using System.Collections;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;

using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.Forms;
using Dormebex.SyvoLix.PG_Data;

namespace Dormebex.SyvoLix.Descriptor
{
	/// <summary>
	/// Root data of a reinforcement palette. Carries the global set and replace into all its
	/// reinforcement pages, and passes cage updates of the pages on to the host.
	/// </summary>
	public class AllPG_Data : AllDataBaseClass
	{
		/// <summary>
		/// Raised when a page asks for the reinforcement cage to be rebuilt; the host may cancel.
		/// </summary>
		public event UpdateReinforcementCage_DlgData_Delegate UpdateReinforcementCage;

		public AllPG_Data() : base()
		{
		}

		public AllPG_Data(bool visibleQuickInput) : base(visibleQuickInput)
		{
		}

		/// <summary>
		/// All reinforcement pages of this data: direct properties and the pages of tab page
		/// collections.
		/// </summary>
		public ArrayList GetBewBauteilPages()
		{
			ArrayList pages = new ArrayList();
			CollectPages(this, pages);
			return pages;
		}

		private static void CollectPages(object owner, ArrayList pages)
		{
			foreach (PropertyInfo pi in owner.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance))
			{
				if (!pi.CanRead || pi.GetIndexParameters().Length != 0)
					continue;
				if (!typeof(BewBauteilDynamicTypeDescriptor).IsAssignableFrom(pi.PropertyType) && !typeof(PropertyTabPagesBaseClass).IsAssignableFrom(pi.PropertyType))
					continue;
				object value = pi.GetValue(owner, null);
				if (value is BewBauteilDynamicTypeDescriptor)
					pages.Add(value);
				else if (value is PropertyTabPagesBaseClass)
					CollectPages(value, pages);
			}
		}

		/// <summary>
		/// What all pages together may set or replace.
		/// </summary>
		public EB KannSetzenErsetzen
		{
			get
			{
				EB eb = EB.NONE_AVAILABLE;
				foreach (BewBauteilDynamicTypeDescriptor page in GetBewBauteilPages())
					eb |= page.KannSetzenErsetzen;
				return eb;
			}
		}

		/// <summary>
		/// Opens the global set dialog for what the pages can take and, on OK, sets its values.
		/// </summary>
		public virtual void SetDataByGlobalData()
		{
			EB eb = KannSetzenErsetzen;
			if (eb == EB.NONE_AVAILABLE)
				return;
			GlobalSetzenDlg dlg = new GlobalSetzenDlg(eb);
			if (dlg.ShowDialog() == DialogResult.OK)
				SetDataByGlobalData(dlg.Data);
		}

		/// <summary>
		/// Opens the global replace dialog and, on OK, replaces its old by its new values.
		/// </summary>
		public virtual void ReplaceDataByGlobalData()
		{
			EB eb = KannSetzenErsetzen;
			if (eb == EB.NONE_AVAILABLE)
				return;
			GlobalErsetzenDlg dlg = new GlobalErsetzenDlg(eb);
			if (dlg.ShowDialog() == DialogResult.OK)
				ReplaceDataByGlobalData(dlg.Data);
		}

		/// <summary>
		/// Sets the values into every page that can take some of them.
		/// </summary>
		public void SetDataByGlobalData(PG_GlobalSetzen_Data data)
		{
			foreach (BewBauteilDynamicTypeDescriptor page in GetBewBauteilPages())
			{
				if (page.KannSetzenErsetzen != EB.NONE_AVAILABLE)
					page.SetDataByGlobalData(data);
			}
		}

		public void ReplaceDataByGlobalData(PG_GlobalErsetzen_Data data)
		{
			foreach (BewBauteilDynamicTypeDescriptor page in GetBewBauteilPages())
			{
				if (page.KannSetzenErsetzen != EB.NONE_AVAILABLE)
					page.ReplaceDataByGlobalData(data);
			}
		}

		/// <summary>
		/// A work sheet of the palette (typ) became active or inactive; pages shown only with it
		/// switch here.
		/// </summary>
		public virtual void WorkSheetActiv(int typ, bool activ)
		{
		}

		/// <summary>
		/// Handler for the pages' AktualiserungBewehrungsKorb: asks the host to rebuild the cage.
		/// False when the host cancelled the input.
		/// </summary>
		public bool AktualiseReinforcementCage()
		{
			if (UpdateReinforcementCage == null)
				return true;
			UpdateReinforcementCage_DlgData_EventArgs e = new UpdateReinforcementCage_DlgData_EventArgs(0, false);
			UpdateReinforcementCage(this, e);
			return !e.InputCanceled;
		}
	}
}
