/*
 * Edits a page summary in a multiline text box, with OK and Cancel buttons set as the form's
 * accept and cancel buttons so they close it with that DialogResult. Callers set PageNumber and
 * PageSummary, show the form, then read PageSummary. Since there is no control box, the form is
 * dragged with the left mouse button anywhere on its client area.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;


namespace LORRALOR.COMMON
{
    public class XDlgPageSummary : Form
    {
        /// <summary>
        /// Point.Empty means no drag is in progress, so MouseMove does nothing until MouseDown
        /// records a press.
        /// </summary>
        private Point m_MousePos = Point.Empty;
        private string m_PageNumber;

        private IContainer components = null;
        private TextBox XTxtPageSummary;
        private Label XLblPageSummary;
        private ToolTip XTipPageSummary;
        private Button XBtnCancel;
        private Button XBtnOk;

        public string PageNumber
        {
            set { m_PageNumber = value; }
        }
        public string PageSummary
        {
            get { return this.XTxtPageSummary.Text; }
            set { this.XTxtPageSummary.Text = value; }
        }

        public XDlgPageSummary()
        {
            InitializeComponent();
            this.Font = SystemFonts.DefaultFont;

            foreach (Control control in this.Controls)
            {
                CClsSystem.SetCaption(control, this.XTipPageSummary);
            }
        }

        private void XDlgPageSummary_Shown(object sender, EventArgs e)
        {
            // A page number "3" turns the label text into its caption followed by "(3)".
            if (m_PageNumber != "")
                this.XLblPageSummary.Text += string.Format("({0})", m_PageNumber);
        }

        private void XDlgPageSummary_MouseDown(object sender, MouseEventArgs e)
        {
            if ((e.Button & MouseButtons.Left) == MouseButtons.Left)
            {
                m_MousePos = new Point(e.X, e.Y);
            }
        }

        private void XDlgPageSummary_MouseMove(object sender, MouseEventArgs e)
        {
            if ((e.Button & MouseButtons.Left) == MouseButtons.Left && m_MousePos != Point.Empty)
            {
                // Pressing at (10,5) then moving to (14,7) shifts the form 4 right and 2 down; the
                // form follows the cursor, so the stored press point stays valid.
                this.Left += e.X - m_MousePos.X;
                this.Top += e.Y - m_MousePos.Y; 
            }
        }

        private void XDlgPageSummary_MouseUp(object sender, MouseEventArgs e)
        {
            m_MousePos = Point.Empty;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new Container();
            this.XTxtPageSummary = new TextBox();
            this.XLblPageSummary = new Label();
            this.XTipPageSummary = new ToolTip(this.components);
            this.XBtnCancel = new Button();
            this.XBtnOk = new Button();
            this.SuspendLayout();

            this.XTxtPageSummary.Location = new Point(11, 24);
            this.XTxtPageSummary.Multiline = true;
            this.XTxtPageSummary.Name = "XTxtPageSummary";
            this.XTxtPageSummary.Size = new Size(291, 84);
            this.XTxtPageSummary.TabIndex = 5;
            this.XTxtPageSummary.Tag = "PageSummaryDialog_PageSummary";

            this.XLblPageSummary.AutoSize = true;
            this.XLblPageSummary.Location = new Point(12, 9);
            this.XLblPageSummary.Name = "XLblPageSummary";
            this.XLblPageSummary.Size = new Size(185, 12);
            this.XLblPageSummary.TabIndex = 4;
            this.XLblPageSummary.Tag = "PageSummaryDialog_PageSummary";
            this.XLblPageSummary.Text = "PageSummaryDialog_PageSummary";

            this.XBtnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.XBtnCancel.DialogResult = DialogResult.Cancel;
            this.XBtnCancel.Location = new Point(227, 114);
            this.XBtnCancel.Name = "XBtnCancel";
            this.XBtnCancel.Size = new Size(75, 23);
            this.XBtnCancel.TabIndex = 7;
            this.XBtnCancel.Tag = "PrefixDialogCancelButtonCaption";
            this.XBtnCancel.UseVisualStyleBackColor = true;

            this.XBtnOk.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.XBtnOk.DialogResult = DialogResult.OK;
            this.XBtnOk.Location = new Point(146, 114);
            this.XBtnOk.Name = "XBtnOk";
            this.XBtnOk.Size = new Size(75, 23);
            this.XBtnOk.TabIndex = 6;
            this.XBtnOk.Tag = "PrefixDialogOkButtonCaption";
            this.XBtnOk.UseVisualStyleBackColor = true;

            this.AcceptButton = this.XBtnOk;
            this.AutoScaleDimensions = new SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.XBtnCancel;
            this.ClientSize = new Size(314, 149);
            this.ControlBox = false;
            this.Controls.Add(this.XBtnCancel);
            this.Controls.Add(this.XBtnOk);
            this.Controls.Add(this.XTxtPageSummary);
            this.Controls.Add(this.XLblPageSummary);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Name = "XDlgPageSummary";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.Manual;
            this.Shown += new EventHandler(this.XDlgPageSummary_Shown);
            this.MouseUp += new MouseEventHandler(this.XDlgPageSummary_MouseUp);
            this.MouseMove += new MouseEventHandler(this.XDlgPageSummary_MouseMove);
            this.MouseDown += new MouseEventHandler(this.XDlgPageSummary_MouseDown);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
