/* Stand-in for the CAD host's native NemAll_IFW_General.dll (not the real library): the function
   messages that 014's Allg2000FC sends to the host. The host would start the input step the
   message names; the stand-in prints each message on stdout, so a run shows what the palette asked
   of the host, and reports it as taken.
   The real entry points have C++ decorated names, which a shared library here can't export:
   ../Dormebex.Interfaces.dll.config maps them onto the plain names below for Mono.
   Built by ../HostNatives.targets with gcc into a shared library named NemAll_IFW_General.dll. */
#include <stdio.h>

/* SendFunctionMessage(eFunctionMessage, idd, bWert, iWert, dWert, sWert) */
int SendFunctionMessage_Full(int message, int idd, int bWert, int iWert, double dWert, const char *sWert)
{
    printf("SendFunctionMessage(%d, %d, %d, %d, %g, \"%s\")\n", message, idd, bWert & 0xff, iWert, dWert, sWert ? sWert : "");
    fflush(stdout);
    return 1;
}

/* SendFunctionMessage(eFunctionMessage, idd) */
int SendFunctionMessage_Short(int message, int idd)
{
    printf("SendFunctionMessage(%d, %d)\n", message, idd);
    fflush(stdout);
    return 1;
}
