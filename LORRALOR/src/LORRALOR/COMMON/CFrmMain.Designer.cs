namespace LORRALOR.COMMON
{
    partial class CFrmMain
    {
        /// <summary>
        /// 必要なデザイナー配置変数です。
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// メイン メニュー です。
        /// </summary>
        public System.Windows.Forms.StatusStrip XStaMain;
        public System.Windows.Forms.MenuStrip XMnuMain;
        public System.Windows.Forms.ToolStripMenuItem XMnuFile;
        public System.Windows.Forms.ToolStripMenuItem XMnuCreate;
        public System.Windows.Forms.ToolStripMenuItem XMnuOpen;
        public System.Windows.Forms.ToolStripSeparator XMnuFileSeparator1;
        public System.Windows.Forms.ToolStripMenuItem XMnuSave;
        public System.Windows.Forms.ToolStripMenuItem XMnuSaveAs;
        public System.Windows.Forms.ToolStripMenuItem XMnuSaveAll;
        public System.Windows.Forms.ToolStripSeparator XMnuFileSeparator2;
        public System.Windows.Forms.ToolStripMenuItem XMnuPageSetup;
        public System.Windows.Forms.ToolStripMenuItem XMnuPrint;
        public System.Windows.Forms.ToolStripMenuItem XMnuPreview;
        public System.Windows.Forms.ToolStripSeparator XMnuFileSeparator3;
        private System.Windows.Forms.ToolStripMenuItem XMnuExit;
        public System.Windows.Forms.ToolStripMenuItem XMnuEdit;
        public System.Windows.Forms.ToolStripMenuItem XMnuUndo;
        public System.Windows.Forms.ToolStripMenuItem XMnuRedo;
        public System.Windows.Forms.ToolStripSeparator XMnuEditSeparator1;
        public System.Windows.Forms.ToolStripMenuItem XMnuCut;
        public System.Windows.Forms.ToolStripMenuItem XMnuCopy;
        public System.Windows.Forms.ToolStripMenuItem XMnuPaste;
        public System.Windows.Forms.ToolStripMenuItem XMnuDelete;
        public System.Windows.Forms.ToolStripSeparator XMnuEditSeparator2;
        public System.Windows.Forms.ToolStripMenuItem XMnuSelectAll;
        public System.Windows.Forms.ToolStripMenuItem XMnuTool;
        public System.Windows.Forms.ToolStripMenuItem XMnuOption;
        public System.Windows.Forms.ToolStripMenuItem XMnuWindow;
        public System.Windows.Forms.ToolStripMenuItem XMnuHorizontal;
        public System.Windows.Forms.ToolStripMenuItem XMnuVertical;
        public System.Windows.Forms.ToolStripMenuItem XMnuCascade;
        public System.Windows.Forms.ToolStripSeparator XMnuWindowSeparator1;
        private System.Windows.Forms.ToolStripMenuItem XMnuHelp;
        private System.Windows.Forms.ToolStripMenuItem XMnuHelpContents;
        private System.Windows.Forms.ToolStripMenuItem XMnuHelpIndex;
        private System.Windows.Forms.ToolStripMenuItem XMnuHelpSearch;
        private System.Windows.Forms.ToolStripSeparator XMnuHelpSeparator1;
        public System.Windows.Forms.ToolStripMenuItem XMnuAbout;
        public System.Windows.Forms.Panel XPnlMain;
        public System.Windows.Forms.ToolStripStatusLabel XStaStatus;
        public System.Windows.Forms.ToolStripProgressBar XStaProgressBar;
        public System.Windows.Forms.PageSetupDialog XDlgPageSetup;
        public System.Windows.Forms.PrintPreviewDialog XDlgPreview;
        public System.Windows.Forms.PrintDialog XDlgPrint;
        public System.Windows.Forms.OpenFileDialog XDlgPdfOpen;
        public System.Windows.Forms.ToolStripMenuItem XMnuAdjust;
        public System.Windows.Forms.ToolTip XTipMain;

        /// <summary>
        /// ﾌｫｰﾑがﾃﾞｨｽﾎﾟｰｽﾞをｵｰﾊﾞｰﾗｲﾄﾞしてｺﾝﾎﾟｰﾈﾝﾄ一覧をｸﾘｰﾝｱｯﾌﾟします。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing) {
                if ((components != null)) {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        //メモ : 以下のプロシージャは、Windows ﾌｫｰﾑ ﾃﾞｻﾞｲﾅで必要です。
        //  変更するには、Windows ﾌｫｰﾑ ﾃﾞｻﾞｲﾅを使用します。 
        //  ｺｰﾄﾞ ｴﾃﾞｨﾀで変更しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CFrmMain));
            this.XMnuMain = new System.Windows.Forms.MenuStrip();
            this.XMnuFile = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuCreate = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuFileSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuSave = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuSaveAs = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuSaveAll = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuFileSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuPageSetup = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuPrint = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuPreview = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuFileSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuExit = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuUndo = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuRedo = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuEditSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuCut = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuPaste = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuEditSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuSelectAll = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuTool = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuOption = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuWindow = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuAdjust = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuHorizontal = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuVertical = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuCascade = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuWindowSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuHelpContents = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuHelpIndex = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuHelpSearch = new System.Windows.Forms.ToolStripMenuItem();
            this.XMnuHelpSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.XMnuAbout = new System.Windows.Forms.ToolStripMenuItem();
            this.XStaMain = new System.Windows.Forms.StatusStrip();
            this.XStaStatus = new System.Windows.Forms.ToolStripStatusLabel();
            this.XStaProgressBar = new System.Windows.Forms.ToolStripProgressBar();
            this.XDlgPageSetup = new System.Windows.Forms.PageSetupDialog();
            this.XDlgPrint = new System.Windows.Forms.PrintDialog();
            this.XDlgPreview = new System.Windows.Forms.PrintPreviewDialog();
            this.XDlgPdfOpen = new System.Windows.Forms.OpenFileDialog();
            this.XPnlMain = new System.Windows.Forms.Panel();
            this.XTipMain = new System.Windows.Forms.ToolTip(this.components);
            this.XMnuMain.SuspendLayout();
            this.XStaMain.SuspendLayout();
            this.SuspendLayout();
            //
            //XMnuMain
            //
            this.XMnuMain.BackColor = System.Drawing.SystemColors.MenuBar;
            this.XMnuMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
                this.XMnuFile,
                this.XMnuEdit,
                this.XMnuTool,
                this.XMnuWindow,
                this.XMnuHelp
            });
            this.XMnuMain.Location = new System.Drawing.Point(0, 0);
            this.XMnuMain.MdiWindowListItem = this.XMnuWindow;
            this.XMnuMain.Name = "XMnuMain";
            this.XMnuMain.Size = new System.Drawing.Size(964, 24);
            this.XMnuMain.TabIndex = 0;
            //
            //XMnuFile
            //
            this.XMnuFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
                this.XMnuCreate,
                this.XMnuOpen,
                this.XMnuFileSeparator1,
                this.XMnuSave,
                this.XMnuSaveAs,
                this.XMnuSaveAll,
                this.XMnuFileSeparator2,
                this.XMnuPageSetup,
                this.XMnuPrint,
                this.XMnuPreview,
                this.XMnuFileSeparator3,
                this.XMnuExit
            });
            this.XMnuFile.ForeColor = System.Drawing.SystemColors.MenuText;
            this.XMnuFile.Name = "XMnuFile";
            this.XMnuFile.Size = new System.Drawing.Size(12, 20);
            this.XMnuFile.Tag = "MENU_File";
            //
            //XMnuCreate
            //
            this.XMnuCreate.Image = ((System.Drawing.Image)(resources.GetObject("XMnuCreate.Image")));
            this.XMnuCreate.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuCreate.Name = "XMnuCreate";
            this.XMnuCreate.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N)));
            this.XMnuCreate.Size = new System.Drawing.Size(132, 22);
            this.XMnuCreate.Tag = "MENU_Create";
            this.XMnuCreate.Click += new System.EventHandler(this.XMnuCreate_Click);
            //
            //XMnuOpen
            //
            this.XMnuOpen.Image = ((System.Drawing.Image)(resources.GetObject("XMnuOpen.Image")));
            this.XMnuOpen.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuOpen.Name = "XMnuOpen";
            this.XMnuOpen.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
            this.XMnuOpen.Size = new System.Drawing.Size(132, 22);
            this.XMnuOpen.Tag = "MENU_Open";
            this.XMnuOpen.Click += new System.EventHandler(this.XMnuOpen_Click);
            //
            //XMnuFileSeparator1
            //
            this.XMnuFileSeparator1.Name = "XMnuFileSeparator1";
            this.XMnuFileSeparator1.Size = new System.Drawing.Size(129, 6);
            //
            //XMnuSave
            //
            this.XMnuSave.Image = ((System.Drawing.Image)(resources.GetObject("XMnuSave.Image")));
            this.XMnuSave.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuSave.Name = "XMnuSave";
            this.XMnuSave.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S)));
            this.XMnuSave.Size = new System.Drawing.Size(132, 22);
            this.XMnuSave.Tag = "MENU_Save";
            this.XMnuSave.Click += new System.EventHandler(this.XMnuSave_Click);
            //
            //XMnuSaveAs
            //
            this.XMnuSaveAs.Name = "XMnuSaveAs";
            this.XMnuSaveAs.Size = new System.Drawing.Size(132, 22);
            this.XMnuSaveAs.Tag = "MENU_SaveAs";
            this.XMnuSaveAs.Click += new System.EventHandler(this.XMnuSaveAs_Click);
            //
            //XMnuSaveAll
            //
            this.XMnuSaveAll.Image = ((System.Drawing.Image)(resources.GetObject("XMnuSaveAll.Image")));
            this.XMnuSaveAll.Name = "XMnuSaveAll";
            this.XMnuSaveAll.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.Control) | System.Windows.Forms.Keys.S)));
            this.XMnuSaveAll.Size = new System.Drawing.Size(132, 22);
            this.XMnuSaveAll.Tag = "MENU_SaveAll";
            this.XMnuSaveAll.Click += new System.EventHandler(this.XMnuSaveAll_Click);
            //
            //XMnuFileSeparator2
            //
            this.XMnuFileSeparator2.Name = "XMnuFileSeparator2";
            this.XMnuFileSeparator2.Size = new System.Drawing.Size(129, 6);
            //
            //XMnuPageSetup
            //
            this.XMnuPageSetup.Image = ((System.Drawing.Image)(resources.GetObject("XMnuPageSetup.Image")));
            this.XMnuPageSetup.Name = "XMnuPageSetup";
            this.XMnuPageSetup.Size = new System.Drawing.Size(132, 22);
            this.XMnuPageSetup.Tag = "MENU_PageSetup";
            this.XMnuPageSetup.Click += new System.EventHandler(this.XMnuPageSetup_Click);
            //
            //XMnuPrint
            //
            this.XMnuPrint.Image = ((System.Drawing.Image)(resources.GetObject("XMnuPrint.Image")));
            this.XMnuPrint.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuPrint.Name = "XMnuPrint";
            this.XMnuPrint.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P)));
            this.XMnuPrint.Size = new System.Drawing.Size(132, 22);
            this.XMnuPrint.Tag = "MENU_Print";
            //
            //XMnuPreview
            //
            this.XMnuPreview.Image = ((System.Drawing.Image)(resources.GetObject("XMnuPreview.Image")));
            this.XMnuPreview.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuPreview.Name = "XMnuPreview";
            this.XMnuPreview.Size = new System.Drawing.Size(132, 22);
            this.XMnuPreview.Tag = "MENU_Preview";
            this.XMnuPreview.Click += new System.EventHandler(this.XMnuPreview_Click);
            //
            //XMnuFileSeparator3
            //
            this.XMnuFileSeparator3.Name = "XMnuFileSeparator3";
            this.XMnuFileSeparator3.Size = new System.Drawing.Size(129, 6);
            //
            //XMnuExit
            //
            this.XMnuExit.BackColor = System.Drawing.SystemColors.Control;
            this.XMnuExit.Name = "XMnuExit";
            this.XMnuExit.Size = new System.Drawing.Size(132, 22);
            this.XMnuExit.Tag = "MENU_Exit";
            this.XMnuExit.Click += new System.EventHandler(this.XMnuExit_Click);
            //
            //XMnuEdit
            //
            this.XMnuEdit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
                this.XMnuUndo,
                this.XMnuRedo,
                this.XMnuEditSeparator1,
                this.XMnuCut,
                this.XMnuCopy,
                this.XMnuPaste,
                this.XMnuDelete,
                this.XMnuEditSeparator2,
                this.XMnuSelectAll
            });
            this.XMnuEdit.ForeColor = System.Drawing.SystemColors.MenuText;
            this.XMnuEdit.Name = "XMnuEdit";
            this.XMnuEdit.Size = new System.Drawing.Size(12, 20);
            this.XMnuEdit.Tag = "MENU_Edit";
            //
            //XMnuUndo
            //
            this.XMnuUndo.Image = ((System.Drawing.Image)(resources.GetObject("XMnuUndo.Image")));
            this.XMnuUndo.Name = "XMnuUndo";
            this.XMnuUndo.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Z)));
            this.XMnuUndo.Size = new System.Drawing.Size(103, 22);
            this.XMnuUndo.Tag = "MENU_Undo";
            this.XMnuUndo.Click += new System.EventHandler(this.XMnuUndo_Click);
            //
            //XMnuRedo
            //
            this.XMnuRedo.Image = ((System.Drawing.Image)(resources.GetObject("XMnuRedo.Image")));
            this.XMnuRedo.Name = "XMnuRedo";
            this.XMnuRedo.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Y)));
            this.XMnuRedo.Size = new System.Drawing.Size(103, 22);
            this.XMnuRedo.Tag = "MENU_Redo";
            this.XMnuRedo.Click += new System.EventHandler(this.XMnuRedo_Click);
            //
            //XMnuEditSeparator1
            //
            this.XMnuEditSeparator1.Name = "XMnuEditSeparator1";
            this.XMnuEditSeparator1.Size = new System.Drawing.Size(100, 6);
            //
            //XMnuCut
            //
            this.XMnuCut.Image = ((System.Drawing.Image)(resources.GetObject("XMnuCut.Image")));
            this.XMnuCut.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuCut.Name = "XMnuCut";
            this.XMnuCut.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.X)));
            this.XMnuCut.Size = new System.Drawing.Size(103, 22);
            this.XMnuCut.Tag = "MENU_Cut";
            this.XMnuCut.Click += new System.EventHandler(this.XMnuCut_Click);
            //
            //XMnuCopy
            //
            this.XMnuCopy.Image = ((System.Drawing.Image)(resources.GetObject("XMnuCopy.Image")));
            this.XMnuCopy.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuCopy.Name = "XMnuCopy";
            this.XMnuCopy.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C)));
            this.XMnuCopy.Size = new System.Drawing.Size(103, 22);
            this.XMnuCopy.Tag = "MENU_Copy";
            this.XMnuCopy.Click += new System.EventHandler(this.XMnuCopy_Click);
            //
            //XMnuPaste
            //
            this.XMnuPaste.Image = ((System.Drawing.Image)(resources.GetObject("XMnuPaste.Image")));
            this.XMnuPaste.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.XMnuPaste.Name = "XMnuPaste";
            this.XMnuPaste.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V)));
            this.XMnuPaste.Size = new System.Drawing.Size(103, 22);
            this.XMnuPaste.Tag = "MENU_Paste";
            this.XMnuPaste.Click += new System.EventHandler(this.XMnuPaste_Click);
            //
            //XMnuDelete
            //
            this.XMnuDelete.Image = ((System.Drawing.Image)(resources.GetObject("XMnuDelete.Image")));
            this.XMnuDelete.Name = "XMnuDelete";
            this.XMnuDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete;
            this.XMnuDelete.Size = new System.Drawing.Size(103, 22);
            this.XMnuDelete.Tag = "MENU_Delete";
            this.XMnuDelete.Click += new System.EventHandler(this.XMnuDelete_Click);
            //
            //XMnuEditSeparator2
            //
            this.XMnuEditSeparator2.Name = "XMnuEditSeparator2";
            this.XMnuEditSeparator2.Size = new System.Drawing.Size(100, 6);
            //
            //XMnuSelectAll
            //
            this.XMnuSelectAll.Name = "XMnuSelectAll";
            this.XMnuSelectAll.Size = new System.Drawing.Size(103, 22);
            this.XMnuSelectAll.Tag = "MENU_SelectAll";
            this.XMnuSelectAll.Click += new System.EventHandler(this.XMnuSelectAll_Click);
            //
            //XMnuTool
            //
            this.XMnuTool.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] { this.XMnuOption });
            this.XMnuTool.ForeColor = System.Drawing.SystemColors.MenuText;
            this.XMnuTool.Name = "XMnuTool";
            this.XMnuTool.Size = new System.Drawing.Size(12, 20);
            this.XMnuTool.Tag = "MENU_Tool";
            //
            //XMnuOption
            //
            this.XMnuOption.Image = ((System.Drawing.Image)(resources.GetObject("XMnuOption.Image")));
            this.XMnuOption.Name = "XMnuOption";
            this.XMnuOption.Size = new System.Drawing.Size(65, 22);
            this.XMnuOption.Tag = "MENU_Option";
            this.XMnuOption.Click += new System.EventHandler(this.XMnuOption_Click);
            //
            //XMnuWindow
            //
            this.XMnuWindow.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
                this.XMnuAdjust,
                this.XMnuHorizontal,
                this.XMnuVertical,
                this.XMnuCascade,
                this.XMnuWindowSeparator1
            });
            this.XMnuWindow.ForeColor = System.Drawing.SystemColors.MenuText;
            this.XMnuWindow.Name = "XMnuWindow";
            this.XMnuWindow.Size = new System.Drawing.Size(12, 20);
            this.XMnuWindow.Tag = "MENU_Window";
            //
            //XMnuAdjust
            //
            this.XMnuAdjust.Name = "XMnuAdjust";
            this.XMnuAdjust.Size = new System.Drawing.Size(65, 22);
            this.XMnuAdjust.Tag = "MENU_Adjust";
            //
            //XMnuHorizontal
            //
            this.XMnuHorizontal.Name = "XMnuHorizontal";
            this.XMnuHorizontal.Size = new System.Drawing.Size(65, 22);
            this.XMnuHorizontal.Tag = "MENU_Horizontal";
            this.XMnuHorizontal.Visible = false;
            this.XMnuHorizontal.Click += new System.EventHandler(this.XMnuHorizontal_Click);
            //
            //XMnuVertical
            //
            this.XMnuVertical.Name = "XMnuVertical";
            this.XMnuVertical.Size = new System.Drawing.Size(65, 22);
            this.XMnuVertical.Tag = "MENU_Vertical";
            this.XMnuVertical.Visible = false;
            this.XMnuVertical.Click += new System.EventHandler(this.XMnuVertical_Click);
            //
            //XMnuCascade
            //
            this.XMnuCascade.Name = "XMnuCascade";
            this.XMnuCascade.Size = new System.Drawing.Size(65, 22);
            this.XMnuCascade.Tag = "MENU_Cascade";
            this.XMnuCascade.Visible = false;
            this.XMnuCascade.Click += new System.EventHandler(this.XMnuCuscade_Click);
            //
            //XMnuWindowSeparator1
            //
            this.XMnuWindowSeparator1.Name = "XMnuWindowSeparator1";
            this.XMnuWindowSeparator1.Size = new System.Drawing.Size(62, 6);
            //
            //XMnuHelp
            //
            this.XMnuHelp.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
                this.XMnuHelpContents,
                this.XMnuHelpIndex,
                this.XMnuHelpSearch,
                this.XMnuHelpSeparator1,
                this.XMnuAbout
            });
            this.XMnuHelp.ForeColor = System.Drawing.SystemColors.MenuText;
            this.XMnuHelp.Name = "XMnuHelp";
            this.XMnuHelp.Size = new System.Drawing.Size(12, 20);
            this.XMnuHelp.Tag = "MENU_Help";
            //
            //XMnuHelpContents
            //
            this.XMnuHelpContents.Image = ((System.Drawing.Image)(resources.GetObject("XMnuHelpContents.Image")));
            this.XMnuHelpContents.Name = "XMnuHelpContents";
            this.XMnuHelpContents.ShortcutKeys = System.Windows.Forms.Keys.F1;
            this.XMnuHelpContents.Size = new System.Drawing.Size(83, 22);
            this.XMnuHelpContents.Tag = "MENU_HelpContents";
            this.XMnuHelpContents.Click += new System.EventHandler(this.XMnuHelpContents_Click);
            //
            //XMnuHelpIndex
            //
            this.XMnuHelpIndex.Image = ((System.Drawing.Image)(resources.GetObject("XMnuHelpIndex.Image")));
            this.XMnuHelpIndex.Name = "XMnuHelpIndex";
            this.XMnuHelpIndex.Size = new System.Drawing.Size(83, 22);
            this.XMnuHelpIndex.Tag = "MENU_HelpIndex";
            this.XMnuHelpIndex.Click += new System.EventHandler(this.XMnuHelpIndex_Click);
            //
            //XMnuHelpSearch
            //
            this.XMnuHelpSearch.Image = ((System.Drawing.Image)(resources.GetObject("XMnuHelpSearch.Image")));
            this.XMnuHelpSearch.Name = "XMnuHelpSearch";
            this.XMnuHelpSearch.Size = new System.Drawing.Size(83, 22);
            this.XMnuHelpSearch.Tag = "MENU_HelpSearch";
            this.XMnuHelpSearch.Click += new System.EventHandler(this.XMnuHelpSearch_Click);
            //
            //XMnuHelpSeparator1
            //
            this.XMnuHelpSeparator1.Name = "XMnuHelpSeparator1";
            this.XMnuHelpSeparator1.Size = new System.Drawing.Size(80, 6);
            //
            //XMnuAbout
            //
            this.XMnuAbout.Name = "XMnuAbout";
            this.XMnuAbout.Size = new System.Drawing.Size(83, 22);
            this.XMnuAbout.Tag = "MENU_About";
            this.XMnuAbout.Click += new System.EventHandler(this.XMnuAbout_Click);
            //
            //XStaMain
            //
            this.XStaMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
                this.XStaProgressBar,
                this.XStaStatus
            });
            this.XStaMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow;
            this.XStaMain.Location = new System.Drawing.Point(0, 673);
            this.XStaMain.Name = "XStaMain";
            this.XStaMain.Size = new System.Drawing.Size(964, 22);
            this.XStaMain.TabIndex = 1;
            //
            //XStaStatus
            //
            this.XStaStatus.Name = "XStaStatus";
            this.XStaStatus.Size = new System.Drawing.Size(0, 17);
            this.XStaStatus.Spring = true;
            this.XStaStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //XStaProgressBar
            //
            this.XStaProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.XStaProgressBar.Name = "XStaProgressBar";
            this.XStaProgressBar.Size = new System.Drawing.Size(100, 16);
            this.XStaProgressBar.Visible = false;
            //
            //XDlgPageSetup
            //
            this.XDlgPageSetup.ShowHelp = true;
            //
            //XDlgPrint
            //
            this.XDlgPrint.AllowCurrentPage = true;
            this.XDlgPrint.AllowSelection = true;
            this.XDlgPrint.AllowSomePages = true;
            this.XDlgPrint.ShowHelp = true;
            this.XDlgPrint.UseEXDialog = true;
            //
            //XDlgPreview
            //
            this.XDlgPreview.AutoScrollMargin = new System.Drawing.Size(0, 0);
            this.XDlgPreview.AutoScrollMinSize = new System.Drawing.Size(0, 0);
            this.XDlgPreview.ClientSize = new System.Drawing.Size(400, 300);
            this.XDlgPreview.Enabled = true;
            this.XDlgPreview.Icon = ((System.Drawing.Icon)(resources.GetObject("XDlgPreview.Icon")));
            this.XDlgPreview.Name = "XDlgPreview";
            this.XDlgPreview.ShowIcon = false;
            this.XDlgPreview.UseAntiAlias = true;
            this.XDlgPreview.Visible = false;
            //
            //XDlgPdfOpen
            //
            this.XDlgPdfOpen.CheckFileExists = false;
            this.XDlgPdfOpen.DefaultExt = "pdf";
            this.XDlgPdfOpen.RestoreDirectory = true;
            this.XDlgPdfOpen.ShowHelp = true;
            this.XDlgPdfOpen.SupportMultiDottedExtensions = true;
            //
            //XPnlMain
            //
            this.XPnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.XPnlMain.Location = new System.Drawing.Point(0, 24);
            this.XPnlMain.Name = "XPnlMain";
            this.XPnlMain.Size = new System.Drawing.Size(964, 649);
            this.XPnlMain.TabIndex = 2;
            //
            //CFrmMain
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 12.0f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(964, 695);
            this.Controls.Add(this.XPnlMain);
            this.Controls.Add(this.XStaMain);
            this.Controls.Add(this.XMnuMain);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.IsMdiContainer = true;
            this.MainMenuStrip = this.XMnuMain;
            this.Name = "CFrmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.CursorChanged += new System.EventHandler(this.CFrmMain_CursorChanged);
            this.DragDrop += new System.Windows.Forms.DragEventHandler(this.CFrmMain_DragDrop);
            this.Shown += new System.EventHandler(CFrmBase_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(CFrmBase_FormClosing);
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.CFrmMain_DragEnter);
            this.XMnuMain.ResumeLayout(false);
            this.XMnuMain.PerformLayout();
            this.XStaMain.ResumeLayout(false);
            this.XStaMain.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
