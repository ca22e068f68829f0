using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Dormebex.UserControl.NemPropertyPage;

/// <summary>
/// A right click on a row of a property grid as Mono's message loop hands it on (the right button pressed and let go
/// on the row's label; Mono then sends WM_CONTEXTMENU up to the first control with a menu), and a click on an item of
/// the menu that opens; linked into the test projects that need it.
/// </summary>
static class GridMenus
{
    const BindingFlags Internal = BindingFlags.Instance | BindingFlags.NonPublic;

    /// <summary>The texts of the items shown in the menu that opens, "✓ " before a checked one (none if no menu opens); the item named is clicked.</summary>
    public static List<string> RightClick(NemPG_PropertyGrid grid, GridItem row, string click)
    {
        Rectangle label = grid.GetRectangle(grid.GetRowFromGridEntry(row), 1);
        IntPtr at = (IntPtr)((label.Y + label.Height / 2) << 16 | (label.X + label.Width / 2));
        List<string> shown = new List<string>();
        MenuItem clicked = null;
        // Runs in the loop of the menu that opens (Mono's MenuTracker runs until its window hides; a Forms timer does not
        // tick there): the menu shown, as the user sees it, is closed.
        grid.PropertyGridView.BeginInvoke((Action)(() =>
        {
            for (Control c = grid.PropertyGridView; c != null; c = c.Parent)
            {
                Control window = c.ContextMenu == null ? null : (Control)typeof(Menu).GetField("Wnd", Internal).GetValue(c.ContextMenu);
                if (window == null || !window.Visible)
                    continue;
                shown.AddRange(c.ContextMenu.MenuItems.Cast<MenuItem>().Where(i => i.Visible).Select(i => (i.Checked ? "✓ " : "") + i.Text));
                clicked = c.ContextMenu.MenuItems.Cast<MenuItem>().FirstOrDefault(i => i.Visible && i.Enabled && i.Text == click);
                object tracker = typeof(Menu).GetField("tracker", Internal).GetValue(c.ContextMenu);
                tracker.GetType().GetMethod("Deactivate", Internal).Invoke(tracker, null);
                break;
            }
        }));
        MethodInfo wndProc = typeof(Control).GetMethod("WndProc", Internal);
        wndProc.Invoke(grid.PropertyGridView, new object[] { Message.Create(grid.PropertyGridView.Handle, 0x204, (IntPtr)2, at) });
        wndProc.Invoke(grid.PropertyGridView, new object[] { Message.Create(grid.PropertyGridView.Handle, 0x205, IntPtr.Zero, at) });
        Application.DoEvents();
        // As Mono's menu: closed first, then the item's click.
        if (clicked != null)
            clicked.PerformClick();
        return shown;
    }
}
