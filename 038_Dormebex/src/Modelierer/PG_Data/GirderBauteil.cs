/*
 * Shows the dimensions of a girder component as editable property-grid entries and passes every
 * edit back to the model through events. GirderBauteil owns one Girder_Data record and exposes its
 * nine dimension fields as double properties. Each getter reads the matching field. Each setter
 * writes that field and may lock its grid entry, then raises OnPropertyGridViewRefresh when a
 * handler is attached, and finally raises __UpdateModifiedNOIObject with the create, set and
 * geometry flags switched on. Both constructors call AddBtnForProperty, which registers one
 * PropertyCommand per dimension under the property's own name. The setters and SetVisibility_L
 * look those entries up by that same name, so registration has to happen first and the keys have
 * to stay in step with the property names. Girder_Data is a plain holder of the nine values with
 * no checks of its own.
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
    /// Class for Girders
    /// </summary>
    [Dormebex.PropertyGrid.Attribut.GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
    public class GirderBauteil : BauteilBase
    {

        /// <summary>
        /// Raised by each dimension setter after the new value has been stored, and only when at
        /// least one handler is attached.
        /// </summary>
        public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;
        /// <summary>
        /// Dimension record owned by this instance; both constructors create a new one, so no two
        /// components share it through construction.
        /// </summary>
        private Girder_Data m_cs;

        /// <summary>
        /// Default Constructor
        /// </summary>
        public GirderBauteil()
            : base()
        {
            // Default girder: following the Girder_Data parameter order, this gives L = 6000, B =
            // 400 and HR = 600, while LM, LA, LE, BU, HF and HV start at 0.
            m_cs = new Girder_Data(6000, 0, 0, 0, 400, 0, 600, 0, 0);
            // Must run before any property is set, because every setter and SetVisibility_L index
            // PropertyCommands by property name and rely on the entries added here.
            AddBtnForProperty();
        }


        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="orig">Girder to copy the dimensions from</param>
        public GirderBauteil(GirderBauteil orig)
            : base()
        {
            // Copies the nine values one by one into a fresh record, so later edits on either
            // girder do not reach the other; nothing of orig is passed to the base constructor, so
            // only these dimensions are taken over.
            m_cs = new Girder_Data(orig.m_cs.m_cc_lengh,
                              orig.m_cs.m_cc_lengh_mitte,
                              orig.m_cs.m_cc_lengh_anfang,
                              orig.m_cs.m_cc_lengh_end,
                              orig.m_cs.m_cc_width,
                              orig.m_cs.m_cc_width_unten,
                              orig.m_cs.m_cc_hoehe_rand,
                              orig.m_cs.m_cc_hoehe_flansch,
                              orig.m_cs.m_cc_hoehe_vouten);
            // Registers the command entries for the copy as well, since the setters of this
            // instance look up their entries by name.
            AddBtnForProperty();
        }

        /// <summary>
        /// Brings the lock on L in line with the current input option: read-only for
        /// NP_TwoPoints_Input, editable for any other option. In this class it is the only code
        /// that sets ReadOnly of L back to false, because the L setter only ever sets it to true.
        /// </summary>
        public void SetVisibility_L()
        {
            if (Eingabevariante == InputOption.NP_TwoPoints_Input)
                PropertyCommands["L"].ReadOnly = true;
            else
                PropertyCommands["L"].ReadOnly = false;
        }

        //Anlegen
        [Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S1", SvgEditable = true)]
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_LAENGE", DescriptionId = "IDS_VAL_QS_GIRDER_LAENGE_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1100)]
        public double L
        {
            get
            {
                return m_cs.m_cc_lengh;
            }
            // Stores the new length before raising any event, so a handler that reads L back
            // through this object already sees the new value.
            set
            {
                m_cs.m_cc_lengh = value;

                // Two separate checks can lock L: InputType NP_SelectArchObject or input option
                // NP_TwoPoints_Input. Neither check unlocks it, so once L is locked it stays
                // locked until SetVisibility_L clears it.
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["L"].ReadOnly = true;

                if (Eingabevariante == InputOption.NP_TwoPoints_Input)
                    PropertyCommands["L"].ReadOnly = true;

                //Update only on Property Grid if is not Archobjekt edit

                if (OnPropertyGridViewRefresh != null)
                    OnPropertyGridViewRefresh();

                // All three flags are set to true on every edit, whichever dimension changed, and
                // the change is tagged with MasseType.NP_Masse; the same block recurs in each of
                // the nine setters.
                UpdateModifiedNOIObjectEventArgs aClass_Event = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
                aClass_Event.m_createObject = true;
                aClass_Event.m_setMasse = true;
                aClass_Event.m_changeGeometry = true;
                // Runs after the grid refresh handlers have returned, because C# events call their
                // handlers synchronously in this order.
                __UpdateModifiedNOIObject(this, aClass_Event);
            }

        }

        /// <summary>
        /// LM follows the same setter pattern as L but has no two-point lock, so only InputType
        /// NP_SelectArchObject can make it read-only; it sits at grid position 1101 with picture id
        /// S2.
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_LENGH_MITTE", DescriptionId = "IDS_VAL_QS_GIRDER_LENGH_MITTE_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1101),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S2", SvgEditable = true)]
        public double LM
        {
            get
            {
                return m_cs.m_cc_lengh_mitte;
            }
            set
            {
                // The field is written before the read-only check and the events, just as in L.
                m_cs.m_cc_lengh_mitte = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["LM"].ReadOnly = true;

                // The null test is needed because an event with no subscribers is null, and
                // invoking it would throw.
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
        /// LA is the third length value, at grid position 1102; its setter repeats the LM steps and
        /// locks its own "LA" entry.
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_LENGH_ANFANG", DescriptionId = "IDS_VAL_QS_GIRDER_LENGH_ANFANG_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1102),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S3", SvgEditable = true)]
        public double LA
        {
            get
            {
                return m_cs.m_cc_lengh_anfang;
            }
            set
            {
                m_cs.m_cc_lengh_anfang = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["LA"].ReadOnly = true;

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
        /// LE is the fourth length value, at grid position 1103, with the same setter steps as LM
        /// and its own "LE" lock.
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_LENGH_END", DescriptionId = "IDS_VAL_QS_GIRDER_LENGH_END_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1103),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S4", SvgEditable = true)]
        public double LE
        {
            get
            {
                return m_cs.m_cc_lengh_end;
            }
            set
            {
                m_cs.m_cc_lengh_end = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["LE"].ReadOnly = true;

                if (OnPropertyGridViewRefresh != null)
                    OnPropertyGridViewRefresh();

                UpdateModifiedNOIObjectEventArgs aClass_Event = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
                aClass_Event.m_createObject = true;
                aClass_Event.m_setMasse = true;
                aClass_Event.m_changeGeometry = true;
                __UpdateModifiedNOIObject(this, aClass_Event);
            }

        }

        //=================================
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_BREITE", DescriptionId = "IDS_VAL_QS_GIRDER_BREITE_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1104),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S5", SvgEditable = true)]
        public double B
        {
            // Width B, at grid position 1104; like L it is registered in AddBtnForProperty with
            // true as the second PropertyCommand argument, while the setter locks it only for
            // NP_SelectArchObject.
            get
            {
                return m_cs.m_cc_width;
            }
            set
            {
                // Defaults to 400 from the parameterless constructor.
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
        /// BU is the second width value, at grid position 1105, stored in m_cc_width_unten and
        /// starting at 0 for a new girder.
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_BREITE_UNTEN", DescriptionId = "IDS_VAL_QS_GIRDER_BREITE_UNTEN_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1105),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S6", SvgEditable = true)]
        public double BU
        {
            get
            {
                return m_cs.m_cc_width_unten;
            }
            set
            {
                m_cs.m_cc_width_unten = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["BU"].ReadOnly = true;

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
        /// HR is at grid position 1106; it is the only height value with a non-zero default (600).
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_HOEHE_RAND", DescriptionId = "IDS_VAL_QS_GIRDER_HOEHE_RAND_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1106),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S7", SvgEditable = true)]
        public double HR
        {
            get
            {
                return m_cs.m_cc_hoehe_rand;
            }
            set
            {
                m_cs.m_cc_hoehe_rand = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["HR"].ReadOnly = true;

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
        /// HF is at grid position 1107 with picture id S8, with the same write, lock, refresh and
        /// update sequence as the other dimensions.
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_HOEHE_FLANSCH", DescriptionId = "IDS_VAL_QS_GIRDER_HOEHE_FLANSCH_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1107),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S8", SvgEditable = true)]
        public double HF
        {
            get
            {
                return m_cs.m_cc_hoehe_flansch;
            }
            set
            {
                m_cs.m_cc_hoehe_flansch = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["HF"].ReadOnly = true;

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
        /// HV is the last dimension, at grid position 1108; after it, the grid continues with
        /// Hoehenbezug at 1500.
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_HOEHE_VOUTEN", DescriptionId = "IDS_VAL_QS_GIRDER_HOEHE_VOUTEN_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1108),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S9", SvgEditable = true)]
        public double HV
        {
            get
            {
                return m_cs.m_cc_hoehe_vouten;
            }
            set
            {
                // No clamping or relation to the other heights is enforced here; any double,
                // including zero or a negative value, is stored as given.
                m_cs.m_cc_hoehe_vouten = value;

                //Update only on Property Grid if is not Archobjekt edit
                if (InputType == InputFunctionType.NP_SelectArchObject)
                    PropertyCommands["HV"].ReadOnly = true;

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
        /// Height reference material
        /// </summary>
        [Browsable(true),
        Dormebex.PropertyGrid.Attribut.PropertyOrder(order: 1500),
        Dormebex.PropertyGrid.Attribut.GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_GIRDER_HOEHE", DescriptionId = "IDS_VAL_QS_GIRDER_HOEHE_DESC", CategoryOrder = 1),
        Dormebex.PropertyGrid.Attribut.PropertyDecPlaces(DecimalPlaces = 3),
        TypeConverter(typeof(Dormebex.SyvoLix.Converters.Hoehenbezug_Converter)),
        Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor)),
        Dormebex.PropertyGrid.Attribut.PropertySvg(SvgId = "S10", SvgEditable = true)]
        public override Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data Hoehenbezug
        {
            // Passes reads straight through to the base property; the override exists to attach
            // this class's grid attributes, which place it at position 1500 after the dimensions
            // and give it the Hoehenbezug_Converter and picture id S10.
            get
            {
                return base.Hoehenbezug;

            }
            set
            {
                // Unlike the dimension setters, this raises no refresh or update event of its own
                // here, and anything further is left to the base setter.
                base.Hoehenbezug = value;
            }
        }


        //======Methoden==================
        #region Überschreiben von Methoden
        public override void Attribut_Change_UG(object sender, Property_Edit_EventArgs e)
        {
            // Builds a start request whose text is looked up in the string table under
            // IDS_ARCH_GIRDER_AUSW, with MasseType.NP_None, and hands it to the base class; the
            // sender and e arguments are not used.
            StartInputFunctionEventArgs editEvent = new StartInputFunctionEventArgs(ModeliererStringTbl.GetString("IDS_ARCH_GIRDER_AUSW"), MasseType.NP_None);
            __StartInputFunction(this, editEvent);
        }

        //Anlegen der Titel und Icon UG für Property
        private void AddBtnForProperty()
        {

            // Each key must match a property name exactly, because the setters index
            // PropertyCommands with the same strings. L and B pass true as the second argument,
            // the other seven pass false, and all nine pass false as the third. Each constructor
            // calls this once per instance.
            PropertyCommands.Add(new PropertyCommand("L", true, false));
            PropertyCommands.Add(new PropertyCommand("LM", false, false));
            PropertyCommands.Add(new PropertyCommand("LA", false, false));
            PropertyCommands.Add(new PropertyCommand("LE", false, false));
            PropertyCommands.Add(new PropertyCommand("B", true, false));
            PropertyCommands.Add(new PropertyCommand("BU", false, false));
            PropertyCommands.Add(new PropertyCommand("HR", false, false));
            PropertyCommands.Add(new PropertyCommand("HF", false, false));
            PropertyCommands.Add(new PropertyCommand("HV", false, false));
        }
        #endregion
        /// <summary>
        /// Catch the points of the 3D model
        /// </summary>
        /// <returns>List of points in global 3D coordinates</returns>
        /// <remarks>This method is just for the line geometry and not for the face surface! </remarks>
        public override System.Collections.ArrayList GetGeometryPoints()
        {
            // Returns a new, empty list on every call, so this component contributes no line
            // points.
            System.Collections.ArrayList a_P = new System.Collections.ArrayList();
            return a_P;
        }

    }

    /// <summary>
    /// Class for the cross section of the girder
    /// </summary>
    internal class Girder_Data
    {
        /// <summary>
        /// Girder Länge
        /// </summary>
        public double m_cc_lengh;

        /// <summary>
        /// Girder Länge Mitte
        /// </summary>
        public double m_cc_lengh_mitte;

        /// <summary>
        /// Girder Länge Fuß
        /// </summary>
        public double m_cc_lengh_anfang;

        /// <summary>
        /// Girder Länge Kopf
        /// </summary>
        public double m_cc_lengh_end;

        /// <summary>
        /// Girder Breite
        /// </summary>
        public double m_cc_width;

        /// <summary>
        /// Girder Breite unten
        /// </summary>
        public double m_cc_width_unten;

        /// <summary>
        /// Girder Höhe Rand
        /// </summary>
        public double m_cc_hoehe_rand;

        /// <summary>
        /// Girder Höhe Flansch
        /// </summary>
        public double m_cc_hoehe_flansch;

        /// <summary>
        /// Girder Vouten Höhe
        /// </summary>
        public double m_cc_hoehe_vouten;

        /// <summary>
        /// Default Constructor
        /// </summary>
        public Girder_Data()
        {
            // Zeroes all nine dimensions; GirderBauteil in this file creates its record only
            // through the nine-argument constructor.
            this.m_cc_lengh = 0;
            this.m_cc_lengh_mitte = 0;
            this.m_cc_lengh_anfang = 0;
            this.m_cc_lengh_end = 0;

            this.m_cc_width = 0;
            this.m_cc_width_unten = 0;

            this.m_cc_hoehe_rand = 0;
            this.m_cc_hoehe_flansch = 0;
            this.m_cc_hoehe_vouten = 0;

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="lengh">Girder Länge</param>
        /// <param name="lengh_mitte">Girder Länge Mitte</param>
        /// <param name="lengh_anfang">Girder Länge Fuß</param>
        /// <param name="lengh_end">Girder Länge Kopf</param>
        /// <param name="width">Girder Breite</param>
        /// <param name="width_unten">Girder Breite unten</param>
        /// <param name="hoehe_rand">Girder Höhe Rand</param>
        /// <param name="hoehe_flansch">Girder Höhe Flansch</param>
        /// <param name="hoehe_vouten">Girder Vouten Höhe</param>
        public Girder_Data(double lengh, double lengh_mitte, double lengh_anfang, double lengh_end, double width, double width_unten, double hoehe_rand, double hoehe_flansch, double hoehe_vouten)
        {
            // Stores the arguments in parameter order without any range or sign check, so zero or
            // negative dimensions pass through unchanged; callers must keep the same order as the
            // fields, or values land in the wrong dimension.
            this.m_cc_lengh = lengh;
            this.m_cc_lengh_mitte = lengh_mitte;
            this.m_cc_lengh_anfang = lengh_anfang;
            this.m_cc_lengh_end = lengh_end;

            this.m_cc_width = width;
            this.m_cc_width_unten = width_unten;

            this.m_cc_hoehe_rand = hoehe_rand;
            this.m_cc_hoehe_flansch = hoehe_flansch;
            this.m_cc_hoehe_vouten = hoehe_vouten;

        }

    }
}
