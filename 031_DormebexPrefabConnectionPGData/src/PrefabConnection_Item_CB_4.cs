/*
 * Holds the editable inputs for a connection between a column and a beam and exposes them to a
 * property grid. The inputs cover the gaps and beam cut, an optional console, and one or two
 * canals through the beam. Many setters keep linked values in step. Support length and console
 * length move by the same difference, the gap in the beam cut also moves the support length, a
 * console side distance recomputes the console width, and canal edge distances are rebalanced
 * across the beam width. The constructor writes its defaults straight into the fields, so none of
 * these links run at that point. It then registers the property commands and validations and calls
 * Set_Visibility last, because that method looks up the commands by name. Setting the beam cut
 * height, the console flag or the canal count runs Set_Visibility again, which shows or hides the
 * dependent properties.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Language;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;
using Dormebex.StructuralModel.Constructions.Fertigteile.Operations;
using Dormebex.FertigteileGUI.Input_Einbauteil;
using System.Drawing.Design;

namespace Dormebex.PrefabConnection.PG_Data
{
     /// <summary>
     /// Each property pulls its category, name and help text by key from the string table named
     /// here. Nearly all dimension properties also carry a drawing id and a fixed display position.
     /// </summary>
     [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
     public class PrefabConnection_Item_CB_4 : PG_BaseClass
     {
          /// <summary>
          /// Column size is only set from code (the property is Browsable(false)). Only
          /// m_ColumnWidth feeds other values: it is the total from which the console width is
          /// derived.
          /// </summary>
          private double m_ColumnWidth;
          private double m_ColumnLength;

          /// <summary>
          /// Beam height is only used to bound the beam cut height, in the BeamHeight setter.
          /// </summary>
          private double m_BeamHeight;
          /// <summary>
          /// Beam width is the total that the canal edge distances and the axis distance are
          /// balanced against.
          /// </summary>
          private double m_BeamWidth;
          private double m_HorizontalGapColumn_Beam;
          private double m_BeamCutHeight;
          private double m_VertikalGapColumn_Binder;
          private double m_VertikalGapColumn_Binder_InBeamCut;
          /// <summary>
          /// Support length is coupled both ways with m_ConsoleLength, and it also follows changes
          /// to the vertical gap in the beam cut.
          /// </summary>
          private double m_SupportLength;

          private bool m_ConsoleCreate;
          private double m_ConsoleHeight;
          private double m_ConsoleLength;
          private double m_ConsoleWidth;
          private double m_ConsoleVertikalChamfer;
          private double m_ConsoleHorizontalChamfer;
          private double m_ConsoleSideDistance1;
          private double m_ConsoleSideDistance2;
          /// <summary>
          /// Drives which canal properties Set_Visibility shows: the one-canal edges, the two-canal
          /// edges and axis, or none of them.
          /// </summary>
          private eCountOfCanals        m_CountOfCanals;
          /// <summary>
          /// The two fixtures are created in the constructor and are read-only in the grid, but
          /// code can still replace them through their setters.
          /// </summary>
          private Input_Fixture         m_Tube;
          private Input_Fixture         m_TubeReinf;
          private double                m_HorizontalCanalDistanceToBeamEnd;
          /// <summary>
          /// Edges 1 and 2 describe a single canal and are kept summing to the beam width. Edges 3
          /// and 4 plus the axis distance describe two canals and are kept summing to the width.
          /// </summary>
          private double m_CanalDistanceToBeamEdge1;
          private double m_CanalDistanceToBeamEdge2;
          private double m_CanalDistanceToBeamEdge3;
          private double m_CanalAxisDistance;
          private double m_CanalDistanceToBeamEdge4;
          /// <summary>
          /// Breite
          /// </summary>
          [Browsable(false)]
          public double ColumnWidth
          {
               get { return m_ColumnWidth; }
               set { m_ColumnWidth = value; }
          }

          /// <summary>
          /// Hidden from the grid like ColumnWidth. Nothing in this class reads the value apart
          /// from its getter.
          /// </summary>
          [Browsable(false)]
          public double ColumnLength
          {
               get { return m_ColumnLength; }
               set { m_ColumnLength = value; }
          }

          [Browsable(false)]
          public double BeamHeight
          {
               get
               {
                    return this.m_BeamHeight;
               }
               // Writes the field first so that the bound check below compares against the new
               // height.
               set
               {
                    m_BeamHeight = value;

                    // A cut deeper than the new height is reset to zero through the property, not
                    // the field, so Set_Visibility also runs and hides the gap-in-cut input.
                    // Example: with height 300 and cut 100, setting the height to 80 makes the cut
                    // 0. Setting it to 100 keeps the cut, because of the 0.000001 tolerance.
                    if (BeamCutHeight > m_BeamHeight + 0.000001)
                         BeamCutHeight = 0;
               }
          }

          [Browsable(false)]
          public double BeamWidth
          {
               get
               {
                    return this.m_BeamWidth;
               }
               // Any new width throws away the user's canal layout and resets every canal distance
               // from the width. With width 300 this gives edges 150 and 150 for one canal, and
               // 100, 100 and axis 100 for two canals, the same values as the constructor
               // defaults.
               set
               {
                    m_BeamWidth = value;

                    m_CanalDistanceToBeamEdge1 = m_BeamWidth / 2;
                    // Computed as the width minus edge 1, not as a second half, so edge 1 plus
                    // edge 2 equals the width exactly even when halving rounds.
                    m_CanalDistanceToBeamEdge2 = m_BeamWidth - m_CanalDistanceToBeamEdge1;
                    m_CanalDistanceToBeamEdge3 = m_BeamWidth / 3;
                    m_CanalDistanceToBeamEdge4 = m_CanalDistanceToBeamEdge3;
                    // The axis takes the remainder after both outer edges. Example with width 300:
                    // 300 − 100 − 100 = 100.
                    m_CanalAxisDistance = m_BeamWidth - m_CanalDistanceToBeamEdge3 - m_CanalDistanceToBeamEdge4;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.GeneralGeometry", DisplayNameId = "Item_CB_4.HorizontalGapColumn_Beam",
       DescriptionId = "Item_CB_4.HorizontalGapColumn_Beam.Help", CategoryOrder = 1),
PropertySvg(SvgId = "CB_4_O1"),
PropertyOrder(0),
PropertyDecPlaces(DecimalPlaces = 3),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double HorizontalGapColumn_Beam
          {
               get
               {
                    return this.m_HorizontalGapColumn_Beam;
               }
               set
               {
                    this.m_HorizontalGapColumn_Beam = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.GeneralGeometry", DisplayNameId = "Item_CB_4.BeamCutHeight",
      DescriptionId = "Item_CB_4.BeamCutHeight.Help", CategoryOrder = 1),
PropertySvg(SvgId = "CB_4_O2"),
PropertyOrder(1),
PropertyDecPlaces(DecimalPlaces = 3),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double BeamCutHeight
          {
               get
               {
                    return this.m_BeamCutHeight;
               }
               // A cut height of zero or less hides VertikalGapColumn_Binder_InBeamCut, so the
               // visibility is recomputed on every assignment, even when the value does not
               // change.
               set
               {
                    this.m_BeamCutHeight = value;
                    this.Set_Visibility();
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.GeneralGeometry", DisplayNameId = "Item_CB_4.VertikalGapColumn_Binder",
DescriptionId = "Item_CB_4.VertikalGapColumn_Binder.Help", CategoryOrder = 1),
PropertySvg(SvgId = "CB_4_O3"),
PropertyOrder(2),
PropertyDecPlaces(DecimalPlaces = 3),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double VertikalGapColumn_Binder
          {
               get
               {
                    return this.m_VertikalGapColumn_Binder;
               }
               set
               {
                    this.m_VertikalGapColumn_Binder = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.GeneralGeometry", DisplayNameId = "Item_CB_4.VertikalGapColumn_Binder_InBeamCut",
DescriptionId = "Item_CB_4.VertikalGapColumn_Binder_InBeamCut.Help", CategoryOrder = 1),
PropertySvg(SvgId = "CB_4_O4"),
PropertyOrder(3),
PropertyDecPlaces(DecimalPlaces = 3),
 Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double VertikalGapColumn_Binder_InBeamCut
          {
               get
               {
                    return this.m_VertikalGapColumn_Binder_InBeamCut;
               }
               // The support length follows this gap by the same difference. Example: the gap goes
               // from 25 to 40 and the support goes from 300 to 315. The support field is written
               // directly, so the SupportLength setter does not run and the console length is left
               // alone.
               set
               {
                    // The difference must be taken before the field is overwritten, or it would
                    // always be zero.
                    double difference = value - m_VertikalGapColumn_Binder_InBeamCut;
                    m_SupportLength += difference;
                    this.m_VertikalGapColumn_Binder_InBeamCut = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.GeneralGeometry", DisplayNameId = "Item_CB_4.SupportLength",
       DescriptionId = "Item_CB_4.SupportLength.Help", CategoryOrder = 1),
PropertySvg(SvgId = "CB_4_O5"),
PropertyOrder(4),
PropertyDecPlaces(DecimalPlaces = 3),
 Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double SupportLength
          {
               get
               {
                    return this.m_SupportLength;
               }
               // Keeps the console length shifted by the same amount. Example: support 300 → 350
               // makes the console 300 → 350. Only the field is touched, so this does not call
               // back into the ConsoleLength setter, which changes the support in turn.
               set
               {
                    double difference = value - m_SupportLength;
                    m_ConsoleLength += difference;
                    this.m_SupportLength = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleCreate",
     DescriptionId = "Item_CB_4.ConsoleCreate.Help", CategoryOrder = 2),
PropertyOrder(5),
Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_CheckBox))]
          public bool ConsoleCreate
          {
               get
               {
                    return this.m_ConsoleCreate;
               }
               // Set_Visibility runs only on a real change. Assigning the same value leaves the
               // visibility of the console group as it is.
               set
               {
                    if (m_ConsoleCreate != value)
                    {
                         this.m_ConsoleCreate = value;
                         this.Set_Visibility();
                    }
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleHeight",
     DescriptionId = "Item_CB_4.ConsoleHeight.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O6"),
PropertyOrder(6),
PropertyDecPlaces(DecimalPlaces = 3),
TypeConverter(typeof(Converter_Dimension)),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          public double ConsoleHeight
          {
               get
               {
                    return this.m_ConsoleHeight;
               }
               set
               {
                    this.m_ConsoleHeight = value;

               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleLength",
      DescriptionId = "Item_CB_4.ConsoleLength.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O7"),
PropertyOrder(7),
PropertyDecPlaces(DecimalPlaces = 3),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double ConsoleLength
          {
               get
               {
                    return this.m_ConsoleLength;
               }
               // Mirrors the SupportLength setter: the support moves by the same difference as the
               // console. Both write the other's field and not the property, which stops the two
               // setters from calling each other without end.
               set
               {
                    double difference = value - m_ConsoleLength;
                    m_SupportLength += difference;
                    this.m_ConsoleLength = value;

               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleWidth",
     DescriptionId = "Item_CB_4.ConsoleWidth.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O8"),
PropertyOrder(8),
PropertyDecPlaces(DecimalPlaces = 3),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double ConsoleWidth
          {
               get
               {
                    return this.m_ConsoleWidth;
               }
               set
               {
                    this.m_ConsoleWidth = value;

               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleVertikalChamfer",
DescriptionId = "Item_CB_4.ConsoleVertikalChamfer.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O9"), TypeConverter(typeof(Converter_Dimension)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
PropertyOrder(9),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double ConsoleVertikalChamfer
          {
               get
               {
                    return this.m_ConsoleVertikalChamfer;
               }
               set
               {
                    this.m_ConsoleVertikalChamfer = value;

               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleHorizontalChamfer",
    DescriptionId = "Item_CB_4.ConsoleHorizontalChamfer.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O10"),
PropertyOrder(10),
PropertyDecPlaces(DecimalPlaces = 3),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          [TypeConverter(typeof(Converter_Dimension))]
          public double ConsoleHorizontalChamfer
          {
               get
               {
                    return this.m_ConsoleHorizontalChamfer;
               }
               set
               {
                    this.m_ConsoleHorizontalChamfer = value;

               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleSideDistance1",
     DescriptionId = "Item_CB_4.ConsoleSideDistance1.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O11"), TypeConverter(typeof(Converter_Dimension)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
PropertyOrder(11),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double ConsoleSideDistance1
          {
               get
               {
                    return this.m_ConsoleSideDistance1;
               }
               // The console width is recomputed as the column width minus both side distances,
               // using the new value here and the stored other side. Example: column 500 with side
               // 2 at 50 gives width 500 − 100 − 50 = 350 when side 1 becomes 100. No range check
               // is made, so large sides can give a zero or negative width.
               set
               {
                    this.m_ConsoleWidth = m_ColumnWidth - value - m_ConsoleSideDistance2;
                    this.m_ConsoleSideDistance1 = value;

               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Console", DisplayNameId = "Item_CB_4.ConsoleSideDistance2",
     DescriptionId = "Item_CB_4.ConsoleSideDistance2.Help", CategoryOrder = 2),
PropertySvg(SvgId = "CB_4_O12"), TypeConverter(typeof(Converter_Dimension)), Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
PropertyOrder(12),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double ConsoleSideDistance2
          {
               get
               {
                    return this.m_ConsoleSideDistance2;
               }
               // Same rule as ConsoleSideDistance1 with the sides swapped. Changing ColumnWidth
               // afterwards does not recompute the width, because only these two setters apply the
               // rule.
               set
               {
                    this.m_ConsoleWidth = m_ColumnWidth - value - m_ConsoleSideDistance1;
                    this.m_ConsoleSideDistance2 = value;
               }
          }                                       
          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.CountOfCanals",
DescriptionId = "Item_CB_4.CountOfCanals.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_4_O13"),
PropertyOrder(13),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
          public eCountOfCanals CountOfCanals
          {
               get
               {
                    return this.m_CountOfCanals;
               }
               // The visibility of the canal groups is recomputed only when the count actually
               // changes.
               set
               {
                    if (m_CountOfCanals != value)
                    {
                         this.m_CountOfCanals = value;
                         this.Set_Visibility();
                    }
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.FixtureForTube",
     DescriptionId = "Item_CB_1.FixtureForTube.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_1_O13"),
PropertyOrder(14),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
ReadOnly(true)]
          public Input_Fixture Tube
          {
               get
               {
                    return m_Tube;
               }
               // ReadOnly(true) only stops editing in the grid, so this setter still accepts a
               // replacement fixture, including null, from code.
               set
               {
                    m_Tube = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.FixtureForReinfInTube",
     DescriptionId = "Item_CB_1.FixtureForReinfInTube.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_1_O13"),
PropertyOrder(15),
Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor)),
ReadOnly(true)]
          public Input_Fixture TubeReinf
          {
               get
               {
                    return m_TubeReinf;
               }
               set
               {
                    m_TubeReinf = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.HorizontalCanalDistanceToBeamEnd",
     DescriptionId = "Item_CB_4.HorizontalCanalDistanceToBeamEnd.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_4_O14"), TypeConverter(typeof(Converter_Dimension)),
PropertyOrder(16),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double HorizontalCanalDistanceToBeamEnd
          {
               get
               {
                    return this.m_HorizontalCanalDistanceToBeamEnd;
               }
               set
               {
                    this.m_HorizontalCanalDistanceToBeamEnd = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.CanalDistanceToBeamEdge1",
     DescriptionId = "Item_CB_4.CanalDistanceToBeamEdge1.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_4_O15"), TypeConverter(typeof(Converter_Dimension)),
PropertyOrder(17),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double CanalDistanceToBeamEdge1
          {
               get
               {
                    return this.m_CanalDistanceToBeamEdge1;
               }
               // Edge 2 is set to the rest of the beam width only when the new value fits within
               // the width (tolerance 0.000001). Example with width 300: edge 1 = 120 gives edge 2
               // = 180. Edge 1 = 350 is stored anyway and edge 2 keeps its old value, so the pair
               // no longer sums to the width.
               set
               {
                    if (value < m_BeamWidth + 0.000001)
                         this.m_CanalDistanceToBeamEdge2 = m_BeamWidth - value;

                    this.m_CanalDistanceToBeamEdge1 = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.CanalDistanceToBeamEdge2",
     DescriptionId = "Item_CB_4.CanalDistanceToBeamEdge2.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_4_O16"), TypeConverter(typeof(Converter_Dimension)),
PropertyOrder(18),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double CanalDistanceToBeamEdge2
          {
               get
               {
                    return this.m_CanalDistanceToBeamEdge2;
               }
               // The mirror of CanalDistanceToBeamEdge1: edge 1 takes the remainder when the new
               // edge 2 fits within the beam width, and the new value is stored in either case.
               set
               {
                    if (value < m_BeamWidth + 0.000001)
                         this.m_CanalDistanceToBeamEdge1 = m_BeamWidth - value;

                    this.m_CanalDistanceToBeamEdge2 = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.CanalDistanceToBeamEdge3",
          DescriptionId = "Item_CB_4.CanalDistanceToBeamEdge3.Help", CategoryOrder = 3),
     PropertySvg(SvgId = "CB_4_O17"), TypeConverter(typeof(Converter_Dimension)),
     PropertyOrder(19),
     PropertyDecPlaces(DecimalPlaces = 3)]
          public double CanalDistanceToBeamEdge3
          {
               get
               {
                    return this.m_CanalDistanceToBeamEdge3;
               }
               // Edge 4 absorbs the change while the axis distance stays fixed. Example with width
               // 300 and axis 100: edge 3 = 80 gives edge 4 = 300 − 100 − 80 = 120. If edge 3 plus
               // the axis exceeds the width, edge 4 is left unchanged but edge 3 is still stored.
               set
               {
                    if (value + CanalAxisDistance < m_BeamWidth + 0.000001)
                         this.m_CanalDistanceToBeamEdge4 = m_BeamWidth - CanalAxisDistance - value;

                    this.m_CanalDistanceToBeamEdge3 = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.CanalAxisDistance",
     DescriptionId = "Item_CB_4.CanalAxisDistance.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_4_O18"), TypeConverter(typeof(Converter_Dimension)),
PropertyOrder(20),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double CanalAxisDistance
          {
               get
               {
                    return this.m_CanalAxisDistance;
               }
               set
               {
                    // The guard checks whether the current outer edges fit the width. It does not
                    // check the new axis value. When the check fails, only the axis is stored and
                    // both edges stay as they are.
                    if (m_CanalDistanceToBeamEdge3 + m_CanalDistanceToBeamEdge4 < m_BeamWidth + 0.000001)
                    {
                         // Half of the change moves edge 3, and edge 4 then takes whatever remains
                         // of the width. Example with width 300, edge 3 at 100 and the axis going
                         // from 100 to 140: difference = 20, edge 3 becomes 80, edge 4 becomes
                         // 300 - 80 - 140 = 80.
                         double difference = (value - m_CanalAxisDistance) / 2;
                         this.m_CanalDistanceToBeamEdge3 -= difference;
                         this.m_CanalDistanceToBeamEdge4 = m_BeamWidth - m_CanalDistanceToBeamEdge3 - value;

                    }
                    // The axis field is written last, because the difference above is measured
                    // from its old value.
                    this.m_CanalAxisDistance = value;
               }
          }

          [GlobalizedProperty(CategoryId = "Item_CB_4.Canals", DisplayNameId = "Item_CB_4.CanalDistanceToBeamEdge4",
     DescriptionId = "Item_CB_4.CanalDistanceToBeamEdge4.Help", CategoryOrder = 3),
PropertySvg(SvgId = "CB_4_O19"), TypeConverter(typeof(Converter_Dimension)),
PropertyOrder(21),
PropertyDecPlaces(DecimalPlaces = 3)]
          public double CanalDistanceToBeamEdge4
          {
               get
               {
                    return this.m_CanalDistanceToBeamEdge4;
               }
               // The mirror of CanalDistanceToBeamEdge3: edge 3 takes the remainder after the axis
               // and the new edge 4, as long as the two fit within the beam width.
               set
               {
                    if (value + CanalAxisDistance < m_BeamWidth + 0.000001)
                         this.m_CanalDistanceToBeamEdge3 = m_BeamWidth - CanalAxisDistance - value;

                    this.m_CanalDistanceToBeamEdge4 = value;
               }
          }

          /// <summary>
          /// The defaults go into the fields rather than the properties, so no coupling runs here.
          /// For example, the console width stays 300 even though the column width and side
          /// distances (500, 50, 50) would give 400 if a side distance were set.
          /// </summary>
          public PrefabConnection_Item_CB_4()
          {
               m_ColumnWidth = 500;
               m_ColumnLength = 500;

               m_BeamHeight = 300;
               m_BeamWidth = 300;
               m_HorizontalGapColumn_Beam = 25;
               m_BeamCutHeight = 100;
               m_VertikalGapColumn_Binder = 25;
               m_VertikalGapColumn_Binder_InBeamCut = 25;
               m_SupportLength = 300;

               m_ConsoleCreate = true;
               m_ConsoleHeight = 300;
               m_ConsoleLength = 300;
               m_ConsoleWidth = 300;
               m_ConsoleVertikalChamfer = 100;
               m_ConsoleHorizontalChamfer = 100;
               m_ConsoleSideDistance1 = 50;
               m_ConsoleSideDistance2 = 50;
               m_CountOfCanals               = eCountOfCanals.one;
               // Both fixtures start as separate instances, so the tube and its reinforcement can
               // be changed independently.
               m_Tube                        = new Input_Fixture(1, 1);
               m_TubeReinf                   = new Input_Fixture(1, 1);
               m_HorizontalCanalDistanceToBeamEnd = 150;
               m_CanalDistanceToBeamEdge1    = 150;
               m_CanalDistanceToBeamEdge2    = 150;
               m_CanalDistanceToBeamEdge3    = 100;
               m_CanalAxisDistance           = 100;
               m_CanalDistanceToBeamEdge4    = 100;
               // The order matters: Set_Visibility indexes PropertyCommands by property name, so
               // the commands must be registered before it is called.
               AddPropertyCommands();
               AddValidationCommands();
               this.Set_Visibility();
          }

          /// <summary>
          /// Registers one command per property that the grid shows, keyed by the property name.
          /// Only ConsoleCreate and ConsoleWidth pass true as the third argument.
          /// </summary>
          private void AddPropertyCommands()
          {
               this.PropertyCommands.Add(new PropertyCommand("HorizontalGapColumn_Beam", true, false));
               this.PropertyCommands.Add(new PropertyCommand("BeamCutHeight ", true, false));
               this.PropertyCommands.Add(new PropertyCommand("VertikalGapColumn_Binder", true, false));
               this.PropertyCommands.Add(new PropertyCommand("VertikalGapColumn_Binder_InBeamCut", true, false));
               this.PropertyCommands.Add(new PropertyCommand("SupportLength", true, false));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleCreate", true, true));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleHeight", true, false));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleLength", true, false));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleWidth", true, true));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleVertikalChamfer", true, false));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleHorizontalChamfer", true, false));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleSideDistance1", true, false));
               this.PropertyCommands.Add(new PropertyCommand("ConsoleSideDistance2", true, false));

               this.PropertyCommands.Add(new PropertyCommand("CountOfCanals", true, false));
               this.PropertyCommands.Add(new PropertyCommand("Tube", true, false));
               this.PropertyCommands.Add(new PropertyCommand("TubeReinf", true, false));
               this.PropertyCommands.Add(new PropertyCommand("HorizontalCanalDistanceToBeamEnd", true, false));
               this.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge1", true, false));
               this.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge2", true, false));
               this.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge3", true, false));
               this.PropertyCommands.Add(new PropertyCommand("CanalAxisDistance", true, false));
               this.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge4", true, false));

          }

          /// <summary>
          /// Each validation receives a double, so it holds the field's value at construction time,
          /// not a live link to the field. The owner is passed as well so the check can reach the
          /// current state. ConsoleCreate, CountOfCanals and the two fixtures have no entry here.
          /// </summary>
          private void AddValidationCommands()
          {
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("HorizontalGapColumn_Beam", this.m_HorizontalGapColumn_Beam, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("BeamCutHeight", this.m_BeamCutHeight, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("VertikalGapColumn_Binder", this.m_VertikalGapColumn_Binder, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("VertikalGapColumn_Binder_InBeamCut", this.m_VertikalGapColumn_Binder_InBeamCut, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("SupportLength", this.m_SupportLength, this));

               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleHeight", this.m_ConsoleHeight, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleLength", this.m_ConsoleLength, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleWidth", this.m_ConsoleWidth, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleVertikalChamfer", this.m_ConsoleVertikalChamfer, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleHorizontalChamfer", this.m_ConsoleHorizontalChamfer, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleSideDistance1", this.m_ConsoleSideDistance1, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("ConsoleSideDistance2", this.m_ConsoleSideDistance2, this));
               
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("HorizontalCanalDistanceToBeamEnd", this.m_HorizontalCanalDistanceToBeamEnd, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("CanalDistanceToBeamEdge1", this.m_CanalDistanceToBeamEdge1, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("CanalDistanceToBeamEdge2", this.m_CanalDistanceToBeamEdge2, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("CanalDistanceToBeamEdge3", this.m_CanalDistanceToBeamEdge3, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("CanalAxisDistance", this.m_CanalAxisDistance, this));
               this.PropertyValidationCommands.Add(new ValueValidation_CB_4("CanalDistanceToBeamEdge4", this.m_CanalDistanceToBeamEdge4, this));
          }

          /// <summary>
          /// Each branch sets every property in its group explicitly, either true or false. This
          /// lets a later call fully override an earlier one whichever way the controlling value
          /// changed.
          /// </summary>
          private void Set_Visibility()
          {
               // Uses a tolerance rather than an exact zero, so a cut height that is negative or
               // only rounding noise also counts as no cut.
               if (this.m_BeamCutHeight < 0.000001)
               {
                    this.PropertyCommands["VertikalGapColumn_Binder_InBeamCut"].Visible = false;
               }
               else
               {
                    this.PropertyCommands["VertikalGapColumn_Binder_InBeamCut"].Visible = true;
               }

               // The console flag shows or hides the whole console group together. The flag itself
               // always stays visible.
               if (this.m_ConsoleCreate)
               {
                    this.PropertyCommands["ConsoleHeight"].Visible = true;
                    this.PropertyCommands["ConsoleLength"].Visible = true;
                    this.PropertyCommands["ConsoleWidth"].Visible = true;
                    this.PropertyCommands["ConsoleVertikalChamfer"].Visible = true;
                    this.PropertyCommands["ConsoleHorizontalChamfer"].Visible = true;
                    this.PropertyCommands["ConsoleSideDistance1"].Visible = true;
                    this.PropertyCommands["ConsoleSideDistance2"].Visible = true;
               }
               else
               {
                    this.PropertyCommands["ConsoleHeight"].Visible = false;
                    this.PropertyCommands["ConsoleLength"].Visible = false;
                    this.PropertyCommands["ConsoleWidth"].Visible = false;
                    this.PropertyCommands["ConsoleVertikalChamfer"].Visible = false;
                    this.PropertyCommands["ConsoleHorizontalChamfer"].Visible = false;
                    this.PropertyCommands["ConsoleSideDistance1"].Visible = false;
                    this.PropertyCommands["ConsoleSideDistance2"].Visible = false;
               }

               // One canal shows the single pair of edge distances. Two canals show the outer
               // edges and the axis distance instead.
               if (m_CountOfCanals == eCountOfCanals.one)
               {
                    this.PropertyCommands["Tube"].Visible = true;
                    this.PropertyCommands["TubeReinf"].Visible = true;
                    this.PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = true;
                    this.PropertyCommands["CanalDistanceToBeamEdge1"].Visible = true;
                    this.PropertyCommands["CanalDistanceToBeamEdge2"].Visible = true;
                    this.PropertyCommands["CanalDistanceToBeamEdge3"].Visible = false;
                    this.PropertyCommands["CanalAxisDistance"].Visible = false;
                    this.PropertyCommands["CanalDistanceToBeamEdge4"].Visible = false;

               }
               else
                    if (m_CountOfCanals == eCountOfCanals.two)
                    {
                         this.PropertyCommands["Tube"].Visible = true;
                         this.PropertyCommands["TubeReinf"].Visible = true;
                         this.PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = true;
                         this.PropertyCommands["CanalDistanceToBeamEdge1"].Visible = false;
                         this.PropertyCommands["CanalDistanceToBeamEdge2"].Visible = false;
                         this.PropertyCommands["CanalDistanceToBeamEdge3"].Visible = true;
                         this.PropertyCommands["CanalAxisDistance"].Visible = true;
                         this.PropertyCommands["CanalDistanceToBeamEdge4"].Visible = true;
                    }
                    else
                    {
                         // Any count other than one or two hides every canal input, including the
                         // two fixtures and the distance to the beam end.
                         this.PropertyCommands["Tube"].Visible = false;
                         this.PropertyCommands["TubeReinf"].Visible = false;
                         this.PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = false;
                         this.PropertyCommands["CanalDistanceToBeamEdge1"].Visible = false;
                         this.PropertyCommands["CanalDistanceToBeamEdge2"].Visible = false;
                         this.PropertyCommands["CanalDistanceToBeamEdge3"].Visible = false;
                         this.PropertyCommands["CanalAxisDistance"].Visible = false;
                         this.PropertyCommands["CanalDistanceToBeamEdge4"].Visible = false;
                    }
          }
     }
}
