using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Forms;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.UserControls;

namespace Dormebex.SyvoLix.Editors
{
	/// <summary>
	/// Drop-down list of the values the data object keeps for the property (ComboDynamicConverter).
	/// </summary>
	public class ComboDynamicEditor : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService service = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (service == null)
				return value;
			ListBox list = new ListBox();
			list.BorderStyle = BorderStyle.None;
			foreach (object item in ComboDynamicConverter.Items(context))
				list.Items.Add(item);
			list.SelectedItem = value;
			list.Click += delegate { service.CloseDropDown(); };
			service.DropDownControl(list);
			return list.SelectedItem ?? value;
		}
	}

	/// <summary>
	/// Opens a modal dialog on a copy of the value; OK returns the copy.
	/// </summary>
	public abstract class ModalCopyEditor : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		protected abstract object Copy(object value);

		protected virtual Form CreateDialog(object copy)
		{
			PG_DataDlg dlg = new PG_DataDlg();
			dlg.Text = (copy == null) ? string.Empty : TypeDescriptor.GetConverter(copy).ConvertToString(copy);
			foreach (Control c in dlg.Controls)
			{
				if (c is System.Windows.Forms.PropertyGrid)
					((System.Windows.Forms.PropertyGrid)c).SelectedObject = copy;
			}
			return dlg;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (value == null)
				return value;
			object copy = Copy(value);
			Form dlg = CreateDialog(copy);
			if (dlg.ShowDialog() == DialogResult.OK)
				return copy;
			return value;
		}
	}

	/// <summary>
	/// Anchorage or leg length: shows the length and the calculated length.
	/// </summary>
	public class Editor_AnchoringLength : ModalCopyEditor
	{
		protected override object Copy(object value)
		{
			if (value is PG_AnchoringLength_Data || value is PG_VerAnkLanR_Data)
				return Activator.CreateInstance(value.GetType(), new object[] { value });
			return value;
		}
	}

	public class Editor_IngBauAnchoringLength : Editor_AnchoringLength
	{
	}

	public class Editor_UeberGreif : Editor_AnchoringLength
	{
	}

	/// <summary>
	/// Bending shape: opens BendingDefDlg on a copy.
	/// </summary>
	public class BendingPG_Editor : ModalCopyEditor
	{
		protected override object Copy(object value)
		{
			return new PG_Bending_Data((PG_Bending_Data)value);
		}

		protected override Form CreateDialog(object copy)
		{
			BendingDefDlg dlg = new BendingDefDlg();
			dlg.Owner = Form.ActiveForm;
			dlg.pg_Bending_Data = (PG_Bending_Data)copy;
			dlg.SetPG();
			return dlg;
		}
	}

	/// <summary>
	/// Height reference: opens Hoehenbezug_UC.
	/// </summary>
	public class Editor_Hoehenbezug : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (!(value is Hoehenbezug_Data))
				return value;
			Hoehenbezug_UC dlg = new Hoehenbezug_UC((Hoehenbezug_Data)value);
			if (dlg.ShowDialog() == DialogResult.OK)
				return dlg.hoehenbezug_data;
			return value;
		}
	}

	/// <summary>
	/// Reference point: opens RefPoint_UC on a copy.
	/// </summary>
	public class Editor_RefPoint : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (!(value is RefPoint_Data))
				return value;
			RefPoint_Data copy = new RefPoint_Data((RefPoint_Data)value);
			RefPoint_UC dlg = new RefPoint_UC(copy);
			if (dlg.ShowDialog() == DialogResult.OK)
				return copy;
			return value;
		}
	}

	/// <summary>
	/// Lower edge reinforcement shape: drop-down of the nine pictures (EraUntereBewFormCtrl).
	/// </summary>
	public class Editor_EraUntereBewForms : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService service = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (service == null || !(value is EraUntereBewForms))
				return value;
			EraUntereBewFormCtrl ctrl = new EraUntereBewFormCtrl(service, (EraUntereBewForms)value);
			service.DropDownControl(ctrl);
			return ctrl.Form;
		}
	}
}
