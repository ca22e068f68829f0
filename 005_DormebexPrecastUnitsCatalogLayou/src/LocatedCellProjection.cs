/*
 * Base class for the projection settings of a located cell. It stores a slab choice, a wall
 * choice, a sight line and a rotation, and supplies property-grid converters that turn these enum
 * values into catalog texts or projection-specific identifiers. Subclasses supply the SVG folder
 * and the mapping between a rotation and its shown identifier. Setting SightLine or Rotation calls
 * LayoutCategory.doDataExchange. refreshGraphic then uses both values to set which graphic objects
 * are selected on a LocatedCellGeneral board and which drawing it shows.
 */
using Dormebex.PropertyGrid.Attribut;
using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	/*
	 * Jedes "Located-Cell" gibt die Lage eines (theoretisch) rechteckigen Bauteiles
	 * im 3D-Raum in (insgesamt) 2 Tiefen-Stufen an. EINE Stufe gehört dem Schalungs-Design
	 * das entweder manuell oder automatisch aus der Umgebung ermittelt wird. Die andere Stufe
	 * hingegen gehört der Darstellung dieses Bauteiles gemäß Projektion innerhalb eines
	 * Bewehrungsplanes.
     */
	public abstract class LocatedCellProjection : Dormebex.PropertyGrid.Descriptor.DynamicTypeDescriptor, Dormebex.PropertyGrid.Commands.ISvgCommand
	{
		#region Path 

		/// <summary>
		/// Each subclass returns its own folder here, and ConfigFile appends the configuration file
		/// name to it.
		/// </summary>
		[Browsable(false)]
		public abstract string PathSvgFiles {get;}

		#endregion

		#region Slab

		/// <summary>
		/// Converter_SlabDirection1 pairs each member with a catalog text. Nothing in this class
		/// combines these members or reads them beyond the getters and setters.
		/// </summary>
		[TypeConverter(typeof(Converter_SlabDirection1))]
		public enum ESlabDirection1
		{
			slab_6_eq_bottom = 0,
			slab_6_eq_formwork = 65536
		}

		[TypeConverter(typeof(Converter_SlabDirection2))]
		public enum ESlabDirection2
		{
			slab_2_eq_span_direction = 0,
			slab_2_eq_production_direction = 1048576,
			slab_5_eq_side_edge = 2097152
		}

		ESlabDirection1 m_DirectionSlab1 = ESlabDirection1.slab_6_eq_bottom;

		[Browsable(false)]
		public ESlabDirection1 SlabDirection1
		{
			get { return this.m_DirectionSlab1; }
			set { this.m_DirectionSlab1 = value; }
		}

		ESlabDirection2 m_DirectionSlab2 = ESlabDirection2.slab_2_eq_span_direction;

		[Browsable(false)]
		public ESlabDirection2 SlabDirection2
		{
			get { return this.m_DirectionSlab2; }
			set { this.m_DirectionSlab2 = value; }
		}

		/// <summary>
		/// Each addPair gets its text from Resources.getStringCatalog, called with the catalog text
		/// id, the German text written in the call and an index. All three direction converters use
		/// id 9700647 with distinct indexes, except that "2: Spannrichtung" uses index 3 in both
		/// the slab and the wall list.
		/// </summary>
		private class Converter_SlabDirection1 : TypeConverters.Converter_EnumString
		{
			public Converter_SlabDirection1()
				: base(typeof(ESlabDirection1))
			{
				int textId = 9700647;
				this.addPair(ESlabDirection1.slab_6_eq_bottom, Resources.getStringCatalog(textId, "6: untere Seite", 1));
				this.addPair(ESlabDirection1.slab_6_eq_formwork, Resources.getStringCatalog(textId, "6: laut Schalseiten-Einstellung", 2));
			}
		}

		private class Converter_SlabDirection2 : TypeConverters.Converter_EnumString
		{
			public Converter_SlabDirection2()
				: base(typeof(ESlabDirection2))
			{
				int textId = 9700647;
				this.addPair(ESlabDirection2.slab_2_eq_span_direction, Resources.getStringCatalog(textId, "2: Spannrichtung", 3));
				this.addPair(ESlabDirection2.slab_2_eq_production_direction, Resources.getStringCatalog(textId, "2: Produktionsrichtung", 4));
				this.addPair(ESlabDirection2.slab_5_eq_side_edge, Resources.getStringCatalog(textId, "5: Anschlagseite", 5));
			}
		}

		#endregion

		#region Wall

		[TypeConverter(typeof(Converter_WallDirection))]
		public enum EWallDirection
		{
			wall_2_eq_top_side = 0,
			wall_2_eq_span_direction = 33554432
		}

		EWallDirection m_DirectionWall = EWallDirection.wall_2_eq_top_side;

		[Browsable(false)]
		public EWallDirection WallDirection
		{
			get { return this.m_DirectionWall; }
			set { this.m_DirectionWall = value; }
		}

		private class Converter_WallDirection : TypeConverters.Converter_EnumString
		{
			public Converter_WallDirection()
				: base(typeof(EWallDirection))
			{
				int textId = 9700647;
				this.addPair(EWallDirection.wall_2_eq_top_side, Resources.getStringCatalog(textId, "2: obere Seite", 6));
				this.addPair(EWallDirection.wall_2_eq_span_direction, Resources.getStringCatalog(textId, "2: Spannrichtung", 3));
			}
		}
		#endregion

		#region Sight

		/// <summary>
		/// Each sight line is its own bit (bits 0 to 5), and Converter_SightLine shows them as the
		/// digits 1 to 6. The switches in this file match single members only, so a combined value
		/// matches no case.
		/// </summary>
		[TypeConverter(typeof(Converter_SightLine))]
		public enum ESightLine
		{
			direction_1 = 1 << 0,
			direction_2 = 1 << 1,
			direction_3 = 1 << 2,
			direction_4 = 1 << 3,
			direction_5 = 1 << 4,
			direction_6 = 1 << 5
		}

		ESightLine m_eSightLine = ESightLine.direction_1;

		[Browsable(false)]
		public ESightLine SightLine
		{
			get { return this.m_eSightLine; }
			set { this.m_eSightLine = value;
				// Unlike the slab and wall setters, this one calls LayoutCategory.doDataExchange
				// after storing the value, so that call already sees the new sight line.
				LayoutCategory.doDataExchange(-1, -1);
			}
		}

		private class Converter_SightLine : TypeConverters.Converter_EnumString
		{
			public Converter_SightLine()
				: base(typeof(ESightLine))
			{
				this.addPair(ESightLine.direction_1, "1");
				this.addPair(ESightLine.direction_2, "2");
				this.addPair(ESightLine.direction_3, "3");
				this.addPair(ESightLine.direction_4, "4");
				this.addPair(ESightLine.direction_5, "5");
				this.addPair(ESightLine.direction_6, "6");
			}

			/// <summary>
			/// For an aligned LocatedCellGeneral, the list is built from the directions the board
			/// reports as selectable, tested in order 1 to 6. Other instances and unaligned boards
			/// get the base converter's list.
			/// </summary>
			public override System.ComponentModel.TypeConverter.StandardValuesCollection GetStandardValues(System.ComponentModel.ITypeDescriptorContext context)
			{
				if (context.Instance is LocatedCellGeneral)
				{
					LocatedCellGeneral board = ((LocatedCellGeneral)context.Instance);
					if (board.isCellAligned())
					{
						ESightLine[] aAvailableValues = new ESightLine[4];
						int cntAvailableValues = 0;

						if (board.isSightDirectionSelectable(ESightLine.direction_1))
							aAvailableValues[cntAvailableValues++] = ESightLine.direction_1;
						if (board.isSightDirectionSelectable(ESightLine.direction_2))
							aAvailableValues[cntAvailableValues++] = ESightLine.direction_2;
						if (board.isSightDirectionSelectable(ESightLine.direction_3))
							aAvailableValues[cntAvailableValues++] = ESightLine.direction_3;
						if (board.isSightDirectionSelectable(ESightLine.direction_4))
							aAvailableValues[cntAvailableValues++] = ESightLine.direction_4;
						if (board.isSightDirectionSelectable(ESightLine.direction_5))
							aAvailableValues[cntAvailableValues++] = ESightLine.direction_5;
						if (board.isSightDirectionSelectable(ESightLine.direction_6))
							aAvailableValues[cntAvailableValues++] = ESightLine.direction_6;

						return new TypeConverter.StandardValuesCollection(aAvailableValues);
					}
				}
				return base.GetStandardValues(context);
			}
		}
		#endregion

		#region Rotation

		/// <summary>
		/// Rotations use bits 8 to 11, kept apart from the sight-line bits 0 to 5.
		/// </summary>
		[TypeConverter(typeof(Converter_SightRotation))]
		public enum ESightRotation
		{
			rotation_cw_0 = 1 << 8,
			rotation_cw_90 = 1 << 9,
			rotation_cw_180 = 1 << 10,
			rotation_cw_270 = 1 << 11,
		}

		private class Converter_SightRotation : EnumConverter
		{
			public Converter_SightRotation()
				: base(typeof(ESightRotation))
			{
			}

			/// <summary>
			/// A string is turned back into a rotation by the board's own Projection, so the
			/// strings accepted are those its fromIdentifier knows. Without a context or a
			/// LocatedCellGeneral, EnumConverter parses member names instead.
			/// </summary>
			public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
			{
				if (value is string && context != null && context.Instance is LocatedCellGeneral) {
					return ((LocatedCellGeneral)context.Instance).Projection.fromIdentifier((string)value);
				}
				return base.ConvertFrom(context, culture, value);
			}

			public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
			{
				// Example: if the board's Projection is a SlabProjection with SightLine
				// direction_1, rotation_cw_90 is shown as "2".
				if (destinationType == typeof(string) && value.GetType() == typeof(ESightRotation) && context != null && context.Instance is LocatedCellGeneral) {
					return ((LocatedCellGeneral)context.Instance).Projection.toIdentifier((ESightRotation)value);
				}
				return base.ConvertTo(context, culture, value, destinationType);
			}

			/// <summary>
			/// Aligned boards get only the rotations selectable for their current SightLine, tested
			/// clockwise from 0 degrees. Unaligned boards get the base list.
			/// </summary>
			public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
			{
				LocatedCellGeneral board = ((LocatedCellGeneral)context.Instance);
				if (board.isCellAligned()) {
					ESightRotation[] aAvailableValues = new ESightRotation[1];
					int cntAvailableValues = 0;

					if (board.isSightRotationSelectable(board.SightLine, ESightRotation.rotation_cw_0))
						aAvailableValues[cntAvailableValues++] = ESightRotation.rotation_cw_0;
					if (board.isSightRotationSelectable(board.SightLine, ESightRotation.rotation_cw_90))
						aAvailableValues[cntAvailableValues++] = ESightRotation.rotation_cw_90;
					if (board.isSightRotationSelectable(board.SightLine, ESightRotation.rotation_cw_180))
						aAvailableValues[cntAvailableValues++] = ESightRotation.rotation_cw_180;
					if (board.isSightRotationSelectable(board.SightLine, ESightRotation.rotation_cw_270))
						aAvailableValues[cntAvailableValues++] = ESightRotation.rotation_cw_270;

					return new TypeConverter.StandardValuesCollection(aAvailableValues);
				}

				return base.GetStandardValues(context);
			}
		}

		ESightRotation m_eRotation = ESightRotation.rotation_cw_0;

		[Browsable(false)]
		public ESightRotation Rotation
		{
			get { return this.m_eRotation; }
			set { 
					this.m_eRotation = value;
					LayoutCategory.doDataExchange(-1, -1);
			}
		}
		#endregion
		#region Graphic


		/// <summary>
		/// Converter_SightRotation uses toIdentifier and fromIdentifier as a round trip, so
		/// fromIdentifier must return the same rotation for a text under the same SightLine.
		/// </summary>
		public abstract string toIdentifier(ESightRotation value);

		public abstract ESightRotation fromIdentifier(string value);

		/// <summary>
		/// Example: for SlabProjection this is Resources.PathETC followed by
		/// \Config.Net\Catalogue\Layout\Slab\GUI_Svg_Config.xml.
		/// </summary>
		[Browsable(false)]
		public string ConfigFile {
			get
			{
				string pathSvgFiles = this.PathSvgFiles;
				pathSvgFiles += "\\GUI_Svg_Config.xml";
				return pathSvgFiles;
			}
		}

		[Browsable(false)]
		protected string RootPathSvgFiles
		{
			get
			{
				string retValue = Resources.PathETC;
				retValue += @"\Config.Net\Catalogue\Layout";
				return retValue;
			}
		}


		/// <summary>
		/// The projection adds itself to SvgCommands, so the drawing id, element id and edit mode
		/// come from the ISvgCommand members below.
		/// </summary>
		public LocatedCellProjection()
		{
			this.ResourceManager = Resources.ResourceManager;

			this.SvgCommands.Add(this);
		}

		/// <summary>
		/// The text comes from whatever TypeConverter TypeDescriptor finds for the runtime type.
		/// </summary>
		public override string ToString()
		{
			return System.ComponentModel.TypeDescriptor.GetConverter(this.GetType()).ConvertToString(this);
		}
		/// <summary>
		/// Accepts every name in this class. Being virtual, it can be narrowed by a subclass.
		/// </summary>
		public virtual bool isNamed(string name)
		{
			return true;
		}
		#region PropertyGrid.Commands.ISvgCommand Members

		/// <summary>
		/// Example: direction_3 gives VIEW_DIRECTION_3. Any value that is not exactly one member
		/// reaches the exception.
		/// </summary>
		[Browsable(false)]
		public string DrawingId
		{
			get 
			{
				switch (this.SightLine)
				{
					case ESightLine.direction_1:
						return "VIEW_DIRECTION_1";
					case ESightLine.direction_2:
						return "VIEW_DIRECTION_2";
					case ESightLine.direction_3:
						return "VIEW_DIRECTION_3";
					case ESightLine.direction_4:
						return "VIEW_DIRECTION_4";
					case ESightLine.direction_5:
						return "VIEW_DIRECTION_5";
					case ESightLine.direction_6:
						return "VIEW_DIRECTION_6";
					default:
						throw new System.ComponentModel.InvalidEnumArgumentException();
				}
			}
		}

		[Browsable(false)]
		public string ElementId
		{
			get 
			{
				return string.Empty;
			}
		}

		[Browsable(false)]
		public bool EditInPlace
		{
			get 
			{
				return false;
			}
		}

		/// <summary>
		/// Makes several InitEvent_GO_Selected calls on the board, each with a list of
		/// graphic-object ids and its own arguments, then sets the drawing. The first three calls
		/// share one list that only grows, so they receive 14, 20 and 22 ids.
		/// </summary>
		public void refreshGraphic(LocatedCellGeneral board)
		{
			ArrayList aID = new ArrayList();
			aID.Add("BODY");
			aID.Add("1");
			aID.Add("2");
			aID.Add("3");
			aID.Add("4");
			aID.Add("5");
			aID.Add("6");
			aID.Add("BODY_0_180");
			aID.Add("BODY_90_270");
			aID.Add("VIEW_0");
			aID.Add("VIEW_90");
			aID.Add("VIEW_180");
			aID.Add("VIEW_270");
			aID.Add("DIRECTION");
			board.InitEvent_GO_Selected(aID, 2, true, string.Empty, false);

			aID.Add("X-POSITIVE");
			aID.Add("Y-POSITIVE");
			aID.Add("Z-POSITIVE");
			aID.Add("X-NEGATIVE");
			aID.Add("Y-NEGATIVE");
			aID.Add("Z-NEGATIVE");
			board.InitEvent_GO_Selected(aID, 1, false, string.Empty, false);

			aID.Add("CLOCKWISE");
			aID.Add("COUNTERCLOCKWISE");
			board.InitEvent_GO_Selected(aID, 8, true, string.Empty, false);

			// The list is rebuilt per sight line: the five other face numbers, plus one axis id in
			// place of the sight line's own number (1 Z-POSITIVE, 2 Y-POSITIVE, 3 X-POSITIVE, 4
			// Y-NEGATIVE, 5 X-NEGATIVE, 6 Z-NEGATIVE).
			aID.Clear();

			switch (this.SightLine) {
				case ESightLine.direction_1:
					aID.Add("Z-POSITIVE");
					aID.Add("2");
					aID.Add("3");
					aID.Add("4");
					aID.Add("5");
					aID.Add("6");
					break;
				case ESightLine.direction_2:
					aID.Add("1");
					aID.Add("Y-POSITIVE");
					aID.Add("3");
					aID.Add("4");
					aID.Add("5");
					aID.Add("6");
					break;
				case ESightLine.direction_3:
					aID.Add("1");
					aID.Add("2");
					aID.Add("X-POSITIVE");
					aID.Add("4");
					aID.Add("5");
					aID.Add("6");
					break;
				case ESightLine.direction_4:
					aID.Add("1");
					aID.Add("2");
					aID.Add("3");
					aID.Add("Y-NEGATIVE");
					aID.Add("5");
					aID.Add("6");
					break;
				case ESightLine.direction_5:
					aID.Add("1");
					aID.Add("2");
					aID.Add("3");
					aID.Add("4");
					aID.Add("X-NEGATIVE");
					aID.Add("6");
					break;
				case ESightLine.direction_6:
					aID.Add("1");
					aID.Add("2");
					aID.Add("3");
					aID.Add("4");
					aID.Add("5");
					aID.Add("Z-NEGATIVE");
					break;
			}

			// Adds the body id that does not match the angle, plus the three VIEW ids other than
			// the current one. Example: rotation_cw_90 adds BODY_0_180, VIEW_0, VIEW_180 and
			// VIEW_270.
			switch (this.Rotation) {
				case ESightRotation.rotation_cw_0:
					aID.Add("BODY_90_270");
					aID.Add("VIEW_90");
					aID.Add("VIEW_180");
					aID.Add("VIEW_270");
					break;
				case ESightRotation.rotation_cw_90:
					aID.Add("BODY_0_180");
					aID.Add("VIEW_0");
					aID.Add("VIEW_180");
					aID.Add("VIEW_270");
					break;
				case ESightRotation.rotation_cw_180:
					aID.Add("BODY_90_270");
					aID.Add("VIEW_0");
					aID.Add("VIEW_90");
					aID.Add("VIEW_270");
					break;
				case ESightRotation.rotation_cw_270:
					aID.Add("BODY_0_180");
					aID.Add("VIEW_0");
					aID.Add("VIEW_90");
					aID.Add("VIEW_180");
					break;
			}

			// Both switches feed this one call, so an unmatched SightLine or Rotation only leaves
			// out its part of the list.
			board.InitEvent_GO_Selected(aID, 1, true, string.Empty, false);
			// Aligned boards get two more calls: one for the rotation arrows, then one for the
			// axis ids of each direction the board does not allow, using the same face-to-axis
			// pairing as above.
			if (board.isCellAligned())
			{
				aID.Clear();
				aID.Add("CLOCKWISE");
				aID.Add("COUNTERCLOCKWISE");
				board.InitEvent_GO_Selected(aID, 1, true, string.Empty, false);

				aID.Clear();
				if (!board.isSightDirectionSelectable(ESightLine.direction_1))
				{
					aID.Add("Z-POSITIVE");
				}
				if (!board.isSightDirectionSelectable(ESightLine.direction_2))
				{
					aID.Add("Y-POSITIVE");
				}
				if (!board.isSightDirectionSelectable(ESightLine.direction_3))
				{
					aID.Add("X-POSITIVE");
				}
				if (!board.isSightDirectionSelectable(ESightLine.direction_4))
				{
					aID.Add("Y-NEGATIVE");
				}
				if (!board.isSightDirectionSelectable(ESightLine.direction_5))
				{
					aID.Add("X-NEGATIVE");
				}
				if (!board.isSightDirectionSelectable(ESightLine.direction_6))
				{
					aID.Add("Z-NEGATIVE");
				}
				board.InitEvent_GO_Selected(aID, 2, true, string.Empty, false);
			}
			// Runs last. DrawingId throws here if SightLine is not a single member.
			board.InitEvent_SetDrawing(this.DrawingId, string.Empty);
		}
		#endregion
		#endregion
	}
}
