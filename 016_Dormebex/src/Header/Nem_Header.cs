/*
 * Draws a caption bar: a horizontal gradient from LeftColor to RightColor with the control's text
 * on top. A LinearGradientBrush is fixed to the rectangle and colors it was made with. CreateBrush
 * therefore rebuilds it whenever the size or either color changes, and OnPaint only fills and
 * draws. The old brush is disposed before each rebuild and when the control is disposed.
 */
namespace Dormebex.Header
{
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;
	using System.ComponentModel;


	public class Nem_Header : System.Windows.Forms.Control
	{

        private System.ComponentModel.Container components;

        private System.Drawing.Color mLeftColor = new System.Drawing.Color();
        private System.Drawing.Color mRightColor = new System.Drawing.Color();
        private System.Drawing.Drawing2D.LinearGradientBrush mGradBrush;
        private System.Drawing.Rectangle mOurRect;
        private System.Drawing.RectangleF mTextRect;

        public Nem_Header()
		{
			InitializeComponent();

            mTextRect = new System.Drawing.RectangleF(0f, 0f, 1f, 1f);
			mLeftColor	= SystemColors.ActiveCaption;
			mRightColor = SystemColors.Control;
			ForeColor	= SystemColors.ActiveCaptionText;
			// InitializeComponent has already set a positive size, so a brush exists before the
			// first paint.
			CreateBrush();		
		}

        protected override void Dispose( bool isDisposing )
        {
          if (mGradBrush != null) 
          {
            mGradBrush.Dispose();
          }

          base.Dispose( isDisposing );
        }


        private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            this.Size = new System.Drawing.Size(276, 20);
            Font = new System.Drawing.Font("Tahoma", 8);
		}

        /// <summary>
        /// Left empty because OnPaint covers the whole control with the gradient, so no default
        /// background is painted first.
        /// </summary>
        protected override void OnPaintBackground( PaintEventArgs e )
        {
        }
     
        protected override void OnPaint( PaintEventArgs e )
        {
		if (Width <= 0 || Height <= 0)
			return;

		e.Graphics.FillRectangle( mGradBrush, 0, 0, Width, Height );
		
		e.Graphics.DrawString( Text, Font, new SolidBrush(ForeColor), mTextRect );
	}

  		protected override void OnResize( System.EventArgs e )
		{
			base.OnResize(e);
			Invalidate(ClientRectangle, false);
			CreateBrush();		
		}

		protected void CreateBrush()
		{
			// A LinearGradientBrush cannot be built on an empty rectangle. OnPaint makes the same
			// check and skips drawing in that case.
			if (Width <= 0 || Height <= 0)
				return;

			mTextRect = new System.Drawing.RectangleF(0, 0, Width, Height);
			mOurRect = new Rectangle(0, 0, Width, Height);

			if (mGradBrush !=null) 
            {
				mGradBrush.Dispose();
			}

			mGradBrush = new LinearGradientBrush(mOurRect, mLeftColor, mRightColor, LinearGradientMode.Horizontal);

		}

        [Description("The color on the left-hand side of the gradient")]
		[Category("Appearance")]
		public Color LeftColor 
        {
			get { return mLeftColor; }
			set 
            {
				mLeftColor = value; 
				CreateBrush();
				Invalidate();
			}
		}

 		[Description("The color on the right-hand side of the gradient")]
		[Category("Appearance")]
		public Color RightColor 
        {
			get { return mRightColor; }
			set 
            {
				mRightColor = value; 
				CreateBrush();
				Invalidate();
			}
		}

        protected override void OnTextChanged(EventArgs e)
		{
			base.OnTextChanged(e);
			Invalidate(ClientRectangle, false);
			// Update repaints the invalidated area at once instead of waiting for the next paint
			// message, so new text shows immediately.
			Update();
		}

    }
}
