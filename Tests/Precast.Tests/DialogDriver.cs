using System;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Plays the user for an export's modal dialog: waits until a dialog of type T is shown (on the
/// export's dialog thread), runs the change on that thread and closes the dialog with the result.
/// </summary>
static class DialogDriver
{
    public static Task Answer<T>(Action<T> change, DialogResult result) where T : Form
    {
        return Task.Run(() =>
        {
            for (int i = 0; i < 600; i++)
            {
                T dlg = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Visible && f.IsHandleCreated);
                if (dlg != null)
                {
                    // The handle stands before the dialog's Load has run: the change waits for its loop's first idle.
                    var done = new ManualResetEventSlim();
                    Exception failed = null;   // a failing change still closes the dialog, and fails the test
                    EventHandler idle = null;
                    idle = (s, e) =>
                    {
                        Application.Idle -= idle;
                        try { change(dlg); }
                        catch (Exception ex) { failed = ex; }
                        dlg.DialogResult = result;
                        dlg.Close();
                        done.Set();
                    };
                    dlg.Invoke((Action)(() => Application.Idle += idle));
                    done.Wait();
                    if (failed != null) throw failed;
                    return;
                }
                Thread.Sleep(50);
            }
            throw new TimeoutException(typeof(T).Name + " was not shown");
        });
    }
}
