using System.Drawing;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    public partial class CDlgOption
    {
        private System.ComponentModel.IContainer components;
        public Button XBtnCancel;
        public Button XBtnOk;
        public ToolTip XTipOption;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.XBtnCancel = new Button();
            this.XBtnOk = new Button();
            this.XTipOption = new ToolTip(this.components);

            this.SuspendLayout();

            this.XBtnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.XBtnCancel.DialogResult = DialogResult.Cancel;
            this.XBtnCancel.Location = new Point(405, 231);
            this.XBtnCancel.Name = "XBtnCancel";
            this.XBtnCancel.Size = new Size(75, 23);
            this.XBtnCancel.TabIndex = 1;
            this.XBtnCancel.Tag = "OptionDialogCancelButtonCaption";
            this.XBtnCancel.UseVisualStyleBackColor = true;

            this.XBtnOk.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.XBtnOk.DialogResult = DialogResult.OK;
            this.XBtnOk.Location = new Point(324, 231);
            this.XBtnOk.Name = "XBtnOk";
            this.XBtnOk.Size = new Size(75, 23);
            this.XBtnOk.TabIndex = 0;
            this.XBtnOk.Tag = "OptionDialogOkButtonCaption";
            this.XBtnOk.UseVisualStyleBackColor = true;

            this.AcceptButton = this.XBtnOk;
            this.AutoScaleDimensions = new SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.XBtnCancel;
            this.ClientSize = new Size(492, 266);
            this.Controls.Add(this.XBtnCancel);
            this.Controls.Add(this.XBtnOk);
            this.DoubleBuffered = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "CDlgOption";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Tag = "OptionDialogTitle";

            this.ResumeLayout(false);
        }
    }
}
