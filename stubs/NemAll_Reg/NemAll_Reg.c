/* Stand-in for the CAD host's native NemAll_Reg10.dll (not the real library): the two calls that
   014's NemAll_Reg wraps. The host answers with its registry base under HKCU/HKLM, the key that
   stubs/DormerioSetup writes; it knows no folder tags. Built by ../HostNatives.targets with gcc into
   a shared library named NemAll_Reg10.dll, which Mono finds beside the assemblies. */
#include <string.h>

int DOTNET_GetResRegBaseStr(char *regBaseStr)
{
    strcpy(regBaseStr, "Software\\Dormebex\\Dormerio\\2008.0");
    return 1;
}

int DOTNET_GetDormerioFolderByTag(const char *searchedFolderTag, char *dormerioFolderByTag)
{
    dormerioFolderByTag[0] = 0;
    return 0;
}
