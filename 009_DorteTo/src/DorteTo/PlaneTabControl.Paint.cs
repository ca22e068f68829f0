using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using AlveMex;

namespace DorteTo
{
	// The drawing of PlaneTabControl: the vertical section of the level model of a tab, at the
	// pixel rows CreateImage worked out. Each pair is a band from its top to its bottom plane, with
	// the heights of its planes on the left, its name inside and its height on the right; slabs
	// between pairs show their thickness, roof/terrain elements their symbol and name. The label
	// rectangles are kept (ValueRect, SlabValueRect) for GetMeasurementItemAt.
	public partial class PlaneTabControl
	{
		private const int LabelRight = 90;
		private const int BandLeft = 100;
		private const int BandRight = 220;
		private const int ValueLeft = 226;
		private const int RoofTerrainLeft = 283;

		private void picturebox_Paint(object sender, PaintEventArgs e)
		{
			PictureBox pb = sender as PictureBox;
			if (pb == null || pb.Parent == null)
				return;
			CN_LevelModelProj model = pb.Parent.Tag as CN_LevelModelProj;
			if (model == null)
				return;

			Graphics g = e.Graphics;
			g.SmoothingMode = SmoothingMode.None;
			bool activeModel = model.ObjectGuid.Equals(actModel);

			if (model.zeroProj >= 0)
			{
				using (Pen pen = new Pen(SystemColors.GrayText))
				{
					pen.DashStyle = DashStyle.Dash;
					g.DrawLine(pen, 0, model.zeroProj, pb.Width, model.zeroProj);
				}
			}

			if (model.Building != null)
				DrawBuilding(g, model.Building, activeModel);
			foreach (CN_PlanePairProj pair in model.PlanePairs)
			{
				if (pair != null)
					DrawPlanePair(g, pair, activeModel);
			}
			if (model.Foundation != null)
				DrawPlanePair(g, model.Foundation, activeModel);
		}

		/// <summary>
		/// The building is a bracket left of the bands from its top to its bottom plane.
		/// </summary>
		private void DrawBuilding(Graphics g, CN_PlanePairProj building, bool activeModel)
		{
			int top = building.TopPlane.YProj;
			int bottom = building.BottomPlane.YProj;
			using (Pen pen = new Pen(PairColor(building, SystemColors.WindowText), 2))
			{
				g.DrawLine(pen, BandLeft - 6, top, BandLeft - 6, bottom);
				g.DrawLine(pen, BandLeft - 6, top, BandLeft - 2, top);
				g.DrawLine(pen, BandLeft - 6, bottom, BandLeft - 2, bottom);
			}
			building.TopPlane.ValueRect = DrawHeight(g, building.TopPlane, top, activeModel && IsActive(building.TopPlane));
			building.BottomPlane.ValueRect = DrawHeight(g, building.BottomPlane, bottom, activeModel && IsActive(building.BottomPlane));
			building.ValueRect = Rectangle.Empty;
			if (building.RoofTerrain != null)
				DrawRoofTerrain(g, building.RoofTerrain, activeModel);
		}

		private void DrawPlanePair(Graphics g, CN_PlanePairProj pair, bool activeModel)
		{
			int top = pair.TopPlane.YProj;
			int bottom = pair.BottomPlane.YProj;
			Rectangle band = new Rectangle(BandLeft, top, BandRight - BandLeft, Math.Max(bottom - top, 1));
			bool active = activeModel && (IsActive(pair.TopPlane) || IsActive(pair.BottomPlane));

			using (Brush brush = new SolidBrush(PairColor(pair, SystemColors.Control)))
				g.FillRectangle(brush, band);
			using (Pen pen = new Pen(active ? SystemColors.Highlight : SystemColors.WindowText, active ? 2 : 1))
				g.DrawRectangle(pen, band);

			TextRenderer.DrawText(g, pair.Name, Font, band, SystemColors.WindowText,
				TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);

			pair.TopPlane.ValueRect = DrawHeight(g, pair.TopPlane, top, activeModel && IsActive(pair.TopPlane));
			pair.BottomPlane.ValueRect = DrawHeight(g, pair.BottomPlane, bottom, activeModel && IsActive(pair.BottomPlane));

			// The height of the pair, right of the band in its middle.
			pair.ValueRect = DrawValue(g, pair.TopPlane.HeightLevel - pair.BottomPlane.HeightLevel, (top + bottom) / 2, active);

			// The slab above the pair: its thickness in the gap, unless there is no slab.
			pair.SlabValueRect = Rectangle.Empty;
			if (pair.SlabThicknessProj > 0 && !pair.NoSlab)
			{
				int slabTop = top - pair.SlabThicknessProj;
				using (Brush brush = new HatchBrush(HatchStyle.BackwardDiagonal, SystemColors.GrayText, SystemColors.Window))
					g.FillRectangle(brush, BandLeft, slabTop, BandRight - BandLeft, pair.SlabThicknessProj);
				bool slabActive = activeModel && actPlaneBottom.Equals(pair.SlabPlaneID) && actPlaneTop.Equals(Guid.Empty);
				pair.SlabValueRect = DrawValue(g, pair.SlabThickness, slabTop + pair.SlabThicknessProj / 2, slabActive);
			}

			if (pair.RoofTerrain != null)
				DrawRoofTerrain(g, pair.RoofTerrain, activeModel);
		}

		private void DrawRoofTerrain(Graphics g, CN_PlaneProj roofTerrain, bool activeModel)
		{
			DrawRoofTerrainImage(g, RoofTerrainLeft, roofTerrain.YProj);
			Size size = TextRenderer.MeasureText(roofTerrain.Name, Font);
			Rectangle rect = new Rectangle(RoofTerrainLeft + 22, roofTerrain.YProj - size.Height / 2, size.Width, size.Height);
			bool active = activeModel && roofTerrain.ObjectGuid.Equals(actRoof);
			TextRenderer.DrawText(g, roofTerrain.Name, Font, rect, active ? SystemColors.Highlight : SystemColors.WindowText, TextFormatFlags.NoPrefix);
			roofTerrain.ValueRect = rect;
		}

		/// <summary>
		/// The height of a plane left of the bands, with a tick at its row.
		/// </summary>
		private Rectangle DrawHeight(Graphics g, CN_PlaneProj plane, int y, bool active)
		{
			string text = FormatLevel(plane.HeightLevel);
			Size size = TextRenderer.MeasureText(text, Font);
			Rectangle rect = new Rectangle(LabelRight - size.Width, y - size.Height / 2, size.Width, size.Height);
			using (Pen pen = new Pen(SystemColors.GrayText))
				g.DrawLine(pen, LabelRight, y, BandLeft, y);
			TextRenderer.DrawText(g, text, Font, rect, active ? SystemColors.Highlight : SystemColors.WindowText, TextFormatFlags.NoPrefix);
			return rect;
		}

		private Rectangle DrawValue(Graphics g, double value, int y, bool active)
		{
			string text = FormatLevel(value);
			Size size = TextRenderer.MeasureText(text, Font);
			Rectangle rect = new Rectangle(ValueLeft, y - size.Height / 2, size.Width, size.Height);
			TextRenderer.DrawText(g, text, Font, rect, active ? SystemColors.Highlight : SystemColors.GrayText, TextFormatFlags.NoPrefix);
			return rect;
		}

		private static string FormatLevel(double value)
		{
			return value.ToString("+0.##;-0.##;0");
		}

		private bool IsActive(CN_PlaneProj plane)
		{
			return !plane.ObjectGuid.Equals(Guid.Empty) &&
				(plane.ObjectGuid.Equals(actPlaneTop) || plane.ObjectGuid.Equals(actPlaneBottom));
		}

		/// <summary>
		/// The pair's own colour (a Win32 colour, -1 for none) when planes are drawn in colour.
		/// </summary>
		private Color PairColor(CN_PlanePairProj pair, Color standard)
		{
			if (m_bPlanesInColor && pair.m_iColor != -1)
				return ColorTranslator.FromWin32(pair.m_iColor);
			return standard;
		}
	}
}
