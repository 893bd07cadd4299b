namespace CALLAVIA
{
    public partial class XDlgOption
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(XDlgOption));
            this.XLblDNTInitialDirectory = new System.Windows.Forms.Label();
            this.XTxtDNTInitialDirectory = new System.Windows.Forms.TextBox();
            this.XBtnDNTInitialDirectory = new System.Windows.Forms.Button();
            this.XLblLORRALORInitialDirectory = new System.Windows.Forms.Label();
            this.XTxtLORRALORInitialDirectory = new System.Windows.Forms.TextBox();
            this.XBtnLORRALORInitialDirectory = new System.Windows.Forms.Button();
            this.XDlgFolderSelect = new System.Windows.Forms.FolderBrowserDialog();
            this.XLblCSVInitialDirectory = new System.Windows.Forms.Label();
            this.XTxtCSVInitialDirectory = new System.Windows.Forms.TextBox();
            this.XBtnCSVInitialDirectory = new System.Windows.Forms.Button();
            this.XChkSaveWindowPos = new System.Windows.Forms.CheckBox();
            this.XPnlAttributeFormOption = new LORRALOR.COMMON.CPnlAttributeFormOption();
            this.XGrpRenameRole = new System.Windows.Forms.GroupBox();
            this.XChkAddDate = new System.Windows.Forms.CheckBox();
            this.XChkAddTime = new System.Windows.Forms.CheckBox();
            this.XGrpRenameRole.SuspendLayout();
            this.SuspendLayout();
            // 
            // XBtnCancel
            // 
            this.XBtnCancel.Location = new System.Drawing.Point(405, 444);
            // 
            // XBtnOk
            // 
            this.XBtnOk.Location = new System.Drawing.Point(324, 444);
            // 
            // XLblDNTInitialDirectory
            // 
            this.XLblDNTInitialDirectory.AutoSize = true;
            this.XLblDNTInitialDirectory.Location = new System.Drawing.Point(12, 9);
            this.XLblDNTInitialDirectory.Name = "XLblDNTInitialDirectory";
            this.XLblDNTInitialDirectory.Size = new System.Drawing.Size(0, 12);
            this.XLblDNTInitialDirectory.TabIndex = 2;
            this.XLblDNTInitialDirectory.Tag = "CALLAVIA_DNTInitialDirectory";
            // 
            // XTxtDNTInitialDirectory
            // 
            this.XTxtDNTInitialDirectory.Location = new System.Drawing.Point(14, 24);
            this.XTxtDNTInitialDirectory.Name = "XTxtDNTInitialDirectory";
            this.XTxtDNTInitialDirectory.Size = new System.Drawing.Size(437, 19);
            this.XTxtDNTInitialDirectory.TabIndex = 3;
            this.XTxtDNTInitialDirectory.Tag = "CALLAVIA_DNTInitialDirectory";
            // 
            // XBtnDNTInitialDirectory
            // 
            this.XBtnDNTInitialDirectory.Image = ((System.Drawing.Image)(resources.GetObject("XBtnDNTInitialDirectory.Image")));
            this.XBtnDNTInitialDirectory.Location = new System.Drawing.Point(457, 22);
            this.XBtnDNTInitialDirectory.Name = "XBtnDNTInitialDirectory";
            this.XBtnDNTInitialDirectory.Size = new System.Drawing.Size(23, 23);
            this.XBtnDNTInitialDirectory.TabIndex = 4;
            this.XBtnDNTInitialDirectory.Tag = "CALLAVIA_DNTInitialDirectoryDialog";
            this.XBtnDNTInitialDirectory.UseVisualStyleBackColor = true;
            this.XBtnDNTInitialDirectory.Click += new System.EventHandler(this.XBtnDNTInitialDirectory_Click);
            // 
            // XLblLORRALORInitialDirectory
            // 
            this.XLblLORRALORInitialDirectory.AutoSize = true;
            this.XLblLORRALORInitialDirectory.Location = new System.Drawing.Point(12, 46);
            this.XLblLORRALORInitialDirectory.Name = "XLblLORRALORInitialDirectory";
            this.XLblLORRALORInitialDirectory.Size = new System.Drawing.Size(0, 12);
            this.XLblLORRALORInitialDirectory.TabIndex = 5;
            this.XLblLORRALORInitialDirectory.Tag = "CALLAVIA_LORRALORInitialDirectory";
            // 
            // XTxtLORRALORInitialDirectory
            // 
            this.XTxtLORRALORInitialDirectory.Location = new System.Drawing.Point(14, 61);
            this.XTxtLORRALORInitialDirectory.Name = "XTxtLORRALORInitialDirectory";
            this.XTxtLORRALORInitialDirectory.Size = new System.Drawing.Size(437, 19);
            this.XTxtLORRALORInitialDirectory.TabIndex = 6;
            this.XTxtLORRALORInitialDirectory.Tag = "CALLAVIA_LORRALORInitialDirectory";
            // 
            // XBtnLORRALORInitialDirectory
            // 
            this.XBtnLORRALORInitialDirectory.Image = ((System.Drawing.Image)(resources.GetObject("XBtnLORRALORInitialDirectory.Image")));
            this.XBtnLORRALORInitialDirectory.Location = new System.Drawing.Point(457, 59);
            this.XBtnLORRALORInitialDirectory.Name = "XBtnLORRALORInitialDirectory";
            this.XBtnLORRALORInitialDirectory.Size = new System.Drawing.Size(23, 23);
            this.XBtnLORRALORInitialDirectory.TabIndex = 7;
            this.XBtnLORRALORInitialDirectory.Tag = "CALLAVIA_LORRALORInitialDirectoryDialog";
            this.XBtnLORRALORInitialDirectory.UseVisualStyleBackColor = true;
            this.XBtnLORRALORInitialDirectory.Click += new System.EventHandler(this.XBtnLORRALORInitialDirectory_Click);
            // 
            // XLblCSVInitialDirectory
            // 
            this.XLblCSVInitialDirectory.AutoSize = true;
            this.XLblCSVInitialDirectory.Location = new System.Drawing.Point(12, 83);
            this.XLblCSVInitialDirectory.Name = "XLblCSVInitialDirectory";
            this.XLblCSVInitialDirectory.Size = new System.Drawing.Size(0, 12);
            this.XLblCSVInitialDirectory.TabIndex = 8;
            this.XLblCSVInitialDirectory.Tag = "CALLAVIA_CSVInitialDirectory";
            // 
            // XTxtCSVInitialDirectory
            // 
            this.XTxtCSVInitialDirectory.Location = new System.Drawing.Point(14, 98);
            this.XTxtCSVInitialDirectory.Name = "XTxtCSVInitialDirectory";
            this.XTxtCSVInitialDirectory.Size = new System.Drawing.Size(437, 19);
            this.XTxtCSVInitialDirectory.TabIndex = 9;
            this.XTxtCSVInitialDirectory.Tag = "CALLAVIA_CSVInitialDirectory";
            // 
            // XBtnCSVInitialDirectory
            // 
            this.XBtnCSVInitialDirectory.Image = ((System.Drawing.Image)(resources.GetObject("XBtnCSVInitialDirectory.Image")));
            this.XBtnCSVInitialDirectory.Location = new System.Drawing.Point(457, 96);
            this.XBtnCSVInitialDirectory.Name = "XBtnCSVInitialDirectory";
            this.XBtnCSVInitialDirectory.Size = new System.Drawing.Size(23, 23);
            this.XBtnCSVInitialDirectory.TabIndex = 10;
            this.XBtnCSVInitialDirectory.Tag = "CALLAVIA_CSVInitialDirectoryDialog";
            this.XBtnCSVInitialDirectory.UseVisualStyleBackColor = true;
            this.XBtnCSVInitialDirectory.Click += new System.EventHandler(this.XBtnCSVInitialDirectory_Click);
            // 
            // XChkSaveWindowPos
            // 
            this.XChkSaveWindowPos.AutoSize = true;
            this.XChkSaveWindowPos.Location = new System.Drawing.Point(14, 123);
            this.XChkSaveWindowPos.Name = "XChkSaveWindowPos";
            this.XChkSaveWindowPos.Size = new System.Drawing.Size(133, 16);
            this.XChkSaveWindowPos.TabIndex = 11;
            this.XChkSaveWindowPos.Tag = "CALLAVIA_SaveWindowPos";
            this.XChkSaveWindowPos.Text = "XChkSaveWindowPos";
            this.XChkSaveWindowPos.UseVisualStyleBackColor = true;
            // 
            // XPnlAttributeFormOption
            // 
            this.XPnlAttributeFormOption.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.XPnlAttributeFormOption.Location = new System.Drawing.Point(14, 200);
            this.XPnlAttributeFormOption.Name = "XPnlAttributeFormOption";
            this.XPnlAttributeFormOption.ShowItemName = false;
            this.XPnlAttributeFormOption.ShowItemOption = false;
            this.XPnlAttributeFormOption.ShowItemRange = false;
            this.XPnlAttributeFormOption.ShowItemType = false;
            this.XPnlAttributeFormOption.ShowItemValue = false;
            this.XPnlAttributeFormOption.ShowOutputValue = false;
            this.XPnlAttributeFormOption.Size = new System.Drawing.Size(466, 226);
            this.XPnlAttributeFormOption.SortKey = LORRALOR.COMMON.ItemDataCompare.SortKey.ItemName;
            this.XPnlAttributeFormOption.TabIndex = 12;
            // 
            // XGrpRenameRole
            // 
            this.XGrpRenameRole.Controls.Add(this.XChkAddTime);
            this.XGrpRenameRole.Controls.Add(this.XChkAddDate);
            this.XGrpRenameRole.Location = new System.Drawing.Point(14, 145);
            this.XGrpRenameRole.Name = "XGrpRenameRole";
            this.XGrpRenameRole.Size = new System.Drawing.Size(465, 49);
            this.XGrpRenameRole.TabIndex = 13;
            this.XGrpRenameRole.TabStop = false;
            this.XGrpRenameRole.Tag = "CALLAVIA_DNTRenameRule";
            // 
            // XChkAddDate
            // 
            this.XChkAddDate.AutoSize = true;
            this.XChkAddDate.Location = new System.Drawing.Point(6, 18);
            this.XChkAddDate.Name = "XChkAddDate";
            this.XChkAddDate.Size = new System.Drawing.Size(80, 16);
            this.XChkAddDate.TabIndex = 12;
            this.XChkAddDate.Tag = "CALLAVIA_DNTFileAddDate";
            this.XChkAddDate.Text = "checkBox1";
            this.XChkAddDate.UseVisualStyleBackColor = true;
            // 
            // XChkAddTime
            // 
            this.XChkAddTime.AutoSize = true;
            this.XChkAddTime.Location = new System.Drawing.Point(92, 18);
            this.XChkAddTime.Name = "XChkAddTime";
            this.XChkAddTime.Size = new System.Drawing.Size(80, 16);
            this.XChkAddTime.TabIndex = 13;
            this.XChkAddTime.Tag = "CALLAVIA_DNTFileAddTime";
            this.XChkAddTime.Text = "checkBox2";
            this.XChkAddTime.UseVisualStyleBackColor = true;
            // 
            // XDlgOption
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.ClientSize = new System.Drawing.Size(492, 479);
            this.Controls.Add(this.XGrpRenameRole);
            this.Controls.Add(this.XPnlAttributeFormOption);
            this.Controls.Add(this.XChkSaveWindowPos);
            this.Controls.Add(this.XBtnCSVInitialDirectory);
            this.Controls.Add(this.XTxtCSVInitialDirectory);
            this.Controls.Add(this.XLblCSVInitialDirectory);
            this.Controls.Add(this.XBtnLORRALORInitialDirectory);
            this.Controls.Add(this.XTxtLORRALORInitialDirectory);
            this.Controls.Add(this.XLblLORRALORInitialDirectory);
            this.Controls.Add(this.XLblDNTInitialDirectory);
            this.Controls.Add(this.XTxtDNTInitialDirectory);
            this.Controls.Add(this.XBtnDNTInitialDirectory);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "XDlgOption";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.XDlgOption_FormClosed);
            this.FontChanged += new System.EventHandler(this.XDlgOption_FontChanged);
            this.Controls.SetChildIndex(this.XBtnDNTInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XTxtDNTInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XLblDNTInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XBtnOk, 0);
            this.Controls.SetChildIndex(this.XBtnCancel, 0);
            this.Controls.SetChildIndex(this.XLblLORRALORInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XTxtLORRALORInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XBtnLORRALORInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XLblCSVInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XTxtCSVInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XBtnCSVInitialDirectory, 0);
            this.Controls.SetChildIndex(this.XChkSaveWindowPos, 0);
            this.Controls.SetChildIndex(this.XPnlAttributeFormOption, 0);
            this.Controls.SetChildIndex(this.XGrpRenameRole, 0);
            this.XGrpRenameRole.ResumeLayout(false);
            this.XGrpRenameRole.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label XLblDNTInitialDirectory;
        private System.Windows.Forms.Button XBtnDNTInitialDirectory;
        private System.Windows.Forms.Label XLblLORRALORInitialDirectory;
        private System.Windows.Forms.Button XBtnLORRALORInitialDirectory;
        private System.Windows.Forms.FolderBrowserDialog XDlgFolderSelect;
        private System.Windows.Forms.Label XLblCSVInitialDirectory;
        private System.Windows.Forms.Button XBtnCSVInitialDirectory;
        private System.Windows.Forms.TextBox XTxtDNTInitialDirectory;
        private System.Windows.Forms.TextBox XTxtLORRALORInitialDirectory;
        private System.Windows.Forms.TextBox XTxtCSVInitialDirectory;
        private System.Windows.Forms.CheckBox XChkSaveWindowPos;
        private LORRALOR.COMMON.CPnlAttributeFormOption XPnlAttributeFormOption;
        private System.Windows.Forms.GroupBox XGrpRenameRole;
        private System.Windows.Forms.CheckBox XChkAddTime;
        private System.Windows.Forms.CheckBox XChkAddDate;
    }
}
