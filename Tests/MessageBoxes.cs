using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

/// <summary>The message boxes (Mono's MessageBoxForm) shown while an action runs, each answered; linked into the test projects that need it.</summary>
static class MessageBoxes
{
    public static List<string> AnsweredDuring(Action action)
    {
        List<string> shown = new List<string>();
        Timer timer = new Timer { Interval = 50 };
        timer.Tick += (s, e) =>
        {
            foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToArray())
            {
                shown.Add((string)box.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(box));
                box.Close();
            }
        };
        timer.Start();
        try { action(); }
        finally { timer.Dispose(); }
        return shown;
    }

    /// <summary>
    /// Text typed into the grid's selected row and Return pressed, as Mono's message loop hands the key to the
    /// grid's filter; returns the texts of the message boxes shown.
    /// </summary>
    public static List<string> AnsweredOnReturn(Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid grid, string text)
    {
        grid.GridViewEdit.Focus();
        grid.GridViewEdit.Text = text;
        Message key = Message.Create(grid.GridViewEdit.Handle, 0x100, (IntPtr)Keys.Return, IntPtr.Zero);
        return AnsweredDuring(() => Application.FilterMessage(ref key));
    }
}
