/*
 * Shows an error message box owned by the given window, with only an OK button and the error icon,
 * and waits until it is closed.
 */
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// メッセージ表示
    /// </summary>
    public static class CClsShowMessage
    {
        /// <summary>
        /// エラーメッセージを表示する
        /// </summary>
        public static void ShowError(IWin32Window owner, string msg, string caption)
        {
            MessageBox.Show(owner, msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }
}
