/*
 * Validates a hook length against a lower bound that depends on the bar being edited. Each isValid
 * call first recomputes MinValue from position_data, then runs the base range check. The minimum
 * therefore always reflects the current hook angle, diameter and steel grade. On failure it writes
 * a min/max message with both bounds formatted as lengths.
 */
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using System;

namespace Dormebex.NP_FFBew2000
{
    internal class HookLengthForFreieForm__ValidationCommand : PropertyValidationCommand
    {
        /// <summary>
        /// Read on every validation, so changes to its hook angles, diameter or grade take effect
        /// at the next isValid call without rebuilding the command.
        /// </summary>
        PG_BewFreieForm_Data position_data;

        public HookLengthForFreieForm__ValidationCommand(PG_BewFreieForm_Data pdata, string name):
            base(name, true, 1, true, 10000)
        {
            position_data = pdata;
        }

        #region

        /// <summary>
        /// HookLengthForFreieForm__ValidationCommand.isValid:
        /// Prüft den Wert, ob er gültig ist.
        /// </summary>
        /// <param name="value">Der Wert</param>
        /// <param name="args">FailureArgs Argumente</param>
        /// <returns>
        /// bool
        /// Wert gültig = true
        /// oder nicht gültig = false
        /// </returns>
        public override bool isValid(object value, FailureArgs args)
        {
            double winkel;
            // Any name other than "HakenLaengeAnf" uses the end angle. The sign is dropped, so
            // hook angles of -90 and 90 give the same minimum.
            if (NameText == "HakenLaengeAnf")
                winkel = Math.Abs(position_data.HakenwinkelAnf);
            else
                winkel = Math.Abs(position_data.HakenwinkelEnd);

            this.MinValue = NemAll_BusinessBasics.MinHookLength(winkel,
                position_data.Durchmesser,
                string.Empty, position_data.StahlGuete);

            if (!base.isValid(value, args))
            {
                Converter_DimLength converter = new Converter_DimLength();
                args.Message = this.msgMinMax(
                    converter.ConvertToString(this.MinValue),
                    converter.ConvertToString(this.MaxValue));

                return false;
            }

            return true;
        }

        #endregion
    }
}
