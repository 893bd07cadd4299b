namespace CALLAVIA {
    partial class XDlgCalibration {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.XLblHorizontal = new System.Windows.Forms.Label();
            this.XTxtHorizontal = new System.Windows.Forms.TextBox();
            this.XTxtVertical = new System.Windows.Forms.TextBox();
            this.XLblVertical = new System.Windows.Forms.Label();
            this.XOptAllPage = new System.Windows.Forms.RadioButton();
            this.XOptCurrentPage = new System.Windows.Forms.RadioButton();
            this.XBtnApply = new System.Windows.Forms.Button();
            this.XChkSaveToDefault = new System.Windows.Forms.CheckBox();
            this.SuspendLayout();
            // 
            // XBtnCancel
            // 
            this.XBtnCancel.Location = new System.Drawing.Point(93, 92);
            // 
            // XBtnOk
            // 
            this.XBtnOk.Location = new System.Drawing.Point(12, 92);
            this.XBtnOk.Click += new System.EventHandler(this.XBtnOk_Click);
            // 
            // XLblHorizontal
            // 
            this.XLblHorizontal.AutoSize = true;
            this.XLblHorizontal.Location = new System.Drawing.Point(12, 15);
            this.XLblHorizontal.Name = "XLblHorizontal";
            this.XLblHorizontal.Size = new System.Drawing.Size(56, 12);
            this.XLblHorizontal.TabIndex = 3;
            this.XLblHorizontal.Tag = "CALLAVIA_Horizontal";
            this.XLblHorizontal.Text = "Horizontal";
            // 
            // XTxtHorizontal
            // 
            this.XTxtHorizontal.Location = new System.Drawing.Point(81, 12);
            this.XTxtHorizontal.Name = "XTxtHorizontal";
            this.XTxtHorizontal.Size = new System.Drawing.Size(33, 19);
            this.XTxtHorizontal.TabIndex = 4;
            this.XTxtHorizontal.Tag = "CALLAVIA_Horizontal";
            this.XTxtHorizontal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.XTxtHorizontal.TextChanged += new System.EventHandler(this.DialogValue_Changed);
            // 
            // XTxtVertical
            // 
            this.XTxtVertical.Location = new System.Drawing.Point(189, 12);
            this.XTxtVertical.Name = "XTxtVertical";
            this.XTxtVertical.Size = new System.Drawing.Size(33, 19);
            this.XTxtVertical.TabIndex = 6;
            this.XTxtVertical.Tag = "CALLAVIA_Vertical";
            this.XTxtVertical.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.XTxtVertical.TextChanged += new System.EventHandler(this.DialogValue_Changed);
            // 
            // XLblVertical
            // 
            this.XLblVertical.AutoSize = true;
            this.XLblVertical.Location = new System.Drawing.Point(120, 15);
            this.XLblVertical.Name = "XLblVertical";
            this.XLblVertical.Size = new System.Drawing.Size(45, 12);
            this.XLblVertical.TabIndex = 5;
            this.XLblVertical.Tag = "CALLAVIA_Vertical";
            this.XLblVertical.Text = "Vertical";
            // 
            // XOptAllPage
            // 
            this.XOptAllPage.AutoSize = true;
            this.XOptAllPage.Location = new System.Drawing.Point(12, 37);
            this.XOptAllPage.Name = "XOptAllPage";
            this.XOptAllPage.Size = new System.Drawing.Size(72, 16);
            this.XOptAllPage.TabIndex = 7;
            this.XOptAllPage.Tag = "CALLAVIA_AllPage";
            this.XOptAllPage.Text = "&All Pages";
            this.XOptAllPage.UseVisualStyleBackColor = true;
            this.XOptAllPage.CheckedChanged += new System.EventHandler(this.DialogValue_Changed);
            // 
            // XOptCurrentPage
            // 
            this.XOptCurrentPage.AutoSize = true;
            this.XOptCurrentPage.Checked = true;
            this.XOptCurrentPage.Location = new System.Drawing.Point(90, 37);
            this.XOptCurrentPage.Name = "XOptCurrentPage";
            this.XOptCurrentPage.Size = new System.Drawing.Size(90, 16);
            this.XOptCurrentPage.TabIndex = 8;
            this.XOptCurrentPage.TabStop = true;
            this.XOptCurrentPage.Tag = "CALLAVIA_CurrentPage";
            this.XOptCurrentPage.Text = "&Current Page";
            this.XOptCurrentPage.UseVisualStyleBackColor = true;
            this.XOptCurrentPage.CheckedChanged += new System.EventHandler(this.DialogValue_Changed);
            // 
            // XBtnApply
            // 
            this.XBtnApply.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.XBtnApply.Enabled = false;
            this.XBtnApply.Location = new System.Drawing.Point(174, 92);
            this.XBtnApply.Name = "XBtnApply";
            this.XBtnApply.Size = new System.Drawing.Size(75, 23);
            this.XBtnApply.TabIndex = 2;
            this.XBtnApply.Tag = "CALLAVIA_ApplyButtonCaption";
            this.XBtnApply.UseVisualStyleBackColor = true;
            this.XBtnApply.Click += new System.EventHandler(this.XBtnApply_Click);
            // 
            // XChkSaveToDefault
            // 
            this.XChkSaveToDefault.AutoSize = true;
            this.XChkSaveToDefault.Location = new System.Drawing.Point(12, 59);
            this.XChkSaveToDefault.Name = "XChkSaveToDefault";
            this.XChkSaveToDefault.Size = new System.Drawing.Size(99, 16);
            this.XChkSaveToDefault.TabIndex = 9;
            this.XChkSaveToDefault.Tag = "CALLAVIA_SaveToDefault";
            this.XChkSaveToDefault.Text = "SaveToDefault";
            this.XChkSaveToDefault.UseVisualStyleBackColor = true;
            // 
            // XDlgCalibration
            // 
            this.AcceptButton = this.XBtnApply;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(261, 127);
            this.Controls.Add(this.XChkSaveToDefault);
            this.Controls.Add(this.XBtnApply);
            this.Controls.Add(this.XOptCurrentPage);
            this.Controls.Add(this.XOptAllPage);
            this.Controls.Add(this.XTxtVertical);
            this.Controls.Add(this.XLblVertical);
            this.Controls.Add(this.XTxtHorizontal);
            this.Controls.Add(this.XLblHorizontal);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "XDlgCalibration";
            this.Tag = "CALLAVIA_Calibration";
            this.Text = "Calibration";
            this.Controls.SetChildIndex(this.XLblHorizontal, 0);
            this.Controls.SetChildIndex(this.XTxtHorizontal, 0);
            this.Controls.SetChildIndex(this.XBtnOk, 0);
            this.Controls.SetChildIndex(this.XBtnCancel, 0);
            this.Controls.SetChildIndex(this.XLblVertical, 0);
            this.Controls.SetChildIndex(this.XTxtVertical, 0);
            this.Controls.SetChildIndex(this.XOptAllPage, 0);
            this.Controls.SetChildIndex(this.XOptCurrentPage, 0);
            this.Controls.SetChildIndex(this.XBtnApply, 0);
            this.Controls.SetChildIndex(this.XChkSaveToDefault, 0);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label XLblHorizontal;
        private System.Windows.Forms.Label XLblVertical;
        private System.Windows.Forms.TextBox XTxtHorizontal;
        private System.Windows.Forms.TextBox XTxtVertical;
        private System.Windows.Forms.RadioButton XOptAllPage;
        private System.Windows.Forms.RadioButton XOptCurrentPage;
        private System.Windows.Forms.Button XBtnApply;
        private System.Windows.Forms.CheckBox XChkSaveToDefault;
    }
}
