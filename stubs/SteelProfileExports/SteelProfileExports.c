/* Stand-in for the native half of 019's mixed-mode image SteelProfileExports.dll (not the real
   code): the three functions of it that the steel-profile entry points call, the C++ runtime's
   operator new and delete and NemGUIParameter's copy constructor (its 20 bytes, 019's
   NativeStructs). Built by ../HostNatives.targets with gcc into libSteelProfileExports.so, which
   Mono finds beside the assemblies for Module1's DllImport("SteelProfileExports"). */
#include <stdlib.h>
#include <string.h>

void *new(unsigned int size)
{
    return malloc(size);
}

void delete(void *p)
{
    free(p);
}

void *GuiParameterCopy(void *target, const void *source)
{
    memcpy(target, source, 20);
    return target;
}
