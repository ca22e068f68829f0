extern alias StatusLock;
using System.Windows.Forms;
using Dormebex.FertigteileGUI.StatusLockHandlingGUI;
using Dormebex.Interfaces;
using Xunit;

public unsafe class StatusLockTests
{
    private static int Call(ref StatusLock::NmBtAddress status, ref StatusLock::NmFtLockingType locking, System.Action<StatusLockHandlingDlg> change, DialogResult result)
    {
        var answer = DialogDriver.Answer(change, result);
        StatusLock::NemGUIParameter parameter = new StatusLock::NemGUIParameter { m_right = 800, m_bottom = 600 };
        int ret;
        fixed (StatusLock::NmBtAddress* s = &status)
        fixed (StatusLock::NmFtLockingType* l = &locking)
            ret = StatusLock::Module1.CallStatusLockHandlingDlg(&parameter, (int)FertigteilType.MT_Massivwand, s, l);
        answer.Wait();
        return ret;
    }

    [Fact]
    public void Export_hands_the_status_set_in_the_dialog_and_its_locking_back_on_OK()
    {
        var status = new StatusLock::NmBtAddress { Datei = 3, Eintrag = 220 };
        var locking = new StatusLock::NmFtLockingType { m_value = 0 };
        int seen = -1;
        int ret = Call(ref status, ref locking, dlg => { seen = (int)dlg.pg_ChangeData.StatusType; dlg.pg_ChangeData.StatusType = 590; }, DialogResult.OK);
        Assert.Equal((int)DialogResult.OK, ret);
        Assert.Equal(220, seen);
        Assert.Equal(590u, status.Eintrag);
        Assert.Equal(3u, status.Datei);
        Assert.Equal((int)NemNETLockingType.NmFtLockingType_All, locking.m_value);
    }

    [Fact]
    public void Export_leaves_the_host_values_on_Cancel()
    {
        var status = new StatusLock::NmBtAddress { Datei = 3, Eintrag = 220 };
        var locking = new StatusLock::NmFtLockingType { m_value = 1 };
        int ret = Call(ref status, ref locking, dlg => dlg.pg_ChangeData.StatusType = 590, DialogResult.Cancel);
        Assert.Equal((int)DialogResult.Cancel, ret);
        Assert.Equal(220u, status.Eintrag);
        Assert.Equal(1, locking.m_value);
    }

    [Fact]
    public void Locking_set_by_hand_holds_until_the_status_changes_again()
    {
        PG_Change_Data data = new PG_Change_Data();
        data.StatusType = 590;
        data.LockingType = NemNETLockingType.NmFtLockingType_Geometry;
        Assert.Equal(NemNETLockingType.NmFtLockingType_Geometry, data.LockingType);
        data.StatusType = 220;
        Assert.Equal(NemNETLockingType.NmFtLockingType_None, data.LockingType);
    }
}
