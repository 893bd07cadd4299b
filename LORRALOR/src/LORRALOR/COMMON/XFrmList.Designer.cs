namespace LORRALOR.COMMON
{
    partial class XFrmList
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region コンポーネント デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(XFrmList));
            this.XPnlMove = new System.Windows.Forms.TableLayoutPanel();
            this.XTrkMovePage = new System.Windows.Forms.TrackBar();
            this.XPnlMovePage = new System.Windows.Forms.ToolStrip();
            this.XBtnMoveFirstPage = new System.Windows.Forms.ToolStripButton();
            this.XBtnMovePrevPage = new System.Windows.Forms.ToolStripButton();
            this.XBtnMoveNextPage = new System.Windows.Forms.ToolStripButton();
            this.XBtnMoveLastPage = new System.Windows.Forms.ToolStripButton();
            this.XMnuList = new System.Windows.Forms.MenuStrip();
            this.XMnuEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuCut = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuPaste = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuSelectAll = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuInsert = new System.Windows.Forms.ToolStripMenuItem();
            this.XTipList = new System.Windows.Forms.ToolTip(this.components);
            this.XTabPage = new System.Windows.Forms.TabControl();
            this.XLstItemData = new System.Windows.Forms.DataGridView();
            this.XColItemName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.XColOutputValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.XColItemRange = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.XColItemType = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.XColItemOption = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.XColItemValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.XColOriginalOrder = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem4 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem5 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripMenuItem6 = new System.Windows.Forms.ToolStripMenuItem();
            this.XTxtOutputValue = new System.Windows.Forms.TextBox();
            this.XMnuContext = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.XMnuSortCancel = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuShowItemName = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuShowOutputValue = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuShowItemRange = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuShowItemType = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuShowItemOption = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuShowItemValue = new System.Windows.Forms.ToolStripMenuItem();
            this.XPnlMove.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.XTrkMovePage)).BeginInit();
            this.XPnlMovePage.SuspendLayout();
            this.XMnuList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.XLstItemData)).BeginInit();
            this.XMnuContext.SuspendLayout();
            this.SuspendLayout();
            // 
            // XPnlMove
            // 
            this.XPnlMove.BackColor = System.Drawing.Color.Transparent;
            this.XPnlMove.ColumnCount = 3;
            this.XPnlMove.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize));
            this.XPnlMove.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize));
            this.XPnlMove.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 316F));
            this.XPnlMove.Controls.Add(this.XTrkMovePage, 1, 0);
            this.XPnlMove.Controls.Add(this.XPnlMovePage, 0, 0);
            this.XPnlMove.Dock = System.Windows.Forms.DockStyle.Top;
            this.XPnlMove.Location = new System.Drawing.Point(0, 0);
            this.XPnlMove.Name = "XPnlMove";
            this.XPnlMove.RowCount = 1;
            this.XPnlMove.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.XPnlMove.Size = new System.Drawing.Size(632, 27);
            this.XPnlMove.TabIndex = 0;
            // 
            // XTrkMovePage
            // 
            this.XTrkMovePage.AutoSize = false;
            this.XTrkMovePage.BackColor = System.Drawing.SystemColors.Control;
            this.XTrkMovePage.Location = new System.Drawing.Point(98, 3);
            this.XTrkMovePage.Minimum = 1;
            this.XTrkMovePage.Name = "XTrkMovePage";
            this.XTrkMovePage.Size = new System.Drawing.Size(215, 21);
            this.XTrkMovePage.TabIndex = 1;
            this.XTrkMovePage.Tag = "";
            this.XTrkMovePage.Value = 1;
            this.XTrkMovePage.ValueChanged += new System.EventHandler(this.XTrkMovePage_ValueChanged);
            // 
            // XPnlMovePage
            // 
            this.XPnlMovePage.BackColor = System.Drawing.SystemColors.Control;
            this.XPnlMovePage.Dock = System.Windows.Forms.DockStyle.None;
            this.XPnlMovePage.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.XPnlMovePage.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.XBtnMoveFirstPage,
            this.XBtnMovePrevPage,
            this.XBtnMoveNextPage,
            this.XBtnMoveLastPage});
            this.XPnlMovePage.Location = new System.Drawing.Point(0, 0);
            this.XPnlMovePage.Name = "XPnlMovePage";
            this.XPnlMovePage.Size = new System.Drawing.Size(95, 25);
            this.XPnlMovePage.TabIndex = 0;
            // 
            // XBtnMoveFirstPage
            // 
            this.XBtnMoveFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.XBtnMoveFirstPage.Image = ((System.Drawing.Image)(resources.GetObject("XBtnMoveFirstPage.Image")));
            this.XBtnMoveFirstPage.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XBtnMoveFirstPage.Name = "XBtnMoveFirstPage";
            this.XBtnMoveFirstPage.Size = new System.Drawing.Size(23, 22);
            this.XBtnMoveFirstPage.Tag = "HCCIMAGE_MoveFirstPage";
            this.XBtnMoveFirstPage.Click += new System.EventHandler(this.XBtnMoveFirstPage_Click);
            // 
            // XBtnMovePrevPage
            // 
            this.XBtnMovePrevPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.XBtnMovePrevPage.Image = ((System.Drawing.Image)(resources.GetObject("XBtnMovePrevPage.Image")));
            this.XBtnMovePrevPage.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XBtnMovePrevPage.Name = "XBtnMovePrevPage";
            this.XBtnMovePrevPage.Size = new System.Drawing.Size(23, 22);
            this.XBtnMovePrevPage.Tag = "HCCIMAGE_MovePrevPage";
            this.XBtnMovePrevPage.Click += new System.EventHandler(this.XBtnMovePrevPage_Click);
            // 
            // XBtnMoveNextPage
            // 
            this.XBtnMoveNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.XBtnMoveNextPage.Image = ((System.Drawing.Image)(resources.GetObject("XBtnMoveNextPage.Image")));
            this.XBtnMoveNextPage.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XBtnMoveNextPage.Name = "XBtnMoveNextPage";
            this.XBtnMoveNextPage.Size = new System.Drawing.Size(23, 22);
            this.XBtnMoveNextPage.Tag = "HCCIMAGE_MoveNextPage";
            this.XBtnMoveNextPage.Click += new System.EventHandler(this.XBtnMoveNextPage_Click);
            // 
            // XBtnMoveLastPage
            // 
            this.XBtnMoveLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.XBtnMoveLastPage.Image = ((System.Drawing.Image)(resources.GetObject("XBtnMoveLastPage.Image")));
            this.XBtnMoveLastPage.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XBtnMoveLastPage.Name = "XBtnMoveLastPage";
            this.XBtnMoveLastPage.Size = new System.Drawing.Size(23, 22);
            this.XBtnMoveLastPage.Tag = "HCCIMAGE_MoveLastPage";
            this.XBtnMoveLastPage.Click += new System.EventHandler(this.XBtnMoveLastPage_Click);
            // 
            // XMnuList
            // 
            this.XMnuList.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.XMnuEdit});
            this.XMnuList.Location = new System.Drawing.Point(0, 0);
            this.XMnuList.Name = "XMnuList";
            this.XMnuList.Size = new System.Drawing.Size(632, 24);
            this.XMnuList.TabIndex = 2;
            this.XMnuList.Text = "menuStrip1";
            this.XMnuList.Visible = false;
            // 
            // XMnuEdit
            // 
            this.XMnuEdit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.XMnuCut,
            this.XMnuCopy,
            this.XMnuPaste,
            this.XMnuDelete,
            this.toolStripSeparator1,
            this.XMnuSelectAll,
            this.XMnuInsert});
            this.XMnuEdit.MergeAction = System.Windows.Forms.MergeAction.Replace;
            this.XMnuEdit.Name = "XMnuEdit";
            this.XMnuEdit.Size = new System.Drawing.Size(37, 20);
            this.XMnuEdit.Tag = "MENU_Edit";
            this.XMnuEdit.Text = "&Edit";
            // 
            // XMnuCut
            // 
            this.XMnuCut.Name = "XMnuCut";
            this.XMnuCut.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.X)));
            this.XMnuCut.Size = new System.Drawing.Size(158, 22);
            this.XMnuCut.Tag = "MENU_Cut";
            this.XMnuCut.Text = "Cu&t";
            this.XMnuCut.Click += new System.EventHandler(this.XMnuCut_Click);
            // 
            // XMnuCopy
            // 
            this.XMnuCopy.Name = "XMnuCopy";
            this.XMnuCopy.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C)));
            this.XMnuCopy.Size = new System.Drawing.Size(158, 22);
            this.XMnuCopy.Tag = "MENU_Copy";
            this.XMnuCopy.Text = "&Copy";
            this.XMnuCopy.Click += new System.EventHandler(this.XMnuCopy_Click);
            // 
            // XMnuPaste
            // 
            this.XMnuPaste.Name = "XMnuPaste";
            this.XMnuPaste.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V)));
            this.XMnuPaste.Size = new System.Drawing.Size(158, 22);
            this.XMnuPaste.Tag = "MENU_Paste";
            this.XMnuPaste.Text = "&Paste";
            this.XMnuPaste.Click += new System.EventHandler(this.XMnuPaste_Click);
            // 
            // XMnuDelete
            // 
            this.XMnuDelete.Name = "XMnuDelete";
            this.XMnuDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete;
            this.XMnuDelete.Size = new System.Drawing.Size(158, 22);
            this.XMnuDelete.Tag = "MENU_Delete";
            this.XMnuDelete.Text = "&Del";
            this.XMnuDelete.Click += new System.EventHandler(this.XMnuDelete_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(155, 6);
            // 
            // XMnuSelectAll
            // 
            this.XMnuSelectAll.Name = "XMnuSelectAll";
            this.XMnuSelectAll.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A)));
            this.XMnuSelectAll.Size = new System.Drawing.Size(158, 22);
            this.XMnuSelectAll.Tag = "MENU_SelectAll";
            this.XMnuSelectAll.Text = "Select &All";
            this.XMnuSelectAll.Click += new System.EventHandler(this.XMnuSelectAll_Click);
            // 
            // XMnuInsert
            // 
            this.XMnuInsert.Name = "XMnuInsert";
            this.XMnuInsert.Size = new System.Drawing.Size(158, 22);
            this.XMnuInsert.Tag = "MENU_Insert";
            this.XMnuInsert.Text = "&Ins";
            this.XMnuInsert.Click += new System.EventHandler(this.XMnuInsert_Click);
            // 
            // XTabPage
            // 
            this.XTabPage.Dock = System.Windows.Forms.DockStyle.Top;
            this.XTabPage.Location = new System.Drawing.Point(0, 27);
            this.XTabPage.Name = "XTabPage";
            this.XTabPage.SelectedIndex = 0;
            this.XTabPage.Size = new System.Drawing.Size(632, 20);
            this.XTabPage.TabIndex = 0;
            this.XTabPage.TabStop = false;
            this.XTabPage.MouseClick += new System.Windows.Forms.MouseEventHandler(this.XTabPage_MouseClick);
            this.XTabPage.SelectedIndexChanged += new System.EventHandler(this.XTabPage_SelectedIndexChanged);
            // 
            // XLstItemData
            // 
            this.XLstItemData.AllowDrop = true;
            this.XLstItemData.AllowUserToAddRows = false;
            this.XLstItemData.AllowUserToDeleteRows = false;
            this.XLstItemData.AllowUserToResizeRows = false;
            this.XLstItemData.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            this.XLstItemData.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            this.XLstItemData.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.XColItemName,
            this.XColOutputValue,
            this.XColItemRange,
            this.XColItemType,
            this.XColItemOption,
            this.XColItemValue,
            this.XColOriginalOrder});
            this.XLstItemData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.XLstItemData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.XLstItemData.Location = new System.Drawing.Point(0, 47);
            this.XLstItemData.Name = "XLstItemData";
            this.XLstItemData.RowHeadersVisible = false;
            this.XLstItemData.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders;
            this.XLstItemData.RowTemplate.Height = 21;
            this.XLstItemData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.XLstItemData.Size = new System.Drawing.Size(632, 399);
            this.XLstItemData.TabIndex = 1;
            this.XLstItemData.QueryContinueDrag += new System.Windows.Forms.QueryContinueDragEventHandler(this.XLstItemData_QueryContinueDrag);
            this.XLstItemData.CellMouseDown += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.XLstItemData_CellMouseDown);
            this.XLstItemData.KeyDown += new System.Windows.Forms.KeyEventHandler(this.XLstItemData_KeyDown);
            this.XLstItemData.DragOver += new System.Windows.Forms.DragEventHandler(this.XLstItemData_DragOver);
            this.XLstItemData.ColumnHeaderMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.XLstItemData_ColumnHeaderMouseClick);
            this.XLstItemData.CellMouseMove += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.XLstItemData_CellMouseMove);
            this.XLstItemData.ColumnDisplayIndexChanged += new System.Windows.Forms.DataGridViewColumnEventHandler(this.XLstItemData_ColumnDisplayIndexChanged);
            this.XLstItemData.CellMouseUp += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.XLstItemData_CellMouseUp);
            this.XLstItemData.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.XLstItemData_CellMouseDoubleClick);
            this.XLstItemData.Scroll += new System.Windows.Forms.ScrollEventHandler(this.XLstItemData_Scroll);
            this.XLstItemData.KeyUp += new System.Windows.Forms.KeyEventHandler(this.XLstItemData_KeyUp);
            this.XLstItemData.CellMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.XLstItemData_CellMouseClick);
            this.XLstItemData.DragDrop += new System.Windows.Forms.DragEventHandler(this.XLstItemData_DragDrop);
            this.XLstItemData.CurrentCellChanged += new System.EventHandler(this.XLstItemData_CurrentCellChanged);
            this.XLstItemData.CellToolTipTextNeeded += new System.Windows.Forms.DataGridViewCellToolTipTextNeededEventHandler(this.XLstItemData_CellToolTipTextNeeded);
            // 
            // XColItemName
            // 
            this.XColItemName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.XColItemName.HeaderText = "XColItemName";
            this.XColItemName.Name = "XColItemName";
            this.XColItemName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColItemName.Width = 126;
            // 
            // XColOutputValue
            // 
            this.XColOutputValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.XColOutputValue.HeaderText = "XColOutputValue";
            this.XColOutputValue.Name = "XColOutputValue";
            this.XColOutputValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColOutputValue.Visible = false;
            this.XColOutputValue.Width = 117;
            // 
            // XColItemRange
            // 
            this.XColItemRange.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.XColItemRange.HeaderText = "XColItemRange";
            this.XColItemRange.Name = "XColItemRange";
            this.XColItemRange.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColItemRange.Width = 126;
            // 
            // XColItemType
            // 
            this.XColItemType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.XColItemType.HeaderText = "XColItemType";
            this.XColItemType.Name = "XColItemType";
            this.XColItemType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColItemType.Width = 125;
            // 
            // XColItemOption
            // 
            this.XColItemOption.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.XColItemOption.HeaderText = "XColItemOption";
            this.XColItemOption.Name = "XColItemOption";
            this.XColItemOption.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColItemOption.Width = 126;
            // 
            // XColItemValue
            // 
            this.XColItemValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.XColItemValue.HeaderText = "XColItemValue";
            this.XColItemValue.Name = "XColItemValue";
            this.XColItemValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColItemValue.Width = 126;
            // 
            // XColOriginalOrder
            // 
            this.XColOriginalOrder.HeaderText = "";
            this.XColOriginalOrder.Name = "XColOriginalOrder";
            this.XColOriginalOrder.ReadOnly = true;
            this.XColOriginalOrder.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.XColOriginalOrder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            this.XColOriginalOrder.Visible = false;
            // 
            // toolStripMenuItem2
            // 
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.X)));
            this.toolStripMenuItem2.Size = new System.Drawing.Size(158, 22);
            this.toolStripMenuItem2.Tag = "MENU_Cut";
            this.toolStripMenuItem2.Text = "Cu&t";
            // 
            // toolStripMenuItem3
            // 
            this.toolStripMenuItem3.Name = "toolStripMenuItem3";
            this.toolStripMenuItem3.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C)));
            this.toolStripMenuItem3.Size = new System.Drawing.Size(158, 22);
            this.toolStripMenuItem3.Tag = "MENU_Copy";
            this.toolStripMenuItem3.Text = "&Copy";
            // 
            // toolStripMenuItem4
            // 
            this.toolStripMenuItem4.Name = "toolStripMenuItem4";
            this.toolStripMenuItem4.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V)));
            this.toolStripMenuItem4.Size = new System.Drawing.Size(158, 22);
            this.toolStripMenuItem4.Text = "&Paste";
            // 
            // toolStripMenuItem5
            // 
            this.toolStripMenuItem5.Name = "toolStripMenuItem5";
            this.toolStripMenuItem5.ShortcutKeys = System.Windows.Forms.Keys.Delete;
            this.toolStripMenuItem5.Size = new System.Drawing.Size(158, 22);
            this.toolStripMenuItem5.Tag = "MENU_Delete";
            this.toolStripMenuItem5.Text = "&Del";
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(155, 6);
            // 
            // toolStripMenuItem6
            // 
            this.toolStripMenuItem6.Name = "toolStripMenuItem6";
            this.toolStripMenuItem6.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A)));
            this.toolStripMenuItem6.Size = new System.Drawing.Size(158, 22);
            this.toolStripMenuItem6.Tag = "MENU_SelectAll";
            this.toolStripMenuItem6.Text = "Select &All";
            // 
            // XTxtOutputValue
            // 
            this.XTxtOutputValue.Location = new System.Drawing.Point(528, 74);
            this.XTxtOutputValue.Multiline = true;
            this.XTxtOutputValue.Name = "XTxtOutputValue";
            this.XTxtOutputValue.Size = new System.Drawing.Size(100, 19);
            this.XTxtOutputValue.TabIndex = 3;
            this.XTxtOutputValue.Visible = false;
            this.XTxtOutputValue.Leave += new System.EventHandler(this.XTxtOutputValue_Leave);
            // 
            // XMnuContext
            // 
            this.XMnuContext.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.XMnuSortCancel,
            this.toolStripSeparator3,
            this.XMnuShowItemName,
            this.XMnuShowOutputValue,
            this.XMnuShowItemRange,
            this.XMnuShowItemType,
            this.XMnuShowItemOption,
            this.XMnuShowItemValue});
            this.XMnuContext.Name = "XMnuContext";
            this.XMnuContext.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional;
            this.XMnuContext.Size = new System.Drawing.Size(161, 164);
            this.XMnuContext.Opened += new System.EventHandler(this.XMnuContext_Opened);
            // 
            // XMnuSortCancel
            // 
            this.XMnuSortCancel.Name = "XMnuSortCancel";
            this.XMnuSortCancel.Size = new System.Drawing.Size(160, 22);
            this.XMnuSortCancel.Tag = "HCCLIST_SortCancel";
            this.XMnuSortCancel.Text = "ソートなし";
            this.XMnuSortCancel.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(157, 6);
            // 
            // XMnuShowItemName
            // 
            this.XMnuShowItemName.Checked = true;
            this.XMnuShowItemName.CheckOnClick = true;
            this.XMnuShowItemName.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XMnuShowItemName.Enabled = false;
            this.XMnuShowItemName.Name = "XMnuShowItemName";
            this.XMnuShowItemName.Size = new System.Drawing.Size(160, 22);
            this.XMnuShowItemName.Text = "ShowItemName";
            this.XMnuShowItemName.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // XMnuShowOutputValue
            // 
            this.XMnuShowOutputValue.CheckOnClick = true;
            this.XMnuShowOutputValue.Name = "XMnuShowOutputValue";
            this.XMnuShowOutputValue.Size = new System.Drawing.Size(160, 22);
            this.XMnuShowOutputValue.Text = "ShowOutputValue";
            this.XMnuShowOutputValue.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // XMnuShowItemRange
            // 
            this.XMnuShowItemRange.Checked = true;
            this.XMnuShowItemRange.CheckOnClick = true;
            this.XMnuShowItemRange.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XMnuShowItemRange.Name = "XMnuShowItemRange";
            this.XMnuShowItemRange.Size = new System.Drawing.Size(160, 22);
            this.XMnuShowItemRange.Text = "ShowItemRange";
            this.XMnuShowItemRange.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // XMnuShowItemType
            // 
            this.XMnuShowItemType.Checked = true;
            this.XMnuShowItemType.CheckOnClick = true;
            this.XMnuShowItemType.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XMnuShowItemType.Name = "XMnuShowItemType";
            this.XMnuShowItemType.Size = new System.Drawing.Size(160, 22);
            this.XMnuShowItemType.Text = "ShowItemType";
            this.XMnuShowItemType.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // XMnuShowItemOption
            // 
            this.XMnuShowItemOption.Checked = true;
            this.XMnuShowItemOption.CheckOnClick = true;
            this.XMnuShowItemOption.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XMnuShowItemOption.Name = "XMnuShowItemOption";
            this.XMnuShowItemOption.Size = new System.Drawing.Size(160, 22);
            this.XMnuShowItemOption.Text = "ShowItemOption";
            this.XMnuShowItemOption.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // XMnuShowItemValue
            // 
            this.XMnuShowItemValue.Checked = true;
            this.XMnuShowItemValue.CheckOnClick = true;
            this.XMnuShowItemValue.CheckState = System.Windows.Forms.CheckState.Checked;
            this.XMnuShowItemValue.Name = "XMnuShowItemValue";
            this.XMnuShowItemValue.Size = new System.Drawing.Size(160, 22);
            this.XMnuShowItemValue.Text = "ShowItemValue";
            this.XMnuShowItemValue.Click += new System.EventHandler(this.XMnuContext_Click);
            // 
            // XFrmList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(632, 446);
            this.Controls.Add(this.XTxtOutputValue);
            this.Controls.Add(this.XLstItemData);
            this.Controls.Add(this.XTabPage);
            this.Controls.Add(this.XPnlMove);
            this.Controls.Add(this.XMnuList);
            this.MainMenuStrip = this.XMnuList;
            this.Name = "XFrmList";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Tag = "HCCLIST_Title";
            this.Shown += new System.EventHandler(this.XFrmList_Shown);
            this.XPnlMove.ResumeLayout(false);
            this.XPnlMove.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.XTrkMovePage)).EndInit();
            this.XPnlMovePage.ResumeLayout(false);
            this.XPnlMovePage.PerformLayout();
            this.XMnuList.ResumeLayout(false);
            this.XMnuList.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.XLstItemData)).EndInit();
            this.XMnuContext.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel XPnlMove;
        private System.Windows.Forms.TrackBar XTrkMovePage;
        private System.Windows.Forms.ToolStrip XPnlMovePage;
        private System.Windows.Forms.ToolStripButton XBtnMoveFirstPage;
        private System.Windows.Forms.ToolStripButton XBtnMovePrevPage;
        private System.Windows.Forms.ToolStripButton XBtnMoveNextPage;
        private System.Windows.Forms.ToolStripButton XBtnMoveLastPage;
        private System.Windows.Forms.ToolTip XTipList;
        private System.Windows.Forms.MenuStrip XMnuList;
        private System.Windows.Forms.ToolStripMenuItem XMnuEdit;
        private System.Windows.Forms.ToolStripMenuItem XMnuCut;
        private System.Windows.Forms.ToolStripMenuItem XMnuCopy;
        private System.Windows.Forms.ToolStripMenuItem XMnuPaste;
        private System.Windows.Forms.ToolStripMenuItem XMnuDelete;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem XMnuSelectAll;
        private System.Windows.Forms.TabControl XTabPage;
        private System.Windows.Forms.DataGridView XLstItemData;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem3;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem4;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem5;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem6;
        private System.Windows.Forms.ToolStripMenuItem XMnuInsert;
        private System.Windows.Forms.TextBox XTxtOutputValue;
        private System.Windows.Forms.ContextMenuStrip XMnuContext;
        private System.Windows.Forms.ToolStripMenuItem XMnuSortCancel;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripMenuItem XMnuShowItemName;
        private System.Windows.Forms.ToolStripMenuItem XMnuShowItemRange;
        private System.Windows.Forms.ToolStripMenuItem XMnuShowItemType;
        private System.Windows.Forms.ToolStripMenuItem XMnuShowItemOption;
        private System.Windows.Forms.ToolStripMenuItem XMnuShowItemValue;
        public System.Windows.Forms.ToolStripStatusLabel XStaStatus;
        private System.Windows.Forms.ToolStripMenuItem XMnuShowOutputValue;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColItemName;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColOutputValue;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColItemRange;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColItemType;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColItemOption;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColItemValue;
        private System.Windows.Forms.DataGridViewTextBoxColumn XColOriginalOrder;
    }
}
