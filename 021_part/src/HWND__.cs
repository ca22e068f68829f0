// Stand-in for the native window handle type HWND__ of the host's headers (mixed-mode export):
// only its address is used, as the window's handle.
internal unsafe struct HWND__
{
}
