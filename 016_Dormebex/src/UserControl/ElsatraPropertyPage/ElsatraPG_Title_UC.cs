/*
 * A WinForms control that paints a title strip for a property page in one of three styles, chosen
 * on each paint from a shared configuration. It shows the control's Name as the title, shortened
 * with "..." when it does not fit, and draws optional arrow, help and two extra icons packed right
 * to left at the right end. Arrow, help and plus/minus images are loaded from embedded resources
 * into static fields by the first instance. The two extra icons are fetched as GDI bitmaps on
 * Load, outside design mode. DrawImages and title_Click repeat the same right-to-left layout
 * arithmetic, so a change to one must be mirrored in the other.
 */
#region Using
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.ComponentModel;
using System.Reflection;
using Dormebex.Interfaces;
using ElsatraPG_Config = Dormebex.UserControl.NemPropertyPage.NemPG_Config;
using Dormebex.Delegates;
#endregion

namespace Dormebex.UserControl.ElsatraPropertyPage
{
	/// <summary>
	/// Summary description for Title_UC.
	/// </summary>
	public class ElsatraPG_Title_UC : System.Windows.Forms.UserControl
	{
		private	System.ComponentModel.IContainer components;

		// Properties
		bool	m_isActiv;

		/// <summary>
		/// Selects active or inactive caption colours, the up or down arrow image and the
		/// plus/minus image index; setting it does not repaint, so the caller must invalidate the
		/// control.
		/// </summary>
		public bool IsActiv
		{
			get { return m_isActiv;}
			set { m_isActiv = value;}
		}

		bool	m_DrawArrows;

		public bool DrawArrows
		{
			get { return m_DrawArrows;}
			set { m_DrawArrows = value;}
		}

		public bool DrawHelp
		{
			get { return m_DrawHelp;}
			set { m_DrawHelp = value;}
		}

		bool	m_DrawFavoriten;

		public bool DrawFavoriten
		{
			get { return m_DrawFavoriten;}
			set { m_DrawFavoriten = value;}
		}

		/// <summary>
		/// The title text drawn is the control's Name, so setting this calls Refresh to repaint the
		/// new text at once.
		/// </summary>
		public string TitleBoxName
		{
			get { return Name;}
			set 
			{ 
				Name = value;
				Refresh();
			}
		}
		#region DesignModeChanged
		/// <summary>
		/// When at least one handler is subscribed, the Load handler uses its return value in place
		/// of DesignMode; with several handlers only the last one's return value counts.
		/// </summary>
		Dormebex.Delegates.ServiceOfDesignMode	m_actualDesignMode;
		public event Dormebex.Delegates.ServiceOfDesignMode ActualDesignMode 
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add { m_actualDesignMode += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove { m_actualDesignMode -= value; }
		}
		#endregion

		/// <summary>
		/// Diameter of the rounded top corners in title-bar style; m_ArcWidthHalf must stay half of
		/// it because the fills and edge lines meet the arcs at that offset.
		/// </summary>
		int m_ArcWidth = 20;
		int m_ArcWidthHalf = 10;
		static	Image	Image1;
		static	Image	Image2;
		static	Image	Image3;
		static	Image	Image4;
		static	Image	Image5;
		/// <summary>
		/// The help icon is drawn by default, while arrows and extra icons start off.
		/// </summary>
		bool	m_DrawHelp = true;

		private System.Windows.Forms.ToolTip titleToolTip;
		static		ImageList	plusMinusImageList;

		public ElsatraPG_Title_UC()
		{
			Assembly assembly = Assembly.GetExecutingAssembly();

			// The images are static and loaded only while null, so every later instance reuses the
			// first instance's bitmaps.
			if (Image1==null)
			{
				Image1 = new Bitmap(assembly.GetManifestResourceStream("ArrowsUp.ico"));
			}
			if (Image2==null)
			{
				Image2 = new Bitmap(assembly.GetManifestResourceStream("ArrowsDown.ico"));
			}
			if (Image3==null)
			{
				Image3 = new Bitmap(assembly.GetManifestResourceStream("HelpInactiv.ico"));
			}
			if( plusMinusImageList == null )
			{
				plusMinusImageList = new ImageList();
				// AddStrip cuts the bitmap into ImageSize-wide pieces (16x16 by default);
				// DrawPlusMinusItem uses index 0 and 1.
				plusMinusImageList.Images.AddStrip(new Bitmap(assembly.GetManifestResourceStream("PlusMinus.bmp")));
			}

			InitializeComponent();
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.titleToolTip = new System.Windows.Forms.ToolTip(this.components);
			this.titleToolTip.ShowAlways = true;
			
			// UserControl
			this.BackColor		= System.Drawing.SystemColors.Control;
			this.Font			= new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.Name			= "ElsatraPG_Title_UC";
			this.Size			= new System.Drawing.Size(300, 24);
			this.Load			+= new System.EventHandler(this.ElsatraPG_Title_UC_Load);
		}
		#endregion

		protected override void OnPaint(System.Windows.Forms.PaintEventArgs pe)
		{
			// A Style value outside the three cases paints nothing of its own before base.OnPaint.
			switch(ElsatraPG_Config.Config.Style)
			{
				case ElsatraPG_Config.Title_Style.TitleBarStyle:
					this.OnPaintTitleBarStyle(pe);
					break;
				case ElsatraPG_Config.Title_Style.TreeCtrlStyle:
					this.OnPaintTreeCtrlStyle(pe);
					break;
				case ElsatraPG_Config.Title_Style.New_TitleBarStyle:
					this.OnPaintNewTitleBarStyle(pe);
					break;
			}
			base.OnPaint (pe);
		}

		private void OnPaintNewTitleBarStyle(PaintEventArgs pe)
		{
			SolidBrush titleBkBrush;
			SolidBrush titleForeBrush;

			if (this.IsActiv)
			{
				titleBkBrush  = new SolidBrush( ElsatraPG_Config.Config.ActiveCaption ); 
				titleForeBrush = new SolidBrush( ElsatraPG_Config.Config.ActiveCaptionText ); 
			} 
			else 
			{
				titleBkBrush  = new SolidBrush( ElsatraPG_Config.Config.InactiveCaption );
				titleForeBrush = new SolidBrush( ElsatraPG_Config.Config.InactiveCaptionText ); 
			}

			// Six points form a tab whose top corners are cut diagonally; for 300x24 they are
			// (1,9),(1,24),(297,24),(297,9),(291,3),(7,3).
			Rectangle		titleRect  = new System.Drawing.Rectangle( new Point( 0,0 ),
				new Size( this.Width, this.Height ) );

			Point			p1 = new Point( titleRect.Left + 1, titleRect.Top + 6 + 3 );
			Point			p2 = new Point( titleRect.Left + 1, titleRect.Bottom );		
			Point			p3 = new Point( titleRect.Right - 3, titleRect.Bottom );
			Point			p4 = new Point( titleRect.Right - 3, titleRect.Top + 6 + 3 );		
			Point			p5 = new Point( titleRect.Right - 6 - 3, titleRect.Top + 3 );
			Point			p6 = new Point( titleRect.Left + 6 + 1, titleRect.Top + 3 );				
			PointF[]		p = { p1,p2,p3,p4,p5,p6 }; 
		
			pe.Graphics.FillPolygon( titleBkBrush, p ); 
		
			// Icons are drawn after the background so they sit on top, and the returned width is
			// reserved when the text rectangle is sized.
			int imageWidth = DrawImages(pe);

			StringFormat	capFormat = new StringFormat();
			capFormat.Alignment = StringAlignment.Center;
		
			// For Height 24 the text starts at y=6; with arrows and help shown a 300-wide control
			// leaves 300-12-34=254 pixels for text.
			titleRect.Location = new Point( 6, (this.Height-16)/2 +2 ) ;
			titleRect.Width -= 12 + imageWidth;
		
			pe.Graphics.DrawString( this.Title(pe.Graphics, titleRect.Width), ElsatraPG_Config.Config.TitleFont, titleForeBrush , titleRect, capFormat );

			titleBkBrush.Dispose();
			titleForeBrush.Dispose();
		}

		/// <summary>
		/// Each icon is drawn only when it still fits left of Width-24. Example, Width 300 with all
		/// three groups on: arrow at x=276, help at 260, Image4 at 242, Image5 at 224, returning
		/// 16+18+34=68.
		/// </summary>
		private int DrawImages(PaintEventArgs pe)
		{
			int		imageWidth = 0;

			if( DrawArrows && (this.Width-24 > 0) )
			{
				pe.Graphics.DrawImage( (IsActiv ? Image1 : Image2), this.Width-24, ( this.Height-16 ) / 2 +2 ) ;
				imageWidth = 16;
			}

			if( DrawHelp && (this.Width -24 - imageWidth > 0)  )
			{
				pe.Graphics.DrawImage( Image3 , this.Width-24-imageWidth, ( this.Height-16 ) / 2 +2 );
				imageWidth += 18;
			}

			// The test subtracts 40 rather than 24 so that the second extra icon also fits. The 34
			// pixels are reserved even when Image4 or Image5 is still null, such as before Load or
			// in design mode.
			if( DrawFavoriten && (this.Width -40 - imageWidth > 0)  )
			{
				//andere Bilder...
				if (Image4!=null) pe.Graphics.DrawImage( Image4 , this.Width-24-imageWidth, ( this.Height-16 ) / 2 +2 ) ;
				if (Image5!=null) pe.Graphics.DrawImage( Image5 , this.Width-24-imageWidth-18, ( this.Height-16 ) / 2 +2 ) ;
				imageWidth += 34;
			}

			return imageWidth;
		}

		/// <summary>
		/// Builds rounded top corners from two quarter pies plus two rectangles, then draws a dark
		/// grey outline and a light grey inner outline one pixel inside it, reusing one pen by
		/// changing its colour.
		/// </summary>
		private void OnPaintTitleBarStyle(PaintEventArgs pe)
		{
			SolidBrush titleBkBrush;
			SolidBrush titleForeBrush;

			if (this.IsActiv)
			{
				titleBkBrush  = new SolidBrush( ElsatraPG_Config.Config.ActiveCaption ); 
				titleForeBrush = new SolidBrush( ElsatraPG_Config.Config.ActiveCaptionText ); 
			} 
			else 
			{
				titleBkBrush  = new SolidBrush( ElsatraPG_Config.Config.InactiveCaption );
				titleForeBrush = new SolidBrush( ElsatraPG_Config.Config.InactiveCaptionText ); 
			}
			Pen penBlack  = new Pen( Color.DarkGray );

			Rectangle		titleRect  = new System.Drawing.Rectangle( new Point( 1,1 ),
											new Size( this.Width-2, this.Height-2 ) );


			// Angles 180–270 fill the top-left quadrant and 270–360 the top-right, giving a corner
			// radius of 10 for m_ArcWidth 20.
			pe.Graphics.FillPie( titleBkBrush, titleRect.Left, titleRect.Top,
				m_ArcWidth, m_ArcWidth, 180, 90);
			pe.Graphics.FillPie( titleBkBrush, titleRect.Right - m_ArcWidth - 1, 
				titleRect.Top, m_ArcWidth, m_ArcWidth, 270, 90);
		
			// The first rectangle covers everything below the corner height; the second fills the
			// top band between the two corners.
			pe.Graphics.FillRectangle( titleBkBrush, titleRect.Left, 
				titleRect.Top + m_ArcWidthHalf, titleRect.Width, 
				titleRect.Height - m_ArcWidthHalf); 		
			pe.Graphics.FillRectangle( titleBkBrush, titleRect.Left + m_ArcWidthHalf,
				titleRect.Top, titleRect.Width - m_ArcWidth, m_ArcWidthHalf); 

			pe.Graphics.DrawArc( penBlack, titleRect.Left - 1, titleRect.Top - 1, m_ArcWidth,
				m_ArcWidth, 180, 90 );
			pe.Graphics.DrawArc( penBlack, titleRect.Right - m_ArcWidth, titleRect.Top - 1, 
				m_ArcWidth, m_ArcWidth, 270, 90 );

			pe.Graphics.DrawLine( penBlack, titleRect.Left - 1, titleRect.Bottom, titleRect.Right, 
				titleRect.Bottom );
			pe.Graphics.DrawLine( penBlack, titleRect.Left + m_ArcWidthHalf , titleRect.Top - 1,
				titleRect.Right - m_ArcWidthHalf, titleRect.Top - 1 );
			pe.Graphics.DrawLine( penBlack, titleRect.Left - 1, titleRect.Top + m_ArcWidthHalf,
				titleRect.Left - 1, titleRect.Bottom );  
			pe.Graphics.DrawLine( penBlack, titleRect.Right, titleRect.Top + m_ArcWidthHalf,
				titleRect.Right, titleRect.Bottom );  

			penBlack.Color = Color.LightGray;

			pe.Graphics.DrawArc( penBlack, titleRect.Left , titleRect.Top , m_ArcWidth -2,
				m_ArcWidth-2, 180, 90 );
			pe.Graphics.DrawArc( penBlack, titleRect.Right - m_ArcWidth + 1, titleRect.Top, 
				m_ArcWidth-2, m_ArcWidth -2, 270, 90 );

			pe.Graphics.DrawLine( penBlack, titleRect.Left, titleRect.Bottom-1, titleRect.Right-1, 
				titleRect.Bottom-1 );
			pe.Graphics.DrawLine( penBlack, titleRect.Left + m_ArcWidthHalf , titleRect.Top,
				titleRect.Right - m_ArcWidthHalf, titleRect.Top );
			pe.Graphics.DrawLine( penBlack, titleRect.Left, titleRect.Top + m_ArcWidthHalf,
				titleRect.Left, titleRect.Bottom-1 );  
			pe.Graphics.DrawLine( penBlack, titleRect.Right - 1, titleRect.Top + m_ArcWidthHalf-4,
				titleRect.Right-1, titleRect.Bottom-1 );  

			int imageWidth = DrawImages(pe);

			StringFormat	capFormat = new StringFormat();
			capFormat.Alignment = StringAlignment.Center;
		
			// Here the text starts at x=2 and y=(Height-16)/2, which is 4 for Height 24, and it
			// keeps the inset width of Width-2 minus 12 and the icons.
			titleRect.Location = new Point( 2, (this.Height-16)/2 ) ;
			titleRect.Width -= 12 + imageWidth;
		
			pe.Graphics.DrawString( this.Title(pe.Graphics, titleRect.Width),
									ElsatraPG_Config.Config.TitleFont,
									titleForeBrush,
									titleRect,
									capFormat
					);

			penBlack.Dispose();
			titleBkBrush.Dispose();
			titleForeBrush.Dispose();
		}

		/// <summary>
		/// Fills the background only from x=30 across Width-34, leaving the left strip for dotted
		/// connector lines and the plus/minus glyph drawn at x=10..26.
		/// </summary>
		private void OnPaintTreeCtrlStyle(PaintEventArgs pe)
		{
			Rectangle		headRect;
			SolidBrush		bkBrush;
			SolidBrush		foreBrush;

			headRect = new Rectangle(new Point(30,0), new Size(this.Width-34, this.Height));
			if(IsActiv)
			{
				bkBrush		= new SolidBrush(System.Drawing.SystemColors.ControlDark);
				foreBrush	= new SolidBrush(System.Drawing.SystemColors.ControlText);
			}
			else
			{
				bkBrush		= new SolidBrush(System.Drawing.SystemColors.Control);
				foreBrush	= new SolidBrush(System.Drawing.SystemColors.ControlText);
			}
			pe.Graphics.FillRectangle(bkBrush, headRect); 
			this.DrawPlusMinusItem(pe);
			Pen			linePen	= new Pen(System.Drawing.SystemColors.ControlText);
			linePen.DashStyle		= System.Drawing.Drawing2D.DashStyle.Dot;
			// A dotted vertical line runs at x=5, with half-height stubs joining it to the glyph
			// and the glyph to the text.
			pe.Graphics.DrawLine(linePen, 5, 0, 5, Height);
			pe.Graphics.DrawLine(linePen, 5, Height/2, 13, Height/2);
			pe.Graphics.DrawLine(linePen, 23, Height/2, 29, Height/2);

			StringFormat	capFormat = new StringFormat();
			capFormat.Alignment = StringAlignment.Near;

			// Only Y is moved to centre the 16-pixel text line; X stays at 30.
			headRect.Location = new Point(headRect.Location.X,(Height-16)/2+1);

			pe.Graphics.DrawString(Title(pe.Graphics, headRect.Width),ElsatraPG_Config.Config.TitleFont,
							foreBrush, headRect, capFormat);
			linePen.Dispose();
			bkBrush.Dispose();
			foreBrush.Dispose();
		}

		/// <summary>
		/// Shows image 1 when active and image 0 otherwise, scaled into a 16x16 box centred
		/// vertically; the colour key makes pixels of exactly Color.Transparent see-through.
		/// </summary>
		internal void DrawPlusMinusItem(PaintEventArgs pe)
		{
			Rectangle	destRect	= new Rectangle(new Point(10, (Height-16)/2), new Size(16,16));

			ImageAttributes	imgAttr	= new ImageAttributes();
			imgAttr.SetColorKey(Color.Transparent, Color.Transparent); // transparance

			pe.Graphics.DrawImage(plusMinusImageList.Images[m_isActiv?1:0], destRect, 
				0, 0, 
				plusMinusImageList.ImageSize.Width, 
				plusMinusImageList.ImageSize.Height, 
				GraphicsUnit.Pixel, imgAttr);
			imgAttr.Dispose();
		}

		/// <summary>
		/// Called on each paint. The tooltip is set to the full Name but stays off unless
		/// shortening is needed. The loop drops one trailing character at a time and appends "...",
		/// measuring again each time, until the width is strictly below rectWidth. If even a single
		/// character plus "..." does not fit, it returns "..." alone.
		/// </summary>
		private string Title(Graphics graphics, int rectWidth)
		{
			titleToolTip.SetToolTip(this, Name);
			titleToolTip.Active = false;

			string titleStr		= this.Name;
			
			// if titleStr does not fit rect
			string drawTitleStr	= titleStr;

			bool toolActivate = true;

			while(true)
			{
				SizeF drawSize	= graphics.MeasureString(drawTitleStr, ElsatraPG_Config.Config.TitleFont);
				// The cast truncates the float width, so a measured 99.7 counts as 99 and fits a
				// 100-pixel rectangle.
				if((int)drawSize.Width < rectWidth) // (int) must here!!
				{
					break;
				}
				else
				{
					if (toolActivate)
					{
						titleToolTip.Active = true;
						toolActivate = false;
					}

					// if Length == 0
					if(titleStr.Length <= 1)
					{
						return "...";
					}

					titleStr		= titleStr.Substring(0, titleStr.Length-1);
					drawTitleStr	= titleStr+"...";
				}
			}
			return drawTitleStr;
		}

		/// <summary>
		/// Maps a click's x to 1 for help, 3 for Image4, 2 for Image5 and 0 for anything else,
		/// including the arrows. Example, Width 300 with all groups on: help hits for
		/// 260&lt;x&lt;276, Image4 for 242&lt;x&lt;258 and Image5 for 224&lt;x&lt;240, matching
		/// DrawImages.
		/// </summary>
		public int title_Click(MouseEventArgs e)
		{
			int xpos = 0;

			if ( DrawArrows && (this.Width -24 > 0) )
			{
				xpos=16;
			}

			if ( DrawHelp && (this.Width-24-xpos > 0) )
			{
				if (e.X > this.Width-xpos-24 && e.X < this.Width-xpos-8) return 1; //help
				xpos+=18;
			}
			if ( DrawFavoriten && (this.Width-40-xpos > 0) ) 
			{
				if (e.X > this.Width-xpos-24 && e.X < this.Width-xpos-8) return 3;
				if (e.X > this.Width-xpos-42 && e.X < this.Width-xpos-26) return 2;
				xpos+=34;
			}

			return 0;
		}

		/// <summary>
		/// The extra icons load only when not in design mode, as decided by DesignMode or by the
		/// ActualDesignMode subscriber.
		/// </summary>
		private void ElsatraPG_Title_UC_Load(object sender, System.EventArgs e)
		{
			#region Check Designmode
			bool IsDesignMode = this.DesignMode;
			// IsDesignMode von DesignModeChange holen, falls vorhanden
			if (m_actualDesignMode!=null)
			{
				IsDesignMode = m_actualDesignMode();
			}
			#endregion Check Designmode
            if (!IsDesignMode) InitElsatraControl();
		}

		/// <summary>
		/// Each GDI bitmap is copied into a managed Image by FromHbitmap, so its handle is deleted
		/// right after. Because the images are static, they keep the ActiveCaption colour from
		/// their first load and are shared by every instance.
		/// </summary>
		private void InitElsatraControl()
		{
			IntPtr h = IntPtr.Zero;
			if (Image4==null) 
			{
				h = NemAll_GrResources.getGDIBitmap((GrResourcesType)13911,ElsatraPG_Config.Config.ActiveCaption);
				if (h!=IntPtr.Zero) 
				{
					Image4=System.Drawing.Image.FromHbitmap(h);
					gdi32.DeleteObject(h);
				}
			}			
			if (Image5==null) 
			{
				h = IntPtr.Zero;
				h = NemAll_GrResources.getGDIBitmap((GrResourcesType)13913,ElsatraPG_Config.Config.ActiveCaption);
				if (h!=IntPtr.Zero) 
				{
					Image5=System.Drawing.Image.FromHbitmap(h);
					gdi32.DeleteObject(h);
				}
			}
		}
	}
}
