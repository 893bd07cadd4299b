/*
 * Options dialog with three default folder paths, a save-window-position checkbox, two rename
 * checkboxes and an attribute display panel. Each setting is a read/write property that goes
 * straight to its control, so a caller sets the properties, shows the dialog and reads them back.
 * The constructor and every FontChanged event run LayoutForm, which sets captions from control
 * Tags, stacks the controls top to bottom from their measured sizes and then resizes the form to
 * fit. The dialog position is shared through XClsAppInfo: the constructor restores it, and
 * FormClosed either stores it or clears it to an int.MinValue pair.
 */
using LORRALOR.COMMON;
using System.Drawing;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CALLAVIA
{
    public partial class XDlgOption : LORRALOR.COMMON.CDlgOption
    {
        /// <summary>
        /// Each path property reads and writes its text box directly, so the value is whatever text
        /// is in the box, and nothing here checks it.
        /// </summary>
        public string DNTInitialDirectory
        {
            get => XTxtDNTInitialDirectory.Text;
            set => XTxtDNTInitialDirectory.Text = value;
        }
        public string LORRALORInitialDirectory 
        { 
            get => XTxtLORRALORInitialDirectory.Text;
            set => XTxtLORRALORInitialDirectory.Text = value;
        }
        public string CSVInitialDirectory
        {
            get => XTxtCSVInitialDirectory.Text;
            set => XTxtCSVInitialDirectory.Text = value;
        }
        public bool SaveWindowPos
        {
            get => XChkSaveWindowPos.Checked;
            set => XChkSaveWindowPos.Checked = value;
        }

        /// <summary>
        /// These sort and display settings live in the attribute panel; the dialog keeps no copy of
        /// its own.
        /// </summary>
        public bool SaveSortOrder
        {
            get => XPnlAttributeFormOption.SaveSortOrder;
            set => XPnlAttributeFormOption.SaveSortOrder = value;
        }
        public SortOrder SortOrder
        {
            get => XPnlAttributeFormOption.SortOrder;
            set => XPnlAttributeFormOption.SortOrder = value;
        }
        public ItemDataCompare.SortKey SortKey
        {
            get => XPnlAttributeFormOption.SortKey;
            set => XPnlAttributeFormOption.SortKey = value;
        }
        public bool SaveDisplayOrder
        {
            get => XPnlAttributeFormOption.SaveDisplayOrder;
            set => XPnlAttributeFormOption.SaveDisplayOrder = value;
        }

        public bool ShowItemName
        {
            get => XPnlAttributeFormOption.ShowItemName;
            set => XPnlAttributeFormOption.ShowItemName = value;
        }
        public bool ShowOutputValue
        {
            get => XPnlAttributeFormOption.ShowOutputValue;
            set => XPnlAttributeFormOption.ShowOutputValue = value;
        }
        public bool ShowItemRange
        {
            get => XPnlAttributeFormOption.ShowItemRange;
            set => XPnlAttributeFormOption.ShowItemRange = value;
        }
        public bool ShowItemType
        {
            get => XPnlAttributeFormOption.ShowItemType;
            set => XPnlAttributeFormOption.ShowItemType = value;
        }
        public bool ShowItemOption
        {
            get => XPnlAttributeFormOption.ShowItemOption;
            set => XPnlAttributeFormOption.ShowItemOption = value;
        }
        public bool ShowItemValue
        {
            get => XPnlAttributeFormOption.ShowItemValue;
            set => XPnlAttributeFormOption.ShowItemValue = value;
        }
        public List<int> DisplayIndex
        {
            // The getter copies the panel's order into a new list, so changing the returned list
            // does not change the panel; assign the property to apply a new order.
            get => new List<int>(XPnlAttributeFormOption.GetDisplayOrder().ToArray());
            set => XPnlAttributeFormOption.SetDisplayOrder(value);
        }

        public bool RenameRoleAddDate
        {
            get => XChkAddDate.Checked;
            set => XChkAddDate.Checked = value;
        }
        public bool RenameRoleAddTime
        {
            get => XChkAddTime.Checked;
            set => XChkAddTime.Checked = value;
        }

        public XDlgOption() : base()
        {
            // Controls must exist before the font is set, because the FontChanged handler wired in
            // InitializeComponent lays them out.
            InitializeComponent();
            // システムフォント取得
            Font = SystemFonts.DefaultFont;
            // Setting Font raises FontChanged only when the font differs, so this explicit call
            // applies the captions and layout even when that event did not fire.
            LayoutForm();
            // A saved location is used only when the app-wide SaveWindowPos flag is on and neither
            // coordinate is int.MinValue, which FormClosed writes when saving is off; otherwise
            // the dialog centers on its owner.
            if (XClsAppInfo.SaveWindowPos && XClsAppInfo.DialogLocation.X!=int.MinValue && XClsAppInfo.DialogLocation.Y!=int.MinValue)
            {
                StartPosition = FormStartPosition.Manual;
                Location = XClsAppInfo.DialogLocation;
            }
            else
            {
                StartPosition=FormStartPosition.CenterParent;
            }
        }
        private void XDlgOption_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Uses the checkbox state at close, whether the dialog ended with OK or Cancel, so
            // unticking it and cancelling still clears the stored position.
            if (XChkSaveWindowPos.Checked)
            {
                XClsAppInfo.DialogLocation = Location;
            }
            else
            {
                XClsAppInfo.DialogLocation = new Point(int.MinValue, int.MinValue);
            }
        }
        private void XBtnDNTInitialDirectory_Click(object sender, System.EventArgs e)
        {
            // The one FolderBrowserDialog is shared by all three buttons, so each handler seeds it
            // from its own text box before showing it; on any result other than OK the text box
            // keeps its old value.
            XDlgFolderSelect.SelectedPath = XTxtDNTInitialDirectory.Text;
            if (XDlgFolderSelect.ShowDialog(this) == DialogResult.OK)
            {
                XTxtDNTInitialDirectory.Text = XDlgFolderSelect.SelectedPath;
            }
        }

        private void XBtnLORRALORInitialDirectory_Click(object sender, System.EventArgs e)
        {
            XDlgFolderSelect.SelectedPath = XTxtLORRALORInitialDirectory.Text;
            if (XDlgFolderSelect.ShowDialog(this) == DialogResult.OK)
            {
                XTxtLORRALORInitialDirectory.Text = XDlgFolderSelect.SelectedPath;
            }
        }
        private void XBtnCSVInitialDirectory_Click(object sender, System.EventArgs e)
        {
            XDlgFolderSelect.SelectedPath = XTxtCSVInitialDirectory.Text;
            if (XDlgFolderSelect.ShowDialog(this) == DialogResult.OK)
            {
                XTxtCSVInitialDirectory.Text = XDlgFolderSelect.SelectedPath;
            }
        }
        private void XDlgOption_FontChanged(object sender, System.EventArgs e)
        {
            LayoutForm();
        }
        /// <summary>
        /// Order matters here: each control's Top is computed from the Bottom of the control placed
        /// just before it, so moving a step shifts every position below it.
        /// </summary>
        private void LayoutForm()
        {
            // 画面タイトル
            Text = CClsCaption.GetCaption(Tag);

            foreach (Control ctl in Controls)
            {
                // The LORRALOR folder button only gets a tooltip; every other top-level control has its
                // caption set from its Tag. Controls inside the rename group are not visited by
                // this loop.
                if (ctl.Name == XBtnLORRALORInitialDirectory.Name)
                {
                    CClsSystem.SetToolTipString(XTipOption, ctl);
                }
                else
                {
                    CClsSystem.SetCaption(ctl,XTipOption);
                }
            }

            // レイアウト
            XBtnDNTInitialDirectory.Top = XLblDNTInitialDirectory.Bottom + XLblDNTInitialDirectory.Margin.Bottom
                + XBtnLORRALORInitialDirectory.Margin.Top;
            // Right-aligns the button, leaving a right margin equal to the label's left margin:
            // with client width 492, label left 12 and button width 23, Left is 492 - 12 - 23 =
            // 457.
            XBtnDNTInitialDirectory.Left = this.ClientSize.Width - XLblDNTInitialDirectory.Left - XBtnDNTInitialDirectory.Width;
            // Centers the text box vertically on the button; with heights 23 and 19 it sits (23 -
            // 19) / 2 = 2 pixels below the button's top.
            XTxtDNTInitialDirectory.Top = XBtnDNTInitialDirectory.Top + (XBtnDNTInitialDirectory.Height - XTxtDNTInitialDirectory.Height) / 2;
            XTxtDNTInitialDirectory.Left = XLblDNTInitialDirectory.Left;
            // wkY becomes the lower of the two bottoms plus that control's bottom margin, so the
            // next label starts below whichever control reaches further down; with the 23 and 19
            // heights above, the button's bottom is used.
            int wkY = XTxtDNTInitialDirectory.Bottom;
            if (wkY < XBtnDNTInitialDirectory.Bottom)
            {
                wkY = XBtnDNTInitialDirectory.Bottom + XBtnDNTInitialDirectory.Margin.Bottom;
            }
            else
            {
                wkY += XTxtDNTInitialDirectory.Margin.Bottom;
            }
            // デフォルトhccフォルダ
            XLblLORRALORInitialDirectory.Top = wkY + XLblLORRALORInitialDirectory.Margin.Top;
            // The LORRALOR and CSV rows repeat the DNT row's steps: each label starts at the wkY
            // left by the row above and shares the DNT label's left edge.
            XLblLORRALORInitialDirectory.Left = XLblDNTInitialDirectory.Left;
            XBtnLORRALORInitialDirectory.Top = XLblLORRALORInitialDirectory.Bottom + XLblLORRALORInitialDirectory.Margin.Bottom
                + XBtnLORRALORInitialDirectory.Margin.Top;
            XBtnLORRALORInitialDirectory.Left = this.ClientSize.Width - XLblLORRALORInitialDirectory.Left - XBtnLORRALORInitialDirectory.Width;
            XTxtLORRALORInitialDirectory.Top = XBtnLORRALORInitialDirectory.Top + (XBtnLORRALORInitialDirectory.Height - XTxtLORRALORInitialDirectory.Height) / 2;
            XTxtLORRALORInitialDirectory.Left = XLblLORRALORInitialDirectory.Left;

            wkY = XTxtLORRALORInitialDirectory.Bottom;
            if (wkY < XBtnLORRALORInitialDirectory.Bottom)
            {
                wkY = XBtnLORRALORInitialDirectory.Bottom + XBtnLORRALORInitialDirectory.Margin.Bottom;
            }
            else
            {
                wkY += XTxtLORRALORInitialDirectory.Margin.Bottom;
            }
            // デフォルトCSVフォルダ
            XLblCSVInitialDirectory.Top = wkY + XLblCSVInitialDirectory.Margin.Top;
            XLblCSVInitialDirectory.Left = XLblDNTInitialDirectory.Left;
            XBtnCSVInitialDirectory.Top = XLblCSVInitialDirectory.Bottom + XLblCSVInitialDirectory.Margin.Bottom
                + XBtnCSVInitialDirectory.Margin.Top;
            XBtnCSVInitialDirectory.Left = this.ClientSize.Width - XLblCSVInitialDirectory.Left - XBtnCSVInitialDirectory.Width;
            XTxtCSVInitialDirectory.Top = XBtnCSVInitialDirectory.Top + (XBtnCSVInitialDirectory.Height - XTxtCSVInitialDirectory.Height) / 2;
            XTxtCSVInitialDirectory.Left = XLblCSVInitialDirectory.Left;

            wkY = XTxtCSVInitialDirectory.Bottom;
            if (wkY < XBtnCSVInitialDirectory.Bottom)
            {
                wkY = XBtnCSVInitialDirectory.Bottom + XBtnCSVInitialDirectory.Margin.Bottom;
            }
            else
            {
                wkY += XTxtCSVInitialDirectory.Margin.Bottom;
            }
            // 一部保存
            XChkSaveWindowPos.Top = wkY + XChkSaveWindowPos.Margin.Top;
            XChkSaveWindowPos.Left = XLblLORRALORInitialDirectory.Left;

            // 変数リネームロジック
            XGrpRenameRole.Text = CClsCaption.GetCaption(XGrpRenameRole.Tag);
            // Adds a fixed 12 pixels above the group on top of both margins; the same extra gap is
            // used above the panel and below the buttons.
            XGrpRenameRole.Top = XChkSaveWindowPos.Bottom + XChkSaveWindowPos.Margin.Bottom + XGrpRenameRole.Margin.Top
                + 12;
            // The time checkbox follows the date checkbox on the same row, separated by both
            // controls' horizontal margins, so a longer date caption pushes it to the right.
            XChkAddTime.Left = XChkAddDate.Right + XChkAddDate.Margin.Right + XChkAddTime.Margin.Left;
            // The checkboxes' coordinates are relative to the group, so the group's height is
            // taken from the date checkbox's bottom inside it plus the group's bottom padding.
            XGrpRenameRole.Height = XChkAddDate.Bottom + XChkAddDate.Margin.Bottom + XGrpRenameRole.Padding.Bottom;

            // 属性欄内容変更コントロール
            XPnlAttributeFormOption.Top = XGrpRenameRole.Bottom + XGrpRenameRole.Margin.Bottom + XPnlAttributeFormOption.Margin.Top
                + 12;
            XPnlAttributeFormOption.Left = XLblLORRALORInitialDirectory.Left;

            // OK、キャンセルボタン
            XBtnCancel.Anchor =AnchorStyles.Top | AnchorStyles.Left;
            XBtnOk.Anchor = AnchorStyles.Top | AnchorStyles.Left;
            XBtnCancel.Top = XPnlAttributeFormOption.Bottom + XPnlAttributeFormOption.Margin.Bottom + XBtnCancel.Margin.Top;
            // Cancel is right-aligned with the same edge margin as the folder buttons, and OK is
            // placed to its left, separated by both buttons' margins.
            XBtnCancel.Left = ClientSize.Width - XLblLORRALORInitialDirectory.Left - XBtnCancel.Width;
            XBtnOk.Top = XPnlAttributeFormOption.Bottom + XPnlAttributeFormOption.Margin.Bottom + XBtnOk.Margin.Top;
            // After this, the form keeps its width and its height is set to end 12 pixels plus the
            // bottom padding below Cancel, so the dialog grows or shrinks with the font.
            XBtnOk.Left = XBtnCancel.Left - XBtnCancel.Margin.Left - XBtnOk.Margin.Right - XBtnOk.Width;
            // フォームサイズ
            this.ClientSize = new Size(this.ClientSize.Width, XBtnCancel.Bottom + this.Padding.Bottom + 12);
        }
    }
}
