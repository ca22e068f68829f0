/*
 * Validates a single numeric property edit from a property grid for a prefab connection. Each
 * validator is made for one property name and holds the data object, whose current values supply
 * the limits for cross-field checks. isValid first requires a boxed double, then applies the rules
 * for that property name. A failing rule records an error-message key, and on failure that key is
 * turned into text in the FailureArgs. clone produces a validator with the same name, default and
 * data object, and DefaultValue exposes the default given at construction.
 */
using System;
using System.Text;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrefabConnection.PG_Data
{
    /// <summary>
    /// One instance is bound to one property name, which selects the branch of the switch in
    /// isValid.
    /// </summary>
    class ValueValidation_CB_1 : CValidationCommand, IValidationCommand
    {
        /// <summary>
        /// Boxed and returned by DefaultValue; isValid never reads it.
        /// </summary>
        private double _defaultValue;
        /// <summary>
        /// Read during validation, so limits reflect the other properties' values at the moment of
        /// the edit, not at construction.
        /// </summary>
        private PrefabConnection_Item_CB_1 _dataclass;

        public ValueValidation_CB_1(String name, double defaultValue, PrefabConnection_Item_CB_1 dataclass)
            : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;
        }
        /// <summary>
        /// Copy constructor used by clone; it takes over the other instance's default and data
        /// fields.
        /// </summary>
        public ValueValidation_CB_1(ValueValidation_CB_1 mvv)
            : base(mvv)
        {
            _defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
        }

        /// <summary>
        /// Returns true when the value passes. On failure it sets args.Failure and args.Message and
        /// returns false; on success args is left untouched. Property names with no case fall
        /// through the switch and always pass.
        /// </summary>
        public virtual bool isValid(object value, FailureArgs args)
        {
            Boolean isValid = true;
            // Tolerance for every comparison, so rounding noise near a limit is not rejected:
            // -0.0000005 passes a "not negative" test because it is not below -0.000001.
            double EPS = 0.000001;
            // Holds the key of the most recent failing rule; when several rules fail, the last one
            // to run decides the message.
            String ErrorMessageKey = "";

            // Only an exact double passes, so a boxed int such as 5 is rejected. A null value
            // throws here because GetType is called on it.
            if (value.GetType() != typeof(double))
            {
                args.Failure = true;
                // Unlike rule failures, this message is literal text and not a string-table key.
                args.Message = "value is not Double";
                return false;
            }

            switch (_name)
            {
                #region Balkenauflage
                case "HorizontalGapColumn_Beam":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                    }
                    break;
                // Allowed range is 0 up to just under BeamHeight: with BeamHeight 400, 400 is
                // rejected and 399.99 passes.
                case "BeamCutHeight":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        // Breaking after the first failure keeps its key from being overwritten by
                        // a later check.
                        break;
                    }
                    if ((double)value > _dataclass.BeamHeight - EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10002";
                        isValid = false;
                    }
                    break;
                #endregion
                #region Bundelement
                case "VertikalGapColumn_Binder":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if (_dataclass.ConsoleCreate)
                    {
                        // The EPS inside the parentheses is subtracted, so this limit is slightly
                        // tighter than the plain sum. Example: ColumnLength 3000, SupportLength
                        // 300, InBeamCut 50, ConsoleLength 200 gives a limit of about 2950.
                        if ((double)value > _dataclass.ColumnLength - (_dataclass.SupportLength - _dataclass.VertikalGapColumn_Binder_InBeamCut - _dataclass.ConsoleLength + EPS))
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    else
                    {
                        // Without a console, ColumnLength 3000 and SupportLength 300 allow values
                        // up to 2700.
                        if ((double)value > _dataclass.ColumnLength - _dataclass.SupportLength + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    break;
                case "VertikalGapColumn_Binder_InBeamCut":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                    }
                    break;
                case "SupportLength":
                    // Compared against +EPS, so zero is rejected as well: the length must be
                    // strictly positive.
                    if ((double)value < EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10001";
                        isValid = false;
                    }
                    break;
                case "ColumnOverlapHeight":
                    // Only negative values are limited: their size may not exceed BeamHeight, so
                    // with BeamHeight 500, -400 passes and -600 fails.
                    if ((double)value < -EPS)
                    {
                        if (Math.Abs((double)value) > _dataclass.BeamHeight + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    //Enlarge ColumnHeight, no Error
                    break;
                // Negative values are rejected. The value may not exceed BeamSideDistance1.
                // Together with the other gap and the beam width it must fit inside ColumnWidth.
                case "VertikalSideGapColumn_Binder1":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if ((double)value > _dataclass.BeamSideDistance1 + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                        break;
                    }
                    // Example: ColumnWidth 400, BeamWidth 300, other gap 40 allows values up to
                    // 60.
                    if (((double)value + _dataclass.VertikalSideGapColumn_Binder2 + _dataclass.BeamWidth) > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Mirror of the Binder1 case, with the roles of the first and second side swapped.
                case "VertikalSideGapColumn_Binder2":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if ((double)value > _dataclass.BeamSideDistance2 + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                        break;
                    }
                    if (((double)value + _dataclass.VertikalSideGapColumn_Binder1 + _dataclass.BeamWidth) > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // A negative value records its key but does not break. Checking continues, and a
                // later failure replaces that key with the 10003 key.
                case "BeamSideDistance1":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                    }
                    // The side distance may not drop below the matching binder gap, which the
                    // Binder1 case in turn caps at this distance; the two rules keep the pair
                    // ordered.
                    if ((double)value < _dataclass.VertikalSideGapColumn_Binder1 - EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                        break;
                    }
                    // Beam width plus both side distances must fit in ColumnWidth.
                    if (((double)value + _dataclass.BeamSideDistance2 + _dataclass.BeamWidth) > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Mirror of BeamSideDistance1 for the second side, including the
                // continue-after-negative behaviour.
                case "BeamSideDistance2":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                    }
                    if ((double)value < _dataclass.VertikalSideGapColumn_Binder2 - EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                        break;
                    }
                    if (((double)value + _dataclass.BeamSideDistance1 + _dataclass.BeamWidth) > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                #endregion
                #region Consoleelement
                // Must be strictly positive and at least the vertical chamfer.
                // ConsoleVertikalChamfer is held to the reverse limit, so either edit keeps
                // chamfer ≤ height.
                case "ConsoleHeight":
                    if ((double)value < EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10001";
                        isValid = false;
                        break;
                    }
                    if ((double)value < _dataclass.ConsoleVertikalChamfer - EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Same pattern as ConsoleHeight, paired with the horizontal chamfer.
                case "ConsoleLength":
                    if ((double)value < EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10001";
                        isValid = false;
                        break;
                    }
                    if ((double)value < _dataclass.ConsoleHorizontalChamfer - EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // The console and both of its side distances must fit across ColumnWidth: with
                // ColumnWidth 400 and side distances 50 and 50, widths up to 300 pass.
                case "ConsoleWidth":
                    if ((double)value < EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10001";
                        isValid = false;
                        break;
                    }
                    if (((double)value + _dataclass.ConsoleSideDistance1 + _dataclass.ConsoleSideDistance2) > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Capped by the current ConsoleHeight, the counterpart of the ConsoleHeight rule.
                case "ConsoleVertikalChamfer":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if ((double)value > _dataclass.ConsoleHeight + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Capped by the current ConsoleLength, the counterpart of the ConsoleLength rule.
                case "ConsoleHorizontalChamfer":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if ((double)value > _dataclass.ConsoleLength + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // The two console side distances together may not exceed ColumnWidth.
                case "ConsoleSideDistance1":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    // With ColumnWidth 400 and ConsoleSideDistance2 150, values up to 250 pass.
                    if ((double)value + _dataclass.ConsoleSideDistance2 > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                        break;
                    }
                    double temp1 = _dataclass.ColumnWidth - (double)value - _dataclass.ConsoleSideDistance2;
                    if (((double)value + _dataclass.ConsoleSideDistance2 + temp1)
                        > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Mirror of ConsoleSideDistance1 for the second side.
                case "ConsoleSideDistance2":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if ((double)value + _dataclass.ConsoleSideDistance1 > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                        break;
                    }
                    double temp2 = _dataclass.ColumnWidth - (double)value - _dataclass.ConsoleSideDistance1;
                    if (((double)value + _dataclass.ConsoleSideDistance1 + temp2)
                        > _dataclass.ColumnWidth + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                #endregion
                #region Kanal
                // Limited to the support length minus the in-cut gap: SupportLength 300 and
                // InBeamCut 50 allow values up to 250.
                case "HorizontalCanalDistanceToBeamEnd":
                    if ((double)value < -EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10000";
                        isValid = false;
                        break;
                    }
                    if ((double)value > _dataclass.SupportLength - _dataclass.VertikalGapColumn_Binder_InBeamCut + EPS)
                    {
                        ErrorMessageKey = "ErrorMessage.10003";
                        isValid = false;
                    }
                    break;
                // Edges 1 and 2 are checked only when one channel is configured; with any other
                // channel count every value passes.
                case "CanalDistanceToBeamEdge1":
                    if (_dataclass.CountOfCanals == eCountOfCanals.one)
                    {
                        if ((double)value < -EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10000";
                            isValid = false;
                            break;
                        }
                        // With a single channel, the distance from one edge may reach the full
                        // BeamWidth.
                        if ((double)value > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                            break;
                        }
                        double temp4 = _dataclass.BeamWidth - (double)value;
                        if (((double)value + temp4) > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    break;
                // Negative values record a key without breaking, so the BeamWidth check below may
                // still run and replace it.
                case "CanalDistanceToBeamEdge2":
                    if (_dataclass.CountOfCanals == eCountOfCanals.one)
                    {
                        if ((double)value < -EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10000";
                            isValid = false;
                        }
                        if ((double)value > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                            break;
                        }
                        double temp5 = _dataclass.BeamWidth - (double)value;
                        if (((double)value + temp5) > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    break;
                // Edges 3 and 4 are checked only for two channels; the channel axis spacing is
                // added because both channels must fit within BeamWidth.
                case "CanalDistanceToBeamEdge3":
                    if (_dataclass.CountOfCanals == eCountOfCanals.two)
                    {
                        if ((double)value < -EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10000";
                            isValid = false;
                        }
                        // Example: BeamWidth 300 and CanalAxisDistance 100 allow edge distances up
                        // to 200.
                        if ((double)value + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                            break;
                        }
                        double temp5 = _dataclass.BeamWidth - _dataclass.CanalAxisDistance - (double)value;
                        if (((double)value + temp5 + _dataclass.CanalAxisDistance) > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    break;
                // Same rules as edge 3, applied to the fourth edge distance.
                case "CanalDistanceToBeamEdge4":
                    if (_dataclass.CountOfCanals == eCountOfCanals.two)
                    {
                        if ((double)value < -EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10000";
                            isValid = false;
                        }
                        if ((double)value + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                            break;
                        }
                        double temp6 = _dataclass.BeamWidth - _dataclass.CanalAxisDistance - (double)value;
                        if (((double)value + temp6 + _dataclass.CanalAxisDistance) > _dataclass.BeamWidth + EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    break;
                // Checked only for two channels: the new spacing is accepted when the shifted edge
                // distance and the remaining distance on the far side both stay non-negative.
                case "CanalAxisDistance":
                    if (_dataclass.CountOfCanals == eCountOfCanals.two)
                    {
                        if ((double)value < -EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10000";
                            isValid = false;
                            break;
                        }
                        // Half the change in axis spacing is taken as a shift of edge distance 3,
                        // as if both channels moved symmetrically. For example, going from 100 to
                        // 80 gives cad 10, so an edge distance of 50 becomes 60.
                        double cad = (_dataclass.CanalAxisDistance - (double)value) / 2;
                        // Shifted edge-3 distance after applying half of the change in spacing.
                        double cdtbe = _dataclass.CanalDistanceToBeamEdge3 + cad;
                        // Distance left on the far side after the shifted edge distance and the
                        // new spacing. Example: BeamWidth 300, edge 50, spacing 100 changed to 300
                        // gives cad -100 and cdtbe -50, so the edit is rejected.
                        double temp7 = _dataclass.BeamWidth - cdtbe - (double)value;
                        if (cdtbe < -EPS || temp7 < -EPS)
                        {
                            ErrorMessageKey = "ErrorMessage.10003";
                            isValid = false;
                        }
                    }
                    break;
                #endregion
            }


            // Every rule that fails sets isValid to false, so a single test here covers all
            // branches.
            if (isValid)
                return true;
            else
            {
                args.Failure = true;
                // The recorded key is looked up in the connection's string table to give the
                // message shown to the user.
                args.Message = TalmeNex.PrefabConnection_StringTable.GetString(ErrorMessageKey);
                return false;
            }
        }

        /// <summary>
        /// Built through the copy constructor, so the clone checks the same property against the
        /// same data object and default.
        /// </summary>
        public virtual IValidationCommand clone()
        {
            return new ValueValidation_CB_1(this);
        }

        /// <summary>
        /// The getter returns the constructor's default as a boxed double; anything assigned
        /// through the setter is discarded.
        /// </summary>
        public virtual Object DefaultValue
        {
            get { return _defaultValue ; }
            set {  }
        }
    }
}
