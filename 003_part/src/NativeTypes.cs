// Stands in for two native types of the CAD host's export DLL: windows.h's window handle HWND__
// and the host's ElraRenParameter, the block of values the host hands the Kostentacho export.

/// <summary>Opaque native window (windows.h); only pointers to it are used.</summary>
public struct HWND__
{
	public int unused;
}

/// <summary>What the host hands the export: its main window, owner of the chart window, and the
/// dialog base-unit scale of its screen (see KostentachoForm.setDialogBaseUnit).</summary>
public unsafe struct ElraRenParameter
{
	public HWND__* hWndParent;
	public double scaleX;
	public double scaleY;
}
