using System;
using System.Data;
using System.Drawing.Design;
using System.Resources;
using System.Windows.Forms;
using Dormebex.TypeConverters;
using Dormebex.CadFoundation;
using Dormebex.ConstantLib;
using Dormebex.AttachedData;
using Dormebex.CADWindow;
using Dormebex.Collection;
using Dormebex.GraphicalDialog;
using Dormebex.GraphicsLib;
using Dormebex.Localization;
using Dormebex.MathLib;
using Dormebex.NemDialog;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Commands;
using Dormebex.StyleManager;
using Dormebex.StyleIO;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.ValueTypes;
using Dormebex.Tooltips;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NemDer2DLib;
using Dormebex.Converters;
using Dormebex.Drawing2D;
namespace Dormebex.NemAll_FemPlatte
{
    #region UIFIMaterial-Handling

    /// <summary>
    /// UICollectionEditor for Material(Console) Oberfläche
    /// </summary>
    public class myColection_UC : Dormebex.Collection.Collection_UC
    {
        /// <summary>
        /// Holds the first selected list index; it stays at its last value when the selection
        /// becomes empty.
        /// </summary>
        private int selected_material;

        public int SelectedMaterial
        {
            get { return selected_material; }
        }

        /// <summary>The edited materials, for the caller after the dialog (015 keeps the field protected).</summary>
        public new Material_Data collection_data { get { return (Material_Data)base.collection_data; } }

        /// <summary>
        /// CTOR
        /// </summary>
        /// <param name="c_d"></param>
        public myColection_UC(Dormebex.Collection.Collection_Data c_d) : base(c_d)
        {
        }

        /// <summary>
        /// Selected index changed Eventhandler on the Material-Listview
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        protected override void listView1_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this.listView1.SelectedIndices.Count > 0)
            {
                // With several items selected, only the first index is kept as the current
                // material.
                selected_material = this.listView1.SelectedIndices[0];

                for (int i = 0; i < this.listView1.SelectedIndices.Count; i++)
                {
                    Console console = (Console)collection_data.collection[this.listView1.SelectedIndices[i]];
                    // Assigning MaterialType to itself runs its setter again after the norm has
                    // been set, so values that depend on the norm are presumably recomputed.
                    console.Norm = CommonData.Actual_Norm;                   
                    console.MaterialType = console.MaterialType;
                }

                // The base handler runs after the norm update so it sees the refreshed materials.
                base.listView1_SelectedIndexChanged(sender, e);

                // LastBeton must be current before the delete check below reads it.
                SetLastBetonStatus();  // LastBeton-Eigenschaft FALSE für alle Materialien außer STB (== 1) 

                bool del = true;
       
                // Stahlbeton-Zähler
                int c_steel = 0;
                // Only last material with material used is un-deletable
                for (int i = 0; i < this.listView1.SelectedIndices.Count; i++)
                {
                    // A selection containing any used material, or the only reinforced-concrete
                    // one, keeps Delete disabled.
                    if (((Console)collection_data.collection[this.listView1.SelectedIndices[i]]).MaterialUsed ||
                        ((Console)collection_data.collection[this.listView1.SelectedIndices[i]]).LastBeton)
                    {
                        del = false;
                    }
                    if (((Console)collection_data.collection[this.listView1.SelectedIndices[i]]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton)
                        c_steel++;
                }
                // Deleting every reinforced-concrete material is blocked: with 2 in the list and
                // both selected, c_steel is 2 and Delete stays off.
                if (c_steel > 0 && c_steel >= GetCountOfBetonMaterials())
                    del = false;
                
                this.buttonDel.Enabled = del;
            }
        }
        // Vom Localizing ausgenommen
        /// <summary>
        /// Add Event Handler for Material.Button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        protected override void buttonAdd_Click(object sender, EventArgs e)
        {
 
            // The free name is computed before the base adds the item, so the new entry cannot
            // itself occupy a checked name.
            string n = GetFirstFreeMaterialName();
            int old_c = collection_data.collection.Count;
            base.buttonAdd_Click (sender, e);
            // The count comparison detects whether the base handler actually added an item; if it
            // did not, nothing is renamed.
            if (old_c < collection_data.collection.Count)
            {
                // recalc new material name
                ((Console)collection_data.collection[collection_data.collection.Count - 1]).Name = n;

                // overwrite new listviewitem
                this.listView1.Items.RemoveAt(this.listView1.Items.Count - 1);
                // The list item is removed and re-added so its text shows the new name instead of
                // the one set by the base handler.
                ListViewItem lvi = this.listView1.Items.Add(
                    ((Dormebex.DordaVik.PG_Data.PG_BaseClass)collection_data.collection[collection_data.collection.Count - 1]).ToString());

                this.listView1.SelectedItems.Clear();

                lvi.Selected = true;
                lvi.Focused = true;
                this.listView1.Focus();
            }
        }
        
        /// <summary>
        /// erhalten Sie die Anzahl von Stahlbeton-Materialien auf der Liste
        /// </summary>
        /// <returns></returns>
        private int GetCountOfBetonMaterials()
        {
            int tc = 0;
            for (int i = 0; i < collection_data.collection.Count; i++)
            {
                if (((Console)collection_data.collection[i]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton)
                    tc++;
            }

            return tc;
        }

        /// <summary>
        /// Der Eigenschaftswert von einem letzten Material prüfen und wenn es nötig ist: ändern auf nicht letzte beton material
        /// Von Stahlbeton kann es nur ein maximal geben --> von der Variable LastBeton beim STB wird festgestellt ob STB is NICHT löschbar ist
        /// </summary>
        private void SetLastBetonStatus()
        {
            // With 0 or 1 reinforced-concrete materials, those materials are flagged LastBeton,
            // and otherwise the flag is cleared on all of them. Other material types are never
            // touched here.
            if (GetCountOfBetonMaterials() < 2)
            {
                for (int i = 0; i < collection_data.collection.Count; i++)
                {
                    if (((Console)collection_data.collection[i]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton)
                        ((Console)collection_data.collection[i]).LastBeton = true;
                }
            }
            else
            {
                for (int i = 0; i < collection_data.collection.Count; i++)
                {
                    if (((Console)collection_data.collection[i]).MaterialType == NA_FP_Material_Type_Enum.Stahlbeton)
                        ((Console)collection_data.collection[i]).LastBeton = false;
                }
            }
        }

		// Vom Lokalizing ausgenommen
        /// <summary>
        /// erhalten Sie der Namen von erste frei Material
        /// </summary>
        /// <returns>der Namen von erste frei Material</returns>
        public string GetFirstFreeMaterialName()
        {
            // Tries the base name with suffix 1, 2, 3, and so on, and returns the first one not
            // already used by a material; with names 1 and 2 taken, it returns suffix 3.
            string new_name;
            int count = 0;
            bool etw;

            // Hole Namen für neues Material im Datenmodell
            do
            {
                count++; 
                new_name = CommonDataStrTable.GetString("Material_Name_WO_Number") + count.ToString();

                etw = false;
                // Linear scan per candidate, so the total cost grows quadratically with the number
                // of materials; the loop keeps scanning after a match.
                for (int i = 0; i < collection_data.collection.Count; i++)
                {
                    if (new_name == ((Console)collection_data.collection[i]).Name)
                    {
                        etw = true;
                    }
                }
            } while (etw);

            return new_name;
        }

        /// <summary>
        /// Wählt das Listenelement mit dem angegebenen Index aus
        /// </summary>
        /// <param name="index">Index des Listenelements</param>
        public void SelectListViewItem(int index)
        {
            // An index outside the list is ignored silently.
            if (index >= 0 && index < this.listView1.Items.Count)
            {
                // The list first drops focus on item 0 and is refocused, and only then is the
                // target selected, so selection-changed handling runs for the new item.
                listView1.SelectedItems.Clear();
                // in model focus the te 0-Element
                listView1.Items[0].Selected = false;
                listView1.Items[0].Focused = false;
                listView1.Focus();

                listView1.SelectedItems.Clear();
                // select our item
                listView1.Items[index].Selected = true;
                listView1.Items[index].Focused = true;
                listView1.Focus();
            }
        }

        /// <summary>
        /// Grafik sichtbar machen wenn aufgerufen
        /// </summary>
        /// <param name="visible">grafik sichtbar </param>
        public void SetAGVisibility(bool visible)
        {
            // Only toggles the graphics part of the base dialog control; the list itself stays
            // shown.
            this.baseDLG_Ctrl1.GrafikVisible = visible;
        }
    }

    #endregion

}
