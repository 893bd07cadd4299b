using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// CDキー入力画面
    /// <para>Only the form: Program declares it and its close handler, but nothing creates or
    /// shows it, and no key is checked here.</para>
    /// </summary>
    public class XDlgCDKey : Form
    {
    }
}
