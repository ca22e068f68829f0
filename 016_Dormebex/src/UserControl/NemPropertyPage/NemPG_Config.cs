using System.Drawing;

namespace Dormebex.UserControl.NemPropertyPage
{
	/// <summary>
	/// Look of the property pages: title style, title font and the colours of captions and grid
	/// lines. One shared instance, Config.
	/// </summary>
	public class NemPG_Config
	{
		public enum Title_Style
		{
			TitleBarStyle,
			TreeCtrlStyle,
			New_TitleBarStyle
		}

		private static NemPG_Config m_Config = new NemPG_Config();

		public static NemPG_Config Config
		{
			get { return m_Config; }
		}

		private Title_Style m_Style = Title_Style.New_TitleBarStyle;
		private Font m_TitleFont = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point);

		public Title_Style Style
		{
			get { return m_Style; }
			set { m_Style = value; }
		}

		public Font TitleFont
		{
			get { return m_TitleFont; }
			set { m_TitleFont = value; }
		}

		public Color ActiveCaption
		{
			get { return SystemColors.ActiveCaption; }
		}

		public Color ActiveCaptionText
		{
			get { return SystemColors.ActiveCaptionText; }
		}

		public Color InactiveCaption
		{
			get { return SystemColors.InactiveCaption; }
		}

		public Color InactiveCaptionText
		{
			get { return SystemColors.InactiveCaptionText; }
		}

		public Color LineColor
		{
			get { return SystemColors.ControlDark; }
		}
	}
}
