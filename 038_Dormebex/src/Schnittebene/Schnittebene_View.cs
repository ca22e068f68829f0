/*
 * Draws the Schnittebene_Doc held by the base view, painting its base geometry array first and its
 * section array over it, both scaled by the product of the current and initial zoom.
 */
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

using Dormebex.NBase.View;


using Dormebex.Collection;

using Dormebex;
using Dormebex.Modelierer;
using System.Drawing.Drawing2D;


namespace Dormebex.Schnittebene
{
  public class Schnittebene_View : BaseView
  {
    [DefaultValue(null)]
    public Schnittebene_Doc Document
    {
      get
      {
        return (Schnittebene_Doc)m_Document;
      }
      set
      {
        m_Document = value;
      }
    }

    public Schnittebene_View()
      : base()
    {
      this.BackColor = Color.White;
    }

    protected override void OnPaint(PaintEventArgs pe)
    {
      Graphics g = pe.Graphics;
      PrepareWindow(ref g);
      if (Document != null)
      {
        Document.GetBaseArray().Draw(g, m_fZoom * m_fInitZoom);
        Document.GetBaseArray_Schnitt().Draw(g, m_fZoom * m_fInitZoom);
      }
    }

    /// <summary>
    /// The document rectangle is recalculated before the base update, and nothing happens while no
    /// document is attached.
    /// </summary>
    public override void OnUpdate()
    {

      if (Document != null)
      {
        Document.RecalcRectDoc();
        base.OnUpdate();
      }
    }

  }
}
