/*
 * One method whose boolean flag picks the direction of a data exchange and returns success.
 */
namespace Dormebex.PrecastUnit.Supplement.UI
{
    public interface IDialogDataExchange
    {
        bool UpdateData(bool bSaveAndValidate);
    }
}
