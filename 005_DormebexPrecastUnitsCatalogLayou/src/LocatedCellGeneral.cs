/*
 * General category of a located cell. It chooses a projection by precast type and exposes the
 * projection's direction, sight line and rotation as grid properties. It tells the grid which
 * direction properties apply to the current type. After each change it notifies subscribers
 * whether the view is front-facing and redraws. Whether the cell is aligned and which rotations
 * can be chosen are asked of the native side through doDataExchange. Commands from the SVG control
 * arrive as strings and become sight-line or rotation changes. Changes follow a fixed order: the
 * projection value is written first, then subscribers are notified, then the graphic is refreshed.
 */
using System;
using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class LocatedCellGeneral : CellID {
		/// <summary>
		/// Created once in the constructor and never replaced; the Projection setter copies values
		/// into it instead.
		/// </summary>
		private LocatedCellProjection m_Projection;

		/// <summary>
		/// Raised by OnChangeSightLine with true for front-facing sight lines. LocatedCellEntry and
		/// ViewCellEntry subscribe their parts to it.
		/// </summary>
		internal event OnChangeViewDirectionDelegate OnChangeViewDirection;

		#region Inner Types

		/// <summary>
		/// Values run from 0 to 8; Converter_ViewDirection supplies their localized display names.
		/// </summary>
		[TypeConverter(typeof(Converter_ViewDirection))]
		public enum ViewDirection {
			on_visible_side = 0,
			on_invisible_side,
			acc_to_formwork_side,
			from_left,
			from_right,
			from_the_front,
			from_the_rear,
			from_top,
			from_bottom,
		}

		[TypeConverter(typeof(Converter_ViewOrientation))]
		public enum ViewOrientation {
			span_direction_of_0_degrees = 0,
			span_direction_of_90_degrees,
			span_direction_of_180_degrees,
			span_direction_of_270_degrees,
			acc_to_production_direction,
			on_the_left,
			on_the_right,
		}
		#endregion Inner Types

		#region Converter
		/// <summary>
		/// Display strings are read from catalog id st in the same order as the enum members.
		/// </summary>
		private class Converter_ViewDirection : TypeConverters.Converter_EnumString {
			public Converter_ViewDirection() : base(typeof(ViewDirection)) {
				const int st = 9700294;
				addPair(ViewDirection.on_visible_side, Resources.getStringCatalog(st, "auf sichtbare Seite", 1));
				addPair(ViewDirection.on_invisible_side, Resources.getStringCatalog(st, "auf unsichtbare Seite", 2));
				addPair(ViewDirection.acc_to_formwork_side, Resources.getStringCatalog(st, "lt. Schalseite (nur bei Decke)", 3));
				addPair(ViewDirection.from_left, Resources.getStringCatalog(st, "von links", 4));
				addPair(ViewDirection.from_right, Resources.getStringCatalog(st, "von rechts", 5));
				addPair(ViewDirection.from_the_front, Resources.getStringCatalog(st, "von vorne", 6));
				addPair(ViewDirection.from_the_rear, Resources.getStringCatalog(st, "von hinten", 7));
				addPair(ViewDirection.from_top, Resources.getStringCatalog(st, "von oben", 8));
				addPair(ViewDirection.from_bottom, Resources.getStringCatalog(st, "von unten", 9));
			}
		}

		private class Converter_ViewOrientation : TypeConverters.Converter_EnumString {
			public Converter_ViewOrientation() : base(typeof(ViewOrientation)) {
				const int st = 9700296;
				addPair(ViewOrientation.span_direction_of_0_degrees, Resources.getStringCatalog(st, "Spannrichtung nach 0 Grad", 1));
				addPair(ViewOrientation.span_direction_of_90_degrees, Resources.getStringCatalog(st, "Spannrichtung nach 90 Grad", 2));
				addPair(ViewOrientation.span_direction_of_180_degrees, Resources.getStringCatalog(st, "Spannrichtung nach 180 Grad", 3));
				addPair(ViewOrientation.span_direction_of_270_degrees, Resources.getStringCatalog(st, "Spannrichtung nach 270 Grad", 4));
				addPair(ViewOrientation.acc_to_production_direction, Resources.getStringCatalog(st, "nach Produktionsrichtung", 5));
				addPair(ViewOrientation.on_the_left, Resources.getStringCatalog(st, "Anschlagseite links (nur bei Decke)", 6));
				addPair(ViewOrientation.on_the_right, Resources.getStringCatalog(st, "Anschlagseite rechts (nur bei Decke)", 7));
			}
		}

		#endregion Converter
		#region CTor

		/// <summary>
		/// A type other than Slab, Wall or SPU throws before any command is added, so every
		/// instance has a projection.
		/// </summary>
		public LocatedCellGeneral(PrecastType type) {
			switch (type) {
				case PrecastType.Slab:
					m_Projection = new SlabProjection();
					break;
				case PrecastType.Wall:
					m_Projection = new WallProjection();
					break;
				case PrecastType.SPU:
					m_Projection = new SpuProjection();
					break;
				default:
					throw new ArgumentOutOfRangeException();
			}
			// Each command names a property and enables it only for the matching type; for Wall,
			// only DirectionWallA and DirectionWallB are enabled. The third argument is true
			// exactly for the three properties that have only a getter.
			PropertyCommands.Add(new PropertyCommand("DirectionSlabA", type == PrecastType.Slab, false));
			PropertyCommands.Add(new PropertyCommand("DirectionSlabB", type == PrecastType.Slab, false));
			PropertyCommands.Add(new PropertyCommand("DirectionWallA", type == PrecastType.Wall, true));
			PropertyCommands.Add(new PropertyCommand("DirectionWallB", type == PrecastType.Wall, false));
			PropertyCommands.Add(new PropertyCommand("DirectionSpuA", type == PrecastType.SPU, true));
			PropertyCommands.Add(new PropertyCommand("DirectionSpuB", type == PrecastType.SPU, true));

			// Adding the projection to SvgCommands lets resetSvgCommands copy it onto descriptors.
			SvgCommands.Add(m_Projection);
		}
		#endregion CTor

		#region Properties

		[PropertyOrder(1), GlobalizedProperty(CategoryId = "9700618", CategoryOrder = 2, DisplayNameId = "9700619_1", DescriptionId = "9700619_3")]
		public LocatedCellProjection.ESlabDirection1 DirectionSlabA {
			get { return m_Projection.SlabDirection1; }
			set { m_Projection.SlabDirection1 = value; }
		}

		[PropertyOrder(2), GlobalizedProperty(CategoryId = "9700618", CategoryOrder = 2, DisplayNameId = "9700619_2", DescriptionId = "9700619_3")]
		public LocatedCellProjection.ESlabDirection2 DirectionSlabB {
			get { return m_Projection.SlabDirection2; }
			set { m_Projection.SlabDirection2 = value; }
		}

		/// <summary>
		/// Fixed localized text with no setter; the wall's first direction cannot be changed.
		/// </summary>
		[PropertyOrder(3), GlobalizedProperty(CategoryId = "9700618", CategoryOrder = 2, DisplayNameId = "9700619_1", DescriptionId = "9700619_3")]
		public string DirectionWallA {
			get { return Resources.getStringCatalog(9700647, "1: sichtbare Wandseite", 7); }
		}

		[PropertyOrder(4), GlobalizedProperty(CategoryId = "9700618", CategoryOrder = 2, DisplayNameId = "9700619_2", DescriptionId = "9700619_3")]
		public LocatedCellProjection.EWallDirection DirectionWallB {
			get { return m_Projection.WallDirection; }
			set { m_Projection.WallDirection = value; }
		}

		[PropertyOrder(5), GlobalizedProperty(CategoryId = "9700618", CategoryOrder = 2, DisplayNameId = "9700619_1", DescriptionId = "9700619_3")]
		public string DirectionSpuA {
			get { return Resources.getStringCatalog(9700647, "1: Blickrichtung", 8); }
		}

		[PropertyOrder(6), GlobalizedProperty(CategoryId = "9700618", CategoryOrder = 2, DisplayNameId = "9700619_2", DescriptionId = "9700619_3")]
		public string DirectionSpuB {
			get { return Resources.getStringCatalog(9700647, "2: Spannrichtung", 3); }
		}

		[System.ComponentModel.Browsable(false)]
		public LocatedCellProjection Projection {
			get { return m_Projection; }
			// Copies SightLine and Rotation into the existing projection instead of replacing it,
			// so the instance handed out at construction stays in use. Rotation is written
			// directly, bypassing the alignment search in the SightLine setter. A null value is
			// ignored, with no event and no redraw.
			set {
				if (null != value) {
					m_Projection.SightLine = value.SightLine;
					m_Projection.Rotation = value.Rotation;
					OnChangeSightLine();
					refreshGraphic();
				}
			}
		}

		[PropertyOrder(1), GlobalizedProperty(CategoryId = "9700648", CategoryOrder = 3, DisplayNameId = "9700516_1", DescriptionId = "9700516_2")]
		public LocatedCellProjection.ESightLine SightLine {
			get { return m_Projection.SightLine; }
			// The new sight line is stored before the native queries run. For an aligned cell, the
			// first selectable rotation in the order 0, 90, 180, 270 is chosen. For example, if 0
			// is refused and 90 is allowed, the rotation becomes 90. If none is allowed, the
			// rotation stays as it was. A chosen rotation redraws through the Rotation setter, so
			// the graphic can be refreshed twice.
			set {
				m_Projection.SightLine = value;
				if (isCellAligned()) {
					if (isSightRotationSelectable(value, LocatedCellProjection.ESightRotation.rotation_cw_0))
						Rotation = LocatedCellProjection.ESightRotation.rotation_cw_0;
					else if (isSightRotationSelectable(value, LocatedCellProjection.ESightRotation.rotation_cw_90))
						Rotation = LocatedCellProjection.ESightRotation.rotation_cw_90;
					else if (isSightRotationSelectable(value, LocatedCellProjection.ESightRotation.rotation_cw_180))
						Rotation = LocatedCellProjection.ESightRotation.rotation_cw_180;
					else if (isSightRotationSelectable(value, LocatedCellProjection.ESightRotation.rotation_cw_270))
						Rotation = LocatedCellProjection.ESightRotation.rotation_cw_270;
				}
				OnChangeSightLine();
				refreshGraphic();
			}
		}

		[PropertyOrder(1), GlobalizedProperty(CategoryId = "9700648", CategoryOrder = 3, DisplayNameId = "9700295_1", DescriptionId = "9700295_2")]
		public LocatedCellProjection.ESightRotation Rotation {
			get { return m_Projection.Rotation; }
			set {
				// The view-direction event is not raised here because front-facing depends only on
				// the sight line.
				m_Projection.Rotation = value;
				refreshGraphic();
			}
		}

		[Browsable(false)]
		public string ConfigFile {
			get { return m_Projection.ConfigFile; }
		}

		[Browsable(false)]
		public string PathSvgFiles {
			get { return m_Projection.PathSvgFiles; }
		}

		#endregion Properties

		#region Methods
		/// <summary>
		/// Does nothing while the projection is null; otherwise the projection draws using this
		/// category.
		/// </summary>
		public void refreshGraphic() {
			m_Projection?.refreshGraphic(this);
		}

		private void OnChangeSightLine() {
			// Only direction_1 and direction_6 count as front-facing; OnChangeActiveGraphic maps
			// them from Z-POSITIVE and Z-NEGATIVE.
			bool isFront = ((m_Projection.SightLine == LocatedCellProjection.ESightLine.direction_1) ||
			                (m_Projection.SightLine == LocatedCellProjection.ESightLine.direction_6));
			if (OnChangeViewDirection != null) {
				OnChangeViewDirection(isFront);
			}
		}

		/// <summary>
		/// Recognises exact, case-sensitive command strings. The axis strings set SightLine, which
		/// already notifies and redraws, and the shared tail below does both once more. CLOCKWISE
		/// steps the rotation 0→90→180→270→0, and COUNTERCLOCKWISE steps it the other way. An
		/// unknown string, or a rotation outside those four, returns false with no notification.
		/// value is never modified.
		/// </summary>
		public bool OnChangeActiveGraphic(ref string value) {
			switch (value) {
				case "X-POSITIVE":
					SightLine = LocatedCellProjection.ESightLine.direction_3;
					break;

				case "Y-POSITIVE":
					SightLine = LocatedCellProjection.ESightLine.direction_2;
					break;

				case "Z-POSITIVE":
					SightLine = LocatedCellProjection.ESightLine.direction_1;
					break;

				case "X-NEGATIVE":
					SightLine = LocatedCellProjection.ESightLine.direction_5;
					break;

				case "Y-NEGATIVE":
					SightLine = LocatedCellProjection.ESightLine.direction_4;
					break;

				case "Z-NEGATIVE":
					SightLine = LocatedCellProjection.ESightLine.direction_6;
					break;

				case "CLOCKWISE":
					switch (m_Projection.Rotation) {
						case LocatedCellProjection.ESightRotation.rotation_cw_0:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_90;
							break;

						case LocatedCellProjection.ESightRotation.rotation_cw_90:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_180;
							break;

						case LocatedCellProjection.ESightRotation.rotation_cw_180:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_270;
							break;

						case LocatedCellProjection.ESightRotation.rotation_cw_270:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_0;
							break;

						default:
							return false;
					}
					break;

				case "COUNTERCLOCKWISE":
					switch (m_Projection.Rotation) {
						case LocatedCellProjection.ESightRotation.rotation_cw_0:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_270;
							break;

						case LocatedCellProjection.ESightRotation.rotation_cw_90:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_0;
							break;

						case LocatedCellProjection.ESightRotation.rotation_cw_180:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_90;
							break;

						case LocatedCellProjection.ESightRotation.rotation_cw_270:
							Rotation = LocatedCellProjection.ESightRotation.rotation_cw_180;
							break;

						default:
							return false;
					}
					break;

				default:
					return false;
			}
			// Rotation changes reach this point too, so subscribers are notified even when the
			// sight line is unchanged.
			OnChangeSightLine();
			refreshGraphic();
			return true;
		}

		internal bool isCellAligned() {
			// Asks the native side with the CADisAligned key and -1 as the mode; any non-zero
			// reply means aligned.
			return (0 != doDataExchange((int)UI_Key.CADisAligned, -1));
		}

		internal bool isSightDirectionSelectable(LocatedCellProjection.ESightLine value) {
			return (0 != doDataExchange((int)UI_Key.SightDirectionSelectable, (int)value));
		}

		internal bool isSightRotationSelectable(LocatedCellProjection.ESightLine dValue, LocatedCellProjection.ESightRotation rValue) {
			// Both enum values are merged by bitwise OR into the single argument, so the native
			// side can tell them apart only if their bits do not overlap.
			int iValue = (int)dValue | (int)rValue;
			return (0 != doDataExchange((int)UI_Key.SightRotationSelectable, iValue));
		}
		/// <summary>
		/// Virtual factories called by the LocatedCellEntry constructor; both build on the current
		/// projection.
		/// </summary>
		internal virtual LocatedCellRepresentation createRepresentation() {
			return new LocatedCellRepresentation(Projection);
		}
		internal virtual LocatedCellShell createShell() {
			return new LocatedCellShell(Projection);
		}

		#endregion Methods
	}
}
