/*
 * Checks one proposed double for a property of a prefab connection item, choosing the rule by the
 * command's inherited _name and measuring the value against fixed limits and against the item's
 * other current dimensions. A property grid calls isValid with the new value. On rejection the
 * method sets Failure on the FailureArgs and stores a message looked up by key in a string table.
 * The item is held by reference and read on every call, so the limits follow whatever the item
 * holds at that moment, and a clone shares the same item. Every comparison carries a tolerance of
 * one millionth so that rounding noise does not trip a limit.
 */
using System;

namespace Dormebex.PrefabConnection.PG_Data
{
    class ValueValidation_CB_2 : Dormebex.PropertyGrid.Commands.CValidationCommand, Dormebex.PropertyGrid.Commands.IValidationCommand
    {
        /// <summary>
        /// Boxed and returned by DefaultValue; it takes no part in validation.
        /// </summary>
        private double _defaultValue;

        /// <summary>
        /// The item whose other dimensions bound the value. It is only read here, at the moment
        /// isValid runs, never written.
        /// </summary>
        private PrefabConnection_Item_CB_2 _dataclass;

        /// <summary>
        /// The name goes to the base class, and isValid dispatches on the inherited _name, so it
        /// must match one of the case labels exactly for any rule to apply.
        /// </summary>
        public ValueValidation_CB_2(string name, double defaultValue, PrefabConnection_Item_CB_2 dataclass)
            : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;
        }

        /// <summary>
        /// Copies the default and the reference to the same item rather than the item itself, so
        /// the original and the copy validate against the same live data.
        /// </summary>
        public ValueValidation_CB_2(ValueValidation_CB_2 mvv)
            : base(mvv)
        {
            _defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
        }

        #region IValidationCommand Members

        /// <summary>
        /// Built through the copy constructor, so the clone keeps this command's name, default and
        /// item.
        /// </summary>
        public virtual Dormebex.PropertyGrid.Commands.IValidationCommand clone()
        {
            return new ValueValidation_CB_2(this);
        }

        /// <summary>
        /// The getter boxes the stored double. The setter discards whatever is assigned, so the
        /// default fixed at construction stays in force.
        /// </summary>
        public virtual object DefaultValue
        {
            get
            {
                return _defaultValue;
            }
            set
            {
            }
        }

        /// <summary>
        /// Returns true and leaves args untouched when the value passes. Otherwise it sets
        /// args.Failure, fills args.Message and returns false. Only an exact boxed Double is
        /// accepted, so a boxed int or float is rejected with a fixed English text that does not go
        /// through the string table.
        /// </summary>
        public virtual bool isValid(object value, Dormebex.PropertyGrid.Commands.FailureArgs args)
        {
            bool valid = true;
            // Tolerance for every bound: a value of -0.0000005 passes a "< -Precision" test, so
            // tiny negative rounding results count as zero.
            const double Precision = 0.000001;
            // Holds a string-table key. Each failing check overwrites it, so the last failing
            // check in a case decides which key is reported.
            string message = "";

            if (value.GetType() != typeof(Double))
            {
                args.Failure = true;
                args.Message = "value is not Double";
                return false;
            }

            // Names that match no case fall through with valid still true, so any double is
            // accepted for them.
            switch (_name)
            {
                // The only rule here is that the gap is not negative. There is no upper bound.
                case "HorizontalGapColumn_Beam":
                    {
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        break;
                    }
                // Gap plus SupportLength must fit within ColumnLength: with ColumnLength 500 and
                // SupportLength 300, the gap may be up to 200.
                case "VertikalGapColumn_Binder":
                    {
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        else
                        {
                            if ((double)value > _dataclass.ColumnLength-_dataclass.SupportLength+Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                        }
                        break;
                    }
                // Must be strictly positive, since zero fails with key 10001. It also mirrors the
                // gap rule: with ColumnLength 500 and a gap of 150, the support may be up to 350.
                case "SupportLength":
                    {
                        if ((double)value < Precision)
                        {
                            message = "ErrorMessage.10001";
                            valid = false;
                        }
                        else
                        {
                            if ((double)value > _dataclass.ColumnLength - _dataclass.VertikalGapColumn_Binder + Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                        }
                        break;
                    }
                // Bounded twice: by SideDistanceBeamColumn1, and by the total width. With
                // ColumnWidth 400, BeamWidth 300 and Binder2 30, Binder1 may be up to 70.
                case "VertikalSideGapColumn_Binder1":
                    {
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        else
                        {
                            if ((double)value > _dataclass.SideDistanceBeamColumn1+Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                            else
                            {
                                if (((double)value + _dataclass.VertikalSideGapColumn_Binder2 + _dataclass.BeamWidth) > (_dataclass.ColumnWidth+Precision))
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                            }
                        }
                        break;
                    }
                // Mirror of the Binder1 rule, checked against side distance 2 and against Binder1
                // in the width sum.
                case "VertikalSideGapColumn_Binder2":
                    {
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        else
                        {
                            if ((double)value > _dataclass.SideDistanceBeamColumn2 + Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                            else
                            {
                                if (((double)value + _dataclass.VertikalSideGapColumn_Binder1 + _dataclass.BeamWidth) > (_dataclass.ColumnWidth+Precision))
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                            }
                        }
                        break;
                    }
                // Non-negative values of any size pass. A negative value passes as long as its
                // size does not exceed BeamHeight, so with BeamHeight 600, -600 passes and -601
                // fails with key 10003.
                case "ColumnOverlapHeight":
                    {
                        if ((double)value < -Precision)
                        {
                            if (Math.Abs((double)value) > _dataclass.BeamHeight + Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                        }
                        break;
                    }
                // The negative check is not chained to what follows. A negative value goes on to
                // the later checks and can end with key 10003 instead of 10000.
                case "SideDistanceBeamColumn1":
                    {
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        // Must be at least Binder1, and side 1 plus side 2 plus BeamWidth must not
                        // exceed ColumnWidth: with ColumnWidth 400, BeamWidth 300 and side 2 at
                        // 40, side 1 may be up to 60.
                        if ((double)value < (_dataclass.VertikalSideGapColumn_Binder1-Precision))
                        {
                            message = "ErrorMessage.10003";
                            valid = false;
                        }
                        else
                        {
                            if (((double)value + _dataclass.SideDistanceBeamColumn2+_dataclass.BeamWidth) > _dataclass.ColumnWidth+Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                        }
                        break;
                    }
                // Mirror of the side 1 rule, checked against Binder2 and against side distance 1
                // in the width sum.
                case "SideDistanceBeamColumn2":
                    {
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        if ((double)value < (_dataclass.VertikalSideGapColumn_Binder2-Precision))
                        {
                            message = "ErrorMessage.10003";
                            valid = false;
                        }
                        else
                        {
                            if (((double)value + _dataclass.SideDistanceBeamColumn1+_dataclass.BeamWidth) > (_dataclass.ColumnWidth+Precision))
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                        }
                        break;
                    }
                // Must lie between zero and the item's current SupportLength.
                case "HorizontalCanalDistanceToBeamEnd":
                    { 
                        if ((double)value < -Precision)
                        {
                            message = "ErrorMessage.10000";
                            valid = false;
                        }
                        else
                        {
                            if ((double)value > ( _dataclass.SupportLength + Precision))
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                        }
                        break;
                    }
                // Checked only when CountOfCanals is one. For any other canal count every double
                // is accepted. Otherwise the value must lie between zero and BeamWidth.
                case "CanalDistanceToBeamEdge1":
                    {
                        if (_dataclass.CountOfCanals==eCountOfCanals.one)
                        {
                            if ((double)value < -Precision)
                            {
                                message = "ErrorMessage.10000";
                                valid = false;
                            }
                            else
                            {
                                if ((double)value > (_dataclass.BeamWidth + Precision))
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                                else
                                {
                                    double cotolerancetwo = _dataclass.BeamWidth - (double)value;
                                    if ((double)value + cotolerancetwo > _dataclass.BeamWidth + Precision)
                                    {
                                        message = "ErrorMessage.10003";
                                        valid = false;
                                    }
                                }
                            }
                        }
                        break;
                    }
                // Same bounds as edge 1 when there is one canal. As with the side distances, the
                // negative check is not chained, so a later check can replace its key.
                case "CanalDistanceToBeamEdge2":
                    {
                        if (_dataclass.CountOfCanals == eCountOfCanals.one)
                        {
                            if ((double)value < -Precision)
                            {
                                message = "ErrorMessage.10000";
                                valid = false;
                            }
                            if ((double)value > _dataclass.BeamWidth + Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                            else
                            {
                                double cotolerancetwo = _dataclass.BeamWidth - (double)value;
                                if ((double)value + cotolerancetwo > _dataclass.BeamWidth + Precision)
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                            }
                        }
                        break;
                    }
                // With two canals, the edge distance plus the axis spacing must fit within
                // BeamWidth: with BeamWidth 300 and CanalAxisDistance 200, edge 3 may be up to
                // 100.
                case "CanalDistanceToBeamEdge3":
                    {
                        if (_dataclass.CountOfCanals == eCountOfCanals.two)
                        {
                            if ((double)value < -Precision)
                            {
                                message = "ErrorMessage.10000";
                                valid = false;
                            }
                            if ((double)value + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                            else
                            {
                                double cotolerancetwo = _dataclass.BeamWidth - _dataclass.CanalAxisDistance - (double)value;
                                if ((double)value + cotolerancetwo + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + Precision)
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                            }
                        }
                        break;
                    }
                // With two canals, a new axis spacing is accepted only if re-centring the pair
                // would leave both edge distances non-negative. The check starts from the current
                // edge 3 value.
                case "CanalAxisDistance":
                    {
                        if (_dataclass.CountOfCanals == eCountOfCanals.two)
                        {
                            if ((double)value < -Precision)
                            {
                                message = "ErrorMessage.10000";
                                valid = false;
                            }
                            else
                            {
                                // Half the change in axis distance is added to the edge distance,
                                // keeping the pair centred: from 200 to 160 gives value1 = 20 and
                                // edge 3 moves from 50 to 70.
                                double value1 = (_dataclass.CanalAxisDistance - (double)value) / 2;
                                double value2 = _dataclass.CanalDistanceToBeamEdge3 + value1;
                                // The distance left on the far side. With BeamWidth 300 and the
                                // 160 from the example above, that is 300 - 70 - 160 = 70.
                                // Widening the spacing from 200 to 320 instead gives value1 = -60
                                // and value2 = -10, which fails.
                                double cotolerancetwo = _dataclass.BeamWidth - value2 - (double)value;
                                // Neither edge distance may become negative.
                                if (value2 < -Precision || cotolerancetwo < -Precision)
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                            }
                        }
                        break;
                    }
                // Same rule as edge 3: with two canals, edge 4 plus the axis spacing must fit
                // within BeamWidth.
                case "CanalDistanceToBeamEdge4":
                    {
                        if (_dataclass.CountOfCanals == eCountOfCanals.two)
                        {
                            if ((double)value < -Precision)
                            {
                                message = "ErrorMessage.10000";
                                valid = false;
                            }
                            if ((double)value + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + Precision)
                            {
                                message = "ErrorMessage.10003";
                                valid = false;
                            }
                            else
                            {
                                double cotolerancetwo = _dataclass.BeamWidth - _dataclass.CanalAxisDistance - (double)value;
                                if ((double)value + cotolerancetwo + _dataclass.CanalAxisDistance > _dataclass.BeamWidth + Precision)
                                {
                                    message = "ErrorMessage.10003";
                                    valid = false;
                                }
                            }
                        }
                        break;
                    }
            }

            // On success, args is left as the caller passed it.
            if (valid)
                return valid;
            else
            {
                args.Failure = true;
                // The key is resolved through the string table. Key 10000 is used for negative
                // values, 10001 for a non-positive SupportLength, and 10003 for every bound
                // derived from the item's other dimensions.
                args.Message = TalmeNex.PrefabConnection_StringTable.GetString(message);
                return false;
            }
        }

        #endregion
    }
}
