/*
 * A calibration dialog that edits horizontal and vertical float values plus a current-page or
 * all-pages scope, and raises Apply with them while staying open. Each property setter also
 * records a baseline value. DialogValue_Changed enables the Apply button only while the controls
 * differ from that baseline. An Apply click sends a snapshot to subscribers and then makes the
 * current values the new baseline. The constructor localizes the captions, lays the controls out
 * in rows and sizes the form to fit them.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using LORRALOR.COMMON;

namespace CALLAVIA {
    public partial class XDlgCalibration : CDlgOption {
        /// <summary>
        /// Snapshot of the dialog values handed to Apply subscribers.
        /// </summary>
        public class ApplyEventArgs : EventArgs {
            public float Horizontal;
            public float Vertical;
            public bool CurrentPageOnly;
        }
        public delegate void ApplyEventHandler(object sender, ApplyEventArgs e);

        /// <summary>
        /// Baseline values set by the property setters and by each Apply click; Apply is enabled
        /// only while a control differs from them.
        /// </summary>
        float m_OrgHorizontal = 0;
        float m_OrgVertical = 0;
        bool m_OrgCurrentPageOnly = true;

        public event ApplyEventHandler Apply;
        /// <summary>
        /// The event is raised only when at least one handler is attached.
        /// </summary>
        protected virtual void OnApply(ApplyEventArgs e) {
            if(this.Apply != null) {
                this.Apply(this, e);
            }
        }

        /// <summary>
        /// The getter yields 0 when the text does not parse, such as an empty box or "abc".
        /// </summary>
        public float Horizontal {
            get {
                float ret = 0;
                float.TryParse(this.XTxtHorizontal.Text, out ret);
                return ret;
            }
            set {
                // The baseline is stored before the text is set, so the TextChanged handler that
                // this assignment fires compares against the new value.
                this.m_OrgHorizontal = value;
                this.XTxtHorizontal.Text = value.ToString();
            }
        }

        public float Vertical {
            get {
                float ret = 0;
                float.TryParse(this.XTxtVertical.Text, out ret);
                return ret;
            }
            set {
                this.m_OrgVertical = value;
                this.XTxtVertical.Text = value.ToString();
            }
        }

        public bool CurrentPageOnly {
            get {
                return this.XOptCurrentPage.Checked;
            }
            set {
                // Both radio buttons are cleared first, so exactly one ends up checked; the
                // baseline is then read back from the control.
                this.XOptAllPage.Checked = false;
                this.XOptCurrentPage.Checked = false;
                if(value) {
                    this.XOptCurrentPage.Checked = true;
                } else {
                    this.XOptAllPage.Checked = true;
                }
                this.m_OrgCurrentPageOnly = this.XOptCurrentPage.Checked;
            }
        }

        public bool SaveToDefault {
            get {
                return this.XChkSaveToDefault.Checked;
            }
            set {
                this.XChkSaveToDefault.Checked = value;
            }
        }

        public XDlgCalibration() {
            this.InitializeComponent();
            this.Font = SystemFonts.DefaultFont;

            {
                // The caption is looked up by the form's Tag, and everything from the first "("
                // onward is dropped.
                this.Text = CClsCaption.GetCaption(this.Tag);
                if(this.Text.Contains("(")) {
                    this.Text = this.Text.Substring(0, this.Text.IndexOf("("));
                }
            }

            foreach(Control ctl in this.Controls) {
                CClsSystem.SetCaption(ctl, this.XTipOption);
            }

            // Labels are centred on the text boxes; a box of height 19 and a label of 12 give a
            // label top of 12 + (19 - 12) / 2 = 15.
            this.XTxtHorizontal.Top = this.XTxtVertical.Top = 12;
            this.XLblHorizontal.Top = this.XLblVertical.Top = this.XTxtHorizontal.Top
                + (this.XTxtHorizontal.Height - this.XLblHorizontal.Height) / 2;
            // Each control in a row starts at the right edge of the previous one plus both
            // margins.
            this.XTxtHorizontal.Left = this.XLblHorizontal.Right + this.XLblHorizontal.Margin.Right + this.XTxtHorizontal.Margin.Left;
            this.XLblVertical.Left = this.XTxtHorizontal.Right + this.XTxtHorizontal.Margin.Right + this.XLblVertical.Margin.Left;
            this.XTxtVertical.Left = this.XLblVertical.Right + this.XLblVertical.Margin.Right + this.XTxtVertical.Margin.Left;

            this.XOptAllPage.Top = this.XOptCurrentPage.Top
                = this.XTxtHorizontal.Bottom + this.XTxtHorizontal.Margin.Bottom + this.XOptCurrentPage.Margin.Top;
            this.XOptAllPage.Left = this.XLblHorizontal.Left;
            this.XOptCurrentPage.Left = this.XOptAllPage.Right + this.XOptAllPage.Margin.Right + this.XOptCurrentPage.Margin.Left;

            this.XChkSaveToDefault.Top = this.XOptAllPage.Bottom + this.XOptAllPage.Margin.Bottom + this.XChkSaveToDefault.Margin.Top + 12;
            this.XChkSaveToDefault.Left = this.XLblHorizontal.Left;

            // Anchors are reset to Top|Left so that setting ClientSize below does not move the
            // buttons.
            this.XBtnCancel.Anchor = this.XBtnOk.Anchor = this.XBtnApply.Anchor 
                = AnchorStyles.Top | AnchorStyles.Left;
            this.XBtnCancel.Top = this.XBtnOk.Top = this.XBtnApply.Top
                = this.XChkSaveToDefault.Bottom + this.XChkSaveToDefault.Margin.Bottom + this.XBtnCancel.Margin.Top + 12;
            this.XBtnCancel.Left = this.XLblHorizontal.Left;
            this.XBtnOk.Left = this.XBtnCancel.Right + this.XBtnCancel.Margin.Right + this.XBtnOk.Margin.Left;
            this.XBtnApply.Left = this.XBtnOk.Right + this.XBtnOk.Margin.Right + this.XBtnApply.Margin.Left;

            // The form width follows the widest row. When the button row is narrower, all three
            // buttons shift right so that Apply lines up with it; a widest edge of 230 and an
            // Apply edge of 200 move each button 30.
            int ctrlWidthAdjuster = XTxtVertical.Right;
            if(ctrlWidthAdjuster<XOptCurrentPage.Right) { ctrlWidthAdjuster = XOptCurrentPage.Right; }
            if(ctrlWidthAdjuster< XBtnApply.Right) {
                ctrlWidthAdjuster = XBtnApply.Right;
            } else {
                XBtnCancel.Left += ctrlWidthAdjuster - XBtnApply.Right;
                XBtnOk.Left += ctrlWidthAdjuster - XBtnApply.Right;
                XBtnApply.Left += ctrlWidthAdjuster - XBtnApply.Right;
            }
            this.ClientSize = new Size(ctrlWidthAdjuster + 12, this.XBtnApply.Bottom + 12);
        }

        /// <summary>
        /// The event fires before the baseline is reset, and Apply is then disabled until a value
        /// changes again.
        /// </summary>
        private void XBtnApply_Click(object sender, EventArgs e) {
            var args = new ApplyEventArgs();
            args.Horizontal = this.Horizontal;
            args.Vertical = this.Vertical;
            args.CurrentPageOnly = this.CurrentPageOnly;
            this.OnApply(args);
            this.m_OrgHorizontal = this.Horizontal;
            this.m_OrgVertical = this.Vertical;
            this.m_OrgCurrentPageOnly = this.CurrentPageOnly;
            this.XBtnApply.Enabled = false;
        }

        /// <summary>
        /// Shared by both text boxes and both radio buttons.
        /// </summary>
        private void DialogValue_Changed(object sender, EventArgs e) {
            this.XBtnApply.Enabled 
                = this.m_OrgHorizontal != this.Horizontal
                || this.m_OrgVertical != this.Vertical
                || this.m_OrgCurrentPageOnly != this.CurrentPageOnly;
        }

        /// <summary>
        /// The dialog closes with the OK button's DialogResult and does not raise Apply.
        /// </summary>
        private void XBtnOk_Click(object sender, EventArgs e) {
            this.DialogResult = this.XBtnOk.DialogResult;
            this.Close();
        }
    }
}
