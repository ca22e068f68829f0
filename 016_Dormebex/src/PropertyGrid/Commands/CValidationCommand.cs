/*
 * Base type for named validation commands that supplies localized error text: `isNamed` matches a
 * command by its stored name, and the protected helpers look up resource templates through
 * `ErrorString` and format limit values into them for subclasses to show.
 */
using System;
using System.Text;
using Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_ErrorStr;


namespace Dormebex.PropertyGrid.Commands
{
    public abstract class CValidationCommand
    {
        protected string _name;

        public CValidationCommand(string name)
        {
            _name = name;
        }

        /// <summary>
        /// Copies only the name from the given command.
        /// </summary>
        public CValidationCommand(CValidationCommand vc)
        {
            _name = vc._name;
        }

        /// <summary>
        /// Uses case-sensitive ordinal string equality, so two null names match.
        /// </summary>
        public virtual bool isNamed(string name)
        {
            return _name == name;
        }

        protected string msgCaption()
        {
            return ErrorString.GetString("Error.Caption");
        }

        /// <summary>
        /// `min` and `max` become format arguments 0 and 1 of the template.
        /// </summary>
        protected string msgMinMax(object min, object max)
        {
            return String.Format(ErrorString.GetString("Error.InputMinMaxValue"), min, max);
        }

        protected string msgMin(object min)
        {
            return String.Format(ErrorString.GetString("Error.InputMinValue"), min);
        }

        protected string msgMax(object max)
        {
            return string.Format(ErrorString.GetString("Error.InputMaxValue"), max);
        }
    }
}
