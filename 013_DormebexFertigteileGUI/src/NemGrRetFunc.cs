using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI
{
   /// <summary>
   /// The host's pictures that the precast grids show beside a value (PropertyGrResourcesType).
   /// </summary>
   public static class NemGrRetFunc
   {
      public const GrResourcesType IMG_FERTCAT = GrResourcesType.NEM_IDB_NAV_FERT;
      public const GrResourcesType IMG_DIMENSION1 = GrResourcesType.NMFT_CTX_LK_DIMENSION;
      public const GrResourcesType IMG_MOVE_IN_X = GrResourcesType.NEM_IDB_HANDLE_MOVE;
      public const GrResourcesType IMG_MOVE_IN_Y = GrResourcesType.NEM_IDB_HANDLE_MOVE;
      public const GrResourcesType IMG_MOVE_IN_Z = GrResourcesType.NEM_IDB_HANDLE_MOVE;
      public const GrResourcesType IMG_ROT_AROUND_X = GrResourcesType.NEM_IDB_KON_ROTIER;
      public const GrResourcesType IMG_FIXTURELAGE = GrResourcesType.EINBAUTEIL;
   }
}
