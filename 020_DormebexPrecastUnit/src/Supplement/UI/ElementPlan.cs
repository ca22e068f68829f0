/*
 * Supplies property-grid data for choosing an element plan, one of its pages and a scale, using
 * native calls into clLayout2000.dll and values kept in NemAll_DataResource.
 * Converter_ElementplanName builds a dropdown of plan names from the native plan list, and its
 * subclasses each fix one filter code. ElementPlanProperties uses the must-select variant for Plan
 * and its nested page converter for Page. UpdateData(false) loads the fields from
 * NemAll_DataResource, the grid edits them, and UpdateData(true) checks plan, page and scale in
 * that order before writing them back. ElementPlan and ElementPlanStack each hold a properties
 * object and forward UpdateData to it.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;
using Dormebex.BeltaNo.KonverterBase;
using Dormebex.UITypeEditors;
using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrecastUnit.Supplement.UI
{
    /// <summary>
    /// Maps int plan keys to plan names for a grid dropdown. The pairs are built only in the
    /// constructor, so an existing instance does not pick up plans that appear in the native list
    /// later.
    /// </summary>
    public class Converter_ElementplanName : Converter_Int32String
    {
        /// <summary>
        /// Text shown for key 0 and for any negative key that the offset-based getPlan cannot
        /// resolve.
        /// </summary>
        private const string BAD_PLAN = "---";

        /// <summary>
        /// Never passed to the native library. initialise replaces it with FILTER_NO and adds the
        /// "---" entry only when no plan is accepted, so the user normally has to pick a real plan.
        /// </summary>
        public const int FILTER_NO_MUST_SELECT = -1;
        /// <summary>
        /// Every code from here on is passed unchanged as the filter argument of the index-based
        /// getPlan.
        /// </summary>
        public const int FILTER_NO = 0;
        public const int FILTER_HALF_FLOOR = 1;
        public const int FILTER_SOLID_FLOOR = 2;
        public const int FILTER_HOLLOW_PLANK_UNITS = 3;
        public const int FILTER_PRESTR_HOLLOW_CORE_ELEM = 4;
        public const int FILTER_TT_SLAB = 5;
        public const int FILTER_BUBBLE_SLAB = 6;
        public const int FILTER_STEEL_SECTION_SLAB = 7;
        public const int FILTER_DOUBLE_WALL = 8;
        public const int FILTER_SOLID_WALL = 9;
        public const int FILTER_STEEL_SECTION_WALL = 10;
        public const int FILTER_WALL_PANEL = 11;
        public const int FILTER_SPU_COLUMN = 12;
        public const int FILTER_SPU_FOUNDATION = 13;
        public const int FILTER_SPU_BEAM = 14;
        public const int FILTER_SPU_BINDER = 15;
        public const int FILTER_SPU_STAIR = 16;
        public const int FILTER_SPU_WALL = 17;
        public const int FILTER_SPU_SLAB = 18;
        public const int FILTER_SPU_OTHER = 19;

        /// <summary>
        /// Upper bound for the index loop in initialise, which asks for indices 0 to this count
        /// minus one.
        /// </summary>
        [DllImport("clLayout2000.dll", EntryPoint = "?getPlanCounts@@YAHXZ")]
        private static extern int getPlanCounts();

        /// <summary>
        /// Index-based lookup: it writes a name into lpString, and initialise uses the return value
        /// as the dropdown key, skipping the plan when it is zero or less.
        /// </summary>
        [DllImport("clLayout2000.dll", EntryPoint = "?getPlan@@YAHHHPADH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern int getPlan(int index, int filter, StringBuilder lpString, int nMaxCount);
        /// <summary>
        /// Offset-based lookup used by ConvertTo and IsValid. A zero return is treated as an
        /// unknown plan.
        /// </summary>
        [DllImport("clLayout2000.dll", EntryPoint = "?getPlan@@YAHHPADH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern int getPlan(int planOffset, StringBuilder lpString, int nMaxCount);

        /// <summary>
        /// Unfiltered list with the "---" entry first.
        /// </summary>
        public Converter_ElementplanName()
        {
            initialise(FILTER_NO);
        }

        public Converter_ElementplanName(int filter)
        {
            initialise(filter);
        }

        /// <summary>
        /// With a real filter, (0, "---") comes first and then the accepted plans. With
        /// FILTER_NO_MUST_SELECT and three plans, where one index returns 0, only the two accepted
        /// plans are listed; if none are accepted, the list is just (0, "---").
        /// </summary>
        private void initialise(int filter)
        {
            bool bError = false;
            if (filter != FILTER_NO_MUST_SELECT)
            {
                addPair(0, BAD_PLAN);
            }
            else
            {
                bError = true;
                filter = FILTER_NO;
            }
            int nPlanCount = getPlanCounts();
            int nAcceptedPlans = 0;
            for (int i = 0; i < nPlanCount; i++)
            {
                // A fresh 255-character buffer for each plan; its capacity is passed as nMaxCount
                // so the call receives the buffer size.
                StringBuilder sName = new StringBuilder();
                sName.Capacity = 255;
                int nOffset = getPlan(i, filter, sName, sName.Capacity);
                // Only positive returns become keys, so key 0 stays reserved for "---" and
                // negative keys never appear in the list.
                if (nOffset > 0)
                {
                    addPair(nOffset, sName.ToString());
                    nAcceptedPlans++;
                }
            }
            // Keeps the must-select list from ever being empty when the native library offers no
            // usable plan.
            if (bError && nAcceptedPlans == 0)
            {
                addPair(0, BAD_PLAN);
            }
        }

        /// <summary>
        /// Negative ints, such as the negated stored plan that ElementPlanProperties.UpdateData
        /// loads, are not among the keys built in initialise, so they are looked up directly by
        /// offset. Zero always shows "---", and positive values go to the base converter's pairs.
        /// </summary>
        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            //special handling for nemall interna
            if (destinationType == typeof(string) && value is int)
            {
                int nValue = (int)value;
                if (nValue < 0)
                {
                    StringBuilder sValue = new StringBuilder();
                    sValue.Capacity = 255;
                    int nOffset = getPlan(nValue, sValue, sValue.Capacity);
                    if (nOffset != 0)
                    {
                        return sValue.ToString();
                    }
                    return BAD_PLAN;
                }
                else if (nValue == 0)
                {
                    return BAD_PLAN;
                }
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

        /// <summary>
        /// Checks an int directly with the offset-based getPlan rather than against the pair list,
        /// so the filter plays no part. TypeConverter.IsValid(object) also ends up here with a null
        /// context, which is how UpdateData uses it.
        /// </summary>
        public override bool IsValid(ITypeDescriptorContext context, object value)
        {
            if (value is int)
            {
                StringBuilder sValue = new StringBuilder();
                sValue.Capacity = 255;
                int nOffset = getPlan((int)value, sValue, sValue.Capacity);
                return nOffset == 0 ? false : true;
            }
            return base.IsValid(context, value);
        }
    }

    /// <summary>
    /// Used on ElementPlanProperties.Plan. Like every subclass below, it only fixes a filter code,
    /// because a TypeConverter attribute creates the converter through a parameterless constructor.
    /// </summary>
    class Converter_ElementplanNameMustSelect : Converter_ElementplanName
    {
        public Converter_ElementplanNameMustSelect()
            : base(FILTER_NO_MUST_SELECT)
        {
        }
    }

    class Converter_ElementplanNameHalfFloor : Converter_ElementplanName
    {
        public Converter_ElementplanNameHalfFloor()
            : base(FILTER_HALF_FLOOR)
        {
        }
    }

    class Converter_ElementplanNameSolidFloor : Converter_ElementplanName
    {
        public Converter_ElementplanNameSolidFloor()
            : base(FILTER_SOLID_FLOOR)
        {
        }
    }

    class Converter_ElementplanNameHollowPlankUnits : Converter_ElementplanName
    {
        public Converter_ElementplanNameHollowPlankUnits()
            : base(FILTER_HOLLOW_PLANK_UNITS)
        {
        }
    }

    class Converter_ElementplanNamePrestrHollowCoreElem : Converter_ElementplanName
    {
        public Converter_ElementplanNamePrestrHollowCoreElem()
            : base(FILTER_PRESTR_HOLLOW_CORE_ELEM)
        {
        }
    }

    class Converter_ElementplanNameTTSlab : Converter_ElementplanName
    {
        public Converter_ElementplanNameTTSlab()
            : base(FILTER_TT_SLAB)
        {
        }
    }

    class Converter_ElementplanNameBubbleSlab : Converter_ElementplanName
    {
        public Converter_ElementplanNameBubbleSlab()
            : base(FILTER_BUBBLE_SLAB)
        {
        }
    }

    class Converter_ElementplanNameSteelSectionSlab : Converter_ElementplanName
    {
        public Converter_ElementplanNameSteelSectionSlab()
            : base(FILTER_STEEL_SECTION_SLAB)
        {
        }
    }

    class Converter_ElementplanNameDoubleWall : Converter_ElementplanName
    {
        public Converter_ElementplanNameDoubleWall()
            : base(FILTER_DOUBLE_WALL)
        {
        }
    }

    class Converter_ElementplanNameSolidWall : Converter_ElementplanName
    {
        public Converter_ElementplanNameSolidWall()
            : base(FILTER_SOLID_WALL)
        {
        }
    }

    class Converter_ElementplanNameSteelSectionWall : Converter_ElementplanName
    {
        public Converter_ElementplanNameSteelSectionWall()
            : base(FILTER_STEEL_SECTION_WALL)
        {
        }
    }

    class Converter_ElementplanNameWallPanel : Converter_ElementplanName
    {
        public Converter_ElementplanNameWallPanel()
            : base(FILTER_WALL_PANEL)
        {
        }
    }

    class Converter_ElementplanNameSpuColumn : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuColumn()
            : base(FILTER_SPU_COLUMN)
        {
        }
    }

    class Converter_ElementplanNameSpuFoundation : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuFoundation()
            : base(FILTER_SPU_FOUNDATION)
        {
        }
    }

    class Converter_ElementplanNameSpuBeam : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuBeam()
            : base(FILTER_SPU_BEAM)
        {
        }
    }

    class Converter_ElementplanNameSpuBinder : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuBinder()
            : base(FILTER_SPU_BINDER)
        {
        }
    }

    class Converter_ElementplanNameSpuStair : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuStair()
            : base(FILTER_SPU_STAIR)
        {
        }
    }

    class Converter_ElementplanNameSpuWall : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuWall()
            : base(FILTER_SPU_WALL)
        {
        }
    }

    class Converter_ElementplanNameSpuSlab : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuSlab()
            : base(FILTER_SPU_SLAB)
        {
        }
    }

    class Converter_ElementplanNameSpuOther : Converter_ElementplanName
    {
        public Converter_ElementplanNameSpuOther()
            : base(FILTER_SPU_OTHER)
        {
        }
    }

    /// <summary>
    /// Grid object that shows one ElementPlanProperties instance under the PLAN_SETTINGS name.
    /// </summary>
    public class ElementPlan : AllDataBaseClass, IDialogDataExchange
    {
        /// <summary>
        /// Created in the constructor and never replaced, so Properties always returns the same
        /// instance.
        /// </summary>
        private ElementPlanProperties m_Properties;

        public ElementPlan()
        {
            m_Properties = new ElementPlanProperties();
        }

        [Browsable(true)]
        [PropertyOrder(1)]
        [GlobalizedProperty(DisplayNameId = "PLAN_SETTINGS")]
        public ElementPlanProperties Properties
        {
            get
            {
                return m_Properties;
            }
        }

        /// <summary>
        /// The result is whatever the properties object reports, so a failed save check propagates
        /// unchanged.
        /// </summary>
        public bool UpdateData(bool bSaveAndValidate)
        {
            return m_Properties.UpdateData(bSaveAndValidate);
        }
    }

    [GlobalizedType(BaseName = "NemSupplementUI_StringTable")]
    public class ElementPlanProperties : PG_BaseClass, IDialogDataExchange
    {
        /// <summary>
        /// Keys into NemAll_DataResource, used with iqstwg_C_ and iqstwp_C_. The first holds the
        /// plan, and the second receives getActiveCatalogueMode() when a chosen plan is saved.
        /// </summary>
        private const int QSTW_ELEMENTPLAN_MANUELL_CATOFFSET = 462;
        private const int QSTW_ELEMENTPLAN_MANUELL_CATMODE = 522;

        /// <summary>
        /// Plan key. It is negative right after loading, because the stored value is negated, and
        /// positive after a pick from the dropdown.
        /// </summary>
        private int m_Plan;
        /// <summary>
        /// Page key from the plan's page list; 0 means no page.
        /// </summary>
        private int m_Sheet;
        private bool m_Automatic;
        /// <summary>
        /// Fixed scale, used only while m_Automatic is false. Values below 0.0005 count as unset.
        /// </summary>
        private double m_Fixed;

        [DllImport("clLayout2000.dll", EntryPoint = "?getPlanPageCount@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern int getPlanPageCount(int planOffset);
        [DllImport("clLayout2000.dll", EntryPoint = "?getPlanScaleFixed@@YANH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern double getPlanScaleFixed(int planOffset);
        [DllImport("clLayout2000.dll", EntryPoint = "?isPlanScaleAutomatic@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern int isPlanScaleAutomatic(int planOffset);
        [DllImport("clLayout2000.dll", EntryPoint = "?getPlanPage@@YAHHH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern int getPlanPage(int planOffset, int pageIndex);
        [DllImport("clLayout2000.dll", EntryPoint = "?getPlanPage@@YAHHHPADH@Z", CallingConvention = CallingConvention.Cdecl)]
        private static extern int getPlanPage(int planOffset, int pageIndex, StringBuilder lpString, int nMaxCount);
        [DllImport("clLayout2000.dll", EntryPoint = "?getActiveCatalogueMode@@YAHXZ")]
        private static extern int getActiveCatalogueMode();

        /// <summary>
        /// The command names must match the property names, because setReadOnlyCommands looks up
        /// "Fixed" by name and needs that command to exist before the first call.
        /// </summary>
        public ElementPlanProperties()
        {
            m_Plan = 0;
            m_Sheet = 0;
            m_Automatic = false;
            m_Fixed = 0;

            PropertyCommands.Add(new PropertyCommand("Plan", true, false));
            PropertyCommands.Add(new PropertyCommand("Page", true, false));
            PropertyCommands.Add(new PropertyCommand("Automatic", true, false));
            PropertyCommands.Add(new PropertyCommand("Fixed", true, false));

            // Attaches a validation command to Fixed that carries the limits 0.1 and 9999999.00.
            PropertyValidationCommands.Add(new PropertyValidationCommand("Fixed", true, 0.1, true, 9999999.00));
        }

        [GlobalizedProperty(CategoryId = "DISPLAY", CategoryOrder = 1, DisplayNameId = "PLAN", DescriptionId = "PLAN_DESCRIPTION")]
        [TypeConverter(typeof(Converter_ElementplanNameMustSelect))]
        [PropertyOrder(0)]
        public int Plan
        {
            get
            {
                return m_Plan;
            }
            // Picking a plan also resets the page to the plan's first page (0 when it has none)
            // and takes over its automatic flag. The fixed scale is copied only when it is above
            // 0.0005: if the plan returns 0, an earlier 50 stays 50. Setting Plan from code
            // triggers the same native calls.
            set
            {
                m_Plan = value;
                m_Sheet = getPlanPageCount(m_Plan) > 0 ? getPlanPage(m_Plan, 0) : 0;
                m_Automatic = isPlanScaleAutomatic(m_Plan) == 0 ? false : true;
                double dFixed;
                dFixed = getPlanScaleFixed(m_Plan);
                if (dFixed > 0.0005)
                    m_Fixed = dFixed;
                setReadOnlyCommands();
            }
        }

        [TypeConverter(typeof(Converter_PlanPageName))]
        [GlobalizedProperty(CategoryId = "DISPLAY", CategoryOrder = 1, DisplayNameId = "PAGE", DescriptionId = "PAGE_DESCRIPTION")]
        [PropertyOrder(1)]
        public int Page
        {
            get
            {
                return m_Sheet;
            }
            // Not checked here; UpdateData(true) validates the page against the current plan.
            set
            {
                m_Sheet = value;
            }
        }

        [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedProperty(CategoryId = "SCALE", CategoryOrder = 2, DisplayNameId = "SCALE_AUTOMATICALY", DescriptionId = "SCALE_AUTOMATICALY_DESCRIPTION")]
        [PropertyOrder(0)]
        public bool Automatic
        {
            get
            {
                return m_Automatic;
            }
            // Toggling this makes Fixed read-only or editable straight away.
            set
            {
                m_Automatic = value;
                setReadOnlyCommands();
            }
        }

        [TypeConverter(typeof(Fdouble))]
        [GlobalizedProperty(CategoryId = "SCALE", CategoryOrder = 2, DisplayNameId = "SCALE_FIXED", DescriptionId = "SCALE_FIXED_DESCRIPTION")]
        [PropertyOrder(1)]
        public double Fixed
        {
            get
            {
                return m_Fixed;
            }
            set
            {
                m_Fixed = value;
            }
        }

        //interface IDialogDataExchange
        public bool UpdateData(bool bSaveAndValidate)
        {
            // Load path. The fields are set directly rather than through the Plan setter, so page,
            // flag and scale come from the store instead of from the plan's defaults. The plan is
            // negated, which makes the plan converter's ConvertTo resolve it by offset.
            if (!bSaveAndValidate)
            {
                m_Plan = -NemAll_DataResource.iqstwg_C_(QSTW_ELEMENTPLAN_MANUELL_CATOFFSET);
                m_Sheet = NemAll_DataResource.iestwg_C_(219);
                m_Automatic = NemAll_DataResource.iestwg_C_(218) == 0 ? false : true;
                m_Fixed = NemAll_DataResource.restwg_C_(43);

                setReadOnlyCommands();

                return true;
            }
            else
            {
                // A temporary converter used only for its IsValid. Constructing it still runs the
                // native plan enumeration.
                Converter_ElementplanName converterPlanName = new Converter_ElementplanName();
                if (!converterPlanName.IsValid(m_Plan))
                {
                    return showErrorMessage(Dormebex.PrecastUnit.Supplement.UI.Resources.getString("IDS_SELECT_PLAN"));
                }
                // The page check is given m_Plan explicitly because no grid context exists here;
                // page 0 always fails.
                Converter_PlanPageName converterPlanPageName = new Converter_PlanPageName();
                if (!converterPlanPageName.IsValid(m_Plan, m_Sheet))
                {
                    return showErrorMessage(Dormebex.PrecastUnit.Supplement.UI.Resources.getString("IDS_SELECT_PAGE"));
                }
                // For example, Automatic false with Fixed 0 is rejected. When Automatic is true,
                // Fixed is not checked at all.
                if (!m_Automatic && m_Fixed < 0.0005)
                {
                    return showErrorMessage(Dormebex.PrecastUnit.Supplement.UI.Resources.getString("IDS_SET_SCALE"));
                }
                // A negative m_Plan, as left by the load path when no new plan was picked, is not
                // written back, so the stored value stays as it was. The catalogue mode is saved
                // only together with a newly chosen plan.
                if (m_Plan >= 0)
                {
                    NemAll_DataResource.iqstwp_C_(QSTW_ELEMENTPLAN_MANUELL_CATOFFSET, m_Plan);
                    NemAll_DataResource.iqstwp_C_(QSTW_ELEMENTPLAN_MANUELL_CATMODE, getActiveCatalogueMode());
                }
                // Page, flag and scale are written even when the plan is not.
                NemAll_DataResource.iestwp_C_(219, m_Sheet);
                NemAll_DataResource.iestwp_C_(218, m_Automatic ? 1 : 0);
                NemAll_DataResource.restwp_C_(43, m_Fixed);
                return true;
            }
        }

        //private functions
        private void setReadOnlyCommands()
        {
            PropertyCommands["Fixed"].ReadOnly = m_Automatic;
        }

        /// <summary>
        /// Always returns false, so each check in UpdateData can return its result directly as the
        /// failure.
        /// </summary>
        private bool showErrorMessage(String message)
        {
            string sTitle = Dormebex.PrecastUnit.Supplement.UI.Resources.getStringAlplan(3200589, "Elementplan", 1);
            MessageBox.Show(message, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
            return false;
        }

        /// <summary>
        /// Lists the pages of one plan. The pairs are rebuilt whenever it is asked about a plan
        /// other than the cached m_Plan; the plan comes from the grid's ElementPlanProperties
        /// instance or from the caller of IsValid(int, object).
        /// </summary>
        private class Converter_PlanPageName : Converter_Int32String
        {
            private const string BAD_PAGE = "---";

            /// <summary>
            /// Plan whose pages are currently loaded. It starts at 0 to match the initial (0,
            /// "---") pair, so asking about plan 0 never triggers a reload.
            /// </summary>
            private int m_Plan;
            public Converter_PlanPageName()
            {
                m_Plan = 0;
                addPair(0, BAD_PAGE);
            }

            /// <summary>
            /// Rebuilds first, so the dropdown shows the pages of the plan currently selected on
            /// the edited instance.
            /// </summary>
            public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
            {
                resetStandardValues(context);
                return base.GetStandardValues(context);
            }

            /// <summary>
            /// With no ElementPlanProperties instance in the context, the pairs of the last plan
            /// asked about are used unchanged.
            /// </summary>
            public override bool IsValid(ITypeDescriptorContext context, object value)
            {
                if (context != null && context.Instance is ElementPlanProperties)
                {
                    resetStandardValues(((ElementPlanProperties)context.Instance).Plan);
                    return base.IsValid(context, value);
                }
                resetStandardValues(context);
                return base.IsValid(context, value);
            }

            /// <summary>
            /// Page 0 is rejected before any lookup, so "---" never passes even though it is one of
            /// the pairs.
            /// </summary>
            public bool IsValid(int nPlan, object value)
            {
                if (value is int && (int)value == 0)
                {
                    return false;
                }
                resetStandardValues(nPlan);
                return base.IsValid(null, value);
            }

            public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
            {
                resetStandardValues(context);
                return base.ConvertFrom(context, culture, value);
            }

            /// <summary>
            /// IsValid(value) comes back in with a null context, so it checks against the pairs
            /// just rebuilt from this context. An invalid page displays as "---" instead of
            /// failing.
            /// </summary>
            public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destType)
            {
                resetStandardValues(context);
                if (!IsValid(value))
                {
                    return BAD_PAGE;
                }
                return base.ConvertTo(context, culture, value, destType);
            }

            private void resetStandardValues(ITypeDescriptorContext context)
            {
                if (context != null && context.Instance is ElementPlanProperties)
                {
                    resetStandardValues(((ElementPlanProperties)context.Instance).Plan);
                }
            }

            /// <summary>
            /// Example: moving to a plan with 3 pages whose getPlanPage returns 10, 0 and 12 leaves
            /// the pairs 10 and 12. A page count of zero or less gives only (0, "---"), and a plan
            /// whose pages are all rejected gives an empty list.
            /// </summary>
            private void resetStandardValues(int nPlan)
            {
                if (m_Plan != nPlan)
                {
                    resetPairs();
                    m_Plan = nPlan;
                    int nPageCount = getPlanPageCount(m_Plan);
                    if (nPageCount > 0)
                    {
                        for (int i = 0; i < nPageCount; i++)
                        {
                            StringBuilder sName = new StringBuilder();
                            sName.Capacity = 255;
                            int nOffset = getPlanPage(m_Plan, i, sName, sName.Capacity);
                            if (nOffset > 0)
                            {
                                addPair(nOffset, sName.ToString());
                            }
                        }
                    }
                    else
                    {
                        addPair(0, BAD_PAGE);
                    }
                }
            }
        }
    }

    /// <summary>
    /// Grid object that shows one ElementPlanStackProprties instance under the PLAN_SETTINGS_STACK
    /// name and forwards UpdateData to it.
    /// </summary>
    public class ElementPlanStack : AllDataBaseClass, IDialogDataExchange
    {
        /// <summary>
        /// Created in the constructor and never replaced.
        /// </summary>
        private ElementPlanStackProprties m_Properties;

        public ElementPlanStack()
        {
            m_Properties = new ElementPlanStackProprties();
        }

        [PropertyOrder(1)]
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "PLAN_SETTINGS_STACK")]
        public ElementPlanStackProprties Properties
        {
            get
            {
                return m_Properties;
            }
        }

        //interface IDialogDataExchange
        public bool UpdateData(bool bSaveAndValidate)
        {
            return m_Properties.UpdateData(bSaveAndValidate);
        }
    }
}
