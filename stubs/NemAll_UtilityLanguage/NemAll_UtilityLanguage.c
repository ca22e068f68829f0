/* Stand-in for the CAD host's native NemAll_UtilityLanguage10.dll (not the real library): the
   host's language, which 014's NemAll_UtilityLanguage.ll_get_language asks for. The stand-in host
   runs in German (0), the language stubs/DormerioSetup installs ("deu").
   Built by ../HostNatives.targets with gcc into a shared library named
   NemAll_UtilityLanguage10.dll, which Mono finds beside the assemblies. */
int ll_get_language(void)
{
    return 0;
}
