/*
 * Edits one LORRALORData object: a name, a multi-line summary, and two CSV flags that each have a
 * caption. Assigning LORRALORData clones a baseline, fills the controls with change handling
 * suppressed, then lays the form out. Each control handler writes its value straight into the live
 * object and raises LORRALORDataChanged only when that field differs from the baseline clone.
 * LayoutForm lines the boxes up after the widest label and stacks the CSV block upward from the
 * bottom edge. It runs at construction, on each assignment and on every resize.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    public partial class XFrmLORRALORSummary : Form
    {
        public System.Windows.Forms.ToolStripStatusLabel XStaStatus;

        public XFrmLORRALORSummary()
        {
            InitializeComponent();

            Font = SystemFonts.DefaultFont;

            // The window caption and every top-level control's caption are looked up from their
            // Tag strings.
            Text = CClsCaption.GetCaption(Tag);

            foreach (Control Obj in Controls)
            {
                CClsSystem.SetCaption(Obj, XTipLORRALORSummary);
            }

            // int.MinValue in any coordinate means no saved value. Size then keeps the designer
            // default and location falls back to (0,0); StartPosition is Manual, so the assigned
            // Location is used.
            if (XClsAppInfo.SaveWindowPos && XClsAppInfo.LORRALORSummaryFormSize.Width != int.MinValue && XClsAppInfo.LORRALORSummaryFormSize.Height != int.MinValue) this.Size = XClsAppInfo.LORRALORSummaryFormSize;
            if (XClsAppInfo.SaveWindowPos && XClsAppInfo.LORRALORSummaryFormLocation.X != int.MinValue && XClsAppInfo.LORRALORSummaryFormLocation.Y != int.MinValue)
                this.Location = XClsAppInfo.LORRALORSummaryFormLocation;
            else
                this.Location = new Point(0, 0);
            this.WindowState = XClsAppInfo.LORRALORSummaryFormState;

            LayoutForm();

            // Overrides the designer's Disable and NoControl settings so all four boxes open in
            // Hiragana input mode.
            XTxtLORRALORName.ImeMode = ImeMode.Hiragana;
            XTxtLORRALORSummary.ImeMode = ImeMode.Hiragana;
            XTxtTimestampCaption.ImeMode = ImeMode.Hiragana;
            XTxtDNTFileCaption.ImeMode = ImeMode.Hiragana;
        }

        private void LayoutForm()
        {
            Int32 iMaxLabelWidth = 0;
            iMaxLabelWidth = Math.Max(iMaxLabelWidth, XLblLORRALORName.Width);
            iMaxLabelWidth = Math.Max(iMaxLabelWidth, XLblLORRALORSummary.Width);
            iMaxLabelWidth = Math.Max(iMaxLabelWidth, XLblTimestampCaption.Width);
            iMaxLabelWidth = Math.Max(iMaxLabelWidth, XLblDNTFileCaption.Width);

            // With the default 3 px margins and the widest label at 35 px: 12 + 35 + 3 + 3 = 53,
            // so every box starts at x = 53.
            XTxtLORRALORName.Left = XTxtLORRALORSummary.Left = XTxtTimestampCaption.Left = XTxtDNTFileCaption.Left = XLblLORRALORName.Left + iMaxLabelWidth + XLblLORRALORName.Margin.Right + XTxtLORRALORName.Margin.Left;

            // For a client width of 472 and no padding: 472 - 0 - 3 - 53 - 12 = 404 px per box.
            XTxtLORRALORName.Width = XTxtLORRALORSummary.Width = XTxtTimestampCaption.Width = XTxtDNTFileCaption.Width = ClientSize.Width - Padding.Right - XTxtLORRALORName.Margin.Right - XTxtLORRALORName.Left - 12;

            // Offset that centres a label on its box, e.g. (19 - 12) / 2 = 3 by integer division;
            // it is reused for every row.
            Int32 iTopMargin = (XTxtLORRALORName.Height - XLblLORRALORName.Height) / 2;
            XTxtLORRALORName.Top = 12;
            XLblLORRALORName.Top = XTxtLORRALORName.Top + iTopMargin;

            XTxtLORRALORSummary.Top = XTxtLORRALORName.Bottom + XTxtLORRALORName.Margin.Bottom + XTxtLORRALORSummary.Margin.Top;
            XLblLORRALORSummary.Top = XTxtLORRALORSummary.Top + iTopMargin;

            // Builds upward from the bottom: the file caption box sits 12 px above the bottom
            // edge, and each control above is placed by subtracting margins and its own height.
            XTxtDNTFileCaption.Top = ClientSize.Height - Padding.Bottom - XTxtDNTFileCaption.Margin.Bottom - XTxtDNTFileCaption.Height - 12;
            XLblDNTFileCaption.Top = XTxtDNTFileCaption.Top + iTopMargin;
            XChkPutFilenameToCSV.Top = XTxtDNTFileCaption.Top - XTxtDNTFileCaption.Margin.Top - XChkPutFilenameToCSV.Margin.Bottom - XChkPutFilenameToCSV.Height;
            XTxtTimestampCaption.Top = XChkPutFilenameToCSV.Top - XChkPutFilenameToCSV.Margin.Top - XTxtTimestampCaption.Margin.Bottom - XTxtTimestampCaption.Height;
            XLblTimestampCaption.Top = XTxtTimestampCaption.Top + iTopMargin;
            XChkPutTimestampToCSV.Top = XTxtTimestampCaption.Top - XTxtTimestampCaption.Margin.Top - XChkPutTimestampToCSV.Margin.Bottom - XChkPutTimestampToCSV.Height;

            XLblCSVSetting.Top = XChkPutTimestampToCSV.Top - XChkPutTimestampToCSV.Margin.Top - XLblCSVSetting.Margin.Bottom - XLblCSVSetting.Height - iTopMargin;
            XGrpCSVSetting.Top = XLblCSVSetting.Top - XLblCSVSetting.Margin.Top - XGrpCSVSetting.Margin.Bottom - XGrpCSVSetting.Height - iTopMargin;

            // The summary box takes all space left between the name box and the separator, so it
            // is the only control whose height follows the window.
            XTxtLORRALORSummary.Height = XGrpCSVSetting.Top - XGrpCSVSetting.Margin.Top - XGrpCSVSetting.Margin.Bottom - XTxtLORRALORSummary.Top;

            XTxtLORRALORName.ReadOnly = m_bReadOnly;
            XTxtLORRALORSummary.ReadOnly = m_bReadOnly;
            // CheckBox has no ReadOnly, so the flags are disabled instead.
            XChkPutFilenameToCSV.Enabled = !m_bReadOnly;
            XTxtDNTFileCaption.ReadOnly = m_bReadOnly;
            XChkPutTimestampToCSV.Enabled = !m_bReadOnly;
            XTxtTimestampCaption.ReadOnly = m_bReadOnly;
        }

        private Boolean m_bReadOnly = false;
        /// <summary>
        /// This only takes effect on the controls when LayoutForm next runs, that is, when LORRALORData
        /// is assigned or the form is resized.
        /// </summary>
        public Boolean ReadOnly
        {
            get { return m_bReadOnly; }
            set { m_bReadOnly = value; }
        }

        public delegate void LORRALORDataChangedEventHandler(object sender, EventArgs e);
        public event LORRALORDataChangedEventHandler LORRALORDataChanged;
        protected virtual void OnLORRALORDataChanged()
        {
            if (LORRALORDataChanged != null)
            {
                EventArgs e = new EventArgs();
                LORRALORDataChanged(this, e);
            }
        }

        /// <summary>
        /// Live object that the handlers edit in place; the caller sees edits through the same
        /// reference.
        /// </summary>
        private LORRALORData m_LORRALORData;
        /// <summary>
        /// Baseline cloned at assignment; every change check compares against it, not against the
        /// previous keystroke. With baseline name "A", typing "AB" raises the event, but deleting
        /// back to "A" does not.
        /// </summary>
        private LORRALORData m_OldLORRALORData;
        public LORRALORData LORRALORData
        {
            get { return m_LORRALORData; }
            // The value and its LORRALORSummary must not be null, because Clone and Replace are called
            // on them.
            set 
            { 
                m_LORRALORData = value;
                m_OldLORRALORData = m_LORRALORData.Clone();
                // Must be set before any control is filled, otherwise each assignment would fire a
                // handler that writes to the object and may raise the event.
                m_bDontEventRaise = true;
                XTxtLORRALORName.Text = m_LORRALORData.LORRALORName;
                // Turns line breaks into platform newlines for the TextBox; "a\nb" becomes "a\rb",
                // then "a\r\nb" on Windows.
                XTxtLORRALORSummary.Text = m_LORRALORData.LORRALORSummary.Replace("\n", "\r");
                XTxtLORRALORSummary.Text = XTxtLORRALORSummary.Text.Replace("\r", Environment.NewLine);
                XChkPutTimestampToCSV.Checked = m_LORRALORData.PutTimestampToCSV;
                XTxtTimestampCaption.Text = m_LORRALORData.TimestampCaption;

                XChkPutFilenameToCSV.Checked = m_LORRALORData.PutFilenameToCSV;
                XTxtDNTFileCaption.Text = m_LORRALORData.DNTFileCaption;
                // Cleared before LayoutForm, which changes only positions, sizes and ReadOnly,
                // none of which fires the handled events.
                m_bDontEventRaise = false;
                LayoutForm();
            }
        }

        private Boolean m_bDontEventRaise = false;

        private void XTxtLORRALORName_TextChanged(object sender, EventArgs e)
        {
            if (m_bDontEventRaise) return;

            m_LORRALORData.LORRALORName = XTxtLORRALORName.Text;
            if (m_LORRALORData.LORRALORName != m_OldLORRALORData.LORRALORName)
            {
                OnLORRALORDataChanged();
            }
        }

        private void XTxtLORRALORSummary_TextChanged(object sender, EventArgs e)
        {
            if (m_bDontEventRaise) return;

            // The text carries the TextBox's line endings, while the baseline holds the string as
            // first assigned, before line-break conversion.
            m_LORRALORData.LORRALORSummary = XTxtLORRALORSummary.Text;
            if (m_LORRALORData.LORRALORSummary != m_OldLORRALORData.LORRALORSummary)
            {
                OnLORRALORDataChanged();
            }
        }

        private void XFrmLORRALORSummary_Resize(object sender, EventArgs e)
        {
            // Re-runs the whole layout, which also reapplies the ReadOnly setting.
            LayoutForm();
        }

        private void XChkPutTimestampToCSV_CheckedChanged(object sender, EventArgs e)
        {
            if (m_bDontEventRaise) return;

            // Same pattern as the text handlers: copy the control value into the live object, then
            // compare it with the baseline field.
            m_LORRALORData.PutTimestampToCSV = XChkPutTimestampToCSV.Checked;
            if (m_LORRALORData.PutTimestampToCSV != m_OldLORRALORData.PutTimestampToCSV)
            {
                OnLORRALORDataChanged();
            }
        }

        private void XTxtTimestampCaption_TextChanged(object sender, EventArgs e)
        {
            if (m_bDontEventRaise) return;

            m_LORRALORData.TimestampCaption = XTxtTimestampCaption.Text;
            if (m_LORRALORData.TimestampCaption != m_OldLORRALORData.TimestampCaption)
            {
                OnLORRALORDataChanged();
            }
        }

        private void XChkPutFilenameToCSV_CheckedChanged(object sender, EventArgs e)
        {
            if (m_bDontEventRaise) return;

            m_LORRALORData.PutFilenameToCSV = XChkPutFilenameToCSV.Checked;
            if (m_LORRALORData.PutFilenameToCSV != m_OldLORRALORData.PutFilenameToCSV)
            {
                OnLORRALORDataChanged();
            }
        }

        private void XTxtDNTFileCaption_TextChanged(object sender, EventArgs e)
        {
            if (m_bDontEventRaise) return;

            // Like the other handlers, this raises LORRALORDataChanged on each edit while the
            // value still differs from the baseline, so listeners may be called many times.
            m_LORRALORData.DNTFileCaption = XTxtDNTFileCaption.Text;
            if (m_LORRALORData.DNTFileCaption != m_OldLORRALORData.DNTFileCaption)
            {
                OnLORRALORDataChanged();
            }
        }
    }
}
