/*
 * Draws a vertical palette tab as a user control, with a chamfered outline on the side given by
 * Button_side and a caption that reads bottom to top and is cut with an ellipsis to fit the
 * height. Setting ButtonText or Button_Selected remeasures the caption to update MinimalHeight and
 * MaximalHeight, except for the localized IDS_QUICK_INPUT caption, which gets zero for both.
 * OnPaint calls Title on every paint, and Title also updates the tooltip. A left mouse press
 * raises TabButtonSelected with Index, and the shown handler leaves the selected state to the
 * subscriber.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Dormebex.Resource;
using System.Reflection;

namespace Dormebex.DordaVik.UserControls
{
  /// <summary>
  /// Summary description for PaletteTabButton.
  /// </summary>
  public class PaletteTabButton : System.Windows.Forms.UserControl
  {
    #region Fields
    #region Control variables
    /// <summary>
    /// Value passed to TabButtonSelected subscribers; the control itself uses it only there.
    /// </summary>
    private int					    m_Index;
    private System.Drawing.Color	m_BackroundColor;
    private System.Drawing.Color	m_ButtonColor;
    private System.Drawing.Color	m_PenColor;
    private System.Drawing.Color	m_TextColor;
    private System.Drawing.Font   m_ButtonFont;
    private System.Drawing.Font   m_ButtonFontSelected;
    private ButtonSide            m_Button_side;
    private bool m_Draw_icon;
    private bool m_Draw_text;
    private bool m_Button_Selected;
    /// <summary>
    /// GapLeft is the inset on the chamfered (outer) edge and GapRight the inset on the opposite
    /// edge, for both Button_side values.
    /// </summary>
    private int   m_GapLeft;
    private int   m_GapRight;
    private int   m_Chamfer;
    private int   m_ButtonTextGap;
    /// <summary>
    /// Recomputed from the measured caption by SetTheMinimalHeight and SetTheMaximalHeight, or set
    /// to 0 for the IDS_QUICK_INPUT caption.
    /// </summary>
    private int   m_MinimalHeight;
    private int   m_MaximalHeight;
    private string  m_Text;
    private ToolTip ButtonToolTip;
    #endregion

    // Required designer variable
    private System.ComponentModel.IContainer components;
    /// <summary>
    /// Used only to compare the caption with the localized IDS_QUICK_INPUT string.
    /// </summary>
    private NemStringTable m_strLocalTable;
    #endregion

    #region Events and Event Handles
    public delegate void TabButtonSelectedDelegate(object sender, int item_index);
    public event TabButtonSelectedDelegate TabButtonSelected;
    #endregion

    #region Constructors
    public PaletteTabButton()
    {
      m_BackroundColor = Color.DarkGray;
      m_ButtonColor = System.Drawing.SystemColors.Control;
      m_PenColor = Color.DimGray;
      m_TextColor = System.Drawing.SystemColors.ControlText;

      m_Button_side = ButtonSide.Left;
      m_Draw_icon = true;
      m_Draw_text = true;
      m_Button_Selected = false;
      m_ButtonFont = new System.Drawing.Font( "Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)), true );
      m_ButtonFontSelected = new System.Drawing.Font( "Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)), true );

      m_GapLeft = 2;
      m_GapRight = 3;
      m_Chamfer = 4;
      m_ButtonTextGap = 10;

      m_Text = "TabButton";

      // Created before InitializeComponent so the property setters that compare against the table
      // can run once construction ends.
      m_strLocalTable = new NemStringTable(Assembly.GetExecutingAssembly(), "DordaVik_StrTable");
      InitializeComponent();
    }
    #endregion Constructors

    #region InitializeComponent / Dispose
    private void InitializeComponent()
		{
        components = new System.ComponentModel.Container();
        ButtonToolTip   = new System.Windows.Forms.ToolTip(this.components);
        this.BackColor = System.Drawing.SystemColors.Control;
        this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
        this.Name = "PaletteTabButton";
        this.Size = new System.Drawing.Size(25, 138);
        this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.PaletteTabButton_MouseDown);
		}
		#endregion

    #region Public Methods
    /// <summary>
    /// Both height methods measure with this font, so their results match the font that OnPaint
    /// uses for the current selection state.
    /// </summary>
    public Font GetActualFont()
    {
      Font font = m_ButtonFont;

      if (m_Button_Selected)
        font = m_ButtonFontSelected;

      return font;
    }
    #endregion Public Methods

    #region Public Properties
    #region Protected Methods
    protected override void Dispose( bool disposing )
    {
      if( disposing )
      {
        if (components != null) 
          components.Dispose();
      }
      base.Dispose( disposing );
    }

    /// <summary>
    /// Fills the corner area outside the chamfers with BackroundColor, traces the outline, and for
    /// an unselected tab also closes the inner edge, so a selected tab stays open toward the panel
    /// it belongs to.
    /// </summary>
    protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
    {
      SolidBrush backgrBrush = new SolidBrush(m_BackroundColor);
      Pen        penL1       = new Pen(m_PenColor);
      Pen        penL2       = new Pen(Color.White);
      SolidBrush textcolor   = new SolidBrush(m_TextColor);

      Rectangle rect = new Rectangle();
      Point     p1 = new Point(), 
                p2 = new Point(), 
                p3 = new Point(), 
                p4 = new Point(),
                p5 = new Point(),
                p6 = new Point();
    
      if (m_Button_side == ButtonSide.Left)
      {
        // With the 25 x 138 default size, rect bottom is 137, giving p1 (22,137), p2 (6,137), p3
        // (2,133), p4 (2,4), p5 (6,0) and p6 (22,0).
        rect = new Rectangle(new Point(0, 0), new Size(Width, Height-1));
        p1.X = rect.Right - m_GapRight;       p1.Y = rect.Bottom;
        p2.X = rect.Left  + m_GapLeft + m_Chamfer; p2.Y = rect.Bottom;
        p3.X = rect.Left  + m_GapLeft;        p3.Y = rect.Bottom - m_Chamfer;
        p4.X = rect.Left  + m_GapLeft;        p4.Y = rect.Top + m_Chamfer;
        p5.X = rect.Left  + m_GapLeft + m_Chamfer; p5.Y = rect.Top;
        p6.X = rect.Right - m_GapRight;       p6.Y = rect.Top;
        
        //for the selected button
        if (m_Button_Selected)
        {
          // A selected tab widens to the control edge: p3 and p4 move to x 0 and p2 and p5 to x 4.
          p2.X -= m_GapLeft;
          p3.X -= m_GapLeft;
          p4.X -= m_GapLeft;
          p5.X -= m_GapLeft;
        }

        // The polygon runs from the control's outer edge through the chamfer points, so only the
        // space outside the outline is filled with the background colour.
        PointF[] corners = {
                             new Point(0,  Height),
                             p2,
                             p3,
                             p4,
                             p5,
                             new Point(0, 0)
                           };
        e.Graphics.FillPolygon(backgrBrush, corners);
      }
      else if (m_Button_side == ButtonSide.Right)
      {
        rect = new Rectangle(new Point(0, 0), new Size(Width-1, Height-1));

        p1.X = rect.Left  + m_GapRight;       p1.Y = rect.Bottom;
        // Mirrors the left case with the outer edge at rect.Right: for width 24 after the minus
        // one, p2 is at x 18, p3 and p4 at x 22, and p1 and p6 at x 3.
        p2.X = rect.Right - m_GapLeft - m_Chamfer; p2.Y = rect.Bottom;
        p3.X = rect.Right - m_GapLeft;        p3.Y = rect.Bottom - m_Chamfer;
        p4.X = rect.Right - m_GapLeft;        p4.Y = rect.Top + m_Chamfer;
        p5.X = rect.Right - m_GapLeft - m_Chamfer; p5.Y = rect.Top;
        p6.X = rect.Left + m_GapRight;        p6.Y = rect.Top;

        //for the selected button
        if (m_Button_Selected)
        {
          p2.X += m_GapLeft;
          p3.X += m_GapLeft;
          p4.X += m_GapLeft;
          p5.X += m_GapLeft;
        }

        PointF[] corners = {
                             new Point(Width,  Height),
                             p2,
                             p3,
                             p4,
                             p5,
                             new Point(Width, 0)
                           };
        e.Graphics.FillPolygon(backgrBrush, corners);
      }
      e.Graphics.DrawLine(penL1, p1, p2);
      e.Graphics.DrawLine(penL1, p2, p3);
      e.Graphics.DrawLine(penL1, p3, p4);
      e.Graphics.DrawLine(penL1, p4, p5);
      e.Graphics.DrawLine(penL1, p5, p6);

      // The inner edge is drawn only when unselected: a dark line on p6–p1, then a white line one
      // pixel inward, which is x minus 1 for the left side and x plus 1 for the right side.
      if (!m_Button_Selected)
      {
        e.Graphics.DrawLine(penL1, p6, p1);
        p1.X -= 1;
        p6.X -= 1;

        if (this.m_Button_side == ButtonSide.Right)
        {
          p1.X += 2;
          p6.X += 2;
        }
        e.Graphics.DrawLine(penL2, p6, p1);
      }

      #region draw text
      if(m_Draw_text)
      {
        // The rectangle is given in the rotated frame, where a point (x, y) lands at (y, -x) on
        // the control, so X from -rect.Height to 0 covers the full height and Y covers the width
        // between the two gaps.
        Rectangle textFormat = new Rectangle(new Point(-rect.Height, m_GapLeft), new Size(rect.Height, rect.Width - m_GapLeft - m_GapRight) );
        if (m_Button_side == ButtonSide.Right)
        {
          textFormat = new Rectangle(new Point(-rect.Height, m_GapRight), new Size(rect.Height, rect.Width - m_GapLeft - m_GapRight) );
        }
        StringFormat format = new StringFormat();
        format.Alignment = StringAlignment.Center;
        format.LineAlignment = StringAlignment.Center;

        // A 270 degree rotation makes the text run from bottom to top; it must be set before
        // DrawString so the rectangle above is read in the rotated frame.
        e.Graphics.RotateTransform(270);
        if (m_Button_Selected)
        {
          e.Graphics.DrawString (   Title(e.Graphics, rect.Height), 
            m_ButtonFontSelected, 
            textcolor, 
            textFormat, 
            format );
        }
        else
        {
          e.Graphics.DrawString (   Title(e.Graphics, rect.Height), 
            m_ButtonFont, 
            textcolor, 
            textFormat, 
            format );
        }
      }
      #endregion
      
      penL1.Dispose();
      textcolor.Dispose();
    }
    #endregion

    /// <summary>
    /// Width of the first character plus "..." plus 2 pixels; for example a measured 17.6 gives 19.
    /// An empty caption makes Substring(0, 1) throw.
    /// </summary>
    private void SetTheMinimalHeight()
    {
      Graphics graphics = this.CreateGraphics();

      if (graphics != null)
      {
        string min_str = (m_Text.Substring(0, 1)) + "...";
        SizeF  size = graphics.MeasureString(min_str, this.GetActualFont());

        m_MinimalHeight = (int)(size.Width + 2);
      }
    }

    public void SetTheMaximalHeight()
    {
      Graphics graphics = this.CreateGraphics();

      if (graphics != null)
      {
        SizeF size = graphics.MeasureString(m_Text, this.GetActualFont());

        // Full caption width plus ButtonTextGap on each end; with the default gap of 10 a measured
        // 40.3 gives 60.
        m_MaximalHeight = (int)(size.Width + 2 * m_ButtonTextGap);
      }
    }

    /// <summary>
    /// Returns the longest caption prefix plus "..." whose measured width is below rectHeight, or
    /// the whole caption if it fits. Each call resets the tooltip to the full caption and turns it
    /// on only when the caption had to be shortened.
    /// </summary>
    private string Title(Graphics graphics, int rectHeight)
    {
      ButtonToolTip.SetToolTip(this, m_Text);
      ButtonToolTip.Active = false;
      
      //short name
      string resultStr = m_Text;
      string tempStr = m_Text;
      SizeF strSizes;
      bool bVary = true;
      Font font = m_ButtonFont;

      if (m_Button_Selected)
        font = m_ButtonFontSelected;
      do 
      {

        strSizes = graphics.MeasureString(tempStr, font);

        if ((int)(strSizes.Width) < rectHeight)
        {
          return tempStr;
        }
        else
        {
          //Set tooltip
          if (bVary == true)
          { 
            ButtonToolTip.Active = true;
            bVary = false;          
          }
        }

        // Drops one character per pass, so "Layers" tries "Layer...", "Laye..." and so on; once
        // one character is left and "L..." still does not fit, the result is "..." alone.
        if (resultStr.Length > 1)
        {
          resultStr = resultStr.Substring(0, resultStr.Length - 1);
          tempStr = resultStr + "...";
        }
        else
          return "...";

      }while (true);
    }
    #endregion Public Properties

    #region Event Handles

    /// <summary>
    /// Only the left button raises the event, and only if there are subscribers.
    /// </summary>
    private void PaletteTabButton_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
    {
      if (e.Button == MouseButtons.Left)
      {
        if (TabButtonSelected != null)
          TabButtonSelected(this, this.Index);
      }
    }

    #endregion Event Handles

    #region Properties
    public int Index { get { return m_Index; } set { m_Index = value; } }
    /// <summary>
    /// Changing the gap updates only MaximalHeight, since MinimalHeight does not depend on it.
    /// </summary>
    public int ButtonTextGap { get { return m_ButtonTextGap; } set { m_ButtonTextGap = value; if (m_Text == m_strLocalTable.GetString("IDS_QUICK_INPUT")) m_MaximalHeight = 0;else SetTheMaximalHeight(); } }
    public int MaximalHeight { get { return m_MaximalHeight; } set { m_MaximalHeight = value; } }
    public int MinimalHeight { get { return m_MinimalHeight; } set { m_MinimalHeight = value; } }
    public int GapLeft { get { return m_GapLeft; } set { m_GapLeft = value; } }
    public int GapRight { get { return m_GapRight; } set { m_GapRight = value; } }
    public string ButtonText {  get { return m_Text; } set { m_Text = value; if (m_Text == m_strLocalTable.GetString("IDS_QUICK_INPUT")) { m_MinimalHeight = 0;m_MaximalHeight = 0; } else { this.SetTheMinimalHeight();this.SetTheMaximalHeight(); } } }
    /// <summary>
    /// The heights are remeasured because GetActualFont depends on the selection, then Refresh
    /// repaints the tab so the outline and inner edge change.
    /// </summary>
    public bool Button_Selected { get { return m_Button_Selected; } set { m_Button_Selected = value; if (m_Text == m_strLocalTable.GetString("IDS_QUICK_INPUT")) { m_MinimalHeight = 0;m_MaximalHeight = 0; } else { this.SetTheMinimalHeight();this.SetTheMaximalHeight(); } Refresh();} }
    public bool Draw_text { get { return m_Draw_text; } set { m_Draw_text = value; } }
    public bool Draw_icon { get { return m_Draw_icon; } set { m_Draw_icon = value; } }
    /// <summary>
    /// Side and colour changes take effect on the next paint, since these setters do not call
    /// Refresh.
    /// </summary>
    public ButtonSide Button_side { get { return m_Button_side; } set { m_Button_side = value; } }
    public System.Drawing.Color BackroundColor  { get { return m_BackroundColor; } set { m_BackroundColor = value; } }
    public System.Drawing.Color ButtonColor     { get { return m_ButtonColor; } set { m_ButtonColor = value; } }
    public System.Drawing.Color PenColor        { get { return m_PenColor; } set { m_PenColor = value; } }
    public System.Drawing.Color TextColor       { get { return m_TextColor; } set { m_TextColor = value; } }
    #endregion Properties
  }
}
