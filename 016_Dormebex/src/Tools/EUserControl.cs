using System;
namespace Dormebex.Tools
{
	//Hilfsklassen für die Kommunikation mit der NPE
    internal enum EStandardFunction
    {
        AFP_FUNCTION_UNKNOWN = 0,
        AFP_FUNCTION_SQRT = 1,   //Quadratwurzel
        AFP_FUNCTION_LOG = 2,   //Dekadischer Logarithmus
        AFP_FUNCTION_LN = 3,   //Natürlicher Logarithmus
        AFP_FUNCTION_EXP = 4,   //Exponentialfunktion
        AFP_FUNCTION_SIN = 5,   //Sinus
        AFP_FUNCTION_COS = 6,   //Cosinus
        AFP_FUNCTION_TAN = 7,   //Tangens
        AFP_FUNCTION_ASIN = 8,   //Arcus-Sinus
        AFP_FUNCTION_ACOS = 9,   //Arcus-Cosinus
        AFP_FUNCTION_ATAN = 10,  //Arcus-Tangens
        AFP_FUNCTION_SINH = 11,  //Sinus-Hyperbolicus
        AFP_FUNCTION_COSH = 12,  //Cosinus-Hyperbolicus
        AFP_FUNCTION_TANH = 13,  //Tangens-Hyperbolicus
        AFP_FUNCTION_ABS = 14,   //Absolutbetrag

        /// <summary>
        /// Equals the number of defined functions, 15, as long as it stays the last member and the
        /// values stay consecutive.
        /// </summary>
        AFP_FUNCTION_SIZE			/* immer die letzte Id in der Liste! */
    };


    //Vergelichsart eines String mit einer Zahl
    internal enum EStandardCondition
    {
        ASC_CONDITION_UNKNOWN = 0,
        ASC_CONDITION_LESS_EQUAL = 1,   //Kleiner gleich
        ASC_CONDITION_GREAT_EQUAL = 2,   //Größer gleich
        ASC_CONDITION_LESS = 3,   //Kleiner als
        ASC_CONDITION_GREAT = 4,   //Größer als
        ASC_CONDITION_EQUAL = 5,   //Gleich
        ASC_CONDITION_NOT_EQUAL = 6,   //Ungleich

        /// <summary>
        /// Equals the number of defined conditions, 7, while it stays last and the values stay
        /// consecutive.
        /// </summary>
        ASC_CONDITION_SIZE			/* immer die letzte Id in der Liste! */
    }
}
