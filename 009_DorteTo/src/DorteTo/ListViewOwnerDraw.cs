/*
 * Extends SubItemEditListView only by turning on double buffering when it is constructed, and
 * passes disposal straight to the base class.
 */
using System.Windows.Forms;

namespace DorteTo {
public class ListViewOwnerDraw : SubItemEditListView
{
    public ListViewOwnerDraw() : base()
    {
        try
        {
            DoubleBuffered = true;
        }
        finally
        {
        }
    }

    private void InitializeComponent()
    {
    }
    protected override void Dispose(bool disposing)
    {
        try
        {
            if (disposing)
            {
            }
        }
        finally
        {
            // Sits in finally so the base cleanup runs even if the disposing branch throws.
            base.Dispose(disposing);
        }
    }
}
}
