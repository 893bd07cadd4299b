/*
 * Builds a fixed-size About dialog in code. It shows a label with the program title caption and
 * the executing assembly's version, and an OK button that closes the dialog.
 */
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// バージョン情報
    /// </summary>
    public class CDlgAbout : Form
    {
        public CDlgAbout()
        {
            Font = SystemFonts.DefaultFont;
            // Strips the menu accelerator "(&A)" and the ellipsis "..." from the menu caption so
            // it reads as a window title.
            Text = CClsCaption.GetCaption("MENU_About").Replace("(&A)", "").Replace("...", "");
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(320, 110);

            Label XLblTitle = new Label();
            XLblTitle.AutoSize = true;
            XLblTitle.Location = new Point(16, 16);
            XLblTitle.Text = CClsCaption.GetCaption("CALLAVIA_Title") + "\n"
                + "Version " + Assembly.GetExecutingAssembly().GetName().Version.ToString();
            Button XBtnOk = new Button();
            XBtnOk.Text = "OK";
            XBtnOk.DialogResult = DialogResult.OK;
            // Placed from the button's default size, 16 px from the right edge and 12 px from the
            // bottom.
            XBtnOk.Location = new Point(ClientSize.Width - XBtnOk.Width - 16, ClientSize.Height - XBtnOk.Height - 12);
            Controls.Add(XLblTitle);
            Controls.Add(XBtnOk);
            // Both Enter and Esc press OK, closing the dialog with DialogResult.OK.
            AcceptButton = XBtnOk;
            CancelButton = XBtnOk;
        }
    }
}
