/*
 * Shows a tie beam's length and width as property-grid entries and reports each edit to the model
 * through events. TieBeamBauteil owns one CrossSection_Beam record, and L and B read and write its
 * two fields. Each setter stores the value and may lock its grid entry, then raises
 * OnPropertyGridViewRefresh when a handler is attached, and finally raises
 * __UpdateModifiedNOIObject with the create, set and geometry flags on. Both constructors call
 * AddBtnForProperty, which registers the "L" and "B" command entries that the setters and
 * SetVisibility_L look up by name.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Text;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.PropertyGrid.Commands;
using Dormebex.UITypeEditors;

using Dormebex.Modelierer.StringTables;

namespace Dormebex.Modelierer.PG_Data
{
    /// <summary>
    /// Class for tie beams
    /// </summary>
    [Dormebex.PropertyGrid.Attribut.GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
    public class TieBeamBauteil : BauteilBase
    {
        public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;
        /// <summary>
        /// Two-value record owned by this instance and created anew in each constructor.
        /// </summary>
        private CrossSection_Beam m_cs;

        /// <summary>
        /// Default Constructor
        /// </summary>
        public TieBeamBauteil()
            : base()
        {
            // Default beam: length 4000 and width 300.
            m_cs = new CrossSection_Beam(4000, 300);
            AddBtnForProperty();
        }

        public TieBeamBauteil(TieBeamBauteil orig)
            : base()
        {
            // Copies both values into a new record, so the copy and orig can be edited
            // independently; nothing else is taken from orig.
            m_cs = new CrossSection_Beam(orig.m_cs.m_cc_lengh,
                                         orig.m_cs.m_cc_width);
            AddBtnForProperty();
        }

        /// <summary>
        /// Same rule as for the girder: L is read-only for NP_TwoPoints_Input and editable
        /// otherwise, and it is the only code here that clears the lock that the L setter sets.
        /// </summary>
        public void SetVisibility_L()
        {
            if (Eingabevariante == InputOption.NP_TwoPoints_Input)
                PropertyCommands["L"].ReadOnly = true;
            else
                PropertyCommands["L"].ReadOnly = false;
        }

        //Anlegen

        [Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S2", SvgEditable = true)]
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1100),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_BALKEN_LAENGE", DescriptionId = "IDS_VAL_QS_BALKEN_LAENGE_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
        public double L
        {
            get
            {
                return m_cs.m_cc_lengh;
            }
            set
            {
                // The value is stored before the lock checks and events, so handlers see the new
                // length.
                m_cs.m_cc_lengh = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["L"].ReadOnly = true;

                // A second, independent lock on L: two-point input makes it read-only even when
                // InputType is not NP_SelectArchObject.
                if (Eingabevariante == InputOption.NP_TwoPoints_Input)
                    PropertyCommands["L"].ReadOnly = true;

                if (OnPropertyGridViewRefresh != null)
                    OnPropertyGridViewRefresh();

                // Every length edit requests create, set and geometry updates together.
                UpdateModifiedNOIObjectEventArgs aClass_Event = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
                aClass_Event.m_createObject = true;
                aClass_Event.m_setMasse = true;
                aClass_Event.m_changeGeometry = true;
                __UpdateModifiedNOIObject(this, aClass_Event);
            }

        }

        //=======B=============================
        [Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S1", SvgEditable = true)]
        [Browsable(true),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
        [Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1101),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_BALKEN_BREITE", DescriptionId = "IDS_VAL_QS_BALKEN_BREITE_DESC", CategoryOrder = 1)]
        public double B
        {
            get
            {
                return m_cs.m_cc_width;
            }
            set
            {
                // B has only the NP_SelectArchObject lock and no two-point lock, but otherwise
                // follows the same steps as L.
                m_cs.m_cc_width = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["B"].ReadOnly = true;

                if (OnPropertyGridViewRefresh != null)
                    OnPropertyGridViewRefresh();

                UpdateModifiedNOIObjectEventArgs aClass_Event = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
                aClass_Event.m_createObject = true;
                aClass_Event.m_setMasse = true;
                aClass_Event.m_changeGeometry = true;
                __UpdateModifiedNOIObject(this, aClass_Event);
            }

        }


        /// <summary>
        /// Pass-through override that exists for its attributes: grid position 1500 puts it after L
        /// (1100) and B (1101), and it uses picture id S3.
        /// </summary>
        [Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S3", SvgEditable = true)]
        [Browsable(true),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1500),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_BALKEN_HOEHE", DescriptionId = "IDS_VAL_QS_BALKEN_HOEHE_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.SyvoLix.Converters.Hoehenbezug_Converter))]
        public override Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data Hoehenbezug
        {
            get
            {
                return base.Hoehenbezug;

            }
            set
            {
                base.Hoehenbezug = value;
            }
        }

        //======Methoden==================
        #region Überschreiben von Methoden
        public override void Attribut_Change_UG(object sender, Property_Edit_EventArgs e)
        {
            
            // Uses the string table key IDS_ARCH_TIEBEAM_AUSW and MasseType.NP_None; the sender
            // and e arguments are ignored.
            StartInputFunctionEventArgs editEvent = new StartInputFunctionEventArgs(ModeliererStringTbl.GetString("IDS_ARCH_TIEBEAM_AUSW"), MasseType.NP_None);
            __StartInputFunction(this, editEvent);
        }

        //Anlegen der Titel und Icon UG für Property
        private void AddBtnForProperty()
        {

            // Keys must equal the property names used by the setters; both entries pass true as
            // the second argument and false as the third.
            PropertyCommands.Add(new PropertyCommand("L", true, false));
            PropertyCommands.Add(new PropertyCommand("B", true, false));
        }
        #endregion

        /// <summary>
        /// Catch the points of the 3D model
        /// </summary>
        /// <returns>List of points in global 3D coordinates</returns>
        /// <remarks>This method is just for the line geometry and not for the face surface! </remarks>
        public override System.Collections.ArrayList GetGeometryPoints()
        {
            // Always returns a new, empty list, so no line points come from this component.
            System.Collections.ArrayList a_P = new System.Collections.ArrayList();
            return a_P;
        }



    }

    /// <summary>
    /// Class for the cross section of the beam
    /// </summary>
    internal class CrossSection_Beam
    {
        /// <summary>
        /// Beam length
        /// </summary>
        public double m_cc_lengh;

        /// <summary>
        /// Beam width
        /// </summary>
        public double m_cc_width;

        /// <summary>
        /// Default Constructor
        /// </summary>
        public CrossSection_Beam()
        {
            // Zeroes both values; TieBeamBauteil itself always uses the two-argument constructor.
            this.m_cc_lengh = 0;
            this.m_cc_width = 0;
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="lengh">Beam length</param>
        /// <param name="width">Beam width</param>
        public CrossSection_Beam(double lengh, double width)
        {
            // Stores length and width as given, with no checks on zero or negative input.
            this.m_cc_lengh = lengh;
            this.m_cc_width = width;
        }

    }
}
