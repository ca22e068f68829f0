using System;

namespace Dormebex.KoFeRaster.PG_Data
{

    /// <summary>
    /// Eventklasse für Checking Inputs
    /// </summary>	
    public class CheckingInputs_EventArgs : EventArgs
    {
        /// <summary>
        /// Starts false; a handler that checks the input has to set it to true to accept the label.
        /// </summary>
        public bool m_IsOK;                                     //gibt an ob es sich um eine korrekte Eignabe handelt
        public string m_InputString;							//Input Label
        public Converters.eLabeling_Format m_Format;			//Format der Beschriftung
        //
        public CheckingInputs_EventArgs(string InputString , Converters.eLabeling_Format Format)		// CheckingInputs_EventArgs
        {
            m_IsOK = false;
            m_InputString = InputString;
            m_Format = Format;
        }															// CheckingInputs_EventArgs


    }		//End of class CheckingInputs_EventArgs

    /// <summary>
    /// Delegates
    /// </summary>
    /// 
    public delegate void CheckingInputs_Delegates(object sender, CheckingInputs_EventArgs e);

    /// <summary>
    /// Handlers fill CreateLabelingString_EventArgs.m_FinalStrg from the format, the start values
    /// and the axis number.
    /// </summary>
    public delegate void CreateInptStrg_Delegates(object sender, CreateLabelingString_EventArgs e);

    /// <summary>
    /// Richtung der Achse
    /// </summary>
    public enum eAxDircet_Type
    {
        /// <summary>
        /// Numbered from 0, while the enums in Converters start at 1.
        /// </summary>
        directionX = 0,
        directionY = 1
    }
    

    /// <summary>
    /// Eventklasse für die Beschriftung der Raster in den Listen des PG
    /// </summary>	
    public class CreateLabelingString_EventArgs : EventArgs
    {
        public string m_FinalStrg;
        public int m_StartValue1, m_StartValue2, m_AxNr;
        public Converters.eLabeling_Format m_Format;			//Format der Beschriftung
        //
        public CreateLabelingString_EventArgs(Converters.eLabeling_Format Format, int StartValue1, int StartValue2, int AxNr)		// CreateLabelingString_EventArgs
        {
            // Starts as a single space rather than empty, so the value is still a non-empty string
            // if no handler fills it in.
            m_FinalStrg = System.Convert.ToString(" ");
            m_StartValue1 = StartValue1;
            m_StartValue2 = StartValue2;
            m_AxNr = AxNr;
			m_Format = Format;
        }															// CreateLabelingString_EventArgs
    }		//End of class CreateLabelingString_EventArgs

    /// <summary>
    /// Eventklasse für die Aktualisierung der modifizierten Raster
    /// </summary>	
    public class OnUpdateModifiedRaster_EventArgs : EventArgs
    {
        //
        public OnUpdateModifiedRaster_EventArgs()		// OnUpdateModifiedRaster_EventArgs
        {
        }															// OnUpdateModifiedRaster_EventArgs


    }		//End of class OnUpdateModifiedRaster_EventArgs

    /// <summary>
    /// Eventklasse für die Aktualisierung der modifizierten Ax
    /// </summary>	
    public class OnUpdateModifiedAx_EventArgs : EventArgs
    {
        //
        public OnUpdateModifiedAx_EventArgs()		// OnUpdateModifiedAx_EventArgs
        {
        }															// OnUpdateModifiedAx_EventArgs


    }		//End of class OnUpdateModifiedAx_EventArgs


}		//End of namespace Dormebex.KoFeRaster.PG_Data
