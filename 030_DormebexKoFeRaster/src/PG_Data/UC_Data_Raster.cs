/*
 * Checks property-grid values for raster settings against fixed numeric ranges, and defines two
 * data holders, one for raster pages and one for ax pages. ValueValidation_Raster chooses its
 * check by the property name given to its constructor. When a value fails, it fills the
 * FailureArgs with a message from the string table. Each data class creates its page object and
 * sets its favourite file extension in its constructor, then exposes the page through PagesInput.
 */
using System;
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.KoFeRaster.PG_Data
{
	#region ValueValidation_Raster
	class ValueValidation_Raster : PropertyGrid.Commands.CValidationCommand, PropertyGrid.Commands.IValidationCommand
	{
		private object _defaultValue;
		KoFeRaster_Item_Raster _dataclass;
		public ValueValidation_Raster(string name, object defaultValue, KoFeRaster_Item_Raster dataclass) : base(name)
		{
			this._defaultValue = defaultValue;
			_dataclass = dataclass;
		}
		/// <summary>
		/// Copy constructor that clone relies on; it carries over the default value and the data
		/// class reference.
		/// </summary>
		public ValueValidation_Raster(ValueValidation_Raster mvv) : base(mvv)
		{
			_defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
		}
		#region IValidationCommand Members

		public virtual bool isValid(object value, PropertyGrid.Commands.FailureArgs args)
		{
			bool valid = true;
			// EPS is a small tolerance so that borderline floating-point values are judged
			// consistently; maxAngle lets exactly 360 pass.
			double EPS = 0.000001;
			double maxAngle = 360.0 + EPS;
			String errMsg = "";

			switch (_name)
			{
				case "RasterRegionNumber": // two conditions checked the same way
				case "RasterPitchNumber":
					// Counts below 1 are rejected, so 0 or -3 fails while 1 passes.
					if (System.Convert.ToInt32(value) < 1)
					{
						errMsg = "ErrorMessage.10004";
						valid = false;
					}
					break;
				case "LabelingDistance":
				case "RasterAxOverhang":
				case "FontHeight":
				case "FontWidth":
				case "RasterPitchWidth":
					// LabelingDistance and RasterAxOverhang may be zero (-0.0000005 still passes),
					// while the other sizes must exceed EPS (0.0000005 fails).
					if (_name == "LabelingDistance" || _name == "RasterAxOverhang")
					{
						if (System.Convert.ToDouble(value) < 0.0 - EPS)
						{
							errMsg = "ErrorMessage.10000";
							valid = false;
						}
					}
					else
					{
						if (System.Convert.ToDouble(value) < 0.0 + EPS)
						{
							errMsg = "ErrorMessage.10001";
							valid = false;
						}
					}
					break;
                case "FontRatioHtoW":
					// The accepted ratio runs from 0.1 to 99.9 inclusive; both ends share one
					// error message.
					if (System.Convert.ToDouble(value) < 0.1)
					{
						//  Wert   < 0.1
						errMsg = "ErrorMessage.10007";
						valid = false;
					} 
                    else if ((double)value > 99.9)
                    {
                        // Wert > 99.9
						errMsg = "ErrorMessage.10007";
						valid = false;
					} 
					break;

				case "LabelingAngle": // three conditions checked the same way
				case "RasterAxAngleX":
				case "RasterAxAngleY":
					// Angles must lie within roughly -360 to 360, so 370 or -400 fails.
					if (System.Convert.ToDouble(value) < -maxAngle)
					{
						errMsg = "ErrorMessage.10005";
						valid = false;
					}
					else if (System.Convert.ToDouble(value) > maxAngle)
					{
						errMsg = "ErrorMessage.10005";
						valid = false;
					}
					break;

				case "FontAngle":
					// The font angle must lie between 20 and 90 degrees, with EPS slack at each
					// end, so 19.9 fails.
					if (System.Convert.ToDouble(value) < 20.0 - EPS)
					{
						errMsg = "ErrorMessage.10008"; 
						valid = false;
					}
					else if (System.Convert.ToDouble(value) > 90.0 + EPS)
					{
						errMsg = "ErrorMessage.10008"; 
						valid = false;
					}
					break;
			}

            // A property name with no matching case leaves valid true and is accepted unchecked.
            if (!valid)
            {
                args.Failure = true;
                args.Message = NP_KoFeRaster_UC.KoFeRaster_StringTable.GetString(errMsg);
                return false;
            }

			return true;
		}

		public virtual PropertyGrid.Commands.IValidationCommand clone()
		{
			return new ValueValidation_Raster(this);
		}

		public virtual object DefaultValue
		{
			// Writes are ignored, so the value given to the constructor stays the default.
			set { /* nix weil DefaultValue immer gleich Wert */}
			get { return this._defaultValue; }
		}

		#endregion

	} // class ValueValidation_Raster
	#endregion

    [GlobalizedType(BaseName = "NP_KoFeRaster_StringTable")]
    public class KoFeRaster_Data_Raster : DordaVik.PG_Data.AllDataBaseClass
    {

        private KoFeRaster_Pages_Raster pages;

        [GlobalizedProperty(CategoryId = "", DisplayNameId = "Data_Raster.Raster", DescriptionId = "IDS_KoFeRaster_DESC", CategoryOrder = 1)]
        [Browsable(true)]
        public KoFeRaster_Pages_Raster PagesInput
        {
            set
            {
                pages = value;
            }
            get
            {
                return this.pages;
            }
        }

        public KoFeRaster_Data_Raster() : base(true)
        {
            FavoritFileExtension = DordaVik.PG_Data.AllDataBaseClass.KOFERASTER_RASTER_EXT;
            // The page is created here, so PagesInput returns an object until a caller replaces
            // it.
            pages = new KoFeRaster_Pages_Raster();
        }

    }


    public class KoFeRaster_Data_Ax : DordaVik.PG_Data.AllDataBaseClass
    {

        private KoFeRaster_Pages_Ax pages;

        [GlobalizedProperty(CategoryId = "", DisplayNameId = "Data_Raster.Ax", DescriptionId = "IDS_KoFeRaster_DESC", CategoryOrder = 1)]
        [Browsable(true)]
        public KoFeRaster_Pages_Ax PagesInput
        {
            set
            {
                pages = value;
            }
            get
            {
                return this.pages;
            }
        }

        public KoFeRaster_Data_Ax() : base(true)
        {
            FavoritFileExtension = DordaVik.PG_Data.AllDataBaseClass.KOFERASTER_AX_EXT;
            // As with the raster data, the ax page exists from construction onward.
            pages = new KoFeRaster_Pages_Ax();
        }

    }

}
