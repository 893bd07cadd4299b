namespace LORRALOR.COMMON
{
    partial class XFrmLORRALORSummary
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
            this.components = new System.ComponentModel.Container();
            this.XLblLORRALORName = new System.Windows.Forms.Label();
            this.XTxtLORRALORName = new System.Windows.Forms.TextBox();
            this.XTxtLORRALORSummary = new System.Windows.Forms.TextBox();
            this.XLblLORRALORSummary = new System.Windows.Forms.Label();
            this.XTipLORRALORSummary = new System.Windows.Forms.ToolTip(this.components);
            this.XChkPutTimestampToCSV = new System.Windows.Forms.CheckBox();
            this.XLblTimestampCaption = new System.Windows.Forms.Label();
            this.XTxtTimestampCaption = new System.Windows.Forms.TextBox();
            this.XTxtDNTFileCaption = new System.Windows.Forms.TextBox();
            this.XLblDNTFileCaption = new System.Windows.Forms.Label();
            this.XChkPutFilenameToCSV = new System.Windows.Forms.CheckBox();
            this.XGrpCSVSetting = new System.Windows.Forms.GroupBox();
            this.XLblCSVSetting = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // XLblLORRALORName
            // 
            this.XLblLORRALORName.AutoSize = true;
            this.XLblLORRALORName.Location = new System.Drawing.Point(12, 15);
            this.XLblLORRALORName.Name = "XLblLORRALORName";
            this.XLblLORRALORName.Size = new System.Drawing.Size(35, 12);
            this.XLblLORRALORName.TabIndex = 0;
            this.XLblLORRALORName.Tag = "HCCSUMMARY_LORRALORName";
            this.XLblLORRALORName.Text = "label1";
            // 
            // XTxtLORRALORName
            // 
            this.XTxtLORRALORName.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.XTxtLORRALORName.Location = new System.Drawing.Point(53, 12);
            this.XTxtLORRALORName.Name = "XTxtLORRALORName";
            this.XTxtLORRALORName.Size = new System.Drawing.Size(407, 19);
            this.XTxtLORRALORName.TabIndex = 1;
            this.XTxtLORRALORName.Tag = "HCCSUMMARY_LORRALORName";
            this.XTxtLORRALORName.TextChanged += new System.EventHandler(this.XTxtLORRALORName_TextChanged);
            // 
            // XTxtLORRALORSummary
            // 
            this.XTxtLORRALORSummary.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.XTxtLORRALORSummary.Location = new System.Drawing.Point(53, 37);
            this.XTxtLORRALORSummary.Multiline = true;
            this.XTxtLORRALORSummary.Name = "XTxtLORRALORSummary";
            this.XTxtLORRALORSummary.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.XTxtLORRALORSummary.Size = new System.Drawing.Size(407, 109);
            this.XTxtLORRALORSummary.TabIndex = 3;
            this.XTxtLORRALORSummary.Tag = "HCCSUMMARY_LORRALORSummary";
            this.XTxtLORRALORSummary.TextChanged += new System.EventHandler(this.XTxtLORRALORSummary_TextChanged);
            // 
            // XLblLORRALORSummary
            // 
            this.XLblLORRALORSummary.AutoSize = true;
            this.XLblLORRALORSummary.Location = new System.Drawing.Point(12, 40);
            this.XLblLORRALORSummary.Name = "XLblLORRALORSummary";
            this.XLblLORRALORSummary.Size = new System.Drawing.Size(35, 12);
            this.XLblLORRALORSummary.TabIndex = 2;
            this.XLblLORRALORSummary.Tag = "HCCSUMMARY_LORRALORSummary";
            this.XLblLORRALORSummary.Text = "label1";
            // 
            // XChkPutTimestampToCSV
            // 
            this.XChkPutTimestampToCSV.AutoSize = true;
            this.XChkPutTimestampToCSV.Location = new System.Drawing.Point(14, 182);
            this.XChkPutTimestampToCSV.Name = "XChkPutTimestampToCSV";
            this.XChkPutTimestampToCSV.Size = new System.Drawing.Size(80, 16);
            this.XChkPutTimestampToCSV.TabIndex = 4;
            this.XChkPutTimestampToCSV.Tag = "HCCSUMMARY_PutTimestampToCSV";
            this.XChkPutTimestampToCSV.Text = "checkBox1";
            this.XChkPutTimestampToCSV.UseVisualStyleBackColor = true;
            this.XChkPutTimestampToCSV.CheckedChanged += new System.EventHandler(this.XChkPutTimestampToCSV_CheckedChanged);
            // 
            // XLblTimestampCaption
            // 
            this.XLblTimestampCaption.AutoSize = true;
            this.XLblTimestampCaption.Location = new System.Drawing.Point(12, 207);
            this.XLblTimestampCaption.Name = "XLblTimestampCaption";
            this.XLblTimestampCaption.Size = new System.Drawing.Size(35, 12);
            this.XLblTimestampCaption.TabIndex = 5;
            this.XLblTimestampCaption.Tag = "HCCSUMMARY_TimestampCaption";
            this.XLblTimestampCaption.Text = "label1";
            // 
            // XTxtTimestampCaption
            // 
            this.XTxtTimestampCaption.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.XTxtTimestampCaption.Location = new System.Drawing.Point(53, 204);
            this.XTxtTimestampCaption.Name = "XTxtTimestampCaption";
            this.XTxtTimestampCaption.Size = new System.Drawing.Size(407, 19);
            this.XTxtTimestampCaption.TabIndex = 6;
            this.XTxtTimestampCaption.Tag = "HCCSUMMARY_TimestampCaption";
            this.XTxtTimestampCaption.TextChanged += new System.EventHandler(this.XTxtTimestampCaption_TextChanged);
            // 
            // XTxtDNTFileCaption
            // 
            this.XTxtDNTFileCaption.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.XTxtDNTFileCaption.Location = new System.Drawing.Point(53, 251);
            this.XTxtDNTFileCaption.Name = "XTxtDNTFileCaption";
            this.XTxtDNTFileCaption.Size = new System.Drawing.Size(407, 19);
            this.XTxtDNTFileCaption.TabIndex = 9;
            this.XTxtDNTFileCaption.Tag = "HCCSUMMARY_DNTFileCaption";
            this.XTxtDNTFileCaption.TextChanged += new System.EventHandler(this.XTxtDNTFileCaption_TextChanged);
            // 
            // XLblDNTFileCaption
            // 
            this.XLblDNTFileCaption.AutoSize = true;
            this.XLblDNTFileCaption.Location = new System.Drawing.Point(12, 254);
            this.XLblDNTFileCaption.Name = "XLblDNTFileCaption";
            this.XLblDNTFileCaption.Size = new System.Drawing.Size(35, 12);
            this.XLblDNTFileCaption.TabIndex = 8;
            this.XLblDNTFileCaption.Tag = "HCCSUMMARY_DNTFileCaption";
            this.XLblDNTFileCaption.Text = "label1";
            // 
            // XChkPutFilenameToCSV
            // 
            this.XChkPutFilenameToCSV.AutoSize = true;
            this.XChkPutFilenameToCSV.Location = new System.Drawing.Point(14, 229);
            this.XChkPutFilenameToCSV.Name = "XChkPutFilenameToCSV";
            this.XChkPutFilenameToCSV.Size = new System.Drawing.Size(80, 16);
            this.XChkPutFilenameToCSV.TabIndex = 7;
            this.XChkPutFilenameToCSV.Tag = "HCCSUMMARY_PutFilenameToCSV";
            this.XChkPutFilenameToCSV.Text = "checkBox1";
            this.XChkPutFilenameToCSV.UseVisualStyleBackColor = true;
            this.XChkPutFilenameToCSV.CheckedChanged += new System.EventHandler(this.XChkPutFilenameToCSV_CheckedChanged);
            // 
            // XGrpCSVSetting
            // 
            this.XGrpCSVSetting.Location = new System.Drawing.Point(14, 152);
            this.XGrpCSVSetting.Name = "XGrpCSVSetting";
            this.XGrpCSVSetting.Size = new System.Drawing.Size(446, 3);
            this.XGrpCSVSetting.TabIndex = 10;
            this.XGrpCSVSetting.TabStop = false;
            // 
            // XLblCSVSetting
            // 
            this.XLblCSVSetting.AutoSize = true;
            this.XLblCSVSetting.Location = new System.Drawing.Point(12, 167);
            this.XLblCSVSetting.Name = "XLblCSVSetting";
            this.XLblCSVSetting.Size = new System.Drawing.Size(35, 12);
            this.XLblCSVSetting.TabIndex = 11;
            this.XLblCSVSetting.Tag = "HCCSUMMARY_CSVSetting";
            this.XLblCSVSetting.Text = "label1";
            // 
            // XFrmLORRALORSummary
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(472, 283);
            this.Controls.Add(this.XLblCSVSetting);
            this.Controls.Add(this.XGrpCSVSetting);
            this.Controls.Add(this.XTxtDNTFileCaption);
            this.Controls.Add(this.XLblDNTFileCaption);
            this.Controls.Add(this.XChkPutFilenameToCSV);
            this.Controls.Add(this.XTxtTimestampCaption);
            this.Controls.Add(this.XLblTimestampCaption);
            this.Controls.Add(this.XChkPutTimestampToCSV);
            this.Controls.Add(this.XTxtLORRALORSummary);
            this.Controls.Add(this.XLblLORRALORSummary);
            this.Controls.Add(this.XTxtLORRALORName);
            this.Controls.Add(this.XLblLORRALORName);
            this.Name = "XFrmLORRALORSummary";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Tag = "HCCSUMMARY_Title";
            this.Resize += new System.EventHandler(this.XFrmLORRALORSummary_Resize);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Label XLblLORRALORName;
        private System.Windows.Forms.TextBox XTxtLORRALORName;
        private System.Windows.Forms.TextBox XTxtLORRALORSummary;
        private System.Windows.Forms.Label XLblLORRALORSummary;
        private System.Windows.Forms.ToolTip XTipLORRALORSummary;
        private System.Windows.Forms.CheckBox XChkPutTimestampToCSV;
        private System.Windows.Forms.Label XLblTimestampCaption;
        private System.Windows.Forms.TextBox XTxtTimestampCaption;
        private System.Windows.Forms.TextBox XTxtDNTFileCaption;
        private System.Windows.Forms.Label XLblDNTFileCaption;
        private System.Windows.Forms.CheckBox XChkPutFilenameToCSV;
        private System.Windows.Forms.GroupBox XGrpCSVSetting;
        private System.Windows.Forms.Label XLblCSVSetting;
    }
}
