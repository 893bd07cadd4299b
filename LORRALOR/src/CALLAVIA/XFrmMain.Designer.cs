namespace CALLAVIA
{
	partial class XFrmMain
	{
		private System.ComponentModel.IContainer components = null;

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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(XFrmMain));
			this.XDlgCsvSelect = new System.Windows.Forms.SaveFileDialog();
			this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem4 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem5 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem6 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem7 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem8 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem9 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem10 = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuAdditional = new System.Windows.Forms.MenuStrip();
			this.XMnuConvert = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuCalibration = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuConvertAll = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuStart = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.XMnuDividePage = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuDisplay = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuDispLORRALORSummaryWindow = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuDispImageWindow = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuDispListWindow = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuFile2 = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuOpenLORRALORFile = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuOpenDNTFile = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
			this.XMnuSaveFile = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuAppend = new System.Windows.Forms.ToolStripMenuItem();
			this.XMnuCreateNewFile = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
			this.XMnuExit = new System.Windows.Forms.ToolStripMenuItem();
			this.XPnlMain.SuspendLayout();
			this.XMnuAdditional.SuspendLayout();
			this.SuspendLayout();
			// 
			// XPnlMain
			// 
			this.XPnlMain.BackColor = System.Drawing.SystemColors.Control;
			this.XPnlMain.Controls.Add(this.XMnuAdditional);
			this.XPnlMain.Visible = false;
			// 
			// XDlgCsvSelect
			// 
			this.XDlgCsvSelect.ShowHelp = true;
			this.XDlgCsvSelect.SupportMultiDottedExtensions = true;
			// 
			// toolStripMenuItem2
			// 
			this.toolStripMenuItem2.Name = "toolStripMenuItem2";
			this.toolStripMenuItem2.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem2.Tag = "MENU_DispLORRALORSummaryWindow";
			this.toolStripMenuItem2.Text = "概要...(&D)";
			// 
			// toolStripMenuItem3
			// 
			this.toolStripMenuItem3.Name = "toolStripMenuItem3";
			this.toolStripMenuItem3.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem3.Tag = "MENU_DispImageWindow";
			this.toolStripMenuItem3.Text = "イメージウインドウ(&I)";
			// 
			// toolStripMenuItem4
			// 
			this.toolStripMenuItem4.Name = "toolStripMenuItem4";
			this.toolStripMenuItem4.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem4.Tag = "MENU_DispListWindow";
			this.toolStripMenuItem4.Text = "属性一覧ウインドウ(&A)";
			// 
			// toolStripMenuItem5
			// 
			this.toolStripMenuItem5.Name = "toolStripMenuItem5";
			this.toolStripMenuItem5.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem5.Tag = "MENU_DispLORRALORSummaryWindow";
			this.toolStripMenuItem5.Text = "概要...(&D)";
			// 
			// toolStripMenuItem6
			// 
			this.toolStripMenuItem6.Name = "toolStripMenuItem6";
			this.toolStripMenuItem6.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem6.Tag = "MENU_DispImageWindow";
			this.toolStripMenuItem6.Text = "イメージウインドウ(&I)";
			// 
			// toolStripMenuItem7
			// 
			this.toolStripMenuItem7.Name = "toolStripMenuItem7";
			this.toolStripMenuItem7.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem7.Tag = "MENU_DispListWindow";
			this.toolStripMenuItem7.Text = "属性一覧ウインドウ(&A)";
			// 
			// toolStripMenuItem8
			// 
			this.toolStripMenuItem8.Name = "toolStripMenuItem8";
			this.toolStripMenuItem8.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem8.Tag = "MENU_DispLORRALORSummaryWindow";
			this.toolStripMenuItem8.Text = "概要...(&D)";
			// 
			// toolStripMenuItem9
			// 
			this.toolStripMenuItem9.Name = "toolStripMenuItem9";
			this.toolStripMenuItem9.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem9.Tag = "MENU_DispImageWindow";
			this.toolStripMenuItem9.Text = "イメージウインドウ(&I)";
			// 
			// toolStripMenuItem10
			// 
			this.toolStripMenuItem10.Name = "toolStripMenuItem10";
			this.toolStripMenuItem10.Size = new System.Drawing.Size(179, 22);
			this.toolStripMenuItem10.Tag = "MENU_DispListWindow";
			this.toolStripMenuItem10.Text = "属性一覧ウインドウ(&A)";
			// 
			// XMnuAdditional
			// 
			this.XMnuAdditional.Dock = System.Windows.Forms.DockStyle.None;
			this.XMnuAdditional.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.XMnuConvert,
			this.XMnuDisplay,
			this.XMnuFile2});
			this.XMnuAdditional.Location = new System.Drawing.Point(9, 9);
			this.XMnuAdditional.Name = "XMnuAdditional";
			this.XMnuAdditional.Size = new System.Drawing.Size(226, 24);
			this.XMnuAdditional.TabIndex = 4;
			this.XMnuAdditional.Text = "menuStrip1";
			// 
			// XMnuConvert
			// 
			this.XMnuConvert.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.XMnuCalibration,
			this.XMnuConvertAll,
			this.XMnuStart,
			this.toolStripSeparator1,
			this.XMnuDividePage});
			this.XMnuConvert.Name = "XMnuConvert";
			this.XMnuConvert.Size = new System.Drawing.Size(57, 20);
			this.XMnuConvert.Tag = "CALLAVIA_Convert";
			this.XMnuConvert.Text = "変換(&C)";
			this.XMnuConvert.Visible = false;
			// 
			// XMnuCalibration
			// 
			this.XMnuCalibration.Name = "XMnuCalibration";
			this.XMnuCalibration.Size = new System.Drawing.Size(166, 22);
			this.XMnuCalibration.Tag = "CALLAVIA_Calibration";
			this.XMnuCalibration.Text = "補正";
			this.XMnuCalibration.Click += new System.EventHandler(this.XMnuCalibration_Click);
			// 
			// XMnuConvertAll
			// 
			this.XMnuConvertAll.Name = "XMnuConvertAll";
			this.XMnuConvertAll.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.F5)));
			this.XMnuConvertAll.Size = new System.Drawing.Size(166, 22);
			this.XMnuConvertAll.Tag = "CALLAVIA_ConvertAll";
			this.XMnuConvertAll.Text = "一括変換";
			this.XMnuConvertAll.Click += new System.EventHandler(this.XMnuConvertAll_Click);
			// 
			// XMnuStart
			// 
			this.XMnuStart.Name = "XMnuStart";
			this.XMnuStart.ShortcutKeys = System.Windows.Forms.Keys.F5;
			this.XMnuStart.Size = new System.Drawing.Size(166, 22);
			this.XMnuStart.Tag = "CALLAVIA_Start";
			this.XMnuStart.Text = "変換開始";
			this.XMnuStart.Click += new System.EventHandler(this.XMnuStart_Click);
			// 
			// toolStripSeparator1
			// 
			this.toolStripSeparator1.Name = "toolStripSeparator1";
			this.toolStripSeparator1.Size = new System.Drawing.Size(163, 6);
			// 
			// XMnuDividePage
			// 
			this.XMnuDividePage.Name = "XMnuDividePage";
			this.XMnuDividePage.Size = new System.Drawing.Size(166, 22);
			this.XMnuDividePage.Tag = "CALLAVIA_DividePage";
			this.XMnuDividePage.Text = "ページ分割";
			this.XMnuDividePage.Click += new System.EventHandler(this.XMnuDividePage_Click);
			// 
			// XMnuDisplay
			// 
			this.XMnuDisplay.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.XMnuDispLORRALORSummaryWindow,
			this.XMnuDispImageWindow,
			this.XMnuDispListWindow});
			this.XMnuDisplay.Name = "XMnuDisplay";
			this.XMnuDisplay.Size = new System.Drawing.Size(57, 20);
			this.XMnuDisplay.Tag = "MENU_Display";
			this.XMnuDisplay.Text = "表示(&V)";
			this.XMnuDisplay.Visible = false;
			// 
			// XMnuDispLORRALORSummaryWindow
			// 
			this.XMnuDispLORRALORSummaryWindow.Name = "XMnuDispLORRALORSummaryWindow";
			this.XMnuDispLORRALORSummaryWindow.Size = new System.Drawing.Size(179, 22);
			this.XMnuDispLORRALORSummaryWindow.Tag = "MENU_DispLORRALORSummaryWindow";
			this.XMnuDispLORRALORSummaryWindow.Text = "概要...(&D)";
			this.XMnuDispLORRALORSummaryWindow.Click += new System.EventHandler(this.XMnuDispLORRALORSummaryWindow_Click);
			// 
			// XMnuDispImageWindow
			// 
			this.XMnuDispImageWindow.Name = "XMnuDispImageWindow";
			this.XMnuDispImageWindow.Size = new System.Drawing.Size(179, 22);
			this.XMnuDispImageWindow.Tag = "MENU_DispImageWindow";
			this.XMnuDispImageWindow.Text = "イメージウインドウ(&I)";
			this.XMnuDispImageWindow.Click += new System.EventHandler(this.XMnuDispImageWindow_Click);
			// 
			// XMnuDispListWindow
			// 
			this.XMnuDispListWindow.Name = "XMnuDispListWindow";
			this.XMnuDispListWindow.Size = new System.Drawing.Size(179, 22);
			this.XMnuDispListWindow.Tag = "MENU_DispListWindow";
			this.XMnuDispListWindow.Text = "属性一覧ウインドウ(&A)";
			this.XMnuDispListWindow.Click += new System.EventHandler(this.XMnuDispListWindow_Click);
			// 
			// XMnuFile2
			// 
			this.XMnuFile2.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.XMnuOpenLORRALORFile,
			this.XMnuOpenDNTFile,
			this.toolStripSeparator2,
			this.XMnuSaveFile,
			this.toolStripSeparator3,
			this.XMnuExit});
			this.XMnuFile2.Name = "XMnuFile2";
			this.XMnuFile2.Size = new System.Drawing.Size(12, 20);
			this.XMnuFile2.Tag = "MENU_File";
			// 
			// XMnuOpenLORRALORFile
			// 
			this.XMnuOpenLORRALORFile.Image = ((System.Drawing.Image)(resources.GetObject("XMnuOpenLORRALORFile.Image")));
			this.XMnuOpenLORRALORFile.Name = "XMnuOpenLORRALORFile";
			this.XMnuOpenLORRALORFile.Size = new System.Drawing.Size(152, 22);
			this.XMnuOpenLORRALORFile.Tag = "CALLAVIA_OpenLORRALORFile";
			this.XMnuOpenLORRALORFile.Click += new System.EventHandler(this.XMnuOpenLORRALORFile_Click);
			// 
			// XMnuOpenDNTFile
			// 
			this.XMnuOpenDNTFile.Enabled = false;
			this.XMnuOpenDNTFile.Image = ((System.Drawing.Image)(resources.GetObject("XMnuOpenDNTFile.Image")));
			this.XMnuOpenDNTFile.Name = "XMnuOpenDNTFile";
			this.XMnuOpenDNTFile.Size = new System.Drawing.Size(152, 22);
			this.XMnuOpenDNTFile.Tag = "CALLAVIA_OpenDNTFile";
			this.XMnuOpenDNTFile.Click += new System.EventHandler(this.XMnuOpenDNTFile_Click);
			// 
			// toolStripSeparator2
			// 
			this.toolStripSeparator2.Name = "toolStripSeparator2";
			this.toolStripSeparator2.Size = new System.Drawing.Size(149, 6);
			// 
			// XMnuSaveFile
			// 
			this.XMnuSaveFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.XMnuAppend,
			this.XMnuCreateNewFile});
			this.XMnuSaveFile.Enabled = false;
			this.XMnuSaveFile.Image = ((System.Drawing.Image)(resources.GetObject("XMnuSaveFile.Image")));
			this.XMnuSaveFile.Name = "XMnuSaveFile";
			this.XMnuSaveFile.Size = new System.Drawing.Size(152, 22);
			this.XMnuSaveFile.Tag = "CALLAVIA_SaveFile";
			// 
			// XMnuAppend
			// 
			this.XMnuAppend.Name = "XMnuAppend";
			this.XMnuAppend.Size = new System.Drawing.Size(184, 22);
			this.XMnuAppend.Tag = "CALLAVIA_Append";
			this.XMnuAppend.Text = "既存ファイルに追記(&A)";
			this.XMnuAppend.Click += new System.EventHandler(this.XMnuAppend_Click);
			// 
			// XMnuCreateNewFile
			// 
			this.XMnuCreateNewFile.Name = "XMnuCreateNewFile";
			this.XMnuCreateNewFile.Size = new System.Drawing.Size(184, 22);
			this.XMnuCreateNewFile.Tag = "CALLAVIA_CreateNewFile";
			this.XMnuCreateNewFile.Text = "新しいファイルを作成(&C)";
			this.XMnuCreateNewFile.Click += new System.EventHandler(this.XMnuSaveAs_Click);
			// 
			// toolStripSeparator3
			// 
			this.toolStripSeparator3.Name = "toolStripSeparator3";
			this.toolStripSeparator3.Size = new System.Drawing.Size(149, 6);
			// 
			// XMnuExit
			// 
			this.XMnuExit.Name = "XMnuExit";
			this.XMnuExit.Size = new System.Drawing.Size(152, 22);
			this.XMnuExit.Tag = "MENU_Exit";
			this.XMnuExit.Click += new System.EventHandler(this.XMnuExit_Click);
			// 
			// XFrmMain
			// 
			this.AllowDrop = true;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(964, 695);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "XFrmMain";
			this.Tag = "CALLAVIA_Title";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.XFrmMain_FormClosed);
			this.DragDrop += new System.Windows.Forms.DragEventHandler(this.XFrmMain_DragDrop);
			this.Shown += new System.EventHandler(this.XFrmMain_Shown);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.XFrmMain_FormClosing);
			this.DragEnter += new System.Windows.Forms.DragEventHandler(this.XFrmMain_DragEnter);
			this.XPnlMain.ResumeLayout(false);
			this.XPnlMain.PerformLayout();
			this.XMnuAdditional.ResumeLayout(false);
			this.XMnuAdditional.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		private System.Windows.Forms.SaveFileDialog XDlgCsvSelect;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem3;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem4;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem5;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem6;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem7;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem8;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem9;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem10;
		private System.Windows.Forms.MenuStrip XMnuAdditional;
		private System.Windows.Forms.ToolStripMenuItem XMnuDisplay;
		private System.Windows.Forms.ToolStripMenuItem XMnuDispLORRALORSummaryWindow;
		private System.Windows.Forms.ToolStripMenuItem XMnuDispImageWindow;
		private System.Windows.Forms.ToolStripMenuItem XMnuDispListWindow;
		private System.Windows.Forms.ToolStripMenuItem XMnuConvert;
		private System.Windows.Forms.ToolStripMenuItem XMnuCalibration;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
		private System.Windows.Forms.ToolStripMenuItem XMnuConvertAll;
		private System.Windows.Forms.ToolStripMenuItem XMnuStart;
		private System.Windows.Forms.ToolStripMenuItem XMnuDividePage;
		private System.Windows.Forms.ToolStripMenuItem XMnuFile2;
		private System.Windows.Forms.ToolStripMenuItem XMnuOpenLORRALORFile;
		private System.Windows.Forms.ToolStripMenuItem XMnuOpenDNTFile;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
		private System.Windows.Forms.ToolStripMenuItem XMnuSaveFile;
		private System.Windows.Forms.ToolStripMenuItem XMnuAppend;
		private System.Windows.Forms.ToolStripMenuItem XMnuCreateNewFile;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
		private System.Windows.Forms.ToolStripMenuItem XMnuExit;
	}
}
