/*
 * A WinForms user control that lets the user pick a list sort order and sort key, choose which
 * attribute columns are shown and reorder them, with two checkboxes saying whether each setting is
 * kept. Every control and list entry gets its caption from CClsCaption through "HCCLIST_" keys,
 * and most lookups between list rows, captions and ItemDataCompare.SortKey values compare those
 * caption strings. The constructor builds the controls, lays them out and fills three caption
 * dictionaries. GetDisplayOrder, SetDisplayOrder, the SortKey getter and the ItemCheck handler
 * rely on those dictionaries. LayoutForm runs again whenever the font changes and sizes the
 * controls from measured text. The display list's row order is the display order and its check
 * marks are the visibility flags, with the item-name row held checked by the ItemCheck handler.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// 属性フォーム共通オプションパネル
    /// </summary>
    public class CPnlAttributeFormOption : UserControl
    {
        /// <summary>
        /// Owns components created with a container, here the tooltip, so Dispose releases them
        /// together.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.CheckBox XChkSaveSortOrder;
        private System.Windows.Forms.GroupBox XGrpSortOrder;
        private System.Windows.Forms.ComboBox XLstSortKey;
        private System.Windows.Forms.Label XLblSortKey;
        private System.Windows.Forms.ComboBox XLstSortOrder;
        private System.Windows.Forms.Label XLblSortOrder;
        private System.Windows.Forms.CheckBox XChkSaveDisplayOrder;
        private System.Windows.Forms.GroupBox XGrpDisplayOrder;
        /// <summary>
        /// Each row holds a column caption string; row order is the display order and a checked row
        /// is a shown column.
        /// </summary>
        private System.Windows.Forms.CheckedListBox XLstDisplayOrder;
        private System.Windows.Forms.Button XBtnDown;
        private System.Windows.Forms.Button XBtnUp;
        private System.Windows.Forms.ToolTip XTipOption;
        private System.Windows.Forms.Button XBtnShow;
        private System.Windows.Forms.Button XBtnHide;

        private List<int> m_DisplayOrder = new List<int>();                 //表示順
        /// <summary>
        /// Its keys, copied in enumeration order, are the captions SetDisplayOrder rebuilds the
        /// list from, with keys[j] taken as the item at index j.
        /// </summary>
        private Dictionary<string, int> m_SortKeyIndexList = new Dictionary<string, int>();                                 //  [SortKey] => 表示順リストのItemのIndex
        /// <summary>
        /// GetDisplayOrder walks it by index to find each caption's current row, and entry 0 is the
        /// item-name caption that the ItemCheck handler keeps checked.
        /// </summary>
        private Dictionary<int, string> m_SortKeyNameList = new Dictionary<int, string>();                                  //  [表示順リストのItemのIndex] => SortKey
        /// <summary>
        /// Caption-to-enum map the SortKey getter uses to turn the combo's selected text back into
        /// a key; unlike the combo it also holds OriginalOrder.
        /// </summary>
        private Dictionary<string, ItemDataCompare.SortKey> m_SortKeyTypeList = new Dictionary<string, ItemDataCompare.SortKey>();

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            // components holds the tooltip created with it, so disposing it releases the tooltip
            // together with the control.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.XChkSaveSortOrder = new System.Windows.Forms.CheckBox();
            this.XGrpSortOrder = new System.Windows.Forms.GroupBox();
            this.XLstSortKey = new System.Windows.Forms.ComboBox();
            this.XLblSortKey = new System.Windows.Forms.Label();
            this.XLstSortOrder = new System.Windows.Forms.ComboBox();
            this.XLblSortOrder = new System.Windows.Forms.Label();
            this.XChkSaveDisplayOrder = new System.Windows.Forms.CheckBox();
            this.XGrpDisplayOrder = new System.Windows.Forms.GroupBox();
            this.XBtnHide = new System.Windows.Forms.Button();
            this.XBtnShow = new System.Windows.Forms.Button();
            this.XBtnDown = new System.Windows.Forms.Button();
            this.XBtnUp = new System.Windows.Forms.Button();
            this.XLstDisplayOrder = new System.Windows.Forms.CheckedListBox();
            this.XTipOption = new System.Windows.Forms.ToolTip(this.components);
            this.XGrpSortOrder.SuspendLayout();
            this.XGrpDisplayOrder.SuspendLayout();
            this.SuspendLayout();
            // 
            // XChkSaveSortOrder
            // 
            this.XChkSaveSortOrder.AutoSize = true;
            this.XChkSaveSortOrder.Checked = true;
            this.XChkSaveSortOrder.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XChkSaveSortOrder.Location = new System.Drawing.Point(0, 0);
            this.XChkSaveSortOrder.Name = "XChkSaveSortOrder";
            this.XChkSaveSortOrder.Size = new System.Drawing.Size(98, 16);
            this.XChkSaveSortOrder.TabIndex = 0;
            this.XChkSaveSortOrder.Tag = "HCCLIST_SaveSortOrder";
            this.XChkSaveSortOrder.Text = "SaveSortOrder";
            this.XChkSaveSortOrder.UseVisualStyleBackColor = true;
            // 
            // XGrpSortOrder
            // 
            this.XGrpSortOrder.Controls.Add(this.XLstSortKey);
            this.XGrpSortOrder.Controls.Add(this.XLblSortKey);
            this.XGrpSortOrder.Controls.Add(this.XLstSortOrder);
            this.XGrpSortOrder.Controls.Add(this.XLblSortOrder);
            this.XGrpSortOrder.Location = new System.Drawing.Point(0, 22);
            this.XGrpSortOrder.Name = "XGrpSortOrder";
            this.XGrpSortOrder.Size = new System.Drawing.Size(437, 44);
            this.XGrpSortOrder.TabIndex = 1;
            this.XGrpSortOrder.TabStop = false;
            this.XGrpSortOrder.Tag = "HCCLIST_SortOrderSetting";
            this.XGrpSortOrder.Text = "SortOrder";
            // 
            // XLstSortKey
            // 
            this.XLstSortKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.XLstSortKey.FormattingEnabled = true;
            this.XLstSortKey.Location = new System.Drawing.Point(244, 18);
            this.XLstSortKey.Name = "XLstSortKey";
            this.XLstSortKey.Size = new System.Drawing.Size(121, 20);
            this.XLstSortKey.TabIndex = 3;
            this.XLstSortKey.Tag = "HCCLIST_SortKey";
            // 
            // XLblSortKey
            // 
            this.XLblSortKey.AutoSize = true;
            this.XLblSortKey.Location = new System.Drawing.Point(193, 21);
            this.XLblSortKey.Name = "XLblSortKey";
            this.XLblSortKey.Size = new System.Drawing.Size(45, 12);
            this.XLblSortKey.TabIndex = 2;
            this.XLblSortKey.Tag = "HCCLIST_SortKey";
            this.XLblSortKey.Text = "SortKey";
            // 
            // XLstSortOrder
            // 
            this.XLstSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.XLstSortOrder.FormattingEnabled = true;
            this.XLstSortOrder.Location = new System.Drawing.Point(66, 18);
            this.XLstSortOrder.Name = "XLstSortOrder";
            this.XLstSortOrder.Size = new System.Drawing.Size(121, 20);
            this.XLstSortOrder.TabIndex = 1;
            this.XLstSortOrder.Tag = "HCCLIST_SortOrder";
            this.XLstSortOrder.SelectedIndexChanged += new System.EventHandler(this.XLstSortOrder_SelectedIndexChanged);
            // 
            // XLblSortOrder
            // 
            this.XLblSortOrder.AutoSize = true;
            this.XLblSortOrder.Location = new System.Drawing.Point(6, 21);
            this.XLblSortOrder.Name = "XLblSortOrder";
            this.XLblSortOrder.Size = new System.Drawing.Size(54, 12);
            this.XLblSortOrder.TabIndex = 0;
            this.XLblSortOrder.Tag = "HCCLIST_SortOrder";
            this.XLblSortOrder.Text = "SortOrder";
            // 
            // XChkSaveDisplayOrder
            // 
            this.XChkSaveDisplayOrder.AutoSize = true;
            this.XChkSaveDisplayOrder.Checked = true;
            this.XChkSaveDisplayOrder.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XChkSaveDisplayOrder.Location = new System.Drawing.Point(0, 72);
            this.XChkSaveDisplayOrder.Name = "XChkSaveDisplayOrder";
            this.XChkSaveDisplayOrder.Size = new System.Drawing.Size(115, 16);
            this.XChkSaveDisplayOrder.TabIndex = 2;
            this.XChkSaveDisplayOrder.Tag = "HCCLIST_SaveDisplayOrder";
            this.XChkSaveDisplayOrder.Text = "SaveDisplayOrder";
            this.XChkSaveDisplayOrder.UseVisualStyleBackColor = true;
            // 
            // XGrpDisplayOrder
            // 
            this.XGrpDisplayOrder.Controls.Add(this.XBtnHide);
            this.XGrpDisplayOrder.Controls.Add(this.XBtnShow);
            this.XGrpDisplayOrder.Controls.Add(this.XBtnDown);
            this.XGrpDisplayOrder.Controls.Add(this.XBtnUp);
            this.XGrpDisplayOrder.Controls.Add(this.XLstDisplayOrder);
            this.XGrpDisplayOrder.Location = new System.Drawing.Point(0, 94);
            this.XGrpDisplayOrder.Name = "XGrpDisplayOrder";
            this.XGrpDisplayOrder.Size = new System.Drawing.Size(437, 130);
            this.XGrpDisplayOrder.TabIndex = 3;
            this.XGrpDisplayOrder.TabStop = false;
            this.XGrpDisplayOrder.Tag = "HCCLIST_DisplayOrder";
            this.XGrpDisplayOrder.Text = "DisplayOrder";
            // 
            // XBtnHide
            // 
            this.XBtnHide.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.XBtnHide.Enabled = false;
            this.XBtnHide.Location = new System.Drawing.Point(356, 102);
            this.XBtnHide.Name = "XBtnHide";
            this.XBtnHide.Padding = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.XBtnHide.Size = new System.Drawing.Size(75, 22);
            this.XBtnHide.TabIndex = 4;
            this.XBtnHide.Tag = "HCCLIST_HideButton";
            this.XBtnHide.Text = "非表示(&H)";
            this.XBtnHide.UseVisualStyleBackColor = true;
            this.XBtnHide.Click += new System.EventHandler(this.XBtnHide_Click);
            // 
            // XBtnShow
            // 
            this.XBtnShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.XBtnShow.Enabled = false;
            this.XBtnShow.Location = new System.Drawing.Point(356, 74);
            this.XBtnShow.Name = "XBtnShow";
            this.XBtnShow.Padding = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.XBtnShow.Size = new System.Drawing.Size(75, 22);
            this.XBtnShow.TabIndex = 3;
            this.XBtnShow.Tag = "HCCLIST_ShowButton";
            this.XBtnShow.Text = "表示(&S)";
            this.XBtnShow.UseVisualStyleBackColor = true;
            this.XBtnShow.Click += new System.EventHandler(this.XBtnShow_Click);
            // 
            // XBtnDown
            // 
            this.XBtnDown.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.XBtnDown.Enabled = false;
            this.XBtnDown.Location = new System.Drawing.Point(356, 46);
            this.XBtnDown.Name = "XBtnDown";
            this.XBtnDown.Padding = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.XBtnDown.Size = new System.Drawing.Size(75, 22);
            this.XBtnDown.TabIndex = 2;
            this.XBtnDown.Tag = "HCCLIST_DownButton";
            this.XBtnDown.Text = "下へ(&H)";
            this.XBtnDown.UseVisualStyleBackColor = true;
            this.XBtnDown.Click += new System.EventHandler(this.XBtnDown_Click);
            // 
            // XBtnUp
            // 
            this.XBtnUp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.XBtnUp.Enabled = false;
            this.XBtnUp.Location = new System.Drawing.Point(356, 18);
            this.XBtnUp.Name = "XBtnUp";
            this.XBtnUp.Padding = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.XBtnUp.Size = new System.Drawing.Size(75, 22);
            this.XBtnUp.TabIndex = 1;
            this.XBtnUp.Tag = "HCCLIST_UpButton";
            this.XBtnUp.Text = "上へ(&U)";
            this.XBtnUp.UseVisualStyleBackColor = true;
            this.XBtnUp.Click += new System.EventHandler(this.XBtnUp_Click);
            // 
            // XLstDisplayOrder
            // 
            this.XLstDisplayOrder.FormattingEnabled = true;
            this.XLstDisplayOrder.IntegralHeight = false;
            this.XLstDisplayOrder.Items.AddRange(new object[] {
            "1",
            "2",
            "3",
            "4",
            "5",
            "6"});
            this.XLstDisplayOrder.Location = new System.Drawing.Point(8, 18);
            this.XLstDisplayOrder.Name = "XLstDisplayOrder";
            this.XLstDisplayOrder.Size = new System.Drawing.Size(328, 106);
            this.XLstDisplayOrder.TabIndex = 0;
            this.XLstDisplayOrder.Tag = "HCCLIST_DisplayOrder";
            this.XLstDisplayOrder.ThreeDCheckBoxes = true;
            this.XLstDisplayOrder.SelectedIndexChanged += new System.EventHandler(this.XLstDisplayOrder_SelectedIndexChanged);
            this.XLstDisplayOrder.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.XLstDisplayOrder_ItemCheck);
            // 
            // CPnlAttributeFormOption
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.XGrpDisplayOrder);
            this.Controls.Add(this.XChkSaveDisplayOrder);
            this.Controls.Add(this.XGrpSortOrder);
            this.Controls.Add(this.XChkSaveSortOrder);
            this.Name = "CPnlAttributeFormOption";
            this.Size = new System.Drawing.Size(437, 226);
            this.FontChanged += new System.EventHandler(this.CPnlAttributeFormOption_FontChanged);
            this.XGrpSortOrder.ResumeLayout(false);
            this.XGrpSortOrder.PerformLayout();
            this.XGrpDisplayOrder.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CPnlAttributeFormOption()
        {
            // InitializeComponent must run first because LayoutForm and the property setters below
            // all work on the controls it creates.
            InitializeComponent();
            // Assigning a different font raises FontChanged, whose handler runs LayoutForm; the
            // explicit call below makes sure the layout and the caption lists are built even when
            // the font did not change.
            this.Font = SystemFonts.DefaultFont;
            LayoutForm();

            // These go through the property setters after LayoutForm has filled the combos, so the
            // setters can find the captions; selecting None (row 0) also disables the sort-key
            // controls through SelectedIndexChanged.
            this.SortOrder = SortOrder.None;
            // The sort-key combo has no row built from the OriginalOrder caption, so unless that
            // caption equals one of its six, nothing is selected and only m_SortKey keeps the
            // value.
            this.SortKey = ItemDataCompare.SortKey.OriginalOrder;

            //表示順のIndex 
            m_SortKeyIndexList.Clear();
            // Dictionary.Add throws on a duplicate key, so if two SortKey values share a caption
            // the catch ends filling at that point and the later entries are missing; the same
            // holds for the two blocks below.
            try
            {
                // The numbers 0 to 6 follow the SortKey order used in LayoutForm's lists, with
                // OriginalOrder last at 6, the index GetDisplayOrder adds when absent and
                // SetDisplayOrder skips.
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemName.ToString())), 0);
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.OutputValue.ToString())), 1);
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemRange.ToString())), 2);
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemType.ToString())), 3);
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemOption.ToString())), 4);
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemValue.ToString())), 5);
                m_SortKeyIndexList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.OriginalOrder.ToString())), 6);
            }
            catch (Exception)
            {
            }

            //表示順の項目名
            m_SortKeyNameList.Clear();
            try
            {
                m_SortKeyNameList.Add(0, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemName.ToString())));
                m_SortKeyNameList.Add(1, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.OutputValue.ToString())));
                m_SortKeyNameList.Add(2, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemRange.ToString())));
                m_SortKeyNameList.Add(3, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemType.ToString())));
                m_SortKeyNameList.Add(4, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemOption.ToString())));
                m_SortKeyNameList.Add(5, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemValue.ToString())));
                m_SortKeyNameList.Add(6, CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.OriginalOrder.ToString())));
            }
            catch (Exception)
            {
            }

            //ソートキーの項目名
            m_SortKeyTypeList.Clear();
            try
            {
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemName.ToString())), ItemDataCompare.SortKey.ItemName);
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.OutputValue.ToString())), ItemDataCompare.SortKey.OutputValue);
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemRange.ToString())), ItemDataCompare.SortKey.ItemRange);
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemType.ToString())), ItemDataCompare.SortKey.ItemType);
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemOption.ToString())), ItemDataCompare.SortKey.ItemOption);
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.ItemValue.ToString())), ItemDataCompare.SortKey.ItemValue);
                m_SortKeyTypeList.Add(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", ItemDataCompare.SortKey.OriginalOrder.ToString())), ItemDataCompare.SortKey.OriginalOrder);
            }
            catch (Exception)
            {
            }

            m_DisplayOrder.Clear();
            m_DisplayOrder.AddRange(new int[] { 0, 1, 2, 3, 4, 5, 6 });
        }

        /// <summary>
        /// フォームレイアウト
        /// </summary>
        private void LayoutForm()
        {
            // CClsSystem.SetCaption is given the shared tooltip for each control; the two group
            // boxes are handled by hand instead, taking their text from the Tag caption and their
            // tooltip from the Tag key with "ToolTip" appended.
            CClsSystem.SetCaption(XChkSaveSortOrder, XTipOption);

            XGrpSortOrder.Text = CClsCaption.GetCaption(XGrpSortOrder.Tag);
            XTipOption.SetToolTip(XGrpSortOrder, CClsCaption.GetCaption(XGrpSortOrder.Tag + "ToolTip"));

            CClsSystem.SetCaption(XLblSortOrder, XTipOption);
            CClsSystem.SetCaption(XLstSortOrder, XTipOption);
            CClsSystem.SetCaption(XLblSortKey, XTipOption);
            CClsSystem.SetCaption(XLstSortKey, XTipOption);

            CClsSystem.SetCaption(XChkSaveDisplayOrder, XTipOption);

            XGrpDisplayOrder.Text = CClsCaption.GetCaption(XGrpDisplayOrder.Tag);
            XTipOption.SetToolTip(XGrpDisplayOrder, CClsCaption.GetCaption(XGrpDisplayOrder.Tag + "ToolTip"));

            CClsSystem.SetCaption(XLstDisplayOrder, XTipOption);
            CClsSystem.SetCaption(XBtnUp, XTipOption);
            CClsSystem.SetCaption(XBtnDown, XTipOption);
            CClsSystem.SetCaption(XBtnShow, XTipOption);
            CClsSystem.SetCaption(XBtnHide, XTipOption);

            //ソート順
            XLstSortOrder.Items.Clear();
            // Rows must stay in the order None, Ascending, Descending, because the SortOrder
            // getter maps selected index 0, 1 and 2 to those values and SelectedIndexChanged
            // treats any index above 0 as sorting; clearing first also drops the selection, so
            // after a re-run nothing is selected until a setter is called.
            XLstSortOrder.Items.Add(CClsCaption.GetCaption(string.Format("HCCLIST_SortOrder{0}", SortOrder.None)));
            XLstSortOrder.Items.Add(CClsCaption.GetCaption(string.Format("HCCLIST_SortOrder{0}", SortOrder.Ascending)));
            XLstSortOrder.Items.Add(CClsCaption.GetCaption(string.Format("HCCLIST_SortOrder{0}", SortOrder.Descending)));

            //ソートキー
            XLstSortKey.Items.Clear();
            // Only six keys are offered; OriginalOrder has no row here.
            XLstSortKey.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemName"));
            XLstSortKey.Items.Add(CClsCaption.GetCaption("HCCLIST_OutputValue"));
            XLstSortKey.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemRange"));
            XLstSortKey.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemType"));
            XLstSortKey.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemOption"));
            XLstSortKey.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemValue"));

            //表示項目
            XLstDisplayOrder.Items.Clear();
            // Rebuilding replaces the designer's placeholder rows and puts the rows back in
            // default order with no check marks, which also happens whenever the font changes.
            XLstDisplayOrder.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemName"));
            XLstDisplayOrder.Items.Add(CClsCaption.GetCaption("HCCLIST_OutputValue"));
            XLstDisplayOrder.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemRange"));
            XLstDisplayOrder.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemType"));
            XLstDisplayOrder.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemOption"));
            XLstDisplayOrder.Items.Add(CClsCaption.GetCaption("HCCLIST_ItemValue"));

            //チェックボックスの位置に合わせてグループボックスを移動させて調整
            XGrpSortOrder.Top = XChkSaveSortOrder.Bottom + XChkSaveSortOrder.Margin.Bottom + XGrpSortOrder.Margin.Top;

            //コンボボックスの位置を調整 
            XLstSortOrder.Left = XLblSortOrder.Right + XLblSortOrder.Margin.Right + XLblSortOrder.Margin.Left;
            // Each control is placed right of the previous one, its left edge being the previous
            // right edge plus both margins, so longer captions push the sort-key controls further
            // right.
            XLblSortKey.Left = XLstSortOrder.Right + XLstSortOrder.Margin.Right + XLblSortKey.Margin.Left;
            XLstSortKey.Left = XLblSortKey.Right + XLblSortKey.Margin.Right + XLstSortKey.Margin.Left;

            //グループボックスの高さを調整
            XGrpSortOrder.Height = XLstSortKey.Bottom + XLstSortKey.Margin.Bottom + XGrpSortOrder.Padding.Bottom;

            //チェックボックスとグループボックスの位置を調整
            XChkSaveDisplayOrder.Top = XGrpSortOrder.Bottom + XGrpSortOrder.Margin.Bottom + XChkSaveDisplayOrder.Margin.Top;
            // Positions chain downwards: the checkbox sits under the sort group and the display
            // group under the checkbox, each gap being the sum of the two adjoining margins.
            XGrpDisplayOrder.Top = XChkSaveDisplayOrder.Bottom + XChkSaveDisplayOrder.Margin.Bottom + XGrpDisplayOrder.Margin.Top;

            //描画に必要なCheckedListBoxの幅を求める
            int width = 0;
            // The Graphics used for measuring is disposed by the using block once the width is
            // known.
            using (Graphics g = XLstDisplayOrder.CreateGraphics())
            {
                for (int i = 0; i < XLstDisplayOrder.Items.Count; i++)
                {
                    // Each width is the measured caption plus 10 pixels, truncated to int;
                    // captions measuring 62.4 and 80.7 give 72 and 90, so width ends as 90.
                    int itemWidth = (int)g.MeasureString(XLstDisplayOrder.Items[i].ToString(), XLstDisplayOrder.Font).Width + 10;
                    if (width < itemWidth)
                    {
                        width = itemWidth;
                    }
                }
                // The check glyph's width is added so the box beside each row does not cut into
                // the text; with a 13-pixel glyph the example above gives 103.
                XLstDisplayOrder.Width = width + CheckBoxRenderer.GetGlyphSize(g, CheckBoxState.CheckedNormal).Width;
            }

            //ボタンの大きさを最大にそろえる
            int buttonWidth = 0;
            // The loop below stacks the buttons top to bottom in this order, and XBtnUp keeps the
            // top it was given in InitializeComponent as the anchor.
            Button[] buttons = new Button[] { XBtnUp, XBtnDown, XBtnShow, XBtnHide };
            foreach (Button btn in buttons)
            {
                // Switching AutoSize on makes each button take the width its caption needs, read
                // here; it is switched off again so the width can be forced to the common maximum
                // below.
                btn.AutoSize = true;
                int w = btn.Width;
                if (buttonWidth < w)
                {
                    buttonWidth = w;
                }
                btn.AutoSize = false;
            }
            for (int i = 0; i < buttons.Length; i++)
            {
                buttons[i].Width = buttonWidth;

                //チェックボックスリストとボタンの位置を調整
                buttons[i].Left = XLstDisplayOrder.Right + XLstDisplayOrder.Margin.Right + buttons[i].Margin.Left;
                if (i > 0)
                {
                    // Each button after the first sits below the previous one, separated by both
                    // margins.
                    buttons[i].Top = buttons[i - 1].Bottom + buttons[i - 1].Margin.Bottom + buttons[i].Margin.Top;
                }
            }
            //オプション設定画面に配置するため、固定の大きさとする
            XGrpDisplayOrder.ClientSize = new System.Drawing.Size(XBtnUp.Right + XBtnUp.Margin.Right + XGrpDisplayOrder.Padding.Right
                                                                  , XBtnHide.Bottom + XBtnHide.Margin.Bottom + XGrpDisplayOrder.Padding.Bottom);

            // The control's width follows the sort group, whose width LayoutForm does not change,
            // and its height ends at the display group's bottom margin plus the control's padding.
            this.ClientSize = new System.Drawing.Size(XGrpSortOrder.Right + this.Padding.Horizontal
                                                      , XGrpDisplayOrder.Bottom + XGrpDisplayOrder.Margin.Bottom + this.Padding.Vertical);
        }

        /// <summary>
        /// ソート順を保持するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("ソート順を保持するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool SaveSortOrder
        {
            get
            {
                return XChkSaveSortOrder.Checked;
            }
            set
            {
                XChkSaveSortOrder.Checked = value;
            }
        }

        /// <summary>
        /// ソート順を取得します。値の設定も可能です。
        /// </summary>
        [Description("ソート順を取得します。値の設定も可能です。")]
        [DefaultValue(typeof(SortOrder), "None")]
        public SortOrder SortOrder
        {
            get
            {
                // The selected index decides the value; on -1, for example after LayoutForm
                // cleared the rows, the default case keeps the last stored m_SortOrder, so the
                // combo wins whenever it has a selection.
                switch (XLstSortOrder.SelectedIndex)
                {
                    case 0:
                        m_SortOrder = SortOrder.None;
                        break;
                    case 1:
                        m_SortOrder = SortOrder.Ascending;
                        break;
                    case 2:
                        m_SortOrder = SortOrder.Descending;
                        break;
                    default:
                        break;
                }
                return m_SortOrder;
            }
            set
            {
                m_SortOrder = value;
                // The value is found by its caption text, not by index, so this relies on
                // LayoutForm having added the same caption strings.
                string key = CClsCaption.GetCaption(string.Format("HCCLIST_SortOrder{0}", value));
                int index = XLstSortOrder.Items.IndexOf(key);
                // If the caption has no row, the combo keeps its previous selection while the
                // field holds the new value.
                if (index != -1)
                {
                    XLstSortOrder.SelectedIndex = index;
                }
            }
        }
        /// <summary>
        /// Fallback the getter returns when the combo has no selection.
        /// </summary>
        private SortOrder m_SortOrder;

        /// <summary>
        /// ソートキー項目を取得します。値の設定も可能です。
        /// </summary>
        [Description("ソートキー項目を取得します。値の設定も可能です。")]
        [DefaultValue(typeof(ItemDataCompare.SortKey), "OriginalOrder")]
        public ItemDataCompare.SortKey SortKey
        {
            get
            {
                // A missing selection makes SelectedItem null and the ToString call throws, and an
                // unknown caption throws from the dictionary; both are swallowed and the last
                // stored m_SortKey is returned.
                try
                {
                    string key = XLstSortKey.SelectedItem.ToString();
                    m_SortKey = m_SortKeyTypeList[key];
                }
                catch (Exception)
                {
                }
                return m_SortKey;
            }
            set
            {
                m_SortKey = value;
                // Lookup by caption as in SortOrder; when the caption has no row, the field
                // changes but the getter keeps returning the key of whatever row is still
                // selected.
                string key = CClsCaption.GetCaption(string.Format("HCCLIST_{0}", value));
                int index = XLstSortKey.Items.IndexOf(key);
                if (index != -1)
                {
                    XLstSortKey.SelectedIndex = index;
                }
            }
        }
        /// <summary>
        /// Fallback the getter returns when no usable combo selection exists.
        /// </summary>
        private ItemDataCompare.SortKey m_SortKey;

        /// <summary>
        /// カラムの表示／非表示と表示順を保持するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("カラムの表示／非表示と表示順を保持するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool SaveDisplayOrder
        {
            get
            {
                return XChkSaveDisplayOrder.Checked;
            }
            set
            {
                XChkSaveDisplayOrder.Checked = value;
            }
        }

        /// <summary>
        /// 項目名カラムを表示するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("項目名カラムを表示するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool ShowItemName
        {
            get
            {
                // Each Show property reads the check mark of the row whose text is that key's
                // caption.
                return GetItemChecked(ItemDataCompare.SortKey.ItemName);
            }
            set
            {
                // For ItemName a false value is turned back to checked by the ItemCheck handler.
                SetItemChecked(ItemDataCompare.SortKey.ItemName, value);
            }
        }

        /// <summary>
        /// 出力値カラムを表示するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("出力値カラムを表示するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool ShowOutputValue
        {
            get
            {
                return GetItemChecked(ItemDataCompare.SortKey.OutputValue);
            }
            set
            {
                SetItemChecked(ItemDataCompare.SortKey.OutputValue, value);
            }
        }

        /// <summary>
        /// 項目名カラムを表示するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("項目名カラムを表示するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool ShowItemRange
        {
            get
            {
                return GetItemChecked(ItemDataCompare.SortKey.ItemRange);
            }
            set
            {
                SetItemChecked(ItemDataCompare.SortKey.ItemRange, value);
            }
        }

        /// <summary>
        /// 項目名カラムを表示するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("項目名カラムを表示するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool ShowItemType
        {
            get
            {
                return GetItemChecked(ItemDataCompare.SortKey.ItemType);
            }
            set
            {
                SetItemChecked(ItemDataCompare.SortKey.ItemType, value);
            }
        }

        /// <summary>
        /// 属性オプションカラムを表示するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("属性オプションカラムを表示するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool ShowItemOption
        {
            get
            {
                return GetItemChecked(ItemDataCompare.SortKey.ItemOption);
            }
            set
            {
                SetItemChecked(ItemDataCompare.SortKey.ItemOption, value);
            }
        }

        /// <summary>
        /// 項目値カラムを表示するかどうかを取得します。値の設定も可能です。
        /// </summary>
        [Description("項目値カラムを表示するかどうかを取得します。値の設定も可能です。")]
        [DefaultValue(true)]
        public bool ShowItemValue
        {
            get
            {
                return GetItemChecked(ItemDataCompare.SortKey.ItemValue);
            }
            set
            {
                SetItemChecked(ItemDataCompare.SortKey.ItemValue, value);
            }
        }

        /// <summary>
        /// 表示順リストのチェック状態を取得
        /// </summary>
        /// <param name="key">ソートキー</param>
        /// <returns>true:チェックあり false:チェックなし</returns> 
        private bool GetItemChecked(ItemDataCompare.SortKey key)
        {
            // False is returned when no row carries the key's caption, for example OriginalOrder,
            // which has no row.
            bool ret = false;
            for (int i = 0; i < XLstDisplayOrder.Items.Count; i++)
            {
                // The caption is looked up again for each row, and the first matching row wins.
                if (XLstDisplayOrder.Items[i].ToString().Equals(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", key))))
                {
                    ret = XLstDisplayOrder.GetItemChecked(i);
                    break;
                }
            }
            return ret;
        }

        /// <summary>
        /// 表示順リストのチェック状態を設定
        /// </summary>
        /// <param name="key">ソートキー</param>
        /// <param name="value">true:チェックあり false:チェックなし</param> 
        private void SetItemChecked(ItemDataCompare.SortKey key, bool value)
        {
            // When no row matches, nothing changes.
            for (int i = 0; i < XLstDisplayOrder.Items.Count; i++)
            {
                if (XLstDisplayOrder.Items[i].ToString().Equals(CClsCaption.GetCaption(string.Format("HCCLIST_{0}", key))))
                {
                    // SetItemChecked raises ItemCheck, so the item-name rule applies here too.
                    XLstDisplayOrder.SetItemChecked(i, value);
                    break;
                }
            }
        }

        /// <summary>
        /// 表示順を取得します。
        /// </summary>
        public List<int> GetDisplayOrder()
        {
            // Result position i holds the current row of the item with original index i; rows
            // [OutputValue, ItemName, ItemRange, ItemType, ItemOption, ItemValue] give 1 for
            // ItemName and 0 for OutputValue, so the list becomes [1, 0, 2, 3, 4, 5].
            List<int> value = new List<int>();
            for (int i = 0; i < m_SortKeyNameList.Count; i++)
            {
                for (int j = 0; j < XLstDisplayOrder.Items.Count; j++)
                {
                    // Captions are compared as strings; an item with no matching row adds nothing,
                    // so later entries move up one place, and a caption shared by several rows
                    // adds each of them.
                    if (m_SortKeyNameList[i] == XLstDisplayOrder.Items[j].ToString())
                    {
                        value.Add(j);
                    }
                }
            }
            //出力順は非表示項目
            if (!value.Contains(6))
            {
                // The OriginalOrder caption has no row, so no number is found for it and 6 is
                // appended, giving [1, 0, 2, 3, 4, 5, 6] in the example.
                value.Add(6);
            }
            return value;
        }

        /// <summary>
        /// 表示順を設定します。
        /// </summary>
        /// <param name="value">表示順</param>
        public void SetDisplayOrder(List<int> value)
        {
            // keys[j] is taken as the caption of the item with index j, in the dictionary's
            // enumeration order; both arrays are sized from the dictionary, seven entries when it
            // filled fully.
            string[] keys = new string[m_SortKeyIndexList.Keys.Count];
            bool[] chekced = new bool[m_SortKeyIndexList.Keys.Count];
            m_SortKeyIndexList.Keys.CopyTo(keys, 0);
            // Check marks are saved by current row before the list is cleared, because Items.Clear
            // discards them.
            for (int i = 0; i < this.XLstDisplayOrder.Items.Count; i++)
            {
                chekced[i] = this.XLstDisplayOrder.GetItemChecked(i);
            }

            this.XLstDisplayOrder.Items.Clear();
            // For each target row i, the item j whose entry in value equals i is added, and j = 6
            // (OriginalOrder) is skipped so it never becomes a row; with [1, 0, 2, 3, 4, 5, 6],
            // row 0 gets keys[1] and row 1 gets keys[0].
            for (int i = 0; i < keys.Length; i++)
            {
                for (int j = 0; j < value.Count; j++)
                {
                    if (value[j] == i && j != 6)
                    {
                        this.XLstDisplayOrder.Items.Add(keys[j]);
                        // The check mark comes from chekced[j], the row that sat at position j
                        // before clearing; SetItemChecked(i) needs row i to exist, so value must
                        // name an item for every earlier row.
                        this.XLstDisplayOrder.SetItemChecked(i, chekced[j]);
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Choosing None (index 0) or clearing the selection (-1) disables the sort-key label and
        /// combo; Ascending or Descending enables them.
        /// </summary>
        private void XLstSortOrder_SelectedIndexChanged(object sender, EventArgs e)
        {
            // ソート順が None 以外ならソートキー選択可能  
            XLblSortKey.Enabled = XLstSortKey.Enabled = (XLstSortOrder.SelectedIndex > 0);
        }

        private void XLstDisplayOrder_SelectedIndexChanged(object sender, EventArgs e)
        {
            // All four buttons are switched off first, so with no selection they all stay
            // disabled.
            XBtnShow.Enabled = XBtnHide.Enabled = false;
            XBtnUp.Enabled = XBtnDown.Enabled = false;

            int index = XLstDisplayOrder.SelectedIndex;
            if (index == -1)
            {
                return;
            }

            // Exactly one of Show and Hide is enabled, chosen by the row's check mark; Up is off
            // on the first row and Down on the last, which keeps the move handlers from inserting
            // outside the list.
            XBtnHide.Enabled = XLstDisplayOrder.GetItemChecked(index);
            XBtnShow.Enabled = !XBtnHide.Enabled;
            XBtnUp.Enabled = (index > 0);
            XBtnDown.Enabled = (index < XLstDisplayOrder.Items.Count - 1);
        }

        //項目名を選択不能にする
        private void XLstDisplayOrder_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            //項目名
            if (XLstDisplayOrder.Items[e.Index].ToString() == m_SortKeyNameList[0])
            {
                // A row whose text equals the item-name caption cannot be unchecked, whether by
                // the user or through SetItemChecked.
                e.NewValue = CheckState.Checked;
            }
        }

        //上へ
        private void XBtnUp_Click(object sender, EventArgs e)
        {
            // The item and its check mark are read before removal because removing the row loses
            // the check state; the button is disabled on row 0, so index - 1 is not negative here.
            int index = XLstDisplayOrder.SelectedIndex;
            if (index == -1)
            {
                return;
            }

            object value = XLstDisplayOrder.Items[index];
            bool check = XLstDisplayOrder.GetItemChecked(index);
            XLstDisplayOrder.Items.RemoveAt(index);
            XLstDisplayOrder.Items.Insert(index - 1, value);
            XLstDisplayOrder.SetItemChecked(index - 1, check);

            // Reselecting the moved row raises SelectedIndexChanged, which re-enables the buttons
            // for its new position.
            XLstDisplayOrder.SelectedIndex = index - 1;
        }

        //下へ
        private void XBtnDown_Click(object sender, EventArgs e)
        {
            int index = XLstDisplayOrder.SelectedIndex;
            if (index == -1)
            {
                return;
            }

            // Mirror of the Up handler; the button is disabled on the last row, so index + 1 stays
            // within the list after the removal.
            object value = XLstDisplayOrder.Items[index];
            bool check = XLstDisplayOrder.GetItemChecked(index);
            XLstDisplayOrder.Items.RemoveAt(index);
            XLstDisplayOrder.Items.Insert(index + 1, value);
            XLstDisplayOrder.SetItemChecked(index + 1, check);

            XLstDisplayOrder.SelectedIndex = index + 1;
        }

        //表示
        private void XBtnShow_Click(object sender, EventArgs e)
        {
            int index = XLstDisplayOrder.SelectedIndex;
            if (index == -1)
            {
                return;
            }

            // SetItemChecked does not change the selection, so the buttons are switched here
            // rather than through SelectedIndexChanged.
            XLstDisplayOrder.SetItemChecked(index, true);
            XBtnHide.Enabled = true;
            XBtnShow.Enabled = false;
        }

        //非表示
        private void XBtnHide_Click(object sender, EventArgs e)
        {
            int index = XLstDisplayOrder.SelectedIndex;
            if (index == -1)
            {
                return;
            }

            // Same as Show but clearing the mark and swapping which button is enabled.
            XLstDisplayOrder.SetItemChecked(index, false);
            XBtnHide.Enabled = false;
            XBtnShow.Enabled = true;
        }

        private void CPnlAttributeFormOption_FontChanged(object sender, EventArgs e)
        {
            // Re-running LayoutForm remeasures captions and buttons for the new font; it also
            // rebuilds all lists, so display order, check marks and combo selections are reset.
            LayoutForm();
        }
    }
}
