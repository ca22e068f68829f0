// What the host's palette window does for every palette entry: the host's folders, the window that
// shows a palette, and the values printed when it closes.
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;

namespace DormerioHost
{
    static partial class Entries
    {
        /// <summary>The host's data folder: data/ of this checkout.</summary>
        static string DataDir()
        {
            for (DirectoryInfo d = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, "data", "ETC", "Config.Net")))
                    return Path.Combine(d.FullName, "data");
            throw new DirectoryNotFoundException("no folder data/ETC/Config.Net above " + AppDomain.CurrentDomain.BaseDirectory);
        }

        /// <summary>Outside the host, as here, the palettes' configuration path starts at the working folder:
        /// it is set to the host's ETC folder (data/ETC) before a palette is made.</summary>
        static void HostOff()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            Environment.CurrentDirectory = Path.Combine(DataDir(), "ETC");
        }

        static string Arg(string[] args, int i) { return args.Length > i && args[i] != "" ? args[i] : null; }

        /// <summary>Shows the palette as the host's palette window does: starts it as the host's view does
        /// (OnCreate of 023, 026, 028, 033: the palette's own start, its item, its last state), then runs the
        /// entry's load; prints its values when it closes and closes it as the view's OnClose does.
        /// With pickSettings the user's pick in the selection list is the settings after the quick input.</summary>
        static int ShowPalette(Palette_UserControl uc, string title, string seconds, Action load, Action print, bool pickSettings = true)
        {
            uc.Dock = DockStyle.Fill;
            uc.TakeOverButtonPush += (s, e) => Console.WriteLine("TakeOverButtonPush");
            Form form = new Form { Text = title, ClientSize = new System.Drawing.Size(330, 700) };
            form.Controls.Add(uc);
            form.Shown += (s, e) =>
            {
                uc.Palette_UserControl_Load(false);
                uc.SetActualSelectedItemToUC();
                string last = uc.GetLastStateFileName(null);
                if (File.Exists(last)) uc.Read_LastState();
                else { uc.Write_LastState(); File.Delete(last); }
                load();
                if (pickSettings && uc.DataClass != null && uc.DataClass.dataobjects.Count > 1 && uc.DLG_Ctrl.ItemIndex == 0)
                    uc.DLG_Ctrl.ItemIndex = 1;
            };
            if (seconds != null)
            {
                Timer timer = new Timer { Interval = (int)(double.Parse(seconds, System.Globalization.CultureInfo.InvariantCulture) * 1000) };
                timer.Tick += (s, e) => { timer.Stop(); form.Close(); };
                timer.Start();
            }
            form.FormClosing += (s, e) => { print(); uc.Palette_UserControl_Close(); };
            Application.Run(form);
            return 0;
        }

        /// <summary>The host's choice of a list item (none: the palette keeps the item its start chose): the
        /// user's pick in the palette's selection list; an item the list does not hold (a modification
        /// mode) the host hands in itself.</summary>
        static void PickItem(Palette_UserControl uc, string item, Action<string> handIn)
        {
            if (item == null) return;
            int index = uc.Get_cmbSelectionItemIndex(item);
            if (index >= 0) uc.ComboBox_Selection.SelectedIndex = index;
            else handIn(item);
        }

        /// <summary>The host's answer to the palette's "Eingabeparameter zurücksetzen" (ReloadFromKataloge): the item's
        /// input values put back, a new data class of the item handed in as the host's own data (no last state
        /// read over it); prints them.</summary>
        static void ResetItem(Palette_UserControl uc)
        {
            Console.WriteLine("ReloadFromKataloge");
            uc.RefreshDataClass((AllDataBaseClass)Activator.CreateInstance(uc.DataClass.GetType()));
            PrintValues(uc.DataClass);
        }

        /// <summary>The host's own function button on the palette's toolbar (event 1; outside the host no text or
        /// bitmap): the palette hands its click on (tbFunctions_ButtonClick, EventButtonPush), printed with its event.</summary>
        static void HostFunctionButton(Palette_UserControl uc)
        {
            uc.AddToolBarButtonFromEvent(0, 1, 0, 0);
            uc.EventButtonPush += (s, e) => Console.WriteLine("EventButtonPush " + ((ToolBarButton)s).Tag);
        }

        /// <summary>Prints every browsable value of the data class, one line a value, by its path.</summary>
        static void PrintValues(object data, string path = "")
        {
            if (data == null) return;
            foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(data))
            {
                if (!pd.IsBrowsable) continue;
                object value = pd.GetValue(data);
                if (value is PG_BaseClass || value is PropertyTabPagesBaseClass)
                    PrintValues(value, path + pd.Name + ".");
                else if (value is PG_BaseClass[])   // arrays of data classes item by item
                    for (int i = 0; i < ((PG_BaseClass[])value).Length; i++)
                        PrintValues(((PG_BaseClass[])value)[i], path + pd.Name + "[" + i + "].");
                else
                    Console.WriteLine(path + pd.Name + " = " + value);
            }
        }
    }
}
