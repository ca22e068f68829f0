/*
 * Holds the editable parameters of one prefab connection as a property-grid object: column, beam
 * and gap dimensions, an optional console, and one or two canals with their tubes. The constructor
 * first fills every field with a default. It then registers a property command for each grid
 * property and a validation command for each numeric grid property, and finally decides which
 * properties are visible. Several setters keep dependent values consistent, such as the two edge
 * distances of a single canal summing to the beam width, or the support length following the gap
 * in the beam cut. Visibility is recomputed when the beam cut height, the console switch or the
 * canal count changes, because Set_Visibility reads those three fields.
 */
using System;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using System.ComponentModel;
using Dormebex.TypeConverters;
using System.Windows.Forms;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Commands;
using Dormebex.FertigteileGUI.Controls.LabelReadonly;
using Dormebex.FertigteileGUI.Input_Einbauteil;
using Dormebex.DordaVik;

namespace Dormebex.PrefabConnection.PG_Data
{
    /// <summary>
    /// The PropertyGridClass that contains the options for the prefab connection "CB_1".
    /// </summary>
    [GlobalizedType(BaseName = "NP_PrefabConnection_StringTable")]
    public class PrefabConnection_Item_CB_1:PG_BaseClass
    {
        /// <summary>
        /// Column width. The console side-distance setters read it to derive the console width. It
        /// is hidden from the grid and has no property command.
        /// </summary>
        private double m_ColumnWidth;

        /// <summary>
        /// Column length. Its setter may shrink m_SupportLength so that the support fits on the
        /// column.
        /// </summary>
        private double m_ColumnLength;

        /// <summary>
        /// Beam height. Its setter bounds m_BeamCutHeight and a negative m_ColumnOverlapHeight.
        /// </summary>
        private double m_BeamHeight;

        /// <summary>
        /// Beam width. The four canal edge distances and the canal axis distance are laid out
        /// against it.
        /// </summary>
        private double m_BeamWidth;

        private double m_HorizontalGapColumn_Beam;

        /// <summary>
        /// Beam cut height. A value below 0.000001 counts as no cut and hides the in-cut gap
        /// property.
        /// </summary>
        private double m_BeamCutHeight;

        private double m_VertikalGapColumn_Binder;

        /// <summary>
        /// Gap inside the beam cut. Each change to it is added one-to-one to m_SupportLength.
        /// </summary>
        private double m_VertikalGapColumn_Binder_InBeamCut;

        /// <summary>
        /// Support length. It is set directly, and the ColumnLength and
        /// VertikalGapColumn_Binder_InBeamCut setters also adjust it.
        /// </summary>
        private double m_SupportLength;

        /// <summary>
        /// Column overlap height. It may be negative, in which case the BeamHeight setter keeps its
        /// magnitude no larger than the beam height.
        /// </summary>
        private double m_ColumnOverlapHeight;

        private double m_VertikalSideGapColumn_Binder1;

        private double m_VertikalSideGapColumn_Binder2;

        private double m_BeamSideDistance1;

        private double m_BeamSideDistance2;

        /// <summary>
        /// Console switch. When false, Set_Visibility hides all seven console dimensions and
        /// ColumnLength leaves the console length out of its support check.
        /// </summary>
        private bool m_ConsoleCreate;

        private double m_ConsoleHeight;

        private double m_ConsoleLength;

        /// <summary>
        /// Console width. It is recomputed from m_ColumnWidth and the two console side distances
        /// whenever either side distance is set.
        /// </summary>
        private double m_ConsoleWidth;

        private double m_ConsoleVertikalChamfer;

        private double m_ConsoleHorizontalChamfer;

        private double m_ConsoleSideDistance1;

        private double m_ConsoleSideDistance2;

        /// <summary>
        /// Canal count. Set_Visibility shows the single-canal edge pair for one, the two-canal
        /// layout for two, and hides all canal properties for any other value.
        /// </summary>
        private eCountOfCanals m_CountOfCanals;

        private Input_Fixture m_Tube;

        private Input_Fixture m_TubeReinf;

        private double m_HorizontalCanalDistanceToBeamEnd;

        /// <summary>
        /// With one canal, this field and m_CanalDistanceToBeamEdge2 are kept summing to
        /// m_BeamWidth by their setters.
        /// </summary>
        private double m_CanalDistanceToBeamEdge1;

        private double m_CanalDistanceToBeamEdge2;

        /// <summary>
        /// With two canals, this field, m_CanalAxisDistance and m_CanalDistanceToBeamEdge4 are kept
        /// summing to m_BeamWidth by their setters.
        /// </summary>
        private double m_CanalDistanceToBeamEdge3;

        private double m_CanalAxisDistance;

        private double m_CanalDistanceToBeamEdge4;
        
        
        #region Constructor

        /// <summary>
        /// The defaults form a consistent layout for a 300 wide beam. One canal gives edges of 150
        /// + 150 = 300, and two canals give 100 + 100 + 100 = 300.
        /// </summary>
        public PrefabConnection_Item_CB_1()
        {
            // Fields are assigned directly rather than through the properties, so no setter side
            // effects run during construction, such as visibility updates or derived distances.
            m_ColumnWidth = 500;
            m_ColumnLength = 500;
            m_BeamHeight = 1000;
            m_BeamWidth = 300;

            m_HorizontalGapColumn_Beam = 25;
            m_BeamCutHeight = 100;
            m_VertikalGapColumn_Binder = 25;
            m_VertikalGapColumn_Binder_InBeamCut = 25;
            m_SupportLength = 500;
            m_ColumnOverlapHeight = 100;
            m_VertikalSideGapColumn_Binder1 = 25;
            m_VertikalSideGapColumn_Binder2 = 25;
            m_BeamSideDistance1 = 100;
            m_BeamSideDistance2 = 100; 
           
            // The console defaults fit the default column, since 50 + 400 + 50 = 500, which is the
            // relation the side-distance setters enforce.
            m_ConsoleCreate = true;
            m_ConsoleHeight = 300;
            m_ConsoleLength = 300;
            m_ConsoleWidth = 400;
            m_ConsoleVertikalChamfer = 100;
            m_ConsoleHorizontalChamfer = 100;
            m_ConsoleSideDistance1 = 50;
            m_ConsoleSideDistance2 = 50;

            // With the default of one canal, only the single-canal edge distances are shown once
            // Set_Visibility runs.
            m_CountOfCanals = eCountOfCanals.one;
            m_Tube = new Input_Fixture(1, 1);
            m_TubeReinf = new Input_Fixture(1, 1);
            m_HorizontalCanalDistanceToBeamEnd = 350;
            m_CanalDistanceToBeamEdge1 = 150; 
            m_CanalDistanceToBeamEdge2 = 150; 
            m_CanalDistanceToBeamEdge3 = 100; 
            m_CanalAxisDistance = 100; 
            m_CanalDistanceToBeamEdge4 = 100;

          
            

            // The order of these three calls matters. Set_Visibility looks up entries that
            // AddPropertyCommands adds, and AddValidationCommands reads the field values assigned
            // above.
            AddPropertyCommands();
            AddValidationCommands();
            Set_Visibility();

        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Registers a property command for each grid property, keyed by the property name.
        /// Set_Visibility later fetches these entries by the same strings, so renaming a property
        /// means changing its string in both places. ColumnWidth, ColumnLength, BeamHeight and
        /// BeamWidth get no entry. BeamSideDistance1, BeamSideDistance2 and ConsoleWidth are the
        /// only entries whose third argument is true.
        /// </summary>
        private void AddPropertyCommands()
        {
           
            base.PropertyCommands.Add(new PropertyCommand("HorizontalGapColumn_Beam", true, false));
            base.PropertyCommands.Add(new PropertyCommand("BeamCutHeight ", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VertikalGapColumn_Binder", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VertikalGapColumn_Binder_InBeamCut", true, false));
            base.PropertyCommands.Add(new PropertyCommand("SupportLength", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ColumnOverlapHeight", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VertikalSideGapColumn_Binder1", true, false));
            base.PropertyCommands.Add(new PropertyCommand("VertikalSideGapColumn_Binder2", true, false));
            base.PropertyCommands.Add(new PropertyCommand("BeamSideDistance1", true, true));
            base.PropertyCommands.Add(new PropertyCommand("BeamSideDistance2", true, true));

            base.PropertyCommands.Add(new PropertyCommand("ConsoleCreate", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleHeight", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleLength", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleWidth", true, true));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleVertikalChamfer", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleHorizontalChamfer", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleSideDistance1", true, false));
            base.PropertyCommands.Add(new PropertyCommand("ConsoleSideDistance2", true, false));
            
            base.PropertyCommands.Add(new PropertyCommand("CountOfCanals", true, false));
            base.PropertyCommands.Add(new PropertyCommand("Tube", true, false));
            base.PropertyCommands.Add(new PropertyCommand("TubeReinf", true, false));
            base.PropertyCommands.Add(new PropertyCommand("HorizontalCanalDistanceToBeamEnd", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge1", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge2", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge3", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CanalAxisDistance", true, false));
            base.PropertyCommands.Add(new PropertyCommand("CanalDistanceToBeamEdge4", true, false));
            


        }

        /// <summary>
        /// Adds a validation command for each numeric grid property, passing the property name, the
        /// field's current value and this object. Because the constructor assigns the fields first,
        /// each command receives the default value. ConsoleCreate, CountOfCanals, Tube and
        /// TubeReinf get no validation command.
        /// </summary>
        private void AddValidationCommands()
        {
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("HorizontalGapColumn_Beam", m_HorizontalGapColumn_Beam, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("BeamCutHeight", m_BeamCutHeight, this));            
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("VertikalGapColumn_Binder", m_VertikalGapColumn_Binder, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("VertikalGapColumn_Binder_InBeamCut", m_VertikalGapColumn_Binder_InBeamCut, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("SupportLength", m_SupportLength, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ColumnOverlapHeight", m_ColumnOverlapHeight, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("VertikalSideGapColumn_Binder1", m_VertikalSideGapColumn_Binder1, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("VertikalSideGapColumn_Binder2", m_VertikalSideGapColumn_Binder2, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("BeamSideDistance1", m_BeamSideDistance1, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("BeamSideDistance2", m_BeamSideDistance2, this));

            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleHeight", m_ConsoleHeight, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleLength", m_ConsoleLength, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleWidth", m_ConsoleWidth, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleVertikalChamfer", m_ConsoleVertikalChamfer, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleHorizontalChamfer", m_ConsoleHorizontalChamfer, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleSideDistance1", m_ConsoleSideDistance1, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("ConsoleSideDistance2", m_ConsoleSideDistance2, this));
            

            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("HorizontalCanalDistanceToBeamEnd", m_HorizontalCanalDistanceToBeamEnd, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("CanalDistanceToBeamEdge1", m_CanalDistanceToBeamEdge1, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("CanalDistanceToBeamEdge2", m_CanalDistanceToBeamEdge2, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("CanalDistanceToBeamEdge3", m_CanalDistanceToBeamEdge3, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("CanalAxisDistance", m_CanalAxisDistance, this));
            base.PropertyValidationCommands.Add(new ValueValidation_CB_1("CanalDistanceToBeamEdge4", m_CanalDistanceToBeamEdge4, this));
            
        }

        /// <summary>
        /// Sets the Visible flag of the dependent property commands from three fields. It runs from
        /// the constructor and from the BeamCutHeight, ConsoleCreate and CountOfCanals setters.
        /// Every branch sets each affected flag explicitly, so the result depends only on the
        /// current state and not on earlier calls.
        /// </summary>
        private void Set_Visibility()
        {
            // The tolerance treats tiny floating-point remainders as zero. For example, a cut
            // height of 0.0000005 hides the in-cut gap, while 0.00001 shows it.
            if (m_BeamCutHeight < 0.000001)
                base.PropertyCommands["VertikalGapColumn_Binder_InBeamCut"].Visible = false;
            else
                base.PropertyCommands["VertikalGapColumn_Binder_InBeamCut"].Visible = true;

            // All seven console dimensions are shown or hidden together, while ConsoleCreate
            // itself stays visible.
            if (m_ConsoleCreate)
            {
                base.PropertyCommands["ConsoleHeight"].Visible = true;
                base.PropertyCommands["ConsoleLength"].Visible = true;
                base.PropertyCommands["ConsoleWidth"].Visible = true;
                base.PropertyCommands["ConsoleVertikalChamfer"].Visible = true;
                base.PropertyCommands["ConsoleHorizontalChamfer"].Visible = true;
                base.PropertyCommands["ConsoleSideDistance1"].Visible = true;
                base.PropertyCommands["ConsoleSideDistance2"].Visible = true;

            }
            else
            {
                base.PropertyCommands["ConsoleHeight"].Visible = false;
                base.PropertyCommands["ConsoleLength"].Visible = false;
                base.PropertyCommands["ConsoleWidth"].Visible = false;
                base.PropertyCommands["ConsoleVertikalChamfer"].Visible = false;
                base.PropertyCommands["ConsoleHorizontalChamfer"].Visible = false;
                base.PropertyCommands["ConsoleSideDistance1"].Visible = false;
                base.PropertyCommands["ConsoleSideDistance2"].Visible = false;
            }

            // With one canal, only edges 1 and 2 are shown. With two canals, edges 3 and 4 and the
            // axis distance are shown. The tube, the tube reinforcement and the distance to the
            // beam end are shown for both layouts.
            if (m_CountOfCanals == eCountOfCanals.one)
            {
                base.PropertyCommands["Tube"].Visible = true;
                base.PropertyCommands["TubeReinf"].Visible = true;
                base.PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = true;
                base.PropertyCommands["CanalDistanceToBeamEdge1"].Visible = true;
                base.PropertyCommands["CanalDistanceToBeamEdge2"].Visible = true;
                base.PropertyCommands["CanalDistanceToBeamEdge3"].Visible = false;
                base.PropertyCommands["CanalAxisDistance"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge4"].Visible = false;

            }
            else if (m_CountOfCanals == eCountOfCanals.two)
            {
                base.PropertyCommands["Tube"].Visible = true;
                base.PropertyCommands["TubeReinf"].Visible = true;
                base.PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = true;
                base.PropertyCommands["CanalDistanceToBeamEdge1"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge2"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge3"].Visible = true;
                base.PropertyCommands["CanalAxisDistance"].Visible = true;
                base.PropertyCommands["CanalDistanceToBeamEdge4"].Visible = true;
            }
            else
            {
                // Any other canal count hides every canal property except CountOfCanals itself.
                base.PropertyCommands["Tube"].Visible = false;
                base.PropertyCommands["TubeReinf"].Visible = false;
                base.PropertyCommands["HorizontalCanalDistanceToBeamEnd"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge1"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge2"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge3"].Visible = false;
                base.PropertyCommands["CanalAxisDistance"].Visible = false;
                base.PropertyCommands["CanalDistanceToBeamEdge4"].Visible = false;
            }

        }



        #endregion

        #region Public Properties

        /// <summary>
        /// Browsable(false) hides it from the grid. The setter only stores the value and does not
        /// recompute the console width.
        /// </summary>
        [ Browsable(false)]
        public double ColumnWidth
        {
            get
            {
                return m_ColumnWidth;
            }
            set
            {
                m_ColumnWidth = value;
            }
        }

        /// <summary>
        /// Hidden from the grid. The setter checks whether the part of the support on the column
        /// still fits the new column length. That part is the support length minus the in-cut gap
        /// plus the normal gap, minus the console length when a console exists.
        /// </summary>
        [Browsable(false)]
        public double ColumnLength 
        {
            get
            {
                return this.m_ColumnLength;
            }
            set
            {
                this.m_ColumnLength = value;

                // Converts the stored support length into that on-column length. With the defaults
                // this is 500 - 25 + 25 - 300 = 200.
                double supportLength = this.m_SupportLength - this.m_VertikalGapColumn_Binder_InBeamCut + this.m_VertikalGapColumn_Binder;
                if (m_ConsoleCreate == true)
                    supportLength -= this.m_ConsoleLength;
                // The 0.000001 margin avoids trimming when the two values are equal up to
                // rounding.
                if (supportLength > this.m_ColumnLength + 0.000001)
                {
                    // On overflow, the on-column length becomes half the column length and is
                    // converted back. With the defaults and a new column length of 150, 200 > 150,
                    // so the on-column length is 75 and m_SupportLength becomes 75 - 25 + 25 + 300
                    // = 375.
                    supportLength = this.m_ColumnLength / 2;
                    this.m_SupportLength = supportLength - m_VertikalGapColumn_Binder + m_VertikalGapColumn_Binder_InBeamCut;
                    if (m_ConsoleCreate == true)
                        this.m_SupportLength += m_ConsoleLength;
                }
                 
            }
        }

        /// <summary>
        /// Hidden from the grid. The setter keeps the beam cut, and any negative column overlap,
        /// within the new height.
        /// </summary>
        [Browsable(false)]
        public double BeamHeight
        {
            get
            {
                return m_BeamHeight;
            }
            set
            {
                this.m_BeamHeight = value;
                // Assigns through the BeamCutHeight property, so resetting it to 0 also reruns
                // Set_Visibility and hides the in-cut gap. For example, a height of 80 with a cut
                // of 100 resets the cut to 0.
                if (BeamCutHeight > this.m_BeamHeight + 0.000001)
                {
                   BeamCutHeight = 0; 
                }

                // Only a negative overlap is clamped. With height 1000, -1200 becomes -1000, while
                // -800 and any positive value stay unchanged.
                if (m_ColumnOverlapHeight < -0.000001)
                {
                    if ( System.Math.Abs(m_ColumnOverlapHeight) > ( m_BeamHeight + 0.000001))
                    {
                        m_ColumnOverlapHeight = -m_BeamHeight;
                    }
                }

            }
        }

       /// <summary>
       /// Hidden from the grid. Setting the width resets all five canal distances to an even split,
       /// replacing any values entered before.
       /// </summary>
       [ Browsable(false)]
        public double BeamWidth
       {
           get
           {
               return m_BeamWidth;
           }
           set
           {
               this.m_BeamWidth = value;

               // Places one canal in the middle. With width 300, edges 1 and 2 are 150 each. Edge
               // 2 is derived by subtraction, so the pair sums exactly to the width.
               this.m_CanalDistanceToBeamEdge1 = this.m_BeamWidth / 2;
               this.m_CanalDistanceToBeamEdge2 = this.m_BeamWidth - this.m_CanalDistanceToBeamEdge1;

               // Places two canals at the thirds. With width 300, edges 3 and 4 are 100 each and
               // the axis distance is 300 - 100 - 100 = 100.
               this.m_CanalDistanceToBeamEdge3 = this.m_BeamWidth / 3;
               this.m_CanalDistanceToBeamEdge4 = this.m_CanalDistanceToBeamEdge3;

               this.m_CanalAxisDistance = this.m_BeamWidth - this.m_CanalDistanceToBeamEdge3 - this.m_CanalDistanceToBeamEdge4;
           }
       }

        /// <summary>
        /// A plain stored dimension with no dependent values.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(0)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.HorizontalGapColumn_Beam", DescriptionId = "Item_CB_1.HorizontalGapColumn_Beam.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O1")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double HorizontalGapColumn_Beam
        {
            get
            {
                return m_HorizontalGapColumn_Beam;
            }
            set
            {
                m_HorizontalGapColumn_Beam = value;
            }
        }

       

        /// <summary>
        /// Changes to this value decide whether the in-cut gap property is shown.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.BeamCutHeight", DescriptionId = "Item_CB_1.BeamCutHeight.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O2")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double BeamCutHeight
        {
            get
            {
                return m_BeamCutHeight;
            }
            // Every assignment reruns Set_Visibility, even when the value is unchanged, because
            // the in-cut gap is shown only for a cut height of at least 0.000001.
            set
            {
                m_BeamCutHeight = value;
                Set_Visibility();
            }
        }

        /// <summary>
        /// Stored on its own. ColumnLength uses it in its support check, but changing it does not
        /// adjust m_SupportLength.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.VertikalGapColumn_Binder", DescriptionId = "Item_CB_1.VertikalGapColumn_Binder.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O3")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalGapColumn_Binder
        {
            get
            {
                return m_VertikalGapColumn_Binder;
            }
            set
            {
                m_VertikalGapColumn_Binder = value;
            }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.VertikalGapColumn_Binder_InBeamCut", DescriptionId = "Item_CB_1.VertikalGapColumn_Binder_InBeamCut.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O4")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalGapColumn_Binder_InBeamCut
        {
            get
            {
                return m_VertikalGapColumn_Binder_InBeamCut;
            }
            // The difference is computed before the field is overwritten and then added to the
            // support length, so the two move together. Going from 25 to 40 raises a support
            // length of 500 to 515, and going from 25 to 10 lowers it to 485.
            set
            {

                double diffVertikalGap = value - m_VertikalGapColumn_Binder_InBeamCut;
                m_SupportLength += diffVertikalGap;

                m_VertikalGapColumn_Binder_InBeamCut = value;
            }
        }

        /// <summary>
        /// Assigned directly. Unlike the column length, setting it triggers no check against the
        /// column length.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.SupportLength", DescriptionId = "Item_CB_1.SupportLength.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O5")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double SupportLength
        {
            get
            {
                return m_SupportLength;
            }
            set
            {
                m_SupportLength = value;
            }
        }

        /// <summary>
        /// Stored as given. Only the BeamHeight setter bounds a negative value.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.ColumnOverlapHeight", DescriptionId = "Item_CB_1.ColumnOverlapHeight.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O6")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ColumnOverlapHeight
        {
            get
            {
                return m_ColumnOverlapHeight;                
            }
            set
            {
                 m_ColumnOverlapHeight = value;
                
            }
        }

        /// <summary>
        /// Shares its display and help text ids with VertikalSideGapColumn_Binder2, and differs
        /// from it only in order and image id.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.VertikalSideGapColumn_Binder", DescriptionId = "Item_CB_1.VertikalSideGapColumn_Binder.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O7")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalSideGapColumn_Binder1
        {
            get
            {
                return m_VertikalSideGapColumn_Binder1;
            }
            set
            {
                m_VertikalSideGapColumn_Binder1 = value;
            }
        }

        
        
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.VertikalSideGapColumn_Binder", DescriptionId = "Item_CB_1.VertikalSideGapColumn_Binder.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O8")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double VertikalSideGapColumn_Binder2
        {
            get
            {
                return m_VertikalSideGapColumn_Binder2;
            }
            set
            {
                m_VertikalSideGapColumn_Binder2 = value;
            }
        }

        

        /// <summary>
        /// Shares its display and help text ids with BeamSideDistance2. Its property command is
        /// registered with true as the third argument.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(8)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.BeamSideDistance", DescriptionId = "Item_CB_1.BeamSideDistance.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O23")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double BeamSideDistance1
        {
            get
            {
                return m_BeamSideDistance1;
            }
            set
            {
                m_BeamSideDistance1 = value;
            }
        }


        /// <summary>
        /// Counterpart of BeamSideDistance1 with its own image id. It is stored without dependent
        /// values.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(9)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.GeneralGeometry", DisplayNameId = "Item_CB_1.BeamSideDistance", DescriptionId = "Item_CB_1.BeamSideDistance.Help", CategoryOrder = 1)]
        [PropertySvg(SvgId = "CB_1_O25")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double BeamSideDistance2
        {
            get
            {
                return m_BeamSideDistance2;
            }
            set
            {
                m_BeamSideDistance2 = value;
            }
        }


        /// <summary>
        /// Shown as a check box through its own converter and editor, and carries no image id.
        /// </summary>
        [PropertyOrder(10)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleCreate", DescriptionId = "Item_CB_1.ConsoleCreate.Help", CategoryOrder = 2)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ConsoleCreate
        {
            get
            {
                return m_ConsoleCreate;
            }
            // Visibility is recomputed only when the value actually changes, so assigning the same
            // value does nothing.
            set
            {
                if (m_ConsoleCreate != value)
                { 
                    m_ConsoleCreate = value;
                    Set_Visibility();
                }
            }
        }
        
        /// <summary>
        /// Hidden together with the other console dimensions when ConsoleCreate is false.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(11)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleHeight", DescriptionId = "Item_CB_1.ConsoleHeight.Help", CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_1_O9")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleHeight
        {
            get
            {
                return m_ConsoleHeight;
            }
            set
            {
                m_ConsoleHeight = value;
            }
        }

        /// <summary>
        /// Stored directly. ColumnLength subtracts it from the support length when a console is
        /// created.
        /// </summary>
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleLength", DescriptionId = "Item_CB_1.ConsoleLength.Help", CategoryOrder = 2)]
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(12)]
        [PropertySvg(SvgId = "CB_1_O10")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleLength
        {
            get
            {
                return m_ConsoleLength;
            }
            set
            {
                m_ConsoleLength = value;                
            }
        }

        /// <summary>
        /// Setting the width directly does not change the side distances. Until a side distance is
        /// set again, side distance 1 + width + side distance 2 may differ from ColumnWidth.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(13)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleWidth", DescriptionId = "Item_CB_1.ConsoleWidth.Help", CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_1_O11")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleWidth
        {
            get
            {
                return m_ConsoleWidth;
            }
            set
            {
                m_ConsoleWidth = value;
            }
        }

        /// <summary>
        /// A plain stored chamfer size, shown only while ConsoleCreate is true.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(14)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleVertikalChamfer", DescriptionId = "Item_CB_1.ConsoleVertikalChamfer.Help", CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_1_O12")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleVertikalChamfer
        {
            get
            {
                return m_ConsoleVertikalChamfer;
            }
            set
            {
                m_ConsoleVertikalChamfer = value;
            }
        }


        /// <summary>
        /// A plain stored chamfer size, shown only while ConsoleCreate is true.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(15)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleHorizontalChamfer", DescriptionId = "Item_CB_1.ConsoleHorizontalChamfer.Help", CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_1_O13")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleHorizontalChamfer
        {
            get
            {
                return m_ConsoleHorizontalChamfer;
            }
            set
            {
                m_ConsoleHorizontalChamfer = value;
            }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(16)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleSideDistance1", DescriptionId = "Item_CB_1.ConsoleSideDistance1.Help", CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_1_O14")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleSideDistance1
        {
            get
            {
                return m_ConsoleSideDistance1;
            }
            // The width takes whatever the column leaves after both side distances. With a column
            // of 500, side distance 2 at 50 and a new value of 80, the width becomes 500 - 80 - 50
            // = 370. The width is computed from value, so it does not depend on the order of these
            // two lines.
            set
            {
                m_ConsoleWidth = m_ColumnWidth - value - m_ConsoleSideDistance2;

                m_ConsoleSideDistance1 = value;
            }
        }

        
        
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(17)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Console", DisplayNameId = "Item_CB_1.ConsoleSideDistance2", DescriptionId = "Item_CB_1.ConsoleSideDistance2.Help", CategoryOrder = 2)]
        [PropertySvg(SvgId = "CB_1_O15")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_Dimension))]
        public double ConsoleSideDistance2
        {
            get
            {
                return m_ConsoleSideDistance2;
            }
            // Mirrors ConsoleSideDistance1. With a column of 500, side distance 1 at 50 and a new
            // value of 100, the width becomes 350.
            set
            {
                m_ConsoleWidth = m_ColumnWidth - value - m_ConsoleSideDistance1;

                m_ConsoleSideDistance2 = value;
            }
        }

        /// <summary>
        /// No type converter is attached, unlike the dimension properties.
        /// </summary>
        [PropertyOrder(18)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CountOfCanals", DescriptionId = "Item_CB_1.CountOfCanals.Help", CategoryOrder = 3)]
        [PropertySvg(SvgId = "CB_1_O16")]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public eCountOfCanals CountOfCanals
        {
            get
            {
                return m_CountOfCanals;
            }
            // As with ConsoleCreate, only a real change reruns Set_Visibility.
            set
            {
                if (m_CountOfCanals != value)
                { 
                    m_CountOfCanals = value;
                    Set_Visibility();
                }
            }
        }

        /// <summary>
        /// ReadOnly(true) makes it read-only in the grid, but the setter still lets code replace
        /// the fixture object. It shares its image id with CountOfCanals and TubeReinf.
        /// </summary>
        [PropertyOrder(19)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.FixtureForTube", DescriptionId = "Item_CB_1.FixtureForTube.Help", CategoryOrder = 3)]
        [PropertySvg(SvgId = "CB_1_O16")]
        [ReadOnly(true)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public Input_Fixture Tube
        {
            get
            {
                return m_Tube;
            }
            set
            {
                m_Tube = value;
            }
        }


        /// <summary>
        /// ReadOnly(true) makes it read-only in the grid. It is shown and hidden together with
        /// Tube.
        /// </summary>
        [PropertyOrder(20)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.FixtureForReinfInTube", DescriptionId = "Item_CB_1.FixtureForReinfInTube.Help", CategoryOrder = 3)]
        [PropertySvg(SvgId = "CB_1_O16")]
        [ReadOnly(true)]
        [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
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


        /// <summary>
        /// Shown for both one and two canals, and stored without dependent values.
        /// </summary>
        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(21)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.HorizontalCanalDistanceToBeamEnd", DescriptionId = "Item_CB_1.HorizontalCanalDistanceToBeamEnd.Help", CategoryOrder = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CB_1_O17")]
        public double HorizontalCanalDistanceToBeamEnd
        {
            get
            {
                return m_HorizontalCanalDistanceToBeamEnd;
            }
            set
            {
                m_HorizontalCanalDistanceToBeamEnd = value;
            }
        }


        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(22)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge1", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge1.Help", CategoryOrder = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CB_1_O18")]
        public double CanalDistanceToBeamEdge1
        {
            get
            {
                return m_CanalDistanceToBeamEdge1;
            }
            // Edge 2 takes the rest of the beam width, so after this setter the pair sums to
            // m_BeamWidth. Width 300 and value 100 give edge 2 = 200.
            set
            {
                m_CanalDistanceToBeamEdge2 = m_BeamWidth - value;
                m_CanalDistanceToBeamEdge1 = value;
            }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(23)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge2", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge2.Help", CategoryOrder = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CB_1_O19")]
        public double CanalDistanceToBeamEdge2
        {
            get
            {
                return m_CanalDistanceToBeamEdge2;
            }
            // Mirrors edge 1. Width 300 and value 120 give edge 1 = 180.
            set
            {
                m_CanalDistanceToBeamEdge1 = m_BeamWidth - value;
                m_CanalDistanceToBeamEdge2 = value;
            }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(24)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge3", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge3.Help", CategoryOrder = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CB_1_O20")]
        public double CanalDistanceToBeamEdge3
        {
            get
            {
                return m_CanalDistanceToBeamEdge3;
            }
            // The axis distance is kept and edge 4 absorbs the change. Width 300, axis 100 and
            // value 80 give edge 4 = 120.
            set
            {
                this.m_CanalDistanceToBeamEdge4 = m_BeamWidth - this.CanalAxisDistance - value;
                this.m_CanalDistanceToBeamEdge3 = value;
            }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(25)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalAxisDistance", DescriptionId = "Item_CB_1.CanalAxisDistance.Help", CategoryOrder = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CB_1_O21")]
        public double CanalAxisDistance
        {
            get
            {
                return m_CanalAxisDistance;
            }
            set
            {
                //Die Änderung des Achsabstands halbieren und je zur Hälfte auf die beiden Randabstände verteilen
                //z.B.: alter Wert: 100 - neuer Wert: 150 --> 50/2 = 25 --> CanalDistanceToBeamEdge3 - 25 (ein Teil der Lücke);
                //      alter Wert: 100 - neuer Wert: 70  --> 30/2 = 15 --> CanalDistanceToBeamEdge3 - (-15) (ein Teil der Lücke)
                double diffAxisDistanceOfCnals = (value - this.m_CanalAxisDistance) / 2;
                this.m_CanalDistanceToBeamEdge3 -= diffAxisDistanceOfCnals;
                // Edge 4 is recomputed from the width, so the three values still sum to it. With
                // width 300, edges of 100 and an axis change from 100 to 150, edge 3 becomes 75
                // and edge 4 becomes 300 - 75 - 150 = 75.
                this.m_CanalDistanceToBeamEdge4 = m_BeamWidth - this.m_CanalDistanceToBeamEdge3 - value;

                // Updated last because the difference above needs the old axis distance.
                this.m_CanalAxisDistance = value;
            }
        }

        [PropertyDecPlaces(DecimalPlaces = 3)]
        [PropertyOrder(26)]
        [GlobalizedProperty(CategoryId = "Item_CB_1.Canals", DisplayNameId = "Item_CB_1.CanalDistanceToBeamEdge4", DescriptionId = "Item_CB_1.CanalDistanceToBeamEdge4.Help", CategoryOrder = 3)]
        [TypeConverter(typeof(Converter_Dimension))]
        [PropertySvg(SvgId = "CB_1_O22")]
        public double CanalDistanceToBeamEdge4
        {
            get
            {
                return m_CanalDistanceToBeamEdge4;
            }
            // Mirrors edge 3: edge 3 absorbs the change while the axis distance is kept. Width
            // 300, axis 100 and value 60 give edge 3 = 140.
            set
            {
                this.m_CanalDistanceToBeamEdge3 = m_BeamWidth - this.CanalAxisDistance - value;
                this.m_CanalDistanceToBeamEdge4 = value;
            }
        }

        
        
        #endregion
    }
}
