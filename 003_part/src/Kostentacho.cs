using System;
using System.Threading;
using System.Windows.Forms;
using Dormebex.KostentachoGUI;

/// <summary>
/// The export the host calls: Start runs the cost chart on its own thread over the host's window
/// and returns once it shows; Update feeds it each changed quantity file; Close ends it.
/// </summary>
public static class Kostentacho
{
	private static ManualResetEvent shown = new ManualResetEvent(false);

	/// <summary>Opens the chart on the quantity file. Returns 0, or -1 when it could not be shown.</summary>
	public static unsafe int Start(ElraRenParameter* parameter, string fileName)
	{
		Work.m_pParameter = parameter;
		Work.m_ReturnValue = 0;
		shown.Reset();
		Work.m_pThread = new Thread(() => Run(fileName));
		Work.m_pThread.SetApartmentState(ApartmentState.STA);
		Work.m_pThread.Start();
		// Returns when the window is up, or when the thread ended without it.
		while (!shown.WaitOne(100) && Work.m_pThread.IsAlive) { }
		return Work.m_ReturnValue;
	}

	private static unsafe void Run(string fileName)
	{
		try
		{
			Work.m_pDlg = new KostentachoForm();
			Work.m_pDlg.setDialogBaseUnit(Work.m_pParameter->scaleX, Work.m_pParameter->scaleY);
			Work.m_pDlg.InitProgress(fileName);
			Work.m_pDlg.Shown += (s, e) => shown.Set();
			Work.m_pDlg.ShowDialog(new WindowWrapper(Work.m_pParameter->hWndParent));
		}
		catch (Exception e)
		{
			Work.m_ReturnValue = -1;
			Console.Error.WriteLine("Kostentacho: " + e.Message);
		}
		Work.m_pDlg = null;
	}

	/// <summary>Merges a changed quantity file into the open chart; false when none is open.</summary>
	public static bool Update(string fileName)
	{
		KostentachoForm dlg = Work.m_pDlg;
		if (dlg == null) return false;
		dlg.UpdateProgress(fileName);
		return true;
	}

	/// <summary>Waits until the user closes the chart and returns its result.</summary>
	public static int Wait()
	{
		if (Work.m_pThread != null) Work.m_pThread.Join();
		return Work.m_ReturnValue;
	}

	/// <summary>Closes the chart, waits for its thread and returns its result.</summary>
	public static int Close()
	{
		KostentachoForm dlg = Work.m_pDlg;
		if (dlg != null) dlg.Invoke(new MethodInvoker(dlg.Close));
		if (Work.m_pThread != null) Work.m_pThread.Join();
		return Work.m_ReturnValue;
	}
}
