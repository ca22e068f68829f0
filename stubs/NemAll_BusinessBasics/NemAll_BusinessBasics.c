/* Stand-in for the CAD host's native business library NemAll_BusinessBasics10.dll (not the real
   one): MinHookLength(HookAngle, diameter, cbf, SteelIndex), which 029's hook-length checks of the
   bending-shape palette call through 014's NemAll_BusinessBasics. The minimum is the hook length
   of the reinforcement norm's stand-in (../NemAll_DataResource, ReinfNorm_HookLength, compiled in
   here): EN 1992-1-1's mandrel and hook end on the bend's axis, in mm. That rule has one hook for
   every shape, so the stirrup mark cbf "B" changes nothing here.
   Built by ../HostNatives.targets with gcc into a shared library named
   NemAll_BusinessBasics10.dll, which Mono finds beside the assemblies. */
#include "../NemAll_DataResource/NemAll_DataResource.c"

double MinHookLength(double angle, double ds, const char *cbf, int steel)
{
    return ReinfNorm_HookLength(angle, ds, 0, steel, "", 0, 0, 0, ReinfNorm_GetNormID());
}
