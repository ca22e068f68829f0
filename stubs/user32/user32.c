/* Stand-in for Windows' user32.dll (not the real library), for the one call 014's user32 wrapper
   makes outside Windows Forms: SystemParametersInfo fails, so user32.SystemFonts.IconTitleFont is
   null and the controls keep their own fonts, as 014 provides for. Built by 015_Dormebex.csproj
   with gcc into a shared library named user32.dll, which Mono finds beside the assemblies. */
int SystemParametersInfo(unsigned int action, unsigned int param, void *pvParam, unsigned int winIni)
{
    return 0;
}

int SystemParametersInfoW(unsigned int action, unsigned int param, void *pvParam, unsigned int winIni)
{
    return 0;
}
