// Host entries of the layout and plan settings (005, 020), standing in for the host's native views
// (006 LayoutSettingsVw and its kin): they show the settings control in a view window, hand in the
// settings object, call the control's closing method when the view goes, and print the settings
// the user leaves. The host's layout libraries are the stand-ins in stubs/clLayout.
//   LayoutSettings [SheetEntry|LayoutEntry|AnchorEntry|TableCellEntry|ViewCellEntry|SectionCellEntry] [Slab|Wall|SPU]
//   SupplementSettings [ElementPlan|ElementPlanStack|MarkNumber]   OK stores the values (OnOK)
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PrecastUnits.Catalog.Layout;
using Dormebex.PrecastUnit.Supplement.UI;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int LayoutSettings(string[] args)
        {
            Type type = typeof(SettingsEditor).Assembly.GetType("Dormebex.PrecastUnits.Catalog.Layout." + (args.Length > 0 ? args[0] : "SheetEntry"), true);
            object data = type.GetConstructor(Type.EmptyTypes) != null ? Activator.CreateInstance(type)
                : Activator.CreateInstance(type, Enum.Parse(typeof(PrecastType), args.Length > 1 ? args[1] : "Slab"));
            SettingsEditor editor = new SettingsEditor { Dock = DockStyle.Fill };
            Form view = new Form { Text = "Layout-Einstellungen - " + type.Name, ClientSize = new Size(360, 600) };
            Button close = new Button { Text = "Schließen", Dock = DockStyle.Bottom };
            close.Click += (s, e) => view.Close();
            view.Controls.Add(editor);
            view.Controls.Add(close);
            view.Shown += (s, e) => editor.setObject(data);
            view.FormClosing += (s, e) => editor.SettingsEditor_Closing();
            Application.Run(view);
            PrintSettings(type.Name, data);
            return 0;
        }

        public static int SupplementSettings(string[] args)
        {
            string name = args.Length > 0 ? args[0] : "ElementPlan";
            AllDataBaseClass data = (AllDataBaseClass)Activator.CreateInstance(name == "MarkNumber"
                ? typeof(Dormebex.PrecastUnit.UI.MarkNumber) : typeof(SupplementSettings).Assembly.GetType("Dormebex.PrecastUnit.Supplement.UI." + name, true));
            SupplementSettings settings = new SupplementSettings { Dock = DockStyle.Fill };
            Form view = new Form { Text = "Fertigteil-Einstellungen - " + name, ClientSize = new Size(360, 520) };
            Button ok = new Button { Text = "OK", Dock = DockStyle.Bottom };
            bool stored = false;
            ok.Click += (s, e) => { stored = settings.OnOK(); Console.WriteLine("OnOK " + stored); if (stored) view.Close(); };
            view.Controls.Add(settings);
            view.Controls.Add(ok);
            view.Shown += (s, e) => settings.setObject(data);
            view.FormClosing += (s, e) => settings.SupplementSettings_Closing();
            Application.Run(view);
            PrintSettings(name, data);
            if (stored)
            {
                // What the host holds now: a fresh object loaded from its settings.
                AllDataBaseClass held = (AllDataBaseClass)Activator.CreateInstance(data.GetType());
                ((IDialogDataExchange)held).UpdateData(false);
                PrintSettings("host", held);
            }
            return stored ? 0 : 1;
        }

        /// <summary>Prints the browsable properties, those of nested settings groups indented.</summary>
        static void PrintSettings(string prefix, object o)
        {
            foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(o.GetType()))
            {
                if (!p.IsBrowsable)
                    continue;
                object value = p.GetValue(o);
                if (value is PG_BaseClass || value is AllDataBaseClass)
                    PrintSettings(prefix + "." + p.Name, value);
                else
                {
                    // The value, and the text the grid shows for it where that differs.
                    string text = p.Converter.ConvertToString(value);
                    Console.WriteLine(prefix + "." + p.Name + " = " + value + (text != "" && text != Convert.ToString(value) ? " \"" + text + "\"" : ""));
                }
            }
        }
    }
}
