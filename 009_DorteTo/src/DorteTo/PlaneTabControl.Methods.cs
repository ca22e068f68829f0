/*
 * Turns level models into projection objects and lays each one out as a vertical cross-section on
 * its tab page. InsertModel copies names, ids, colors and height levels from a CN_LevelModel into
 * CN_*Proj objects and appends the result to m_LevelModelList. CreateImage walks one page's
 * projection from top to bottom and stores a pixel row in each YProj, a zero row and the picture
 * box size. RefreshGraphics repeats this layout for all pages, and DrawRoofTerrainImage paints the
 * icon that Load put into m_ImageList.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
using System.Windows.Forms;

using AlveMex;

namespace DorteTo
{
	public partial class PlaneTabControl
	{

		/// <summary>
		/// The Load handler calls this outside design mode, so flag values given to SetData or the
		/// properties before the first Load are reset to false here.
		/// </summary>
		private void InitializeForm()
		{
			//
			// "Personal" Initialisierung erst hier, da sonst im Designmodus Fehler auftreten
			//
			m_bPlanesInColor = false;
			m_bBottomMeansFloorTop = false;
		}

		/// <summary>
		/// The copy covers Building and Foundation when present, then each non-null entry of
		/// PlanePairs in order; a roof terrain is copied only when the source has one. The result
		/// is always appended last to m_LevelModelList, and InsertLevelModel and UpdateLevelModel
		/// rely on that position.
		/// </summary>
		private void InsertModel(CN_LevelModel lm)
		{
			CN_LevelModelProj LevelModel = new CN_LevelModelProj();

			LevelModel.Name = lm.Name;
			LevelModel.ObjectGuid = lm.ObjectGuid;

			if(lm.Building != null)
			{
				CN_PlanePairProj PlanePairProj = new CN_PlanePairProj();
				PlanePairProj.Name = lm.Building.Name;
				PlanePairProj.m_iColor = lm.Building.m_iColor;
				PlanePairProj.BottomPlane.HeightLevel = lm.Building.BottomPlane.HeightLevel;
				PlanePairProj.BottomPlane.ObjectGuid = lm.Building.BottomPlane.ObjectGuid;
				PlanePairProj.BottomPlane.Name = lm.Building.BottomPlane.Name;
				PlanePairProj.TopPlane.HeightLevel = lm.Building.TopPlane.HeightLevel;
				PlanePairProj.TopPlane.ObjectGuid = lm.Building.TopPlane.ObjectGuid;
				PlanePairProj.TopPlane.Name = lm.Building.TopPlane.Name;

				if(lm.Building.RoofTerrain != null)
				{
					CN_PlaneProj RoofTerrain = new CN_PlaneProj();
					RoofTerrain.ObjectGuid = lm.Building.RoofTerrain.ObjectGuid;
					RoofTerrain.Name = lm.Building.RoofTerrain.Name;
					PlanePairProj.RoofTerrain = RoofTerrain;
				}

				LevelModel.Building = PlanePairProj;
			}

			if(lm.Foundation != null)
			{
				CN_PlanePairProj PlanePairProj = new CN_PlanePairProj();
				PlanePairProj.Name = lm.Foundation.Name;
				PlanePairProj.m_iColor = lm.Foundation.m_iColor;
				PlanePairProj.BottomPlane.HeightLevel = lm.Foundation.BottomPlane.HeightLevel;
				PlanePairProj.BottomPlane.ObjectGuid = lm.Foundation.BottomPlane.ObjectGuid;
				PlanePairProj.BottomPlane.Name = lm.Foundation.BottomPlane.Name;
				PlanePairProj.TopPlane.HeightLevel = lm.Foundation.TopPlane.HeightLevel;
				PlanePairProj.TopPlane.ObjectGuid = lm.Foundation.TopPlane.ObjectGuid;
				PlanePairProj.TopPlane.Name = lm.Foundation.TopPlane.Name;
				
				if(lm.Foundation.RoofTerrain != null)
				{
					CN_PlaneProj RoofTerrain = new CN_PlaneProj();
					RoofTerrain.ObjectGuid = lm.Foundation.RoofTerrain.ObjectGuid;
					RoofTerrain.Name = lm.Foundation.RoofTerrain.Name;
					PlanePairProj.RoofTerrain = RoofTerrain;
				}

				LevelModel.Foundation = PlanePairProj;
			}

			foreach(CN_PlanePair planepair in lm.PlanePairs)
			{
				if(planepair != null)
				{
					CN_PlanePairProj PlanePairProj = new CN_PlanePairProj();
					PlanePairProj.Name = planepair.Name;
					PlanePairProj.m_iColor = planepair.m_iColor;
					PlanePairProj.BottomPlane.HeightLevel = planepair.BottomPlane.HeightLevel;
					PlanePairProj.BottomPlane.ObjectGuid = planepair.BottomPlane.ObjectGuid;
					PlanePairProj.BottomPlane.Name = planepair.BottomPlane.Name;
					PlanePairProj.TopPlane.HeightLevel = planepair.TopPlane.HeightLevel;
					PlanePairProj.TopPlane.ObjectGuid = planepair.TopPlane.ObjectGuid;
					PlanePairProj.TopPlane.Name = planepair.TopPlane.Name;

					if(planepair.RoofTerrain != null)
					{
						CN_PlaneProj RoofTerrain = new CN_PlaneProj();
						RoofTerrain.ObjectGuid = planepair.RoofTerrain.ObjectGuid;
						RoofTerrain.Name = planepair.RoofTerrain.Name;
						PlanePairProj.RoofTerrain = RoofTerrain;
					}

					LevelModel.PlanePairs.Add(PlanePairProj);
				}
			}

			m_LevelModelList.Add(LevelModel);
		}

		/// <summary>
		/// Returns without change when the page has no picture box named "picturebox"
		/// (InsertTabPage creates it) or has no projection in Tag. Results go into the projection
		/// objects (YProj, SlabThicknessProj, NoSlab, zeroProj) and into the picture box size.
		/// </summary>
		private void CreateImage(TabPage tp)
		{
			PictureBox pb = null;
			Control[] ContArray = tp.Controls.Find("picturebox", false);

			if(ContArray.Length > 0)
				pb = (PictureBox)ContArray.GetValue(0);

			CN_LevelModelProj Model = (CN_LevelModelProj)tp.Tag;
			if(Model == null || pb == null)
				return;

			int nWidth = 0;
			int wantedHeight = 0;
			// Pass 0 divides heights by 17 per pixel with no caps. When that layout reaches a
			// height of 32767 or more, pass 1 redoes everything at 68 per pixel, capping plane
			// heights at 90 rows and slab gaps at 15 rows, and its result is kept whatever its
			// size.
			for(int pass = 0; pass < 2; ++pass)
			{
				int fontHeight = pass == 0 ? 17 : 68;

				// The range starts inverted, so hlMax > hlMin holds only after a real level has
				// been read.
				double hlMax      = -10.0;
				double hlMin      =  10.0;
				bool   bInitsMade = false;

				CN_PlanePairProj	PlanePairProjBelow = null;

				int yActual = 30;
				nWidth      = 350;

				CN_PlanePairProj BuildingProj = Model.Building;
				if(BuildingProj != null)
				{
					// The building top stays at row 30, and plane pairs are stacked below it in
					// list order.
					BuildingProj.TopPlane.YProj = 30;
					hlMax = Model.Building.TopPlane.HeightLevel;
					hlMin = Model.Building.BottomPlane.HeightLevel;
					bInitsMade = true;
				}

				for(int j = 0 ; j < Model.PlanePairs.Count ; ++j)
				{
					CN_PlanePairProj PlanePairProj = (CN_PlanePairProj)Model.PlanePairs[j];
					if(PlanePairProj != null)
					{
						PlanePairProj.TopPlane.YProj = yActual;

						Double TH  = fontHeight;
						// Height in rows is at least 30. For example, top 300 and bottom 0 at 17
						// per pixel gives 17, so yActual advances 30; a top of 3000 gives 176.
						int planeThickness = (int)((PlanePairProj.TopPlane.HeightLevel - PlanePairProj.BottomPlane.HeightLevel) / TH);
						if(fontHeight != 17)
							planeThickness = Math.Min(90,planeThickness);
						yActual = Math.Max(planeThickness, 30) + yActual;
						PlanePairProj.BottomPlane.YProj = yActual;
					
						if(PlanePairProjBelow != null)
						{
							// The slab is the previous pair's bottom level minus this pair's top
							// level. The cast applies before the division, so 40.9 becomes 40, and
							// 40/17 = 2. The gap is at least 2 rows, and the whole pair shifts
							// down by it. NoSlab is set only for a gap that truncates to 0 while
							// m_bBottomMeansFloorTop is on.
							PlanePairProj.SlabThickness = 
								PlanePairProjBelow.BottomPlane.HeightLevel - PlanePairProj.TopPlane.HeightLevel;
							PlanePairProj.SlabPlaneID = PlanePairProjBelow.BottomPlane.ObjectGuid;
							int slabThickness = (int)PlanePairProj.SlabThickness / fontHeight;
							if(slabThickness == 0 && m_bBottomMeansFloorTop)
								PlanePairProj.NoSlab = true;
							if(fontHeight != 17)
								slabThickness = Math.Min(15, slabThickness);
							slabThickness = Math.Max(slabThickness, 2);
							yActual = slabThickness + yActual;
							PlanePairProj.TopPlane.YProj += slabThickness;
							PlanePairProj.BottomPlane.YProj += slabThickness;	
							PlanePairProj.SlabThicknessProj = slabThickness;
						}
						else
						{
							// For the first pair under a building, a positive gap from the
							// building top pushes the pair down by at least 2 rows. A zero or
							// negative gap instead lowers the building top row by its magnitude.
							if(BuildingProj != null)
							{
								int defaultHeight = (int)((BuildingProj.TopPlane.HeightLevel - PlanePairProj.TopPlane.HeightLevel) / TH);
								if(defaultHeight > 0)
								{
									if(fontHeight != 17)
										defaultHeight = Math.Min(90, defaultHeight);
									defaultHeight = Math.Max(defaultHeight, 2);
									yActual = defaultHeight + yActual;
									PlanePairProj.TopPlane.YProj += defaultHeight;
									PlanePairProj.BottomPlane.YProj += defaultHeight;
								}
								else
									Model.Building.TopPlane.YProj -= defaultHeight;
							}
						}
						if(!bInitsMade)
						{
							hlMax = PlanePairProj.TopPlane.HeightLevel;
							hlMin = PlanePairProj.BottomPlane.HeightLevel;
							bInitsMade = true;
						}
						else
						{
							hlMax = Math.Max(hlMax, PlanePairProj.TopPlane.HeightLevel);
							hlMin = Math.Min(hlMin, PlanePairProj.BottomPlane.HeightLevel);
						}
						PlanePairProjBelow = PlanePairProj;
					}
				}
				// The foundation follows all pairs under the same height and slab rules. When no
				// pair is above it, the gap is measured from the building top, and only a positive
				// gap is applied.
				if(Model.Foundation != null)
				{
					Double TH = fontHeight;
					int foundThickness = (int)((Model.Foundation.TopPlane.HeightLevel - Model.Foundation.BottomPlane.HeightLevel ) / TH);
					if(fontHeight != 17)
						foundThickness = Math.Min(90, foundThickness);
					Model.Foundation.TopPlane.YProj = yActual;
					yActual = Math.Max(foundThickness, 30) + yActual;
					Model.Foundation.BottomPlane.YProj = yActual;

					if(PlanePairProjBelow != null)
					{
						Model.Foundation.SlabThickness = 
							PlanePairProjBelow.BottomPlane.HeightLevel - Model.Foundation.TopPlane.HeightLevel;
						Model.Foundation.SlabPlaneID = PlanePairProjBelow.BottomPlane.ObjectGuid;
						int slabThickness = (int)Model.Foundation.SlabThickness / fontHeight;
						if(slabThickness == 0 && m_bBottomMeansFloorTop)
							Model.Foundation.NoSlab = true;
						if(fontHeight != 17)
							slabThickness = Math.Min(15, slabThickness);
						slabThickness = Math.Max(slabThickness, 2);
						yActual = slabThickness + yActual;
						Model.Foundation.TopPlane.YProj += slabThickness;
						Model.Foundation.BottomPlane.YProj += slabThickness;
						Model.Foundation.SlabThicknessProj = slabThickness;
					}
					else
					{
						if(BuildingProj != null)
						{
							Model.Foundation.SlabThickness = 
								BuildingProj.TopPlane.HeightLevel - Model.Foundation.TopPlane.HeightLevel;
							Model.Foundation.SlabPlaneID = Model.Building.TopPlane.ObjectGuid;
							int slabThickness = (int)(Model.Foundation.SlabThickness / TH);
							if(slabThickness > 0)
							{
								if(fontHeight != 17)
									slabThickness = Math.Min(90,slabThickness);
								yActual = Math.Max(slabThickness, 2) + yActual;
								Model.Foundation.TopPlane.YProj += slabThickness;
								Model.Foundation.BottomPlane.YProj += slabThickness;
								Model.Foundation.SlabThicknessProj = slabThickness;
							}
						}
					}

					if(!bInitsMade)
					{
						hlMax = Model.Foundation.TopPlane.HeightLevel;
						hlMin = Model.Foundation.BottomPlane.HeightLevel;
					}
					else
					{
						hlMax = Math.Max(hlMax, Model.Foundation.TopPlane.HeightLevel);
						hlMin = Math.Min(hlMin, Model.Foundation.BottomPlane.HeightLevel);
					}
					PlanePairProjBelow = Model.Foundation;
				}

				if(Model.Building != null)
				{
					// The building bottom comes last, offset by the distance from the last placed
					// bottom, or from the building's own top when nothing was placed. A
					// non-positive offset leaves yActual unchanged but is still added to the
					// bottom row.
					Model.Building.BottomPlane.YProj = yActual;

					int groundThickness = 
						PlanePairProjBelow != null ? (int)((PlanePairProjBelow.BottomPlane.HeightLevel - Model.Building.BottomPlane.HeightLevel) / fontHeight) : 
						                             (int)((Model.Building.TopPlane.HeightLevel - Model.Building.BottomPlane.HeightLevel) / fontHeight);
					int usedThickness = groundThickness;
					if(groundThickness > 0)
					{
						if(fontHeight != 17)
							usedThickness = Math.Min(90,groundThickness);
						yActual = Math.Max(usedThickness, 2) + yActual;
					}

					Model.Building.BottomPlane.YProj += usedThickness;
					hlMin = Math.Min(hlMin, Model.Building.BottomPlane.HeightLevel);
				}

				// This is the row of level zero. When the range crosses zero it is interpolated:
				// hlMax 300, hlMin -100 and yActual 130 give (100*300)/400+30 = 105. The top row
				// is used when the top level is zero, yActual when the bottom level is zero, and
				// -30 otherwise.
				if(hlMax > hlMin)
				{
					int yZero = -30;

					if(hlMax*hlMin < 0)
						yZero = (int)(((yActual - 30) * hlMax) / (hlMax - hlMin)) + 30;
					else
					if(Math.Abs(hlMax) < 0.0001)
						yZero = 30;
					else
					if(Math.Abs(hlMin) < 0.0001)
						yZero = yActual;

					Model.zeroProj = yZero;
				}

				System.Drawing.Graphics Graph = CreateGraphics();

				// The width fits the longest roof terrain name plus 311 pixels and is never below
				// 350; an 80-pixel name gives 391. Each roof icon row is the midpoint of its pair.
				if(Model.Building != null && Model.Building.RoofTerrain != null)
				{
					SizeF pSize1 = Graph.MeasureString(Model.Building.RoofTerrain.Name, Font);
					nWidth = Math.Max((int)pSize1.Width + 6 + 305,350);
					Model.Building.RoofTerrain.YProj = 
						(Model.Building.BottomPlane.YProj +
						 Model.Building.TopPlane.YProj) / 2;
				}

				if(Model.Foundation != null && Model.Foundation.RoofTerrain != null)
				{
					SizeF pSize1 = Graph.MeasureString(Model.Foundation.RoofTerrain.Name, Font);
					nWidth = Math.Max((int)pSize1.Width + 6 + 305, nWidth);
					Model.Foundation.RoofTerrain.YProj = 
						(Model.Foundation.BottomPlane.YProj +
						 Model.Foundation.TopPlane.YProj) / 2;
				}

				for(int j = 0 ; j < Model.PlanePairs.Count ; ++j)
				{
					CN_PlanePairProj PlanePairProj = (CN_PlanePairProj)Model.PlanePairs[j];
					if(PlanePairProj != null)
					{
						if(PlanePairProj.RoofTerrain != null)
						{
							SizeF pSize1 = Graph.MeasureString(PlanePairProj.RoofTerrain.Name, Font);
							nWidth = Math.Max((int)pSize1.Width + 6 + 305, nWidth);
							PlanePairProj.RoofTerrain.YProj = 
								(PlanePairProj.BottomPlane.YProj + 
								 PlanePairProj.TopPlane.YProj) / 2;
						}
					}
				}

				if(Graph != null)
					Graph.Dispose();

				// This adds a 30-row bottom margin. The box is never shorter than the page's
				// client area.
				yActual += 30;

				if(yActual > pb.Parent.ClientSize.Height)
					wantedHeight = yActual;
				else
					wantedHeight = pb.Parent.ClientSize.Height;

				if(wantedHeight < 32767)
					break;
			}

			pb.SuspendLayout();
			pb.Width  = nWidth;
			pb.Height = wantedHeight;
			pb.ResumeLayout(true);
			
			tp.Text = Model.Name;
			tp.BackColor = SystemColors.Window;
		}

		/// <summary>
		/// Draws with the left edge at x and centred vertically on y; it draws nothing when Load
		/// added no bitmap.
		/// </summary>
		private void DrawRoofTerrainImage(Graphics e, int x, int y)
		{
			if(m_ImageList.Images.Count > 0)
			{
				Image img = m_ImageList.Images[0];
				PointF pt = new PointF((float)x, (float)(y - img.Height / 2));
				e.DrawImage(img, pt);
			}
		}

		private void RefreshGraphics()
		{
			foreach(TabPage tp in tabControl1.TabPages)
			{
				if(tp != null)
					CreateImage(tp);
			}
		}
	}
}
