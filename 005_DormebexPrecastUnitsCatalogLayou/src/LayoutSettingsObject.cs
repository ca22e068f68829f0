/*
 * Base for layout settings entries. It keeps a navigator list of labelled native handles and the
 * handle currently selected, and fills a combo box from them. It saves and restores a dialog's
 * segments and position under a per-entry key in HKEY_CURRENT_USER. OnChangeActiveGraphic is a
 * hook that reports "not handled" unless a derived entry overrides it.
 */
using System.Collections;
using System.Windows.Forms;
using Microsoft.Win32;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class LayoutSettingsObject : AllDataBaseClass {
		/// <summary>
		/// Inner Class to provide Features for the Combo-Box
		/// </summary>
		public class NavigatorItem : ImageTextItem {
			/// <summary>
			/// Native handle identifying the object this item selects; updateNavigator compares it
			/// with the current selection.
			/// </summary>
			private nint m_Object;

			public NavigatorItem(string label, nint obj, int imageNr) : base(label, imageNr) { m_Object = obj; }
			public nint SelectObject { get { return m_Object; } }
		}

		private ArrayList m_Navigator;
		private nint m_Object;

		public LayoutSettingsObject() : base(false) {
			m_Navigator = new ArrayList();
		}
		public void addNavigator(string name, nint catItem, int imageNr) {
			m_Navigator.Add(new NavigatorItem(name, catItem, imageNr));
		}
		/// <summary>
		/// Only records the handle; the combo box shows it after the next updateNavigator call.
		/// </summary>
		public void setNavigatorCurSel(nint obj) {
			m_Object = obj;
		}

		/// <summary>
		/// Refreshes the navigator combo box and selects the current object
		/// </summary>
		public virtual void updateNavigator(ComboBox cb) {
			// The box is cleared and refilled in list order. The item whose handle equals m_Object
			// is selected; if several match, the last one wins, and if none match, nothing is
			// selected.
			cb.Items.Clear();
			for (int i = 0; i < m_Navigator.Count; ++i) {
				cb.Items.Add(m_Navigator[i]);
				if (((NavigatorItem)m_Navigator[i]).SelectObject.Equals(m_Object))
					cb.SelectedItem = m_Navigator[i];
			}
		}

		/// <summary>
		/// Appends ToString() as a subkey, e.g. strRegPath "Layout" with ToString() returning
		/// "Cell" gives "Layout\\Cell", so each entry type stores its layout separately.
		/// </summary>
		protected string getRegStorage(string strRegPath) {
			string storage = strRegPath;
			storage += "\\";
			storage += ToString();
			return storage;
		}

		public virtual void recordLayout(BaseDLG_Ctrl dialog, string strRegPath) {
			string storage = getRegStorage(strRegPath);
			// CreateSubKey opens the key or creates it, so recording also works the first time.
			RegistryKey regEntry = Registry.CurrentUser.CreateSubKey(storage);
			if (regEntry != null) {
				dialog.recordSegments(regEntry);
				dialog.recordPosition(regEntry);
			}
		}

		public virtual void restoreLayout(BaseDLG_Ctrl dialog, string strRegPath) {
			string storage = getRegStorage(strRegPath);
			RegistryKey regEntry = Registry.CurrentUser.CreateSubKey(storage);
			if (regEntry != null) {
				dialog.restoreSegments(regEntry);
				// The graphic is hidden before the position is restored; LocatedCellEntry
				// overrides this to show it instead.
				dialog.GrafikVisible = false;
				dialog.restorePosition(regEntry);
			}
		}

		public virtual bool OnChangeActiveGraphic(ref string value) {
			return false;
		}
	}
}
