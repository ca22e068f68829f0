namespace Dormebex.Nem_AktiveGrafik.Constants
{
    /// <summary>
    /// Anchor of the in-place input box; the same numbers as Text's lage (Text.Align), which
    /// EditBoxLocationIsDefined hands on as the position.
    /// </summary>
    public enum EditBoxPosition
    {
        POS_LO = 1,
        POS_LM = 2,
        POS_RO = 3,
        POS_RM = 4,
        POS_RU = 5,
        POS_LU = 6,
        POS_MU = 7,
        POS_MO = 8,
    }

    /// <summary>Bits of GroupObject.GO_Property (see GroupObject.GO_set).</summary>
    public enum GroupObjectProperty
    {
        /// <summary>Not drawn: AktG_Doc.FillBaseArray drops the group.</summary>
        GO_PROP_NICHT_ZEICHNEN = 1,
    }
}
