/*
 * Replaces the inherited collection dialog's graphic control with a Schnittebene_View and keeps
 * its drawing in step with the section list. The constructor copies the old control's layout onto
 * the new view, gives the view a Schnittebene_Doc and fills the document's geometry from the
 * data's draw points and its section array from the collection. The property change, selection and
 * delete overrides each recompute the document's borders, refill or trim the section array and
 * redraw before handing over to the base handlers.
 */
using System;
using System.Windows.Forms;
using Dormebex.Collection;
using Dormebex.Modelierer.Converters;


namespace Dormebex.Schnittebene
{
  public class Schnittebene_UC : Collection_UC
  {
    private Schnittebene_View schnittView;

    public Schnittebene_UC(Schnittebene_Data se_d)
      :base(se_d)
    {
      schnittView = new Schnittebene_View();
      // Layout of the panel, the view and this control is suspended while the controls are
      // swapped, and resumed at the end without forcing a layout pass.
      baseDLG_Ctrl1.GraphicPanel.SuspendLayout();
      schnittView.SuspendLayout();
      SuspendLayout();

      Panel graphicPanel = baseDLG_Ctrl1.GraphicPanel;
      // The centre comes from the old control's bounds before it is removed, e.g. Left 10 and
      // Right 410 give X 210, and is passed to FillBaseArrayGeom.
      int iCenterX = (baseDLG_Ctrl1.ActiveGraphicControl.Left + baseDLG_Ctrl1.ActiveGraphicControl.Right) / 2;
      int iCenterY = (baseDLG_Ctrl1.ActiveGraphicControl.Bottom + baseDLG_Ctrl1.ActiveGraphicControl.Top) / 2;

      // Only when the old control sits in the panel is the view inserted and given a filled
      // document; otherwise the panel keeps its old control.
      if (graphicPanel.Controls.Contains(baseDLG_Ctrl1.ActiveGraphicControl))
      {
        graphicPanel.Controls.Remove(baseDLG_Ctrl1.ActiveGraphicControl);
        graphicPanel.Controls.Add(schnittView);

        schnittView.Anchor = baseDLG_Ctrl1.ActiveGraphicControl.Anchor;
        schnittView.Dock = baseDLG_Ctrl1.ActiveGraphicControl.Dock;

        schnittView.BackColor = System.Drawing.Color.White;
        schnittView.BorderStyle = baseDLG_Ctrl1.ActiveGraphicControl.AgView.BorderStyle;
        schnittView.Location = baseDLG_Ctrl1.ActiveGraphicControl.Location;
        schnittView.Name = baseDLG_Ctrl1.ActiveGraphicControl.Name;
        schnittView.Size = baseDLG_Ctrl1.ActiveGraphicControl.Size;
        schnittView.TabIndex = baseDLG_Ctrl1.ActiveGraphicControl.TabIndex;
        // Resizing the view calls OnUpdate, which recalculates the document rectangle before the
        // base update.
        schnittView.Resize += new EventHandler(schnittView_Resize);

        // Both branches run the same fill sequence; the else branch first creates a document and
        // adds the view to its view list so UpdateAllViews reaches it.
        if (schnittView.Document != null)
        {
          
          schnittView.Document.FillBaseArrayGeom(iCenterX, iCenterY, se_d.m_drawPoints);
          // RecalcRectDoc runs after the geometry is filled and before GetRectDoc is read; the
          // front Z border and the rectangle's left and right edges then go to
          // FillBaseArraySchnitt with 0 as the index.
          int iZfront = schnittView.Document.Get_Z_Border(false);
          schnittView.Document.RecalcRectDoc();
          int iXleft = schnittView.Document.GetRectDoc(false).Left;
          int iXright = schnittView.Document.GetRectDoc(false).Right;
          schnittView.Document.FillBaseArraySchnitt(iXleft, iXright, iZfront, se_d.Collection, 0);
          schnittView.Document.UpdateAllViews(null);
        }
        else
        {
          Schnittebene_Doc new_document = new Schnittebene_Doc();
          new_document.m_ViewList.Add(schnittView);
          schnittView.Document = new_document;

          schnittView.Document.FillBaseArrayGeom(iCenterX, iCenterY, se_d.m_drawPoints);
          int iZfront = schnittView.Document.Get_Z_Border(false);
          schnittView.Document.RecalcRectDoc();
          int iXleft = schnittView.Document.GetRectDoc(false).Left;
          int iXright = schnittView.Document.GetRectDoc(false).Right;
          schnittView.Document.FillBaseArraySchnitt(iXleft, iXright, iZfront, se_d.Collection, 0);
          schnittView.Document.UpdateAllViews(null);
        }
      }



      baseDLG_Ctrl1.GraphicPanel.ResumeLayout(false);
      schnittView.ResumeLayout(false);
      ResumeLayout(false);
    }

    protected void OnLoad()
    {
    }
    void schnittView_Resize(object sender, EventArgs e)
    {
      schnittView.OnUpdate();
    }

    protected override void PGTab_Panel_PGSelectedtemValueChange(object sender, PropertyValueChangedEventArgs e)
    {
      // The index is read before the count check; with no entry selected it falls back to 0, as
      // in the constructor.
      int index = listView1.SelectedIndices.Count > 0 ? listView1.SelectedIndices[0] : 0;

      int iCenterX = (baseDLG_Ctrl1.ActiveGraphicControl.Left + baseDLG_Ctrl1.ActiveGraphicControl.Right) / 2;
      int iCenterY = (baseDLG_Ctrl1.ActiveGraphicControl.Bottom + baseDLG_Ctrl1.ActiveGraphicControl.Top) / 2;


      Dormebex.DordaVik.PG_Data.PG_BaseClass genericData;
      Schnitt schnitt;

      // With a selection, the grid's new value is unboxed as a double and written to the selected
      // Schnitt's Schnittkoordinate before the section array is refilled, so the redraw shows the
      // edited coordinate.
      if (listView1.SelectedIndices.Count > 0)
      {
        genericData = (Dormebex.DordaVik.PG_Data.PG_BaseClass)collection_data.collection[listView1.SelectedIndices[0]];
        schnitt = (Schnitt)collection_data.collection[listView1.SelectedIndices[0]];
        schnitt.Schnittkoordinate = (double)e.ChangedItem.Value;
      }

      int iZfront = schnittView.Document.Get_Z_Border(false);
      schnittView.Document.RecalcRectDoc();
      int iXleft = schnittView.Document.GetRectDoc(false).Left;
      int iXright = schnittView.Document.GetRectDoc(false).Right;
      schnittView.Document.FillBaseArraySchnitt(iXleft, iXright, iZfront, collection_data.collection, index);
      schnittView.Document.UpdateAllViews(null);

      base.PGTab_Panel_PGSelectedtemValueChange(sender, e);
    }

    protected override void buttonDel_Click(object sender, EventArgs e)
    {
      // Expects a selected item; the document drops that section using the list's selected index
      // as it stands before the base handler runs.
      schnittView.Document.RemoveSelectedSchnitt(listView1.SelectedIndices[0]);
      schnittView.Document.UpdateAllViews(null);
      base.buttonDel_Click(sender, e);
    }

    protected override void listView1_SelectedIndexChanged(object sender, EventArgs e)
    {
      // With no selection nothing is redrawn, but the base handler still runs.
      if (listView1.SelectedIndices.Count > 0)
      {
        int index = listView1.SelectedIndices[0];

        int iCenterX = (baseDLG_Ctrl1.ActiveGraphicControl.Left + baseDLG_Ctrl1.ActiveGraphicControl.Right) / 2;
        int iCenterY = (baseDLG_Ctrl1.ActiveGraphicControl.Bottom + baseDLG_Ctrl1.ActiveGraphicControl.Top) / 2;

        int iZfront = schnittView.Document.Get_Z_Border(false);
        schnittView.Document.RecalcRectDoc();
        int iXleft = schnittView.Document.GetRectDoc(false).Left;
        int iXright = schnittView.Document.GetRectDoc(false).Right;
        schnittView.Document.FillBaseArraySchnitt(iXleft, iXright, iZfront, collection_data.collection, index);
        schnittView.Document.UpdateAllViews(null);
      }

      base.listView1_SelectedIndexChanged(sender, e);
    }
  }
}
