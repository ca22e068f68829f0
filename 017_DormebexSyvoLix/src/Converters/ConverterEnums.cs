/*
 * Declares the option enums for upper and lower dimension types, upper adjustments, leg spacing
 * and reference-point text placement. Four of them carry a TypeConverter attribute, so
 * System.ComponentModel consumers convert their values through the named converter classes rather
 * than the default enum converter.
 */
using System.ComponentModel;

namespace Dormebex.SyvoLix.Converters
{
    /// <summary>
    /// Ober-Bemassungstyp Control 3.25
    /// </summary>
    [TypeConverter(typeof(Converter_Ober_Typ))]
    public enum Ober_Typs
    {
        Oberkante1 = 0,

        Oberkante2,

        Oberkante3,

        Oberkante4,

        Oberkante5,

        Oberkante6
,

        // Height references of the modeller palettes (038).
        Eingabe,

        /// <summary>
        /// The members after Oberkante6 continue the implicit numbering: Eingabe is 6,
        /// Geschossoberkante 7, OberBauteil 8 and UnterBauteil 9. Inserting a member above them
        /// would shift these values.
        /// </summary>
        Geschossoberkante,

        OberBauteil,

        UnterBauteil

    }

    /// <summary>
    /// Unber-Bemaßungstyp Control 3.25
    /// </summary>
    [TypeConverter(typeof(Converter_Unter_Typ))]
    public enum Unter_Typs
    {
        Unterkante1 = 0,

        Unterkante2,

        Unterkante3,

        Unterkante4,

        Unterkante5,

        Unterkante6
,

        // Height references of the modeller palettes (038).
        Eingabe,

        /// <summary>
        /// This enum is numbered like Ober_Typs: Geschossunterkante is 7, and OberBauteil and
        /// UnterBauteil have the values 8 and 9.
        /// </summary>
        Geschossunterkante,

        OberBauteil,

        UnterBauteil

    }

    /// <summary>
    /// Ober-Bemaßungsanpassung Control 3.25
    /// </summary>
    [TypeConverter(typeof(Converter_Ober_Anpassung))]
    public enum Ober_Anpassungen
    {
        Anpassung1 = 0, 

        Anpassung2, 

        Anpassung3

    }

    /// <summary>
    /// Schenkel-Abstandstyp Control 3.25
    /// </summary>
    [TypeConverter(typeof(Converter_AbstandTyp))]
    public enum AbstandTyps
    {
        Senkrecht = 0,

        Lotrecht
    }

    /// <summary>
    /// This enum has no TypeConverter attribute, so it uses the default enum conversion. Its
    /// implicit values run in listed order from 0 to 24.
    /// </summary>
    public enum RefPointTextType
    { 
        RPTextType_LB_LB,
        RPTextType_LB_LT,
        RPTextType_LB_RB,
        RPTextType_LB_RT,
        RPTextType_LM_L,
        RPTextType_LM_R,
        RPTextType_LT_LB,
        RPTextType_LT_LT,
        RPTextType_LT_RB,
        RPTextType_LT_RT,
        RPTextType_MB_B,
        RPTextType_MB_T,
        RPTextType_MM,
        RPTextType_MT_B,
        RPTextType_MT_T,
        RPTextType_RB_LB,
        RPTextType_RB_LT,
        RPTextType_RB_RB,
        RPTextType_RB_RT,
        RPTextType_RM_L,
        RPTextType_RM_R,
        RPTextType_RT_LB,
        RPTextType_RT_LT,
        RPTextType_RT_RB,
        RPTextType_RT_RT
    }
}
