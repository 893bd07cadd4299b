namespace LORRALOR.COMMON
{
    partial class XFrmImage
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                m_Pdf.Dispose();
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #region コンポーネント デザイナで生成されたコード

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.XPnlMovePage = new System.Windows.Forms.ToolStrip();
            this.XBtnMoveFirstPage = new System.Windows.Forms.ToolStripButton();
            this.XBtnMovePrevPage = new System.Windows.Forms.ToolStripButton();
            this.XLblPage = new System.Windows.Forms.ToolStripLabel();
            this.XBtnMoveNextPage = new System.Windows.Forms.ToolStripButton();
            this.XBtnMoveLastPage = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.XLstScale = new System.Windows.Forms.ToolStripComboBox();
            this.XPnlPage = new System.Windows.Forms.Panel();
            this.XPicPage = new System.Windows.Forms.PictureBox();
            this.XPnlMovePage.SuspendLayout();
            this.XPnlPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.XPicPage)).BeginInit();
            this.SuspendLayout();
            // 
            // XPnlMovePage
            // 
            this.XPnlMovePage.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.XPnlMovePage.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.XBtnMoveFirstPage,
            this.XBtnMovePrevPage,
            this.XLblPage,
            this.XBtnMoveNextPage,
            this.XBtnMoveLastPage,
            this.toolStripSeparator1,
            this.XLstScale});
            this.XPnlMovePage.Name = "XPnlMovePage";
            // 
            // XBtnMoveFirstPage
            // 
            this.XBtnMoveFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.XBtnMoveFirstPage.Name = "XBtnMoveFirstPage";
            this.XBtnMoveFirstPage.Tag = "HCCIMAGE_MoveFirstPage";
            this.XBtnMoveFirstPage.Click += new System.EventHandler(this.XBtnMoveFirstPage_Click);
            // 
            // XBtnMovePrevPage
            // 
            this.XBtnMovePrevPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.XBtnMovePrevPage.Name = "XBtnMovePrevPage";
            this.XBtnMovePrevPage.Tag = "HCCIMAGE_MovePrevPage";
            this.XBtnMovePrevPage.Click += new System.EventHandler(this.XBtnMovePrevPage_Click);
            // 
            // XLblPage
            // 
            this.XLblPage.Name = "XLblPage";
            // 
            // XBtnMoveNextPage
            // 
            this.XBtnMoveNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.XBtnMoveNextPage.Name = "XBtnMoveNextPage";
            this.XBtnMoveNextPage.Tag = "HCCIMAGE_MoveNextPage";
            this.XBtnMoveNextPage.Click += new System.EventHandler(this.XBtnMoveNextPage_Click);
            // 
            // XBtnMoveLastPage
            // 
            this.XBtnMoveLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.XBtnMoveLastPage.Name = "XBtnMoveLastPage";
            this.XBtnMoveLastPage.Tag = "HCCIMAGE_MoveLastPage";
            this.XBtnMoveLastPage.Click += new System.EventHandler(this.XBtnMoveLastPage_Click);
            // 
            // XLstScale
            // 
            this.XLstScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.XLstScale.Items.AddRange(new object[] { "50%", "75%", "100%", "150%", "200%" });
            this.XLstScale.Name = "XLstScale";
            this.XLstScale.Size = new System.Drawing.Size(75, 25);
            this.XLstScale.SelectedIndexChanged += new System.EventHandler(this.XLstScale_SelectedIndexChanged);
            // 
            // XPnlPage
            // 
            this.XPnlPage.AutoScroll = true;
            this.XPnlPage.BackColor = System.Drawing.SystemColors.AppWorkspace;
            this.XPnlPage.Controls.Add(this.XPicPage);
            this.XPnlPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.XPnlPage.Name = "XPnlPage";
            // 
            // XPicPage
            // 
            this.XPicPage.BackColor = System.Drawing.Color.White;
            this.XPicPage.Location = new System.Drawing.Point(0, 0);
            this.XPicPage.Name = "XPicPage";
            this.XPicPage.Paint += new System.Windows.Forms.PaintEventHandler(this.XPicPage_Paint);
            this.XPicPage.MouseDown += new System.Windows.Forms.MouseEventHandler(this.XPicPage_MouseDown);
            this.XPicPage.MouseMove += new System.Windows.Forms.MouseEventHandler(this.XPicPage_MouseMove);
            this.XPicPage.MouseUp += new System.Windows.Forms.MouseEventHandler(this.XPicPage_MouseUp);
            // 
            // XFrmImage
            // 
            this.ClientSize = new System.Drawing.Size(640, 720);
            this.Controls.Add(this.XPnlPage);
            this.Controls.Add(this.XPnlMovePage);
            this.Name = "XFrmImage";
            this.Tag = "HCCIMAGE_Title";
            this.XPnlMovePage.ResumeLayout(false);
            this.XPnlMovePage.PerformLayout();
            this.XPnlPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.XPicPage)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.ToolStrip XPnlMovePage;
        private System.Windows.Forms.ToolStripButton XBtnMoveFirstPage;
        private System.Windows.Forms.ToolStripButton XBtnMovePrevPage;
        private System.Windows.Forms.ToolStripLabel XLblPage;
        private System.Windows.Forms.ToolStripButton XBtnMoveNextPage;
        private System.Windows.Forms.ToolStripButton XBtnMoveLastPage;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripComboBox XLstScale;
        private System.Windows.Forms.Panel XPnlPage;
        private System.Windows.Forms.PictureBox XPicPage;
        public System.Windows.Forms.ToolStripStatusLabel XStaStatus;
    }
}
