/*
 * Hosts one tab page per level model, each showing a scrollable cross-section in a picture box.
 * SetData, InsertLevelModel, UpdateLevelModel and DeleteLevelModel keep m_LevelModelList and the
 * tab pages in step: each page's Tag holds the CN_LevelModelProj built by InsertModel, and
 * CreateImage lays it out. SetActiveModel records the ids of the highlighted model, planes and
 * roof, selects the matching tab and scrolls to the item. GetMeasurementItemAt hit-tests the value
 * rectangles stored on the selected projection. Changing either flag property re-runs the layout
 * of every page.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
using System.Windows.Forms;

using AlveMex;

namespace DorteTo
{
	public partial class PlaneTabControl : System.Windows.Forms.UserControl
	{
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Projections are kept in insertion order. New and rebuilt ones are appended, so the last
		/// element is the most recent InsertModel result.
		/// </summary>
		private ArrayList  m_LevelModelList = null;
		private ImageList  m_ImageList = null;
		private bool	   m_bPlanesInColor;
		private bool	   m_bBottomMeansFloorTop;

		/// <summary>
		/// These ids mark the active model, top plane, bottom plane and roof, as set by
		/// SetActiveModel; Guid.Empty means none.
		/// </summary>
		private Guid actModel;
		private Guid actPlaneTop;
		private Guid actPlaneBottom;

		private Guid actRoof;

		public PlaneTabControl()
		{
			//
			// Required for Windows Forms Composition Models
			//
			InitializeComponent();

			m_LevelModelList = new ArrayList();
		}

		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
				if (components != null)
					components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// levelmodels must not be null. The projection list is rebuilt from its non-null entries,
		/// and then one page per projection is added and laid out in list order.
		/// </summary>
		public void SetData(ArrayList levelmodels, bool incolor, bool bottommeansfloortop)
		{
			m_bPlanesInColor = incolor;
			m_bBottomMeansFloorTop = bottommeansfloortop;
			m_LevelModelList.Clear();

			if(levelmodels.Count > 0)
			{
				for(int i = 0; i < levelmodels.Count; ++i)
				{
					CN_LevelModel LevelModel = (CN_LevelModel)levelmodels[i];
					if(LevelModel != null)
						InsertModel(LevelModel);
				}
			}

			for(int i = 0; i < m_LevelModelList.Count; ++i)
			{
				CN_LevelModelProj LevelModeProj = (CN_LevelModelProj)m_LevelModelList[i];
				TabPage tp = InsertTabPage(LevelModeProj);
				CreateImage(tp);
			}
		}

		public void InsertLevelModel(CN_LevelModel levelmodel)
		{
			InsertModel(levelmodel);
			// Takes the projection that InsertModel just appended, selects the new tab, then lays
			// it out.
			TabPage tp = InsertTabPage(m_LevelModelList[m_LevelModelList.Count-1]);
			tabControl1.SelectedTab = tp;
			CreateImage(tp);
		}

		/// <summary>
		/// Matches the first page whose projection id equals the model's id. The projection and
		/// page are removed, then the page's children, the page and the projection are disposed.
		/// Nothing happens when no page matches.
		/// </summary>
		public void DeleteLevelModel(CN_LevelModel levelmodel)
		{
			foreach(TabPage tp in tabControl1.TabPages)
			{
				if(tp != null)
				{
					CN_LevelModelProj levelProj = (CN_LevelModelProj)tp.Tag;
					if(levelProj.ObjectGuid.Equals(levelmodel.ObjectGuid))
					{
						m_LevelModelList.Remove(levelProj);
						tabControl1.TabPages.Remove(tp);
						foreach(Control contr in tp.Controls)
						{
							if(contr != null)
								contr.Dispose();
						}
						tp.Dispose();
						levelProj.Dispose();
						break;
					}
				}
			}
		}

		/// <summary>
		/// The matching page keeps its tab position, but its projection is disposed and replaced by
		/// a fresh one that InsertModel appended. Its list entry therefore moves to the end.
		/// </summary>
		public void UpdateLevelModel(CN_LevelModel levelmodel)
		{
			foreach(TabPage tp in tabControl1.TabPages)
			{
				if(tp != null)
				{
					CN_LevelModelProj levelProj = (CN_LevelModelProj)tp.Tag;
					if(levelProj.ObjectGuid.Equals(levelmodel.ObjectGuid))
					{
						m_LevelModelList.Remove(levelProj);
						levelProj.Dispose();
						InsertModel(levelmodel);
						tp.Tag = m_LevelModelList[m_LevelModelList.Count-1];
						CreateImage(tp);
						break;
					}
					else
					{
						if(levelmodel.ObjectGuid.Equals(actModel))
						{
							actModel = Guid.Empty;
							actPlaneTop = Guid.Empty;
							actPlaneBottom = Guid.Empty;
							actRoof = Guid.Empty;
						}
					}
				}
			}
		}

		/// <summary>
		/// e must not be null, while h, i and j may be null. The ids are stored first and e's tab
		/// is selected, and then the selected page is scrolled to the item.
		/// </summary>
		public void SetActiveModel(CN_LevelModel e, CN_Plane h, CN_Plane i, CN_RoofTerrain j)
		{
			actModel = e.ObjectGuid;
			actPlaneTop = Guid.Empty;
			if(h != null)
				actPlaneTop = h.ObjectGuid;
			actPlaneBottom = Guid.Empty;
			if(i != null)
				actPlaneBottom = i.ObjectGuid;
			actRoof = Guid.Empty;
			if(j != null)
				actRoof = j.ObjectGuid;
			
			SetActiveModel(e);

			if(tabControl1.SelectedTab != null)
			{
				CN_LevelModelProj LevelProj = (CN_LevelModelProj)tabControl1.SelectedTab.Tag;
				if(LevelProj != null && (h != null || i != null || j != null))
				{
					// The search uses h's id, or j's id when h is null. bDeckKnown is true when a
					// roof but no top plane was given. Foundation is searched first, then
					// Building, then the plane pairs in order, and the first hit wins.
					Guid planeid = h != null ? h.ObjectGuid : (j != null ? j.ObjectGuid : Guid.Empty);
					bool bPair = h != null && i != null;
					bool bDeckKnown = !actRoof.Equals(Guid.Empty) && actPlaneTop.Equals(Guid.Empty);
					CN_PlaneProj PlaneProj = null;
					CN_PlanePairProj PlanePairProj = null;
					if(LevelProj.Foundation != null &&
					   (PlaneProj = LevelProj.Foundation.Contains(planeid, bDeckKnown)) != null)
					   PlanePairProj = LevelProj.Foundation;
					else
					if(LevelProj.Building != null && (PlaneProj = LevelProj.Building.Contains(planeid, bDeckKnown)) != null)
					   PlanePairProj = LevelProj.Building;
					else
					{
						foreach(CN_PlanePairProj PlanePair in LevelProj.PlanePairs)
						{
							if(PlanePair != null &&
							  (PlaneProj = PlanePair.Contains(planeid, bDeckKnown)) != null)
							{
								PlanePairProj = PlanePair;
								break;
							}
						}
					}
					if(PlaneProj != null && PlanePairProj != null)
					{
						int yOffset;
						// A top/bottom pair whose projected span fits the page is centred on its
						// middle; otherwise the found plane is centred. Clamping to half the page
						// height keeps the scroll row from going negative: on a 400-pixel page,
						// offset 150 scrolls to 0 and offset 900 scrolls to 700.
						if(bPair && 
						   (PlanePairProj.BottomPlane.YProj - PlanePairProj.TopPlane.YProj) < tabControl1.SelectedTab.Height)
							yOffset = (PlanePairProj.TopPlane.YProj + PlanePairProj.BottomPlane.YProj) / 2;
						else
							yOffset = PlaneProj.YProj;
						yOffset = Math.Max(yOffset, tabControl1.SelectedTab.Height / 2);
						Point pos = tabControl1.SelectedTab.AutoScrollPosition;
						pos.Y = yOffset - tabControl1.SelectedTab.Height / 2;
						tabControl1.SelectedTab.AutoScrollPosition = pos;
					}
				}
			}
			// Repaints child controls as well, so the new highlight becomes visible.
			Invalidate(true);
		}

		/// <summary>
		/// Selects the first tab whose projection id matches. The selection stays unchanged when
		/// none matches.
		/// </summary>
		public void SetActiveModel(CN_LevelModel levelmodel)
		{
			foreach(TabPage tp in tabControl1.TabPages)
			{
				if(tp != null)
				{
					CN_LevelModelProj levelProj = (CN_LevelModelProj)tp.Tag;
					if(levelProj.ObjectGuid.Equals(levelmodel.ObjectGuid))
					{
						tabControl1.SelectedTab = tp;
						break;
					}
				}
			}
		}

		/// <summary>
		/// Returns Guid.Empty when no tab is selected or the selected tab has no projection.
		/// </summary>
		public Guid GetSelectedModelID()
		{
			Guid guid = Guid.Empty;
			if(tabControl1.SelectedTab != null)
			{
				if(tabControl1.SelectedTab.Tag != null)
					guid = ((CN_LevelModelProj)tabControl1.SelectedTab.Tag).ObjectGuid;
			}

			return guid;
		}

		/// <summary>
		/// X and Y are in the picture box's client coordinates, the same space the value rectangles
		/// use. On a hit, GuidList receives the screen rectangle first and then one or two ids.
		/// Each pair is tested for its bottom value, top value, pair value and then slab value, and
		/// the first hit ends the search.
		/// </summary>
		public void GetMeasurementItemAt(int X, int Y, ArrayList GuidList)
		{
			if(tabControl1.SelectedTab != null)
			{
				if(tabControl1.SelectedTab.Tag != null)
				{
					CN_LevelModelProj LevelModeProj = (CN_LevelModelProj)tabControl1.SelectedTab.Tag;
					if(LevelModeProj != null)
					{
						PictureBox Pict = null;
						Control[] ContArray = tabControl1.SelectedTab.Controls.Find("picturebox",false);

						if(ContArray.Length > 0)
							Pict = (PictureBox)ContArray.GetValue(0);

						if(Pict != null)
						{
							Point pt = new Point(X, Y);

							for(int i = 0; i < LevelModeProj.PlanePairs.Count; ++i)
							{
								CN_PlanePairProj PlanePairProj = (CN_PlanePairProj)LevelModeProj.PlanePairs[i];
								if(PlanePairProj != null)
								{
									if(PlanePairProj.BottomPlane.ValueRect.Contains(pt))
									{
										Rectangle rect = Pict.RectangleToScreen(PlanePairProj.BottomPlane.ValueRect);
										GuidList.Add(rect);
										Guid guid = PlanePairProj.BottomPlane.ObjectGuid;
										GuidList.Add(guid);
										break;
									}
									else
									if(PlanePairProj.TopPlane.ValueRect.Contains(pt))
									{
										Rectangle rect = Pict.RectangleToScreen(PlanePairProj.TopPlane.ValueRect);
										GuidList.Add(rect);
										Guid guid = PlanePairProj.TopPlane.ObjectGuid;
										GuidList.Add(guid);
										break;
									}
									else
									if(PlanePairProj.ValueRect.Contains(pt))
									{
										Rectangle rect = Pict.RectangleToScreen(PlanePairProj.ValueRect);
										GuidList.Add(rect);
										Guid guid = PlanePairProj.TopPlane.ObjectGuid;
										GuidList.Add(guid);
										guid = PlanePairProj.BottomPlane.ObjectGuid;
										GuidList.Add(guid);
										break;
									}
									else
									if(PlanePairProj.SlabValueRect.Contains(pt))
									{
										// A slab hit reports the plane above the slab
										// (SlabPlaneID) ahead of the pair's top plane.
										Rectangle rect = Pict.RectangleToScreen(PlanePairProj.SlabValueRect);
										GuidList.Add(rect);
										GuidList.Add(PlanePairProj.SlabPlaneID);
										Guid guid = PlanePairProj.TopPlane.ObjectGuid;
										GuidList.Add(guid);
										break;
									}
								}
							}
							// Foundation and building are tried only when no pair matched, so the
							// caller must pass an empty list. The building offers only its bottom
							// and top value rectangles.
							if(GuidList.Count == 0)
							{
								if(LevelModeProj.Foundation != null &&
								   LevelModeProj.Foundation.BottomPlane.ValueRect.Contains(pt))
								{
									Rectangle rect = Pict.RectangleToScreen(LevelModeProj.Foundation.BottomPlane.ValueRect);
									GuidList.Add(rect);
									Guid guid = LevelModeProj.Foundation.BottomPlane.ObjectGuid;
									GuidList.Add(guid);
								}
								else
								if(LevelModeProj.Foundation != null &&
								   LevelModeProj.Foundation.TopPlane.ValueRect.Contains(pt))
								{
									Rectangle rect = Pict.RectangleToScreen(LevelModeProj.Foundation.TopPlane.ValueRect);
									GuidList.Add(rect);
									Guid guid = LevelModeProj.Foundation.TopPlane.ObjectGuid;
									GuidList.Add(guid);
								}
								else
								if(LevelModeProj.Foundation != null &&
								   LevelModeProj.Foundation.ValueRect.Contains(pt))
								{
									Rectangle rect = Pict.RectangleToScreen(LevelModeProj.Foundation.ValueRect);
									GuidList.Add(rect);
									Guid guid = LevelModeProj.Foundation.TopPlane.ObjectGuid;
									GuidList.Add(guid);
									guid = LevelModeProj.Foundation.BottomPlane.ObjectGuid;
									GuidList.Add(guid);
								}
								else
								if(LevelModeProj.Foundation != null &&
								   LevelModeProj.Foundation.SlabValueRect.Contains(pt))
								{
									Rectangle rect = Pict.RectangleToScreen(LevelModeProj.Foundation.SlabValueRect);
									GuidList.Add(rect);
									GuidList.Add(LevelModeProj.Foundation.SlabPlaneID);
									Guid guid = LevelModeProj.Foundation.TopPlane.ObjectGuid;
									GuidList.Add(guid);
								}
								else
								if(LevelModeProj.Building != null &&
								   LevelModeProj.Building.BottomPlane.ValueRect.Contains(pt))
								{
									Rectangle rect = Pict.RectangleToScreen(LevelModeProj.Building.BottomPlane.ValueRect);
									GuidList.Add(rect);
									Guid guid = LevelModeProj.Building.BottomPlane.ObjectGuid;
									GuidList.Add(guid);
								}
								else
								if(LevelModeProj.Building != null && LevelModeProj.Building.TopPlane.ValueRect.Contains(pt))
								{
									Rectangle rect = Pict.RectangleToScreen(LevelModeProj.Building.TopPlane.ValueRect);
									GuidList.Add(rect);
									Guid guid = LevelModeProj.Building.TopPlane.ObjectGuid;
									GuidList.Add(guid);
								}
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// A different value re-runs the layout of every page; an equal value does nothing.
		/// </summary>
		public bool GraphicsInColor
		{
			get
			{
				return m_bPlanesInColor;
			}
			set
			{
				if(m_bPlanesInColor != value)
				{
					m_bPlanesInColor = value;
					RefreshGraphics();
				}
			}
		}

		/// <summary>
		/// CreateImage reads this flag when deciding NoSlab, so a change re-runs the layout of
		/// every page.
		/// </summary>
		public bool BottomMeansFloorTop
		{
			get
			{
				return m_bBottomMeansFloorTop;
			}
			set
			{
				if(m_bBottomMeansFloorTop != value)
				{
					m_bBottomMeansFloorTop = value;
					RefreshGraphics();
				}
			}
		}
	}
}
