using System.Windows.Forms;

namespace Talsaro.EPDM.GetFile
{
    /// <summary>
    /// The form whose window handle parents the vault's login and copy dialogs; it is not shown.
    /// </summary>
    public class frmWaitForm : Form
    {
    }
}
