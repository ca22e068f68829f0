/*
 * Declares the shared enums of the Modelierer: mass kinds, computation units, point-input modes,
 * creation and modification activities, input function kinds, column types and column geometry
 * ranges. Two more enums, in the Converters namespace, are tied to type converters.
 */
namespace Dormebex.Modelierer
{
    public enum MasseType
    {
        NP_None,
        NP_Masse,
        NP_Produktionsmasse,
        NP_Verlademasse
    };

    public enum ComputationUnit
    {
        /// <summary>
        /// This is the zero member, so an unassigned ComputationUnit field reads as
        /// NPComputationUnit_None.
        /// </summary>
        NPComputationUnit_None,
        NPComputationUnit_Unit,
        NPComputationUnit_Length,
        NPComputationUnit_Area,
        NPComputationUnit_Volume
    };

    public enum InputOption
    {
        NP_OnePoint_Input,
        NP_TwoPoints_Input,
        NP_Polygonal_Input
    };

    public enum ActivityType
    {
        NP_Creation_Creation,
        NP_Creation_Modification,

        NP_Modification_Selection,
        NP_Modification_Modification,

        NP_Creation_Creation_OvertakeGeometry,
        NP_Creation_Creation_OvertakeParameters,

        NP_Creation_Modification_OvertakeGeometry,
        NP_Creation_Modification_OvertakeParameters,

        NP_Modification_Modification_OvertakeGeometry,
        NP_Modification_Modification_OvertakeParameters,

    };
    public enum InputFunctionType
    {
        NP_CreateNOIObject,
        NP_StartInputFunction,
        NP_SelectArchObject,
        NP_Select3DGeometry
    };
  
    public enum StuetzenTyp
    {
        /// <summary>
        /// Numbering starts at 1, so NP_Fassadenstuetze is 2 and default(StuetzenTyp), which is 0,
        /// matches no named member.
        /// </summary>
        NP_Hauptstuetze = 1,    // 1
        NP_Fassadenstuetze      // 2
    };

    public enum GeometryRange // für die Stuetzengradgeometrie
    {
        PG_StuetzeGeometrie_Komplet,
        PG_StuetzeGeometrie_Stuetze,
        PG_StuetzeGeometrie_Konsole
    };

    
}



namespace Dormebex.Modelierer.Converters
{
    /// <summary>
    /// With this attribute, TypeDescriptor.GetConverter returns Converter_Position for this enum,
    /// so property grids convert its values through that class instead of the default
    /// EnumConverter.
    /// </summary>
    [System.ComponentModel.TypeConverter(typeof(Converter_Position))]
    public enum Positions
    {
        Front, 
        Right,
        Behind,
        Left
    }; // Positions
    
    /// <summary>
    /// Same pattern as Positions: TypeDescriptor-based consumers use Converter_Pfahltyp for Zug and
    /// Druck.
    /// </summary>
    [System.ComponentModel.TypeConverter(typeof(Converter_Pfahltyp))]
    public enum Pfahltyp
    {
        Zug,
        Druck
    }; // Pfahltyp
}
