namespace Dormebex.Nem_AktiveGrafik.Objects
{
    /// <summary>
    /// Flags of a drawing object (CBase.Flags), matched against the flags a selection asks for.
    /// StandardDraw answers the view's plain pick (1) and, when a GroupObject tests its parts,
    /// also asks circles for the area pick (16).
    /// </summary>
    public enum FT_CBase
    {
        StandardDraw = 1 | 16,
    }
}
