<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCsvAttend
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCsvAttend))
        Me.fpList = New FarPoint.Win.Spread.FpSpread
        Me.fpList_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtLinkCode = New System.Windows.Forms.TextBox
        Me.lblLinkCode = New System.Windows.Forms.Label
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdSelectChange = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtCsvCode = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmdAllCheck = New System.Windows.Forms.Button
        Me.txtExcelFile = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmdLoadCsv = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblBaseFolder = New System.Windows.Forms.Label
        Me.cmdRef_Pdf = New System.Windows.Forms.Button
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtAtNo = New System.Windows.Forms.TextBox
        Me.txtCsvAtID = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdRef_Lorralor = New System.Windows.Forms.Button
        Me.txtCsvTitle = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCsvFileName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.fpList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fpList
        '
        Me.fpList.About = "2.5.2012.2005"
        Me.fpList.AccessibleDescription = "fpList, Sheet1, Row 0, Column 0, "
        Me.fpList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fpList.BackColor = System.Drawing.SystemColors.Control
        Me.fpList.EditModeReplace = True
        Me.fpList.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.fpList.Location = New System.Drawing.Point(0, 115)
        Me.fpList.Name = "fpList"
        Me.fpList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fpList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.fpList_Sheet1})
        Me.fpList.Size = New System.Drawing.Size(770, 399)
        Me.fpList.TabIndex = 0
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.fpList.TextTipAppearance = TipAppearance1
        Me.fpList.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'fpList_Sheet1
        '
        Me.fpList_Sheet1.Reset()
        Me.fpList_Sheet1.SheetName = "Sheet1"
        Me.fpList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.fpList_Sheet1.ColumnCount = 9
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "FindexNo"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "フィールド名"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "データ形式"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "列番号"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "列見出し"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "出力対象"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "説明"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Excelレンジ"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "出力コメント"
        Me.fpList_Sheet1.ColumnHeader.Rows.Get(0).Height = 30.0!
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 10000000
        NumberCellType1.MinimumValue = -10000000
        Me.fpList_Sheet1.Columns.Get(0).CellType = NumberCellType1
        Me.fpList_Sheet1.Columns.Get(0).Label = "FindexNo"
        Me.fpList_Sheet1.Columns.Get(0).Locked = False
        Me.fpList_Sheet1.Columns.Get(0).Width = 43.0!
        Me.fpList_Sheet1.Columns.Get(1).Label = "フィールド名"
        Me.fpList_Sheet1.Columns.Get(1).Locked = False
        Me.fpList_Sheet1.Columns.Get(1).Width = 82.0!
        ComboBoxCellType1.ButtonAlign = FarPoint.Win.ButtonAlign.Right
        Me.fpList_Sheet1.Columns.Get(2).CellType = ComboBoxCellType1
        Me.fpList_Sheet1.Columns.Get(2).Label = "データ形式"
        Me.fpList_Sheet1.Columns.Get(2).Locked = False
        Me.fpList_Sheet1.Columns.Get(2).Width = 160.0!
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 10000000
        NumberCellType2.MinimumValue = -10000000
        Me.fpList_Sheet1.Columns.Get(3).CellType = NumberCellType2
        Me.fpList_Sheet1.Columns.Get(3).Label = "列番号"
        Me.fpList_Sheet1.Columns.Get(3).Locked = False
        Me.fpList_Sheet1.Columns.Get(3).Width = 43.0!
        Me.fpList_Sheet1.Columns.Get(4).Label = "列見出し"
        Me.fpList_Sheet1.Columns.Get(4).Locked = False
        Me.fpList_Sheet1.Columns.Get(4).Width = 97.0!
        Me.fpList_Sheet1.Columns.Get(5).CellType = CheckBoxCellType1
        Me.fpList_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.fpList_Sheet1.Columns.Get(5).Label = "出力対象"
        Me.fpList_Sheet1.Columns.Get(5).Locked = False
        Me.fpList_Sheet1.Columns.Get(5).Width = 42.0!
        Me.fpList_Sheet1.Columns.Get(6).Label = "説明"
        Me.fpList_Sheet1.Columns.Get(6).Locked = False
        Me.fpList_Sheet1.Columns.Get(6).Width = 110.0!
        Me.fpList_Sheet1.Columns.Get(7).Label = "Excelレンジ"
        Me.fpList_Sheet1.Columns.Get(7).Locked = False
        Me.fpList_Sheet1.Columns.Get(7).Visible = False
        Me.fpList_Sheet1.Columns.Get(7).Width = 72.0!
        Me.fpList_Sheet1.Columns.Get(8).Label = "出力コメント"
        Me.fpList_Sheet1.Columns.Get(8).Locked = False
        Me.fpList_Sheet1.Columns.Get(8).Width = 134.0!
        Me.fpList_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.fpList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtLinkCode)
        Me.GroupBox1.Controls.Add(Me.lblLinkCode)
        Me.GroupBox1.Controls.Add(Me.cmdApply)
        Me.GroupBox1.Controls.Add(Me.cmdSelectChange)
        Me.GroupBox1.Controls.Add(Me.cmdClose)
        Me.GroupBox1.Controls.Add(Me.txtCsvCode)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.cmdAllCheck)
        Me.GroupBox1.Controls.Add(Me.txtExcelFile)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.cmdLoadCsv)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lblBaseFolder)
        Me.GroupBox1.Controls.Add(Me.cmdRef_Pdf)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtAtNo)
        Me.GroupBox1.Controls.Add(Me.txtCsvAtID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmdRef_Lorralor)
        Me.GroupBox1.Controls.Add(Me.txtCsvTitle)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCsvFileName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 109)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'txtLinkCode
        '
        Me.txtLinkCode.Location = New System.Drawing.Point(583, 16)
        Me.txtLinkCode.Name = "txtLinkCode"
        Me.txtLinkCode.Size = New System.Drawing.Size(78, 19)
        Me.txtLinkCode.TabIndex = 91
        Me.txtLinkCode.Visible = False
        '
        'lblLinkCode
        '
        Me.lblLinkCode.AutoSize = True
        Me.lblLinkCode.Location = New System.Drawing.Point(512, 19)
        Me.lblLinkCode.Name = "lblLinkCode"
        Me.lblLinkCode.Size = New System.Drawing.Size(56, 12)
        Me.lblLinkCode.TabIndex = 90
        Me.lblLinkCode.Text = "連結コード"
        Me.lblLinkCode.Visible = False
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.Location = New System.Drawing.Point(690, 12)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(68, 23)
        Me.cmdApply.TabIndex = 13
        Me.cmdApply.Text = "登録"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdSelectChange
        '
        Me.cmdSelectChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectChange.Location = New System.Drawing.Point(576, 80)
        Me.cmdSelectChange.Name = "cmdSelectChange"
        Me.cmdSelectChange.Size = New System.Drawing.Size(85, 21)
        Me.cmdSelectChange.TabIndex = 16
        Me.cmdSelectChange.Text = "選択切り替え"
        Me.cmdSelectChange.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(690, 42)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(68, 24)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'txtCsvCode
        '
        Me.txtCsvCode.Location = New System.Drawing.Point(185, 16)
        Me.txtCsvCode.Name = "txtCsvCode"
        Me.txtCsvCode.Size = New System.Drawing.Size(83, 19)
        Me.txtCsvCode.TabIndex = 89
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(123, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "帳票番号"
        '
        'cmdAllCheck
        '
        Me.cmdAllCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAllCheck.Location = New System.Drawing.Point(673, 80)
        Me.cmdAllCheck.Name = "cmdAllCheck"
        Me.cmdAllCheck.Size = New System.Drawing.Size(85, 21)
        Me.cmdAllCheck.TabIndex = 15
        Me.cmdAllCheck.Text = "表示全選択"
        Me.cmdAllCheck.UseVisualStyleBackColor = True
        '
        'txtExcelFile
        '
        Me.txtExcelFile.Location = New System.Drawing.Point(408, 59)
        Me.txtExcelFile.Name = "txtExcelFile"
        Me.txtExcelFile.Size = New System.Drawing.Size(141, 19)
        Me.txtExcelFile.TabIndex = 87
        Me.txtExcelFile.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(327, 62)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 12)
        Me.Label16.TabIndex = 86
        Me.Label16.Text = "Excelファイル名"
        Me.Label16.Visible = False
        '
        'cmdLoadCsv
        '
        Me.cmdLoadCsv.Location = New System.Drawing.Point(553, 59)
        Me.cmdLoadCsv.Name = "cmdLoadCsv"
        Me.cmdLoadCsv.Size = New System.Drawing.Size(109, 19)
        Me.cmdLoadCsv.TabIndex = 81
        Me.cmdLoadCsv.Text = "元ファイル読込"
        Me.cmdLoadCsv.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 12)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "基本フォルダ名"
        '
        'lblBaseFolder
        '
        Me.lblBaseFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaseFolder.Location = New System.Drawing.Point(89, 38)
        Me.lblBaseFolder.Name = "lblBaseFolder"
        Me.lblBaseFolder.Size = New System.Drawing.Size(572, 18)
        Me.lblBaseFolder.TabIndex = 71
        '
        'cmdRef_Pdf
        '
        Me.cmdRef_Pdf.Location = New System.Drawing.Point(553, 80)
        Me.cmdRef_Pdf.Name = "cmdRef_Pdf"
        Me.cmdRef_Pdf.Size = New System.Drawing.Size(41, 19)
        Me.cmdRef_Pdf.TabIndex = 70
        Me.cmdRef_Pdf.Text = "参照"
        Me.cmdRef_Pdf.UseVisualStyleBackColor = True
        Me.cmdRef_Pdf.Visible = False
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(89, 82)
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(460, 19)
        Me.txtComments.TabIndex = 69
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "説明"
        '
        'txtAtNo
        '
        Me.txtAtNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAtNo.Enabled = False
        Me.txtAtNo.Location = New System.Drawing.Point(619, 80)
        Me.txtAtNo.Name = "txtAtNo"
        Me.txtAtNo.Size = New System.Drawing.Size(42, 19)
        Me.txtAtNo.TabIndex = 12
        Me.txtAtNo.Visible = False
        '
        'txtCsvAtID
        '
        Me.txtCsvAtID.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtCsvAtID.Enabled = False
        Me.txtCsvAtID.Location = New System.Drawing.Point(89, 16)
        Me.txtCsvAtID.Name = "txtCsvAtID"
        Me.txtCsvAtID.Size = New System.Drawing.Size(28, 19)
        Me.txtCsvAtID.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 12)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "No"
        '
        'cmdRef_Lorralor
        '
        Me.cmdRef_Lorralor.Location = New System.Drawing.Point(553, 59)
        Me.cmdRef_Lorralor.Name = "cmdRef_Lorralor"
        Me.cmdRef_Lorralor.Size = New System.Drawing.Size(41, 19)
        Me.cmdRef_Lorralor.TabIndex = 6
        Me.cmdRef_Lorralor.Text = "参照"
        Me.cmdRef_Lorralor.UseVisualStyleBackColor = True
        Me.cmdRef_Lorralor.Visible = False
        '
        'txtCsvTitle
        '
        Me.txtCsvTitle.Location = New System.Drawing.Point(345, 16)
        Me.txtCsvTitle.Name = "txtCsvTitle"
        Me.txtCsvTitle.Size = New System.Drawing.Size(155, 19)
        Me.txtCsvTitle.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(274, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "出力定義名"
        '
        'txtCsvFileName
        '
        Me.txtCsvFileName.Location = New System.Drawing.Point(89, 59)
        Me.txtCsvFileName.Name = "txtCsvFileName"
        Me.txtCsvFileName.Size = New System.Drawing.Size(460, 19)
        Me.txtCsvFileName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "CSVファイル名"
        '
        'frmCsvAttend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 514)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.fpList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCsvAttend"
        Me.Text = "CSVファイル定義"
        CType(Me.fpList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fpList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCsvCode As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtExcelFile As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdLoadCsv As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblBaseFolder As System.Windows.Forms.Label
    Friend WithEvents cmdRef_Pdf As System.Windows.Forms.Button
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAtNo As System.Windows.Forms.TextBox
    Friend WithEvents txtCsvAtID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdRef_Lorralor As System.Windows.Forms.Button
    Friend WithEvents txtCsvTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCsvFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSelectChange As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdAllCheck As System.Windows.Forms.Button
    Friend WithEvents txtLinkCode As System.Windows.Forms.TextBox
    Friend WithEvents lblLinkCode As System.Windows.Forms.Label
End Class
