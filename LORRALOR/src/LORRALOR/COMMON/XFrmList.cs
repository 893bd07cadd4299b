/*
 * Shows the pages of a LORRALORData one at a time in a grid, with tabs, a trackbar and four
 * buttons for moving between pages, and lets the user edit, reorder, sort and hide columns of the
 * current page's items. A page move runs from the buttons to the trackbar, from the trackbar to
 * the tab selection, and from the tab handler to m_NowPage and the NowPageChanged event. ShowPage
 * redraws by filling the grid from page m_NowPage - 1, then restores the selection and the scroll
 * position. Paste, insert, delete, drag and the dialogs change that page's ItemData list directly,
 * raise LORRALORDataChanged and redraw. Selection lives in m_SelectedIndex and
 * m_MultiSelectedIndex and is reported through SelectedIndexChanged, while m_bDontEventRaise mutes
 * the control handlers during changes the code makes itself. In read-only mode item editing is
 * off; a click in the output-value column opens an inline text box instead, and a double-click on
 * a file-output row opens that file.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

namespace LORRALOR.COMMON
{
    /// <summary>
    /// 属性リスト
    /// </summary>
    public partial class XFrmList
        : System.Windows.Forms.Form
    {
        #region イベント定義 -------------------------------------------------------
        /// <summary>
        /// データ変更時イベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        public delegate void LORRALORDataChangedEventHandler(object sender, EventArgs e);
        
        /// <summary>
        /// 表示ページ変更時イベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        public delegate void NowPageChangedEventHandler(object sender, NowPageChangeEventArgs e);

        /// <summary>
        /// プレフィックス変更時イベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        public delegate void PrefixChangedEventHandler(object sender, XDlgPrefix.ApplyEventArgs e);

        /// <summary>
        /// フォーカスアイテム変更時イベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        public delegate void SelectedIndexChangedEventHandler(object sender, SelectedIndexChangeEventArgs e);
        #endregion イベント定義 ----------------------------------------------------

        #region フィールド ---------------------------------------------------------
        /// <summary>
        /// 属性グリッドスクロール位置
        /// </summary>
        private int m_FirstDisplayedScrollingRowIndex = -1;

        /// <summary>
        /// マウスボタンを押下した位置(ドラッグ移動の開始基点)
        /// </summary>
        private System.Drawing.Point m_MouseDownPoint;

        /// <summary>
        /// アイテム選択時の行(ポップアップで操作した場合)
        /// </summary>
        private int m_MouseDownRowIndex;

        /// <summary>
        /// フォーカスアイテム(-1は未選択)
        /// </summary>
        private int m_SelectedIndex;

        /// <summary>
        /// 複数選択アイテム
        /// </summary>
        private List<int> m_MultiSelectedIndex;

        /// <summary>
        /// 編集中の行
        /// </summary>
        private int m_nEditedRow = -1;

        /// <summary>
        /// [Ctrl]キー押下状況
        /// </summary>
        private bool m_bPressCtrl;

        /// <summary>
        /// 属性情報編集ウィンドウ
        /// </summary>
        XDlgItemData m_XDlgItemData = new XDlgItemData();

        /// <summary>
        /// 属性情報データ
        /// </summary>
        private LORRALORData m_LORRALORData;
        
        /// <summary>
        /// 表示ページ
        /// </summary>
        private int m_NowPage;
        #endregion フィールド ------------------------------------------------------

        #region イベント -----------------------------------------------------------
        /// <summary>
        /// This is the backing delegate for LORRALORDataChanged. Handlers are added and removed
        /// under a lock on the form, while the raise method reads the field without the lock. The
        /// other events follow the same pattern.
        /// </summary>
        private volatile LORRALORDataChangedEventHandler LORRALORDataChangedEvent;
        /// <summary>
        /// 属性情報変更イベント
        /// </summary>
        public event LORRALORDataChangedEventHandler LORRALORDataChanged
        {
            add
            {
                lock (this)
                {
                    LORRALORDataChangedEvent += value;
                }
            }
            remove
            {
                lock (this)
                {
                    LORRALORDataChangedEvent -= value;
                }
            }
        }
        /// <summary>
        /// 属性情報変更イベント発生
        /// </summary>
        protected virtual void OnLORRALORDataChanged()
        {
            // The grid's top visible row is saved first, and only when a handler is attached, so
            // the redraw that follows an edit can scroll back to it; ShowPage restores
            // m_FirstDisplayedScrollingRowIndex.
            if (LORRALORDataChangedEvent != null)
            {
                m_FirstDisplayedScrollingRowIndex = XLstItemData.FirstDisplayedScrollingRowIndex;
                EventArgs e = new EventArgs();
                LORRALORDataChangedEvent(this, e);
            }
        }

        /// <summary>
        /// Backing delegate for NowPageChanged, raised from the tab control's SelectedIndexChanged
        /// handler with the new 1-based page number.
        /// </summary>
        private volatile NowPageChangedEventHandler NowPageChangedEvent;
        /// <summary>
        /// ページ変更イベント
        /// </summary>
        public event NowPageChangedEventHandler NowPageChanged
        {
            add
            {
                lock (this)
                {
                    NowPageChangedEvent += value;
                }
            }
            remove
            {
                lock (this)
                {
                    NowPageChangedEvent -= value;
                }
            }
        }
        /// <summary>
        /// ページ番号変更イベント発生
        /// </summary>
        protected virtual void OnNowPageChanged()
        {
            if (NowPageChangedEvent != null)
            {
                NowPageChangeEventArgs e = new NowPageChangeEventArgs();
                // m_NowPage was already set from the tab's SelectedIndex + 1 before this runs, so
                // handlers read the new page; selecting the third tab passes 3.
                e.NowPage = this.NowPage;
                NowPageChangedEvent(this, e);
            }
        }

        /// <summary>
        /// Backing delegate for SelectedIndexChanged, raised when the grid selection differs from
        /// the stored one or after an item dialog returns OK or Abort.
        /// </summary>
        private volatile SelectedIndexChangedEventHandler SelectedIndexChangedEvent;
        /// <summary>
        /// アイテム選択変更イベント
        /// </summary>
        public event SelectedIndexChangedEventHandler SelectedIndexChanged
        {
            add
            {
                lock (this)
                {
                    SelectedIndexChangedEvent += value;
                }
            }
            remove
            {
                lock (this)
                {
                    SelectedIndexChangedEvent -= value;
                }
            }
        }
        /// <summary>
        /// アイテム選択変更イベント発生
        /// </summary>
        protected virtual void OnSelectedIndexChanged()
        {
            // The wait cursor is shown while handlers run and reset afterwards, even when no
            // handler is attached.
            this.Cursor = Cursors.WaitCursor;
            
            if (SelectedIndexChangedEvent != null)
            {
                SelectedIndexChangeEventArgs e = new SelectedIndexChangeEventArgs();
                // The arguments take one of two shapes: a single index with an empty list, or -1
                // with a list. A one-element list [4] is reported as SelectedIndex 4. An empty
                // list falls back to m_SelectedIndex, which may itself be -1 for no selection.
                if (m_MultiSelectedIndex.Count == 1)
                {
                    e.SelectedIndex = m_MultiSelectedIndex[0];
                    e.MultiSelectedIndex = new List<int>();
                }
                else if (m_MultiSelectedIndex.Count == 0)
                {
                    e.SelectedIndex = m_SelectedIndex;
                    e.MultiSelectedIndex = new List<int>();
                }
                else
                {
                    e.SelectedIndex = -1;
                    // Handlers get a new list, so changing it does not touch the form's own state;
                    // [2, 5, 7] gives SelectedIndex -1 and a list with those three rows.
                    e.MultiSelectedIndex = new List<int>(m_MultiSelectedIndex);
                }
                
                SelectedIndexChangedEvent(this, e);
            }
            
            this.Cursor = Cursors.Default;
        }
        /// <summary>
        /// Sets the selection from outside without raising SelectedIndexChanged back. A non-empty
        /// list wins over the single index: (3, [1, 2]) stores -1 and [1, 2], while (3, []) stores
        /// 3 and an empty list. The lists are copied, so later changes to the caller's list have no
        /// effect here.
        /// </summary>
        public void SetSelectedIndex(int SelectedIndex, List<int> MultiSelectedIndex)
        {
            if (MultiSelectedIndex.Count > 0)
            {
                m_SelectedIndex = -1;
                m_MultiSelectedIndex = new List<int>(MultiSelectedIndex);
            }
            else
            {
                m_SelectedIndex = SelectedIndex;
                m_MultiSelectedIndex = new List<int>();
            }
            
            // Mutes the grid's CurrentCellChanged handler while ShowPage selects rows, so this
            // call does not come back as a SelectedIndexChanged event.
            m_bDontEventRaise = true;
            // Tells ShowPage to scroll the topmost selected row into view; it is true only for the
            // span of this ShowPage call.
            m_bChangeListSelection = true;
            ShowPage();
            m_bChangeListSelection = false;
        }

        /// <summary>
        /// Backing delegate for PrefixChanged, raised with the prefix last stored in m_Prefix.
        /// </summary>
        private volatile PrefixChangedEventHandler PrefixChangedEvent;
        /// <summary>
        /// プレフィックス変更イベント
        /// </summary>
        public event PrefixChangedEventHandler PrefixChanged
        {
            add
            {
                lock (this)
                {
                    PrefixChangedEvent += value;
                }
            }
            remove
            {
                lock (this)
                {
                    PrefixChangedEvent -= value;
                }
            }
        }
        /// <summary>
        /// プレフィックス変更イベント発生
        /// </summary>
        protected virtual void OnPrefixChanged()
        {
            if (PrefixChangedEvent != null)
            {
                XDlgPrefix.ApplyEventArgs e = new XDlgPrefix.ApplyEventArgs();
                // Handlers receive the prefix last stored from the item dialog, the bulk prefix
                // dialog or SetPrefix.
                e.Prefix = m_Prefix;
                PrefixChangedEvent(this, e);
            }
        }

        /// <summary>
        /// プレフィックス文字列設定
        /// </summary>
        /// <param name="prefix">プレフィックス文字列</param>
        public void SetPrefix(string prefix)
        {
            // Stores the prefix without raising PrefixChanged. It becomes the starting value shown
            // in XDlgItemData and XDlgPrefix.
            m_Prefix = prefix;
        }
        #endregion イベント --------------------------------------------------------

        #region プロパティ ---------------------------------------------------------
        /// <summary>
        /// 属性情報
        /// </summary>
        public LORRALORData LORRALORData
        {
            get { return m_LORRALORData; }
            set
            {
                m_LORRALORData = value;
                // LayoutForm rebuilds the tabs and the trackbar range for the new data and does
                // nothing for null. The grid itself is not redrawn here.
                LayoutForm();
                
                if (m_LORRALORData.PageCount > 0)
                {
                    // A page number that was already set is kept. Only a first assignment moves
                    // the page from 0 to 1, which gives the Shown handler a valid page to sort and
                    // draw.
                    if (m_NowPage == 0)
                    {
                        m_NowPage = 1;
                    }
                }
            }
        }

        /// <summary>
        /// 表示ページ番号
        /// </summary>
        public int NowPage
        {
            get { return m_NowPage; }
            set
            {
                // The page is zeroed first. A value outside 1 to PageData.Count, or one set before
                // LORRALORData, leaves the page at 0, and ShowPage then draws nothing.
                m_NowPage = 0;
                if (m_LORRALORData != null && value >= 1 && value <= m_LORRALORData.PageData.Count)
                {
                    // m_NowPage was zeroed just above, so this test holds for every accepted
                    // value. The selection is therefore cleared on each assignment, even one that
                    // names the page already shown.
                    if (m_NowPage != value)
                    {
                        m_SelectedIndex = -1;
                        m_MultiSelectedIndex = new List<int>();
                    }
                    m_NowPage = value;
                    // ShowPage draws only after the form has been shown; before that the page
                    // number is just stored.
                    ShowPage();
                }
            }
        }
        #endregion プロパティ ------------------------------------------------------

        #region メンバ変数 ---------------------------------------------------------
        /// <summary>
        /// Set at the end of the Shown handler. ShowPage returns at once until then, so nothing is
        /// drawn before the window size and tabs are settled.
        /// </summary>
        private bool m_bShown;
        /// <summary>
        /// While true, the tab, trackbar, current-cell and column-order handlers skip their work,
        /// so changes made by code are not taken as user actions.
        /// </summary>
        private bool m_bDontEventRaise;
        /// <summary>
        /// Last used prefix. It is handed to both the item dialog and the bulk prefix dialog as
        /// their starting text and updated from either one.
        /// </summary>
        private string m_Prefix;
        /// <summary>
        /// Besides locking the grid at layout, read-only mode turns off all drag, delete and
        /// right-click item editing, and turns on the inline output-value editor and file opening.
        /// </summary>
        private bool m_bReadOnly;
        /// <summary>
        /// Backing value for ShowOutputValue; the grid columns and menu checks are set from it in
        /// the setter.
        /// </summary>
        private bool m_bShowOutputValue;
        /// <summary>
        /// True only while SetSelectedIndex's ShowPage call runs, so that redraw scrolls to the
        /// selection.
        /// </summary>
        private bool m_bChangeListSelection;
        #endregion メンバ変数 ------------------------------------------------------

        #region プロパティ ---------------------------------------------------------
        /// <summary>
        /// 読み取り専用表示の有無
        /// </summary>
        public bool ReadOnly
        {
            // LayoutForm reads this to lock the grid and hide the Edit menu, so set it before
            // LORRALORData is assigned or the form is shown. The event handlers read the field on
            // every call.
            get { return m_bReadOnly; }
            set { m_bReadOnly = value; }
        }

        /// <summary>
        /// 内容表示の有無
        /// </summary>
        public bool ShowOutputValue
        {
            get { return m_bShowOutputValue; }
            set
            {
                m_bShowOutputValue = value;
                try
                {
                    // Showing the output-value column hides the range and type columns, and
                    // turning it off brings them back; the menu checks follow so the menu matches
                    // the grid. The other columns keep their state.
                    XColOutputValue.Visible = m_bShowOutputValue;
                    XColItemRange.Visible = !m_bShowOutputValue;
                    XColItemType.Visible = !m_bShowOutputValue;
                    XMnuShowOutputValue.Checked = m_bShowOutputValue;
                    XMnuShowItemRange.Checked = !m_bShowOutputValue;
                    XMnuShowItemType.Checked = !m_bShowOutputValue;
                    if (m_bShowOutputValue)
                    {
                        // Auto-sizing is turned off while the output column shows, so the designer
                        // widths apply. ShowPage sets DisplayedCells again on each redraw.
                        XLstItemData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None;
                    }
                    else
                    {
                        XLstItemData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
                    }
                }
                catch
                {
                }
            }
        }
        #endregion プロパティ ------------------------------------------------------
        
        #region コンストラクタ -----------------------------------------------------
        /// <summary>
        /// データ構成情報生成
        /// </summary>
        public XFrmList()
        {
            InitializeComponent();
            
            m_bPressCtrl = false;
            
            // The system default font replaces the designer font before any caption is set.
            Font = SystemFonts.DefaultFont;

            // Captions come from CClsCaption, keyed by each control's Tag string, such as the
            // form's own Tag for the window title.
            this.Text = CClsCaption.GetCaption(this.Tag);

            // Top-level controls and the page-move buttons get their text and tooltip through
            // CClsSystem.SetCaption. The Edit menu's items are done the same way below, after the
            // menu's own text.
            foreach (Control c in this.Controls)
            {
                CClsSystem.SetCaption(c, XTipList);
            }
            foreach (ToolStripItem tool in XPnlMovePage.Items)
            {
                CClsSystem.SetCaption(tool, XTipList);
            }

            XMnuEdit.Text = CClsCaption.GetCaption(XMnuEdit.Tag);
            foreach (ToolStripItem tool in XMnuEdit.DropDownItems)
            {
                CClsSystem.SetCaption(tool, XTipList);
            }

            // Column headers and tooltips come from fixed HCCLIST_ keys. DoSorting later finds a
            // column by comparing its header with the caption for "HCCLIST_" plus the sort key
            // name, so these keys and the sort key names must stay matched.
            XColItemName.HeaderText = CClsCaption.GetCaption("HCCLIST_ItemName");
            XColItemRange.HeaderText = CClsCaption.GetCaption("HCCLIST_ItemRange");
            XColItemType.HeaderText = CClsCaption.GetCaption("HCCLIST_ItemType");
            XColItemOption.HeaderText = CClsCaption.GetCaption("HCCLIST_ItemOption");
            XColItemValue.HeaderText = CClsCaption.GetCaption("HCCLIST_ItemValue");
            XColOutputValue.HeaderText = CClsCaption.GetCaption("HCCLIST_OutputValue");

            XColItemName.ToolTipText = CClsCaption.GetCaption("HCCLIST_ItemNameToolTip");
            XColItemRange.ToolTipText = CClsCaption.GetCaption("HCCLIST_ItemRangeToolTip");
            XColItemType.ToolTipText = CClsCaption.GetCaption("HCCLIST_ItemTypeToolTip");
            XColItemOption.ToolTipText = CClsCaption.GetCaption("HCCLIST_ItemOptionToolTip");
            XColItemValue.ToolTipText = CClsCaption.GetCaption("HCCLIST_ItemValueToolTip");
            XColOutputValue.ToolTipText = CClsCaption.GetCaption("HCCLIST_OutputValueToolTip");

            // The column menu items reuse the header captions, so each check item reads like the
            // column it shows or hides.
            XMnuSortCancel.Text = CClsCaption.GetCaption("HCCLIST_SortCancel");
            XMnuShowItemName.Text = CClsCaption.GetCaption("HCCLIST_ItemName");
            XMnuShowItemRange.Text = CClsCaption.GetCaption("HCCLIST_ItemRange");
            XMnuShowItemType.Text = CClsCaption.GetCaption("HCCLIST_ItemType");
            XMnuShowItemOption.Text = CClsCaption.GetCaption("HCCLIST_ItemOption");
            XMnuShowItemValue.Text = CClsCaption.GetCaption("HCCLIST_ItemValue");
            XMnuShowOutputValue.Text = CClsCaption.GetCaption("HCCLIST_OutputValue");

            XMnuSortCancel.ToolTipText = CClsCaption.GetCaption("HCCLIST_SortCancelToolTip");
            XMnuShowItemName.ToolTipText = CClsCaption.GetCaption("HCCLIST_ShowItemNameToolTip");
            XMnuShowItemRange.ToolTipText = CClsCaption.GetCaption("HCCLIST_ShowItemRangeToolTip");
            XMnuShowItemType.ToolTipText = CClsCaption.GetCaption("HCCLIST_ShowItemTypeToolTip");
            XMnuShowItemOption.ToolTipText = CClsCaption.GetCaption("HCCLIST_ShowItemOptionToolTip");
            XMnuShowItemValue.ToolTipText = CClsCaption.GetCaption("HCCLIST_ShowItemValueToolTip");
            XMnuShowOutputValue.ToolTipText = CClsCaption.GetCaption("HCCLIST_ShowOutputValueToolTip");

            // Every column header opens XMnuContext on right click. The column whose name ends
            // with the saved sort key's name shows the saved direction when sort saving is on, and
            // no glyph otherwise; key ItemName matches XColItemName, for example. The rows are
            // sorted later, in the Shown handler.
            foreach (DataGridViewColumn col in XLstItemData.Columns)
            {
                col.HeaderCell.ContextMenuStrip = XMnuContext;
                if (col.Name.EndsWith(XClsAppInfo.AttributeFormSortKey.ToString()))
                {
                    if (XClsAppInfo.SaveAttributeFormSortOrder)
                    {
                        col.HeaderCell.SortGlyphDirection = XClsAppInfo.AttributeFormSortOrder;
                    }
                    else
                    {
                        col.HeaderCell.SortGlyphDirection = SortOrder.None;
                    }
                }
            }
            
            // The selection starts empty: no single row (-1) and an empty list, which
            // OnSelectedIndexChanged reports as -1.
            m_MultiSelectedIndex = new List<int>();
            m_SelectedIndex = -1;

            // The item edit dialog is created once with the form and reused for every edit, so
            // this one subscription serves the form's whole lifetime.
            m_XDlgItemData.PrefixChanged += m_XDlgItemData_PrefixChanged;
        }
        #endregion コンストラクタ --------------------------------------------------

        #region ローカルメソッド ---------------------------------------
        /// <summary>
        /// プレフィックス変更イベント
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void m_XDlgItemData_PrefixChanged(object sender, XDlgPrefix.ApplyEventArgs e)
        {
            // A prefix chosen inside the item edit dialog is kept for the next dialog and passed
            // on to this form's own PrefixChanged listeners.
            m_Prefix = e.Prefix;
            OnPrefixChanged();
        }
        #endregion ローカルメソッド ------------------------------------
        
        #region プライベート関数 ---------------------------------------
        /// <summary>
        /// タブ、ページレイアウト設定
        /// </summary>
        private void LayoutForm()
        {
            // Without data there is nothing to lay out. Both the LORRALORData setter and the Shown
            // handler call this method, so it runs twice when data is set before the form is
            // shown.
            if (m_LORRALORData == null)
            {
                return;
            }
            // Clearing and adding tabs can change the tab selection. The flag keeps
            // XTabPage_SelectedIndexChanged from raising NowPageChanged meanwhile, although that
            // handler still sets m_NowPage from any selected tab.
            m_bDontEventRaise = true;
            XTabPage.TabPages.Clear();
            int page = 1;
            foreach (LORRALORPageData d in m_LORRALORData.PageData)
            {
                System.Windows.Forms.TabPage tab = new System.Windows.Forms.TabPage();
                // Each tab is first titled from the HCCLIST_PageNumber format with its 1-based
                // page number. When the page's DNT file exists on disk, the title becomes that
                // file's name without extension; a path ending in sheet01.dnt gives "sheet01".
                tab.Text = string.Format(CClsCaption.GetCaption("HCCLIST_PageNumber"), page++);
                // Errors while checking the file keep the numbered title.
                try
                {
                    if (System.IO.File.Exists(d.DNTFileName))
                    {
                        tab.Text = System.IO.Path.GetFileNameWithoutExtension(d.DNTFileName);
                    }
                }
                catch (Exception)
                {
                }
                // The page's PDF file name is kept on the tab's Tag.
                tab.Tag = d.PDFFileName;
                // Page summaries show as tab tooltips only when the system setting allows them.
                // The right-click summary editor in XTabPage_MouseClick checks the same setting.
                if (CClsSysInfo.UsePageSummary)
                {
                    tab.ToolTipText = d.PageSummary;
                }
                XTabPage.TabPages.Add(tab);
            }
            m_bDontEventRaise = false;
            // The trackbar runs from 1 (its designer Minimum) to the tab count, so trackbar value
            // v stands for tab index v - 1. The buttons start as if page 1 were shown; ShowPage
            // sets them for the actual page.
            XTrkMovePage.Maximum = XTabPage.TabPages.Count;
            XBtnMoveFirstPage.Enabled = false;
            XBtnMovePrevPage.Enabled = false;
            XBtnMoveNextPage.Enabled = true;
            XBtnMoveLastPage.Enabled = true;
            // The page-move strip shows only when the page count is at least
            // CClsSysInfo.ShowPageButtonCount; with a threshold of 2, a single-page file hides it.
            XPnlMove.Visible = (this.LORRALORData.PageCount >= CClsSysInfo.ShowPageButtonCount);
            if (ReadOnly)
            {
                XLstItemData.ReadOnly = true;
                XMnuEdit.Visible = false;
            }

            //ソート後のカラムドラッグに伴うソート情報のエラーを回避
            XLstItemData.AllowUserToOrderColumns = true;
            // The saved column visibility and display order are applied after the columns have
            // been made reorderable.
            SetDisplayIndex();
        }

        /// <summary>
        /// 情報一覧表示
        /// </summary>
        private void ShowPage()
        {
            // Nothing is drawn while no page is chosen (page 0) or before the Shown handler has
            // finished its layout.
            if (m_NowPage == 0)
            {
                return;
            }
            if (!m_bShown)
            {
                return;
            }
            this.Cursor = Cursors.WaitCursor;

            // A redraw drops any armed right-button drag, so a press point taken over the old rows
            // cannot start a drag over the new ones.
            m_MouseDownPoint = System.Drawing.Point.Empty;
            m_MouseDownRowIndex = -1;
            // The single selection is saved here and put back after the grid is refilled, so
            // filling the grid cannot replace it.
            int oldSelectedIndex = m_SelectedIndex;
            // Columns auto-size to the displayed cells on every redraw. This replaces the None
            // mode that ShowOutputValue may have set.
            XLstItemData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            // The grid is hidden and its layout suspended while DataToGrid fills it from page
            // m_NowPage - 1 (pages are 1-based). Grid events are muted during the fill.
            XLstItemData.SuspendLayout();
            XLstItemData.Visible = false;
            m_bDontEventRaise = true;
            CClsLORRALORDataIO.DataToGrid(m_NowPage - 1, XLstItemData, m_LORRALORData);
            m_bDontEventRaise = false;
            XLstItemData.Visible = true;
            XLstItemData.ResumeLayout();
            m_SelectedIndex = oldSelectedIndex;
            // All grid selection is cleared and then rebuilt from the stored state: the single
            // index if it is set and below the row count, otherwise every index in the list.
            for (int i = 0; i < XLstItemData.Rows.Count; i++)
            {
                XLstItemData.Rows[i].Selected = false;
            }

            if (m_SelectedIndex != -1)
            {
                if (m_SelectedIndex < XLstItemData.Rows.Count)
                {
                    XLstItemData.Rows[m_SelectedIndex].Selected = true;
                }
            }
            else
            {
                foreach (int index in m_MultiSelectedIndex)
                {
                    XLstItemData.Rows[index].Selected = true;
                }
            }
            
            // タブリストによって表示位置を調整したとき、属性一覧の選択行に合わせて修正
            if (m_bChangeListSelection)
            {
                // The saved scroll row is moved so the topmost selected row is visible. With 20
                // rows shown from row 10, a selection starting at row 40 scrolls to 40, one at row
                // 5 scrolls to 5, and one at row 25 leaves the scroll at 10. With nothing selected
                // the grid scrolls to the top.
                int nMinSelectRowIndex;
                if (XLstItemData.SelectedRows.Count > 0)
                {
                    // The search starts at RowCount, above any row index, so the loop ends with
                    // the smallest selected index.
                    nMinSelectRowIndex = XLstItemData.RowCount;
                    foreach (System.Windows.Forms.DataGridViewRow row in XLstItemData.SelectedRows)
                    {
                        if (nMinSelectRowIndex > row.Index)
                        {
                            nMinSelectRowIndex = row.Index;
                        }
                    }

                    if (nMinSelectRowIndex < m_FirstDisplayedScrollingRowIndex)
                    {
                        m_FirstDisplayedScrollingRowIndex = nMinSelectRowIndex;
                    }
                    else if (m_FirstDisplayedScrollingRowIndex + XLstItemData.DisplayedRowCount(false) < nMinSelectRowIndex)
                    {
                        m_FirstDisplayedScrollingRowIndex = nMinSelectRowIndex;
                    }
                }
                else
                {
                    m_FirstDisplayedScrollingRowIndex = 0;
                }
            }
            try
            {
                // The saved top row is restored only when it is a valid index for the new row
                // count; -1 means none was recorded. If setting it throws, the grid keeps the
                // scroll position the fill left.
                if (m_FirstDisplayedScrollingRowIndex > -1 
                    && m_FirstDisplayedScrollingRowIndex < XLstItemData.Rows.Count)
                {
                    XLstItemData.FirstDisplayedScrollingRowIndex = m_FirstDisplayedScrollingRowIndex;
                }
            }
            catch (Exception)
            {
            }

            // The trackbar's tooltip names the selected tab, which is either the page file name or
            // the numbered caption.
            XTipList.SetToolTip(XTrkMovePage, XTabPage.SelectedTab.Text);
            // The tab and trackbar are moved with events muted, so their handlers neither raise
            // NowPageChanged nor move the tab again while ShowPage runs. m_NowPage decides which
            // tab is selected.
            m_bDontEventRaise = true;
            if (m_NowPage != 0 && m_NowPage != XTabPage.SelectedIndex + 1)
            {
                XTabPage.SelectedIndex = m_NowPage - 1;
            }
            // The trackbar value is set only inside its Minimum to Maximum range; a value outside
            // that range would throw.
            if (XTabPage.SelectedIndex + 1 >= XTrkMovePage.Minimum 
                && XTabPage.SelectedIndex + 1 <= XTrkMovePage.Maximum)
            {
                XTrkMovePage.Value = XTabPage.SelectedIndex + 1;
            }
            m_bDontEventRaise = false;
            // The move buttons are enabled by position: on page 1 of 3 only Next and Last are on,
            // on page 3 of 3 only First and Prev are on, and with a single page none are.
            XBtnMoveFirstPage.Enabled = false;
            XBtnMovePrevPage.Enabled = false;
            XBtnMoveNextPage.Enabled = false;
            XBtnMoveLastPage.Enabled = false;
            if (m_NowPage > 1)
            {
                XBtnMoveFirstPage.Enabled = true;
                XBtnMovePrevPage.Enabled = true;
            }
            if (m_NowPage < this.LORRALORData.PageData.Count)
            {
                XBtnMoveNextPage.Enabled = true;
                XBtnMoveLastPage.Enabled = true;
            }

            this.Cursor = Cursors.Default;

            // Focus goes to the grid only when the form itself holds focus, so a redraw does not
            // take focus from another window.
            if (this.Focused)
            {
                XLstItemData.Focus();
            }
        }
        #endregion プライベート関数 ------------------------------------
        
        #region イベント -----------------------------------------------------------
        #region フォームイベント ---------------------------------------------------
        /// <summary>
        /// フォーム表示
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XFrmList_Shown(object sender, EventArgs e)
        {
            int nWidth = 0;
            int nHeight = 0;
            // Int32.MinValue in the saved width or height means no size was saved. Without a saved
            // size, the form takes half the width and 80 percent of the height of the MDI parent's
            // client area, or of the screen working area outside MDI; 1600 by 1000 gives 800 by
            // 800.
            if (XClsAppInfo.SaveWindowPos
                && XClsAppInfo.AttributeFormSize.Width != Int32.MinValue
                && XClsAppInfo.AttributeFormSize.Height != Int32.MinValue)
            {
                this.Size = XClsAppInfo.AttributeFormSize;
            }
            else
            {
                if (this.MdiParent != null)
                {
                    nWidth = this.MdiParent.ClientRectangle.Width;
                    nHeight = this.MdiParent.ClientRectangle.Height;
                }
                else
                {
                    nWidth = Screen.GetWorkingArea(this).Width;
                    nHeight = Screen.GetWorkingArea(this).Height;
                }
                this.Size = new Size((int)(nWidth * 0.5), (int)(nHeight * 0.8));
            }

            if (XClsAppInfo.SaveWindowPos
                && XClsAppInfo.AttributeFormLocation.X != Int32.MinValue
                && XClsAppInfo.AttributeFormLocation.Y != Int32.MinValue)
            {
                this.Location = XClsAppInfo.AttributeFormLocation;
            }
            else
            {
                // Without a saved location the form sits at the top. Its left edge is nWidth minus
                // the form width, a scroll bar width and two 3D border widths; nWidth 1600, width
                // 800, scroll bar 17 and border 2 give 1600 - 800 - 17 - 4 = 779.
                int nLeft = nWidth
                            - this.Width
                            - SystemInformation.VerticalScrollBarWidth
                            - (SystemInformation.Border3DSize.Width * 2);
                this.Location = new System.Drawing.Point(nLeft, 0);
            }
            // The saved window state is applied last, after size and location.
            this.WindowState = XClsAppInfo.AttributeFormState;
            
            // The tabs are laid out again here, and only afterwards is m_bShown set, so ShowPage
            // draws nothing until the window size and tabs are final.
            LayoutForm();
            
            m_bShown = true;
            
            // 初期状態のリストを再ソート
            ItemDataCompare cp = new ItemDataCompare();
            // Key and order come from the saved settings; order None leaves the page in its stored
            // order.
            cp.Key = XClsAppInfo.AttributeFormSortKey;
            cp.Order = XClsAppInfo.AttributeFormSortOrder;
            // The saved sort is applied to the current page only. m_NowPage must be at least 1
            // here, so LORRALORData with pages has to be set before the form is shown.
            if (cp.Order != SortOrder.None)
            {
                this.LORRALORData.PageData[m_NowPage - 1].ItemData.Sort(cp);
            }
            ShowPage();
        }
        #endregion フォームイベント ------------------------------------------------

        #region 編集 ---------------------------------------------------------------
        /// <summary>
        /// 切り取りメニュー発行
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuCut_Click(object sender, EventArgs e)
        {
            // Cut acts only when the grid holds focus. It records the current row, then runs Copy
            // and Delete in that order, so the rows are on the clipboard before they are removed.
            // In read-only mode Delete returns at once, so Cut only copies.
            Type tp = ActiveControl.GetType();
            if (tp == typeof(System.Windows.Forms.DataGridView))
            {
                DataGridViewCell cell = XLstItemData.CurrentCell;
                if (cell != null)
                {
                    m_SelectedIndex = cell.RowIndex;
                    XMnuCopy.PerformClick();
                    XMnuDelete.PerformClick();
                }
            }
        }

        /// <summary>
        /// コピーメニュー発行
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuCopy_Click(object sender, EventArgs e)
        {
            Type tp = ActiveControl.GetType();
            if (tp == typeof(System.Windows.Forms.DataGridView))
            {
                List<LORRALORItemData> listData = new List<LORRALORItemData>();
                LORRALORItemData itemData;
                List<System.Windows.Forms.DataGridViewRow> listRow = new List<System.Windows.Forms.DataGridViewRow>();
                foreach (System.Windows.Forms.DataGridViewRow selRow in XLstItemData.SelectedRows)
                {
                    listRow.Add(selRow);
                }
                // The rows are sorted by index, so the copy keeps the grid's top-to-bottom order
                // whatever order SelectedRows returns them in; rows at 7, 2 and 5 are copied as 2,
                // 5, 7.
                listRow.Sort(delegate(System.Windows.Forms.DataGridViewRow a, System.Windows.Forms.DataGridViewRow b) { return a.Index.CompareTo(b.Index); });
                foreach (System.Windows.Forms.DataGridViewRow row in listRow)
                {
                    // Items are built in row index order. A row with an empty cell throws on
                    // ToString and is left out of the copy.
                    itemData = new LORRALORItemData();
                    try
                    {
                        itemData.ItemName = row.Cells[XColItemName.Index].Value.ToString();
                        itemData.ItemRange = row.Cells[XColItemRange.Index].Value.ToString();
                        // The type column's text is turned back into an item type value through
                        // CClsSystem.ItemType_Parse.
                        itemData.ItemType = CClsSystem.ItemType_Parse(row.Cells[XColItemType.Index].Value.ToString());
                        itemData.ItemOption = row.Cells[XColItemOption.Index].Value.ToString();
                        itemData.ItemValue = row.Cells[XColItemValue.Index].Value.ToString();
                        itemData.OutputValue = row.Cells[XColOutputValue.Index].Value.ToString();
                        // A non-numeric order cell makes TryParse write zero into OriginalOrder.
                        Int32.TryParse(row.Cells[XColOriginalOrder.Index].Value.ToString(), out itemData.OriginalOrder);
                        listData.Add(itemData);
                    }
                    catch(Exception)
                    {
                    }
                }
                // Rows go to the clipboard in the Serializable format. Paste accepts only an exact
                // List<LORRALORItemData>.
                Clipboard.SetData(DataFormats.Serializable, listData);
            }
        }

        /// <summary>
        /// 貼付けメニュー発行
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuPaste_Click(object sender, EventArgs e)
        {
            Type tp = ActiveControl.GetType();
            if (tp == typeof(System.Windows.Forms.DataGridView))
            {
                // Only data in the Serializable format whose type is exactly
                // List<LORRALORItemData> is taken; anything else on the clipboard is ignored.
                if (!Clipboard.ContainsData(DataFormats.Serializable))
                {
                    return;
                }
                object clipData = Clipboard.GetData(DataFormats.Serializable);
                if (clipData == null || clipData.GetType() != typeof(List<LORRALORItemData>))
                {
                    return;
                }
                List<LORRALORItemData> listData = (List<LORRALORItemData>)clipData;
                if (listData.Count > 0)
                {
                    try
                    {
                        // Pasted items go in before the lowest selected row; with rows 4 and 2
                        // selected the list goes in at index 2. With rows but no selection they go
                        // at the top, and into an empty grid they are appended.
                        if (XLstItemData.Rows.Count > 0)
                        {
                            if (XLstItemData.SelectedRows.Count > 0)
                            {
                                List<int> listIndex = new List<int>();
                                foreach (System.Windows.Forms.DataGridViewRow row in XLstItemData.SelectedRows)
                                {
                                    listIndex.Add(row.Index);
                                }
                                listIndex.Sort();
                                m_SelectedIndex = listIndex[0];
                            }
                            else
                            {
                                m_SelectedIndex = 0;
                            }
                            this.LORRALORData.PageData[m_NowPage - 1].ItemData.InsertRange(m_SelectedIndex, listData);
                        }
                        else
                        {
                            this.LORRALORData.PageData[m_NowPage - 1].ItemData.AddRange(listData);
                        }
                        // After the insert every item on the page is renumbered 0, 1, 2 and so on
                        // by its new position. "No sort" afterwards restores this order, not the
                        // order from before the paste.
                        for (int i=0; i < m_LORRALORData.PageData[m_NowPage - 1].ItemData.Count; i++)
                        {
                            m_LORRALORData.PageData[m_NowPage - 1].ItemData[i].OriginalOrder = i;
                        }
                        // Listeners are told first and the page is redrawn after. Any exception
                        // inside the block ends the paste without a message.
                        OnLORRALORDataChanged();
                        ShowPage();
                    }
                    catch(Exception)
                    {
                    }
                }
            }
        }

        /// <summary>
        /// 削除メニュー発行
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuDelete_Click(object sender, EventArgs e)
        {
            // Deleting is refused in read-only mode, and this also covers the Delete step of Cut.
            if (m_bReadOnly)
            {
                return;
            }

            Type tp = ActiveControl.GetType();
            if (tp == typeof(System.Windows.Forms.DataGridView))
            {
                if (XLstItemData.SelectedRows.Count > 0)
                {
                    m_MultiSelectedIndex.Clear();
                    foreach (System.Windows.Forms.DataGridViewRow row in XLstItemData.SelectedRows)
                    {
                        m_MultiSelectedIndex.Add(row.Index);
                    }

                    if (m_MultiSelectedIndex.Count > 0)
                    {
                        // Indices are removed from the highest down, so each removal leaves the
                        // rows still to go in place; selected rows 2, 7 and 5 are removed as 7, 5,
                        // 2. The last entry is then the smallest index, 2, which becomes the
                        // single selection, so the row that moved up into that place is selected
                        // after the redraw.
                        m_MultiSelectedIndex.Sort();
                        m_MultiSelectedIndex.Reverse();
                        foreach (int index in m_MultiSelectedIndex)
                        {
                            m_LORRALORData.PageData[m_NowPage - 1].ItemData.RemoveAt(index);
                        }
                        m_SelectedIndex = m_MultiSelectedIndex[m_MultiSelectedIndex.Count - 1];
                        m_MultiSelectedIndex.Clear();
                        // OriginalOrder is not renumbered here, so the remaining items keep their
                        // numbers with gaps where items were removed.
                        OnLORRALORDataChanged();
                        ShowPage();
                    }
                }
            }
        }

        /// <summary>
        /// 全選択メニュー発行
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuSelectAll_Click(object sender, EventArgs e)
        {
            Type tp = ActiveControl.GetType();
            if (tp == typeof(System.Windows.Forms.DataGridView))
            {
                // Only the grid is affected; with another control focused, the menu item does
                // nothing.
                XLstItemData.SelectAll();
            }
        }

        /// <summary>
        /// 挿入メニュー発行
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuInsert_Click(object sender, EventArgs e)
        {
            Type tp = ActiveControl.GetType();
            if (tp == typeof(System.Windows.Forms.DataGridView))
            {
                try
                {
                    // A blank LORRALORItemData goes in at the lowest selected row, so rows 3 and 6
                    // selected insert at 3. It goes at the top when nothing is selected and is
                    // appended to an empty grid. Every item is then renumbered by position, as in
                    // paste.
                    if (XLstItemData.Rows.Count > 0)
                    {
                        if (XLstItemData.SelectedRows.Count > 0)
                        {
                            List<int> listIndex = new List<int>();
                            foreach (System.Windows.Forms.DataGridViewRow row in XLstItemData.SelectedRows)
                            {
                                listIndex.Add(row.Index);
                            }
                            listIndex.Sort();
                            m_SelectedIndex = listIndex[0];
                        }
                        else
                        {
                            m_SelectedIndex = 0;
                        }
                        this.LORRALORData.PageData[m_NowPage - 1].ItemData.Insert(m_SelectedIndex, new LORRALORItemData());
                    }
                    else
                    {
                        this.LORRALORData.PageData[m_NowPage - 1].ItemData.Add(new LORRALORItemData());
                    }
                    for (int i = 0; i < m_LORRALORData.PageData[m_NowPage - 1].ItemData.Count; i++)
                    {
                        m_LORRALORData.PageData[m_NowPage - 1].ItemData[i].OriginalOrder = i;
                    }
                    OnLORRALORDataChanged();
                    ShowPage();
                }
                catch (Exception)
                {
                }
            }
        }
        #endregion 編集 ------------------------------------------------------------

        #region ページ選択コントロール --------------------------------------------
        /// <summary>
        /// ページ先頭移動
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XBtnMoveFirstPage_Click(object sender, EventArgs e)
        {
            // The buttons only move the trackbar. Its ValueChanged handler selects the matching
            // tab, and the tab handler updates the page and raises NowPageChanged.
            XTrkMovePage.Value = XTrkMovePage.Minimum;
        }

        /// <summary>
        /// 1ページ前移動
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XBtnMovePrevPage_Click(object sender, EventArgs e)
        {
            // Prev and Next stop at the trackbar's range, so they do nothing on the first or last
            // page.
            if (XTrkMovePage.Value > XTrkMovePage.Minimum)
            {
                XTrkMovePage.Value -= 1;
            }
        }

        /// <summary>
        /// 1ページ後移動
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XBtnMoveNextPage_Click(object sender, EventArgs e)
        {
            if (XTrkMovePage.Value < XTrkMovePage.Maximum)
            {
                XTrkMovePage.Value += 1;
            }
        }

        /// <summary>
        /// ページ末尾移動
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XBtnMoveLastPage_Click(object sender, EventArgs e)
        {
            XTrkMovePage.Value = XTrkMovePage.Maximum;
        }

        /// <summary>
        /// スライダー位置変更
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XTrkMovePage_ValueChanged(object sender, EventArgs e)
        {
            // Trackbar value v selects tab v - 1, so 3 selects the third tab. Value changes that
            // ShowPage makes with events muted are not passed on, so they cannot loop back.
            if (!m_bDontEventRaise)
            {
                XTabPage.SelectedIndex = XTrkMovePage.Value - 1;
            }
        }
        #endregion ページ選択コントロール -----------------------------------------

        #region タブページ ---------------------------------------------------------
        /// <summary>
        /// 選択タブ変更
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XTabPage_SelectedIndexChanged(object sender, EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;
            // SelectedIndex is -1 when there are no tabs, and the page is then left alone.
            if (XTabPage.SelectedIndex != -1)
            {
                // m_NowPage follows the tab even while events are muted; tab index 2 sets page 3.
                // This handler does not redraw the grid. It raises NowPageChanged with the flag
                // set, so a redraw started by a listener does not raise the event again.
                m_NowPage = XTabPage.SelectedIndex + 1;
                if (!m_bDontEventRaise)
                {
                    m_bDontEventRaise = true;
                    OnNowPageChanged();
                    m_bDontEventRaise = false;
                }
            }
            this.Cursor = Cursors.Default;
        }

        /// <summary>
        /// 右クリック表示
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XTabPage_MouseClick(object sender, MouseEventArgs e)
        {
            // Only a right click opens the page summary editor, and only when page summaries are
            // enabled.
            if (e.Button != System.Windows.Forms.MouseButtons.Right)
            {
                return;
            }
            if (!CClsSysInfo.UsePageSummary)
            {
                return;
            }
            bool bMatch = false;
            int i = 0;
            // The tab under the pointer is found by testing each tab's rectangle, and i keeps the
            // matching index after the loop. A click on the strip outside every tab does nothing.
            for (; i < XTabPage.TabPages.Count; i++)
            {
                System.Drawing.Rectangle rcTab = XTabPage.GetTabRect(i);
                if (rcTab.Contains(e.Location))
                {
                    bMatch = true;
                    break;
                }
            }
            if (!bMatch)
            {
                return;
            }
            using (XDlgPageSummary dlg = new XDlgPageSummary())
            {
                try
                {
                    string oldSummary = this.m_LORRALORData.PageData[i].PageSummary;
                    // The dialog opens at the click point in screen coordinates and is pulled back
                    // when it would pass the working area's right or bottom edge; a 300-pixel-wide
                    // dialog at x 1800 on an area ending at 1920 moves to x 1620.
                    System.Drawing.Point pt = XTabPage.PointToScreen(e.Location);
                    dlg.Left = pt.X;
                    dlg.Top = pt.Y;
                    if (dlg.Right > Screen.GetWorkingArea(this).Right)
                    {
                        dlg.Left = Screen.GetWorkingArea(this).Right - dlg.Width;
                    }
                    if (dlg.Bottom > Screen.GetWorkingArea(this).Bottom)
                    {
                        dlg.Top = Screen.GetWorkingArea(this).Bottom - dlg.Height;
                    }
                    dlg.PageNumber = this.XTabPage.TabPages[i].Text;
                    dlg.PageSummary = oldSummary;
                    DialogResult ret = dlg.ShowDialog(this);
                    // The summary is stored, shown as the tab's tooltip and reported as a data
                    // change only when the dialog returns OK with a different text. Cancel, or the
                    // same text, leaves everything as it was.
                    if (ret == DialogResult.OK && dlg.PageSummary != oldSummary)
                    {
                        m_LORRALORData.PageData[i].PageSummary = dlg.PageSummary;
                        XTabPage.TabPages[i].ToolTipText = dlg.PageSummary;
                        OnLORRALORDataChanged();
                    }
                }
                catch (Exception)
                {
                }
            }
        }
        #endregion タブページ ------------------------------------------------------
        
        #region デ?グリッド --------------------------------------------------------
        /// <summary>
        /// キーボード押下
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void XLstItemData_KeyDown(object sender, KeyEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            // Records whether Ctrl was held at the latest key event on the grid; in read-only mode
            // the state is not updated.
            m_bPressCtrl = e.Control;
        }

        /// <summary>
        /// キーボードリリース
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void XLstItemData_KeyUp(object sender, KeyEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            m_bPressCtrl = e.Control;
        }

        /// <summary>
        /// 行を左クリックしたときの処理
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XLstItemData_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            System.Windows.Forms.DataGridView dgv = (System.Windows.Forms.DataGridView)sender;
            // A left click in the first column runs the current-cell selection sync directly and
            // stops there, in any mode.
            if (e.ColumnIndex == 0 && e.Button == System.Windows.Forms.MouseButtons.Left)
            {
                XLstItemData_CurrentCellChanged(sender, new EventArgs());
                return;
            }
            if (m_bReadOnly)
            {
                // In read-only mode every click first hides the inline editor. Column index 1 is
                // XColOutputValue in the grid's column collection, so only a click on that
                // column's data cells opens the editor again.
                XTxtOutputValue.Visible = false;

                if (e.RowIndex == -1)
                {
                    return;
                }
                if (e.ColumnIndex != 1)         // Column-B以外は編集不可
                {
                    return;
                }

                try
                {
                    m_nEditedRow = e.RowIndex;

                    // The text box is laid over the cell by adding the cell's rectangle inside the
                    // grid to the grid's position on the form.
                    System.Drawing.Rectangle r = dgv.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);

                    XTxtOutputValue.Location = new System.Drawing.Point(dgv.Left + r.Left, dgv.Top + r.Top);
                    XTxtOutputValue.Size = r.Size;
                    XTxtOutputValue.Text = m_LORRALORData.PageData[m_NowPage - 1].ItemData[m_nEditedRow].OutputValue;

                    System.Drawing.Graphics g = XTxtOutputValue.CreateGraphics();
                    // The text is measured with a newline and one more character, so the box gets
                    // room for an extra line. The box grows to that size but never shrinks below
                    // the cell; a 120 by 21 cell with text measuring 80 by 30 gives 120 by 30.
                    SizeF sz = g.MeasureString(XTxtOutputValue.Text + System.Environment.NewLine + "a", XTxtOutputValue.Font);
                    g.Dispose();

                    if (XTxtOutputValue.ClientSize.Width > sz.ToSize().Width)
                    {
                        sz.Width = XTxtOutputValue.ClientSize.Width;
                    }
                    if (XTxtOutputValue.ClientSize.Height > sz.ToSize().Height)
                    {
                        sz.Height = XTxtOutputValue.ClientSize.Height;
                    }

                    XTxtOutputValue.ClientSize = sz.ToSize();
                    // Enter does not add a line. The value is written back when the box loses
                    // focus, in XTxtOutputValue_Leave.
                    XTxtOutputValue.AcceptsReturn = false;
                    XTxtOutputValue.Visible = true;
                    XTxtOutputValue.Focus();
                    XTxtOutputValue.SelectionStart = XTxtOutputValue.SelectionLength;
                    XTxtOutputValue.SelectionLength = 0;
                    // On success the handler ends here. If any step throws, it goes on to the
                    // normal click handling below.
                    return;
                }
                catch (Exception)
                {
                }
            }

            if (e.RowIndex == -1)
            {
                return;
            }
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                // A right click takes a snapshot of the grid selection. One row becomes the single
                // index with an empty list; several rows stay in the list and the single index is
                // -1.
                System.Drawing.Point pt = dgv.PointToScreen(e.Location);
                m_SelectedIndex = -1;
                m_MultiSelectedIndex.Clear();
                foreach (System.Windows.Forms.DataGridViewRow row in dgv.SelectedRows)
                {
                    m_MultiSelectedIndex.Add(row.Index);
                }
                if (m_MultiSelectedIndex.Count == 1)
                {
                    m_SelectedIndex = m_MultiSelectedIndex[0];
                    m_MultiSelectedIndex.Clear();
                }

                // Several rows open the bulk prefix dialog at the click point, kept inside the
                // working area the same way as the other dialogs.
                if (m_MultiSelectedIndex.Count > 1)
                {
                    using (XDlgPrefix dlg = new XDlgPrefix())
                    {
                        // dlg_Apply handles the dialog's Apply event while the dialog is open, and
                        // it is called once more on OK with the dialog's final prefix. It skips
                        // names that already start with the prefix, so the extra call never
                        // prefixes a name twice. The handler is detached before the dialog is
                        // disposed.
                        dlg.Apply += new XDlgPrefix.ApplyEventHandler(dlg_Apply);
                        dlg.Prefix = m_Prefix;
                        dlg.Left = pt.X;
                        dlg.Top = pt.Y;
                        if (dlg.Right > Screen.GetWorkingArea(this).Right)
                        {
                            dlg.Left = Screen.GetWorkingArea(this).Right - dlg.Width;
                        }
                        if (dlg.Bottom > Screen.GetWorkingArea(this).Bottom)
                        {
                            dlg.Top = Screen.GetWorkingArea(this).Bottom - dlg.Height;
                        }
                        DialogResult ret = dlg.ShowDialog(this);
                        switch (ret)
                        {
                            case DialogResult.OK:
                                XDlgPrefix.ApplyEventArgs e2 = new XDlgPrefix.ApplyEventArgs();
                                e2.Prefix = dlg.Prefix;
                                dlg_Apply(dlg, e2);
                                break;
                        }
                        dlg.Apply -= new XDlgPrefix.ApplyEventHandler(dlg_Apply);
                    }
                }
                else
                {
                    // With no selected row, the clicked row becomes the selection and listeners
                    // are told before the edit dialog opens.
                    if (m_SelectedIndex == -1)
                    {
                        m_SelectedIndex = e.RowIndex;
                        dgv.Rows[m_SelectedIndex].Selected = true;
                        OnSelectedIndexChanged();
                    }
                    m_XDlgItemData.Left = pt.X;
                    m_XDlgItemData.Top = pt.Y;
                    if (m_XDlgItemData.Right > Screen.GetWorkingArea(this).Right)
                    {
                        m_XDlgItemData.Left = Screen.GetWorkingArea(this).Right - m_XDlgItemData.Width;
                    }
                    if (m_XDlgItemData.Bottom > Screen.GetWorkingArea(this).Bottom)
                    {
                        m_XDlgItemData.Top = Screen.GetWorkingArea(this).Bottom - m_XDlgItemData.Height;
                    }
                    // The shared edit dialog receives the clicked item and the current prefix. OK
                    // stores the dialog's ItemData at the same index; Abort removes the item,
                    // renumbers the rest by position and clears the selection. Any other result
                    // changes nothing and raises nothing.
                    m_XDlgItemData.ItemData = m_LORRALORData.PageData[m_NowPage - 1].ItemData[m_SelectedIndex];
                    m_XDlgItemData.Prefix = m_Prefix;
                    DialogResult ret = m_XDlgItemData.ShowDialog(this);
                    switch (ret)
                    {
                        case DialogResult.OK:
                            m_LORRALORData.PageData[m_NowPage - 1].ItemData[m_SelectedIndex] = m_XDlgItemData.ItemData;
                            break;
                        case DialogResult.Abort:
                            m_LORRALORData.PageData[m_NowPage - 1].ItemData.RemoveAt(m_SelectedIndex);
                            for (int i = 0; i < m_LORRALORData.PageData[m_NowPage - 1].ItemData.Count; i++)
                            {
                                m_LORRALORData.PageData[m_NowPage - 1].ItemData[i].OriginalOrder = i;
                            }
                            m_SelectedIndex = -1;
                            foreach (System.Windows.Forms.DataGridViewRow row in dgv.SelectedRows)
                            {
                                row.Selected = false;
                            }
                            break;
                    }
                    // Listeners are told the selection and the page is redrawn only after OK or
                    // Abort.
                    if (ret == DialogResult.OK || ret == DialogResult.Abort)
                    {
                        OnSelectedIndexChanged();
                        ShowPage();
                    }
                }
            }
        }
        
        /// <summary>
        /// A double-click acts only in read-only mode, on a data row whose item type is FileOutput.
        /// When the output-value cell holds the path of an existing file, that file is opened with
        /// the system's default handler. Errors, including an empty cell, are ignored.
        /// </summary>
        private void XLstItemData_CellMouseDoubleClick(object sender, System.Windows.Forms.DataGridViewCellMouseEventArgs e)
        {
            System.Windows.Forms.DataGridView dgv = (System.Windows.Forms.DataGridView)sender;
            if (m_bReadOnly)
            {
                if (e.RowIndex == -1)
                {
                    return;
                }
                try
                {
                    if (m_LORRALORData.PageData[m_NowPage - 1].ItemData[e.RowIndex].ItemType == CEnmItemType.FileOutput)
                    {
                        try
                        {
                            object objValue = XLstItemData.Rows[e.RowIndex].Cells["XColOutputValue"].Value;
                            if (System.IO.File.Exists(objValue.ToString()))
                            {
                                // Mono starts only programs this way; a file opens through the desktop's xdg-open.
                                if (Environment.OSVersion.Platform == PlatformID.Unix)
                                    System.Diagnostics.Process.Start("xdg-open", "\"" + objValue + "\"");
                                else
                                    System.Diagnostics.Process.Start(objValue.ToString());
                            }
                        }
                        catch (Exception)
                        {
                        }
                    }
                }
                catch (Exception)
                {
                }
            }
        }
        /// <summary>
        /// プレフィックス一括付与適用時のイベント
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void dlg_Apply(object sender, XDlgPrefix.ApplyEventArgs e)
        {
            // Adds the prefix to each multi-selected item name that does not already start with
            // it; prefix "A_" turns "Len" into "A_Len" and leaves "A_Len" as it is. bEdited
            // becomes true for every item read without error, even when its name did not change.
            bool bEdited = false;
            for (int i = 0; i < m_MultiSelectedIndex.Count; i++)
            {
                int idx = m_MultiSelectedIndex[i];
                try
                {
                    string itemName = m_LORRALORData.PageData[m_NowPage - 1].ItemData[idx].ItemName;
                    if (!itemName.StartsWith(e.Prefix))
                    {
                        itemName = e.Prefix + itemName;
                    }
                    m_LORRALORData.PageData[m_NowPage - 1].ItemData[idx].ItemName = itemName;
                    bEdited = true;
                }
                catch (Exception)
                {
                }
            }
            // The prefix is stored and announced even when no item was changed.
            m_Prefix = e.Prefix;
            OnPrefixChanged();

            if (bEdited)
            {
                OnLORRALORDataChanged();
                ShowPage();
            }
        }

        /// <summary>
        /// フォーカス属性行が変更された時点で属性情報を更新
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XLstItemData_CurrentCellChanged(object sender, EventArgs e)
        {
            // Muted while ShowPage, the layout code or SetSelectedIndex move the grid.
            if (m_bDontEventRaise)
            {
                return;
            }

            // フォーカスの行に移動
            int nFocusSelectedIndex = m_SelectedIndex;
            // The candidate selection starts from the stored state. It then takes the current
            // cell's row and, when rows are selected, their indices in the order SelectedRows
            // gives them.
            List<int> nFocusMultiSelectedIndex
                = new List<int>(m_MultiSelectedIndex);
            
            DataGridViewCell cell = XLstItemData.CurrentCell;
            if (cell != null)
            {
                nFocusSelectedIndex = cell.RowIndex;
            }

            // 選択している行に移動
            if (XLstItemData.SelectedRows.Count > 0)
            {
                nFocusMultiSelectedIndex.Clear();
                foreach (System.Windows.Forms.DataGridViewRow row in XLstItemData.SelectedRows)
                {
                    nFocusMultiSelectedIndex.Add(row.Index);
                }
            }

            // The selection counts as changed when a set single index differs from the current
            // row, or when the list differs in length or at any position; stored [2, 3] against
            // [3, 2] is a change. A stored single index of -1 is not compared with the current
            // row.
            bool bSelectUnchanged = true;
            if (m_SelectedIndex != -1 && m_SelectedIndex != nFocusSelectedIndex)
            {
                bSelectUnchanged = false;
            }
            if (bSelectUnchanged)
            {
                if (m_MultiSelectedIndex.Count != nFocusMultiSelectedIndex.Count)
                {
                    bSelectUnchanged = false;
                }
                else
                {
                    for (int i = 0; i < nFocusMultiSelectedIndex.Count; i++)
                    {
                        if (nFocusMultiSelectedIndex[i] != m_MultiSelectedIndex[i])
                        {
                            bSelectUnchanged = false;
                            break;
                        }
                    }
                }
            }
            if (!bSelectUnchanged)
            {
                // On a change both parts are replaced, so a single selected row is stored as both
                // the index and a one-element list. OnSelectedIndexChanged reduces that to one
                // shape.
                m_SelectedIndex = nFocusSelectedIndex;
                m_MultiSelectedIndex = new List<int>(nFocusMultiSelectedIndex);
                OnSelectedIndexChanged();
            }
        }

        private void XLstItemData_CellMouseDown(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            // Only the right button arms a drag; the press point and row are kept for
            // CellMouseMove.
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                m_MouseDownPoint = e.Location;
                m_MouseDownRowIndex = e.RowIndex;
            }
        }

        private void XLstItemData_CellMouseUp(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            // Releasing the button disarms a drag that has not yet started.
            if (m_MouseDownPoint != System.Drawing.Point.Empty)
            {
                m_MouseDownPoint = System.Drawing.Point.Empty;
                m_MouseDownRowIndex = -1;
            }
        }

        private void XLstItemData_CellMouseMove(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            if (m_MouseDownPoint == System.Drawing.Point.Empty)
            {
                return;
            }

            // A drag starts once the pointer leaves a box of the system drag size centred on the
            // press point. With a 4 by 4 drag size and a press at (100, 50), the box covers x 98
            // to 101 and y 48 to 51, so a move to (103, 50) starts the drag.
            Rectangle rcDragSize = new System.Drawing.Rectangle(
                                        m_MouseDownPoint.X - SystemInformation.DragSize.Width / 2,
                                        m_MouseDownPoint.Y - SystemInformation.DragSize.Height / 2,
                                        SystemInformation.DragSize.Width,
                                        SystemInformation.DragSize.Height);

            // Drag開始
            if (!rcDragSize.Contains(e.X, e.Y))
            {
                // The selected items are sent as a List<LORRALORItemData>, the type DragOver and
                // DragDrop look for. DoDragDrop returns only when the drop or cancel is done, and
                // the press point is cleared afterwards.
                List<LORRALORItemData> dataItem = CreateDragData();
                XLstItemData.DoDragDrop(dataItem, System.Windows.Forms.DragDropEffects.All);

                m_MouseDownPoint = System.Drawing.Point.Empty;
                m_MouseDownRowIndex = -1;
            }
        }

        private void XLstItemData_QueryContinueDrag(object sender, QueryContinueDragEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            // 左ボタン押下中はキャンセル
            if ((e.KeyState & 1) == 1)
            {
                // KeyState bit 1 is the left mouse button; pressing it during this right-button
                // drag cancels the drag.
                e.Action = DragAction.Cancel;
            }
        }

        private void XLstItemData_DragOver(object sender, DragEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            // Only the item list type is accepted, and only over a cell or the empty grid area;
            // headers and other parts of the grid refuse it.
            if (IsDragData(e))
            {
                Point pt = XLstItemData.PointToClient(new System.Drawing.Point(e.X, e.Y));
                System.Windows.Forms.DataGridView.HitTestInfo hitTest = XLstItemData.HitTest(pt.X, pt.Y);

                if (hitTest.Type != System.Windows.Forms.DataGridViewHitTestType.Cell
                    && hitTest.Type != System.Windows.Forms.DataGridViewHitTestType.None)
                {
                    e.Effect = DragDropEffects.None;
                    return;
                }
                // KeyState bit 8 is the Ctrl key. With Ctrl held a copy is offered, otherwise a
                // move, and each only when the source allows that effect.
                if ((e.KeyState & 8) == 8
                    && (e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy)
                {
                    e.Effect = DragDropEffects.Copy;
                    return;
                }
                if ((e.AllowedEffect & DragDropEffects.Move) == DragDropEffects.Move)
                {
                    e.Effect = DragDropEffects.Move;
                    return;
                }
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }
        }

        private void XLstItemData_DragDrop(object sender, DragEventArgs e)
        {
            if (m_bReadOnly)
            {
                return;
            }
            if (IsDragData(e))
            {
                List<LORRALORItemData> dataItem = GetDragData(e);

                // On a move the dragged rows are removed first, highest index down, using the
                // selection that CreateDragData stored when the drag began.
                if (e.Effect == DragDropEffects.Move)
                {
                    List<int> lstSelectedIndex = new List<int>();
                    if (m_MultiSelectedIndex.Count == 0 && m_SelectedIndex != -1)
                    {
                        lstSelectedIndex.Add(m_SelectedIndex);
                    }
                    else
                    {
                        lstSelectedIndex.AddRange(m_MultiSelectedIndex);
                    }
                    lstSelectedIndex.Sort();
                    lstSelectedIndex.Reverse();
                    foreach(int nIndex in lstSelectedIndex)
                    {
                        m_LORRALORData.PageData[m_NowPage - 1].ItemData.RemoveAt(nIndex);
                    }
                }

                Point pt = XLstItemData.PointToClient(new Point(e.X, e.Y));
                System.Windows.Forms.DataGridView.HitTestInfo hitTest = XLstItemData.HitTest(pt.X, pt.Y);
                // The drop row comes from a hit test at the drop point, turned from screen to grid
                // coordinates.
                int nRowIndex = hitTest.RowIndex;

                int nFirstInsertedIndex = nRowIndex;

                // A drop on a cell inserts the items before that row, or appends them when the row
                // index is past the end of the list after removal. A drop on the empty area
                // appends them. After moving two rows out of ten, a drop on row 9 appends at index
                // 8.
                if (hitTest.Type == System.Windows.Forms.DataGridViewHitTestType.Cell)
                {
                    if (nRowIndex > m_LORRALORData.PageData[m_NowPage - 1].ItemData.Count)
                    {
                        nFirstInsertedIndex = m_LORRALORData.PageData[m_NowPage - 1].ItemData.Count;
                        m_LORRALORData.PageData[m_NowPage - 1].ItemData.AddRange(dataItem);
                    }
                    else
                    {
                        m_LORRALORData.PageData[m_NowPage - 1].ItemData.InsertRange(nRowIndex, dataItem);
                    }
                }
                else if (hitTest.Type == System.Windows.Forms.DataGridViewHitTestType.None)
                {
                    nFirstInsertedIndex = m_LORRALORData.PageData[m_NowPage - 1].ItemData.Count;
                    m_LORRALORData.PageData[m_NowPage - 1].ItemData.AddRange(dataItem);
                }

                // The inserted items become the selection, a run starting at the first inserted
                // index; three items at 4 select 4, 5 and 6. A single item becomes the single
                // index instead.
                m_MultiSelectedIndex.Clear();
                m_SelectedIndex = -1;
                for (int i = 0; i < dataItem.Count; i++)
                {
                    m_MultiSelectedIndex.Add(nFirstInsertedIndex + i);
                }
                if (m_MultiSelectedIndex.Count == 1)
                {
                    m_SelectedIndex = m_MultiSelectedIndex[0];
                    m_MultiSelectedIndex.Clear();
                }

                // The grid is redrawn before the data-changed notification, so the scroll position
                // saved by OnLORRALORDataChanged is the one after redisplay.
                ShowPage();
                OnLORRALORDataChanged();
            }
        }

        private List<LORRALORItemData> CreateDragData()
        {
            // Rebuilds the selection from the grid in ascending order and returns the page items
            // at those indices in that order. One row ends as the single index with an empty list,
            // the shape DragDrop's move branch reads.
            m_MultiSelectedIndex.Clear();
            m_SelectedIndex = -1;
            foreach(System.Windows.Forms.DataGridViewRow row in XLstItemData.SelectedRows)
            {
                m_MultiSelectedIndex.Add(row.Index);
            }
            m_MultiSelectedIndex.Sort();
            List<LORRALORItemData> iDataItem = new List<LORRALORItemData>();
            foreach (int i in m_MultiSelectedIndex)
            {
                LORRALORItemData data = m_LORRALORData.PageData[m_NowPage - 1].ItemData[i];
                iDataItem.Add(data);
            }
            if (m_MultiSelectedIndex.Count == 1)
            {
                m_SelectedIndex = m_MultiSelectedIndex[0];
                m_MultiSelectedIndex.Clear();
            }
            return iDataItem;
        }

        private bool IsDragData(DragEventArgs e)
        {
            bool bResult = false;
            // Checks only that the dragged data offers the List<LORRALORItemData> type.
            if (e.Data.GetDataPresent(typeof(List<LORRALORItemData>)))
            {
                bResult = true;
            }
            return bResult;
        }

        private List<LORRALORItemData> GetDragData(DragEventArgs e)
        {
            List<LORRALORItemData> iDataItem = new List<LORRALORItemData>();
            // If reading the data fails, an empty list is returned and the drop inserts nothing.
            try
            {
                iDataItem = (List<LORRALORItemData>)e.Data.GetData(typeof(List<LORRALORItemData>));
            }
            catch(Exception)
            {
            }
            return iDataItem;
        }
        #endregion デ?グリッド -----------------------------------------------------
        #region 内容入力コントロール -----------------------------------------------
        /// <summary>
        /// 内容入力コントロールが領域外に移動した時に値を反映
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XTxtOutputValue_Leave(object sender, EventArgs e)
        {
            try
            {
                // Only a visible editor is written back. Its text goes to the page item's
                // OutputValue and to the grid cell of the row recorded when the editor opened, and
                // the box is hidden even if the write fails.
                if (XTxtOutputValue.Visible)
                {
                    XLstItemData.Rows[m_nEditedRow].Cells["XColOutputValue"].Value = m_LORRALORData.PageData[m_NowPage - 1].ItemData[m_nEditedRow].OutputValue = XTxtOutputValue.Text;
                }
            }
            catch (Exception)
            {
            }
            XTxtOutputValue.Visible = false;
        }
        #endregion 内容入力コントロール --------------------------------------------

        #region グリッドスクロール -------------------------------------------------
        /// <summary>
        /// グリッドをスクロールした時にスクロール位置を把握
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XLstItemData_Scroll(object sender, ScrollEventArgs e)
        {
            try
            {
                // The top row is recorded on every scroll so ShowPage can put the view back after
                // a redraw; -1, which means no rows are shown, is not recorded.
                if (XLstItemData.FirstDisplayedScrollingRowIndex != -1)
                {
                    m_FirstDisplayedScrollingRowIndex = XLstItemData.FirstDisplayedScrollingRowIndex;
                }
            }
            catch (Exception)
            {
            }
        }
        #endregion グリッドスクロール ----------------------------------------------
        #region コンテキストメニュー -----------------------------------------------
        /// <summary>
        /// ツールチップ
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XLstItemData_CellToolTipTextNeeded(object sender, System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs e)
        {
            // For any cell in a data row, the tooltip shows that row's output value when it is not
            // empty; header cells keep their column tooltips.
            if (e.RowIndex == -1)
            {
                return;
            }
            string strValue = XLstItemData.Rows[e.RowIndex].Cells["XColOutputValue"].Value.ToString();
            if (strValue.Length > 0)
            {
                e.ToolTipText = strValue;
            }
        }

        /// <summary>
        /// コンテキストメニューメニュー選択時の処理
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XMnuContext_Click(object sender, EventArgs e)
        {
            // Menu items are told apart by name. The no-sort item restores the order held in
            // OriginalOrder, and every other item applies the column visibility checks.
            if (sender.GetType() != typeof(System.Windows.Forms.ToolStripMenuItem))
            {
                return;
            }
            System.Windows.Forms.ToolStripMenuItem tsmi = (System.Windows.Forms.ToolStripMenuItem)sender;
            if (tsmi.Name == XMnuSortCancel.Name)
            {
                ItemDataCompare cp = new ItemDataCompare();
                cp.Key = ItemDataCompare.SortKey.OriginalOrder;
                cp.Order = SortOrder.Ascending;
                // Sorting by OriginalOrder ascending rebuilds the order recorded in each item's
                // number, which paste, insert and the item dialog's Abort reset to the list
                // positions of that moment.
                this.LORRALORData.PageData[m_NowPage - 1].ItemData.Sort(cp);

                // A saved no-sort state is stored as key ItemName with order None, the same pair a
                // header click stores.
                if (XClsAppInfo.SaveAttributeFormSortOrder)
                {
                    XClsAppInfo.AttributeFormSortKey = ItemDataCompare.SortKey.ItemName;
                    XClsAppInfo.AttributeFormSortOrder = SortOrder.None;
                }
                for (int i = 0; i < XLstItemData.Columns.Count; i++)
                {
                    XLstItemData.Columns[i].HeaderCell.SortGlyphDirection = SortOrder.None;
                }
            }
            else
            {
                // Each column's visibility follows its menu check, and when display settings are
                // saved, the same value is written to the settings too. The item name menu entry
                // is disabled in the designer, so that column stays shown.
                if (XClsAppInfo.SaveAttributeFormDisplayOrder)
                {
                    XClsAppInfo.AttributeFormShowItemName
                        = XColItemName.Visible
                        = XMnuShowItemName.Checked;
                    XClsAppInfo.AttributeFormShowOutputValue
                        = XColOutputValue.Visible
                        = XMnuShowOutputValue.Checked;
                    XClsAppInfo.AttributeFormShowItemRange
                        = XColItemRange.Visible
                        = XMnuShowItemRange.Checked;
                    XClsAppInfo.AttributeFormShowItemType
                        = XColItemType.Visible
                        = XMnuShowItemType.Checked;
                    XClsAppInfo.AttributeFormShowItemOption
                        = XColItemOption.Visible
                        = XMnuShowItemOption.Checked;
                    XClsAppInfo.AttributeFormShowItemValue
                        = XColItemValue.Visible
                        = XMnuShowItemValue.Checked;
                }
                else
                {
                    XColItemName.Visible = XMnuShowItemName.Checked;
                    XColOutputValue.Visible = XMnuShowOutputValue.Checked;
                    XColItemRange.Visible = XMnuShowItemRange.Checked;
                    XColItemType.Visible = XMnuShowItemType.Checked;
                    XColItemOption.Visible = XMnuShowItemOption.Checked;
                    XColItemValue.Visible = XMnuShowItemValue.Checked;
                }
            }
            // Redraws the page to show the new order or the new columns.
            ShowPage();
        }

        /// <summary>
        /// 属性表示項目の表示順変更時に表示順を保存
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XLstItemData_ColumnDisplayIndexChanged(object sender, DataGridViewColumnEventArgs e)
        {
            if (m_bDontEventRaise)
            {
                return;
            }
            // Stores each column's display position under its column index; dragging the value
            // column to the front sets that column's saved entry to 0. Entries the settings list
            // cannot take are skipped.
            for (int i = 0; i < XLstItemData.Columns.Count; i++)
            {
                try
                {
                    XClsAppInfo.AttributeFormDisplayIndex[i] = XLstItemData.Columns[i].DisplayIndex;
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// 保存した属性表示項目の表示有無と表示順を反映
        /// </summary>
        public void SetDisplayIndex()
        {
            // Only with saved display settings: each visibility value is applied to both the
            // column and its menu check, then the display positions are applied.
            if (XClsAppInfo.SaveAttributeFormDisplayOrder)
            {
                XMnuShowItemName.Checked = XColItemName.Visible
                    = XClsAppInfo.AttributeFormShowItemName;
                XMnuShowOutputValue.Checked = XColOutputValue.Visible
                    = XClsAppInfo.AttributeFormShowOutputValue;
                XMnuShowItemRange.Checked = XColItemRange.Visible
                    = XClsAppInfo.AttributeFormShowItemRange;
                XMnuShowItemType.Checked = XColItemType.Visible
                    = XClsAppInfo.AttributeFormShowItemType;
                XMnuShowItemOption.Checked = XColItemOption.Visible
                    = XClsAppInfo.AttributeFormShowItemOption;
                XMnuShowItemValue.Checked = XColItemValue.Visible
                    = XClsAppInfo.AttributeFormShowItemValue;
                
                // Positions are set in increasing order of target, so a later placement does not
                // move an earlier one; saved [2, 0, 1] sets column 1 to 0, then column 2 to 1,
                // then column 0 to 2. The flag keeps the handler above from saving partial orders
                // on the way.
                for (int i = 0; i < XClsAppInfo.AttributeFormDisplayIndex.Count; i++)
                {
                    for (int j = 0; j < XClsAppInfo.AttributeFormDisplayIndex.Count; j++)
                    {
                        if (XClsAppInfo.AttributeFormDisplayIndex[j] == i)
                        {
                            m_bDontEventRaise = true;
                            XLstItemData.Columns[j].DisplayIndex = XClsAppInfo.AttributeFormDisplayIndex[j];
                            m_bDontEventRaise = false;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// ソートの実行(オープン時、ウィンドウ復旧時)
        /// </summary>
        /// <param name="cp"></param>
        public void DoSorting(ItemDataCompare cp)
        {
            // The target column is found by header text: key ItemValue looks for the caption of
            // HCCLIST_ItemValue, which the constructor gave XColItemValue. That column shows the
            // order's glyph and all others none. The current page is sorted unless the order is
            // None, then redrawn.
            string header = CClsCaption.GetCaption(string.Format("HCCLIST_{0}", cp.Key));
            for (int i = 0; i < XLstItemData.Columns.Count; i++)
            {
                if (XLstItemData.Columns[i].HeaderCell.Value.ToString() == header)
                {
                    XLstItemData.Columns[i].HeaderCell.SortGlyphDirection = cp.Order;
                }
                else
                {
                    XLstItemData.Columns[i].HeaderCell.SortGlyphDirection = SortOrder.None;
                }
            }
            if (cp.Order != SortOrder.None)
            {
                this.LORRALORData.PageData[m_NowPage - 1].ItemData.Sort(cp);
            }
            ShowPage();
        }

        private void XMnuContext_Opened(object sender, EventArgs e)
        {
        }
        /// <summary>
        /// 内容入力コントロールの表示有無を設定
        /// </summary>
        public bool NowOutputValueEditing
        {
            get
            {
                // Reports and sets whether the inline output-value editor is showing.
                return XTxtOutputValue.Visible;
            }
            set
            {
                XTxtOutputValue.Visible = value;
            }
        }

        /// <summary>
        /// 列ソートの実行
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void XLstItemData_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            // A right click is left to the header context menu. On Unix the menu is opened here,
            // at the cursor.
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                // Mono's grid does not open a header cell's context menu itself.
                if (Environment.OSVersion.Platform == PlatformID.Unix)
                    XMnuContext.Show(Cursor.Position);
                return;
            }
            string colName = XLstItemData.Columns[e.ColumnIndex].Name;
            ItemDataCompare cp = new ItemDataCompare();
            // Only the six data columns sort; a click on the hidden OriginalOrder column returns.
            switch (colName)
            {
                case "XColItemName":
                    cp.Key = ItemDataCompare.SortKey.ItemName;
                    break;
                case "XColOutputValue":
                    cp.Key = ItemDataCompare.SortKey.OutputValue;
                    break;
                case "XColItemRange":
                    cp.Key = ItemDataCompare.SortKey.ItemRange;
                    break;
                case "XColItemType":
                    cp.Key = ItemDataCompare.SortKey.ItemType;
                    break;
                case "XColItemOption":
                    cp.Key = ItemDataCompare.SortKey.ItemOption;
                    break;
                case "XColItemValue":
                    cp.Key = ItemDataCompare.SortKey.ItemValue;
                    break;
                default:
                    return;
            }
            cp.Order = SortOrder.Descending;
            // Each left click moves the column's glyph one step: None to Ascending, Ascending to
            // Descending, Descending to None. Other columns lose their glyphs, and the new key and
            // order are stored in the settings.
            switch(XLstItemData.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection)
            {
                case SortOrder.None:
                    cp.Order = SortOrder.Ascending;
                    break;
                case SortOrder.Ascending:
                    cp.Order = SortOrder.Descending;
                    break;
                case SortOrder.Descending:
                    cp.Order = SortOrder.None;
                    break;
            }
            for (int i = 0; i < XLstItemData.Columns.Count; i++)
            {
                XLstItemData.Columns[i].HeaderCell.SortGlyphDirection = SortOrder.None;
            }
            XLstItemData.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = cp.Order;
            XClsAppInfo.AttributeFormSortKey = cp.Key;
            XClsAppInfo.AttributeFormSortOrder = cp.Order;
            // Going back to None re-sorts by OriginalOrder ascending and stores key ItemName with
            // order None, matching the no-sort menu item.
            if (cp.Order == SortOrder.None)
            {
                cp.Order = SortOrder.Ascending;
                cp.Key = ItemDataCompare.SortKey.OriginalOrder;
                XClsAppInfo.AttributeFormSortKey = ItemDataCompare.SortKey.ItemName;
                XClsAppInfo.AttributeFormSortOrder = SortOrder.None;
            }
            // Only the current page's items are sorted, in place; other pages keep their order
            // until they are shown.
            this.LORRALORData.PageData[m_NowPage - 1].ItemData.Sort(cp);
            ShowPage();
        }
        #endregion コンテキストメニュー --------------------------------------------
        
        #region その他 -------------------------------------------------------------
        /// <summary>
        /// フォーカス喪失(何もしない)
        /// </summary>
        /// <param name="sender">イベント発生者</param>
        /// <param name="e">イベントパラメータ</param>
        private void XLstItemData_Leave(object sender, EventArgs e)
        {
        }
        #endregion その他 ----------------------------------------------------------
        #endregion イベント --------------------------------------------------------
    }
}
