using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;

namespace Dormebex.UserControl.NemPropertyPage
{
    public partial class NemPG_PropertyGrid : IMessageFilter
    {
        /// <summary>
        /// Mono's grid view commits the edit box's text itself, on Enter and on a mouse press outside
        /// the box (its own message filter), and shows a refusal of the row's converter in its own
        /// box, "Property value ... is not convertible" and the message with FailureArgs.PREFIX; .NET's
        /// grid shows it through the grid's IUIService. On Mono this filter, registered before the one
        /// the edit box adds on taking the focus, checks a changed text first, as the grid does at
        /// Enter's key-up: a refusal is shown through ShowInvalidMessage, the key or press goes no
        /// further, and the value is kept. A valid text is committed here on Enter, and on Tab, which
        /// .NET's grid commits on leaving the row and Mono's not, through Mono's own commit
        /// (TrySetEntry); Tab moves on once the value is set. The change handlers, and a message box
        /// a setter shows, rebuild the rows (Refresh), after which Mono's grid hides the edit box of
        /// the row it committed; the box is shown again on the selected row and keeps the focus, so
        /// the next text typed shows, as on .NET. A category row, which Tab selects with the hidden box
        /// still focused, has no text to check.
        /// </summary>
        bool IMessageFilter.PreFilterMessage(ref Message m)
        {
            // WM_KEYDOWN; WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN and those on a frame.
            bool commits = m.Msg == WM_KEYDOWN ? (Keys)(int)m.WParam == Keys.Return || (Keys)(int)m.WParam == Keys.Tab : Array.IndexOf(new[] { 0x201, 0x204, 0x207, 0xA1, 0xA4, 0xA7 }, m.Msg) >= 0;
            if (!commits || !GridViewEdit.Focused || m.Msg != WM_KEYDOWN && m.HWnd == GridViewEdit.Handle || SelectedGridItem.GridItemType == GridItemType.Category || GridViewEdit.Text == (string)MonoMember(SelectedGridItem, "ValueText"))
                return false;
            try
            {
                ValidateSelectedGridItemText(GridViewEdit.Text);
            }
            catch (Exception ex)
            {
                ShowInvalidMessage("", null, ex);
                return true;
            }
            if (m.Msg != WM_KEYDOWN)
                return false;
            bool set = (bool)MonoMember(propertyGridView, "TrySetEntry", SelectedGridItem, GridViewEdit.Text);
            MonoMember(propertyGridView, "UpdateItem", SelectedGridItem);
            SelectTextBoxInGridEntry(false);
            return !set || (Keys)(int)m.WParam == Keys.Return;
        }

        /// <summary>
        /// .NET's grid tells of the row it selects in newly shown objects (SelectedGridItemChanged);
        /// Mono's selects it silently. There the change of a shown grid is told here, and that of a
        /// grid given its objects before it had its window (a dialog's) when it first takes the focus,
        /// as .NET's does, after the form's Load; so the data class and its graphic learn of the
        /// first row as they do on .NET.
        /// </summary>
        protected override void OnSelectedObjectsChanged(EventArgs e)
        {
            base.OnSelectedObjectsChanged(e);
            m_FirstRowUntold = !IsHandleCreated;
            TellFirstRowOnMono();
        }

        private bool m_FirstRowUntold;

        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            if (m_FirstRowUntold)
            {
                m_FirstRowUntold = false;
                TellFirstRowOnMono();
            }
        }

        private void TellFirstRowOnMono()
        {
            if (typeof(System.Windows.Forms.PropertyGrid).GetField("gridView", BindingFlags.Instance | BindingFlags.NonPublic) == null && IsHandleCreated && SelectedGridItem != null)
            {
                OnSelectedGridItemChanged(new SelectedGridItemChangedEventArgs(null, SelectedGridItem));
            }
        }

        /// <summary>
        /// Every reflective call into the framework's grid goes through here. Where the framework has
        /// the member (.NET), it is invoked as it is. Mono's PropertyGrid keeps other internals: the
        /// grid view property_grid_view, whose grid_textbox holds the edit box and both buttons, the
        /// scroll bar vbar (in rows), a row every row_height pixels with no line of its own, and the
        /// splitter as a share of the width. There the member is mapped to Mono's equivalent, or to
        /// the value the .NET member would compute from Mono's state.
        /// </summary>
        private object InvokeInternal(Type type, string name, BindingFlags flags, Binder binder, object target, object[] args)
        {
            BindingFlags lookup = flags & (BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
            foreach (MemberInfo mi in type.GetMember(name, lookup))
            {
                if (!(mi is MethodBase) || ((MethodBase)mi).GetParameters().Length == (args == null ? 0 : args.Length))
                    return type.InvokeMember(name, flags, binder, target, args);
            }

            switch (name)
            {
                case "gridView":
                    return MonoMember(target, "property_grid_view");
                case "scrollBar":
                    return MonoMember(target, "vbar");
                case "edit":
                    return MonoMember(MonoMember(target, "grid_textbox"), "textbox");
                case "DropDownButton":
                    return MonoMember(MonoMember(target, "grid_textbox"), "dropdown_button");
                case "DialogButton":
                    return MonoMember(MonoMember(target, "grid_textbox"), "dialog_button");
                case "UseComboBoxTheme":
                    // Mono's buttons are plain buttons with no theme to switch off.
                    return null;
                case "InSetText":
                    // Mono's edit box does not tell when the grid writes to it.
                    return false;
                case "labelRatio":
                    // .NET keeps width / label width; Mono keeps its inverse.
                    if ((flags & BindingFlags.SetField) != 0)
                        return MonoMember(target, "set_SplitterPercent", 1.0 / (double)args[0]);
                    return 1.0 / (double)MonoMember(target, "splitter_percent");
                case "labelWidth":
                case "MoveSplitterTo":
                    return MonoMember(target, "set_SplitterPercent", (int)args[0] / (double)propertyGridView.Width);
                case "InternalLabelWidth":
                case "GetLabelWidth":
                    return MonoMember(target, "SplitterLocation");
                case "Refresh":
                    // A full refresh rebuilds the rows from the selected objects.
                    Refresh();
                    return null;
                case "GetOutlineIconSize":
                    // Mono draws the plus/minus box 8 pixels wide plus its border.
                    return 9;
                case "GetFlag":
                    // Flag 4 is set while the user drags the splitter.
                    return (short)args[0] == 4 && (bool)MonoMember(target, "resizing_grid");
                case "GetOurSize":
                    return new Size(propertyGridView.ClientSize.Width - MonoScrollBarWidth(), propertyGridView.ClientSize.Height);
                case "RowHeight":
                    // .NET's rows are RowHeight high plus a one-pixel line.
                    return MonoRowPitch() - 1;
                case "GetRectangle":
                    return MonoRectangle((int)args[0], (int)args[1]);
                case "allGridEntries":
                    return MonoGridEntryCollection();
                case "visibleRows":
                    return MonoMember(target, "GetVisibleRowsCount");
                case "FindPosition":
                    // (column, row): 1 is the label column, 2 the value column.
                    if ((int)args[0] < 0 || (int)args[1] < 0)
                        return new Point(int.MinValue, int.MinValue);
                    return new Point((int)args[0] < (int)MonoMember(target, "SplitterLocation") ? 1 : 2, (int)args[1] / MonoRowPitch());
                case "GetGridEntryFromRow":
                    {
                        List<GridItem> rows = MonoRows();
                        int index = (int)args[0] + MonoScrollOffset();
                        return index >= 0 && index < rows.Count ? rows[index] : null;
                    }
                case "GetRowFromGridEntry":
                    {
                        int index = MonoRows().IndexOf(args[0] as GridItem);
                        return index < 0 ? -1 : index - MonoScrollOffset();
                    }
                case "ShowInvalidMessage":
                    {
                        // As .NET's grid view, through the grid's IUIService (without FailureArgs.PREFIX).
                        Exception ex = (Exception)args[2];
                        m_ServiceProxy.ShowError(ex != null ? ex.Message : (string)args[0]);
                        return null;
                    }
                case "OutlineRect":
                    return MonoMember(target, "PlusMinusBounds");
                case "ConvertTextToValue":
                    {
                        TypeConverter tc = ((GridItem)target).PropertyDescriptor.Converter;
                        ITypeDescriptorContext context = (ITypeDescriptorContext)target;
                        if (tc.CanConvertFrom(context, typeof(string)))
                            return tc.ConvertFromString(context, CultureInfo.CurrentCulture, (string)args[0]);
                        return args[0];
                    }
                case "GetPropertyTextValue":
                    return MonoMember(target, "ValueText");
                case "NeedsDropDownButton":
                    // As Mono's grid view shows its drop-down button.
                    return (UITypeEditorEditStyle)MonoMember(target, "EditorStyle") == UITypeEditorEditStyle.DropDown || MonoMember(target, "AcceptedValues") != null;
                case "NeedsCustomEditorButton":
                    return (UITypeEditorEditStyle)MonoMember(target, "EditorStyle") == UITypeEditorEditStyle.Modal;
            }
            return type.InvokeMember(name, flags, binder, target, args);
        }

        /// <summary>
        /// Reads a field or property, or calls a method, of Mono's internals, declared on the
        /// object's type or one of its base types.
        /// </summary>
        private static object MonoMember(object target, string name, params object[] args)
        {
            const BindingFlags all = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly;
            for (Type t = target.GetType(); t != null; t = t.BaseType)
            {
                FieldInfo fi = t.GetField(name, all);
                if (fi != null)
                    return fi.GetValue(target);
                PropertyInfo pi = t.GetProperty(name, all);
                if (pi != null)
                    return pi.GetValue(target, null);
                MethodInfo mi = t.GetMethod(name, all, null, Type.GetTypeArray(args), null);
                if (mi != null)
                    return mi.Invoke(target, args);
            }
            throw new MissingMemberException(target.GetType().FullName, name);
        }

        private int MonoRowPitch()
        {
            return (int)MonoMember(propertyGridView, "row_height");
        }

        private int MonoScrollOffset()
        {
            return scrollBar.Visible ? scrollBar.Value : 0;
        }

        private int MonoScrollBarWidth()
        {
            return scrollBar.Visible ? scrollBar.Width : 0;
        }

        /// <summary>
        /// Rows as Mono's grid view draws them: the root's items and, below each expanded item, its
        /// children, from the top of the list.
        /// </summary>
        private List<GridItem> MonoRows()
        {
            List<GridItem> rows = new List<GridItem>();
            GridItem root = (GridItem)MonoMember(propertyGridView, "RootGridItem");
            if (root != null)
                MonoRows(root.GridItems, rows);
            return rows;
        }

        private static void MonoRows(GridItemCollection items, List<GridItem> rows)
        {
            foreach (GridItem item in items)
            {
                rows.Add(item);
                if (item.Expanded)
                    MonoRows(item.GridItems, rows);
            }
        }

        /// <summary>
        /// The rows in a GridItemCollection. Mono's collection sorts by key, so each row's key is its
        /// index.
        /// </summary>
        private GridItemCollection MonoGridEntryCollection()
        {
            GridItemCollection collection = (GridItemCollection)Activator.CreateInstance(typeof(GridItemCollection), true);
            SortedList list = (SortedList)MonoMember(collection, "list");
            List<GridItem> rows = MonoRows();
            for (int i = 0; i < rows.Count; i++)
                list.Add(i.ToString("D8"), rows[i]);
            return collection;
        }

        /// <summary>
        /// The cell of a visible row as Mono draws it; flRow 1 is the label, 2 the value, 3 both.
        /// </summary>
        private Rectangle MonoRectangle(int row, int flRow)
        {
            int splitter = (int)MonoMember(propertyGridView, "SplitterLocation");
            int width = propertyGridView.ClientSize.Width - MonoScrollBarWidth();
            int x = flRow == 2 ? splitter + 2 : 0;
            int right = flRow == 1 ? splitter : width;
            return new Rectangle(x, row * MonoRowPitch(), right - x, MonoRowPitch() - 1);
        }
    }
}
