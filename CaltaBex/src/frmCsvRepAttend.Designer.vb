<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCsvRepAttend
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance
        Dim CellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TipAppearance2 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCsvRepAttend))
        Me.fpList = New FarPoint.Win.Spread.FpSpread
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuOutputSet = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuOutputReset = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuGetField = New System.Windows.Forms.ToolStripMenuItem
        Me.fpList_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuRowInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRowDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtCsvCode = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtRepID = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtCsvTitle = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboRepCode = New System.Windows.Forms.ComboBox
        Me.cmdAttendRep = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.fpCSV = New FarPoint.Win.Spread.FpSpread
        Me.fpCSV_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdReLoad = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboCsvList = New System.Windows.Forms.ComboBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel2 = New System.Windows.Forms.Panel
        CType(Me.fpList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.fpList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.fpCSV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpCSV_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'fpList
        '
        Me.fpList.About = "2.5.2012.2005"
        Me.fpList.AccessibleDescription = "fpList, Sheet1, Row 0, Column 0, "
        Me.fpList.BackColor = System.Drawing.SystemColors.Control
        Me.fpList.ContextMenuStrip = Me.ContextMenuStrip2
        Me.fpList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fpList.EditModeReplace = True
        Me.fpList.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.fpList.Location = New System.Drawing.Point(3, 38)
        Me.fpList.Name = "fpList"
        Me.fpList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fpList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.fpList_Sheet1})
        Me.fpList.Size = New System.Drawing.Size(605, 429)
        Me.fpList.TabIndex = 1
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.fpList.TextTipAppearance = TipAppearance1
        Me.fpList.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuOutputSet, Me.ToolStripSeparator2, Me.cmnuOutputReset, Me.ToolStripSeparator3, Me.cmnuGetField})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(196, 82)
        '
        'cmnuOutputSet
        '
        Me.cmnuOutputSet.Name = "cmnuOutputSet"
        Me.cmnuOutputSet.Size = New System.Drawing.Size(195, 22)
        Me.cmnuOutputSet.Text = "出力項目の設定(&I)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(192, 6)
        '
        'cmnuOutputReset
        '
        Me.cmnuOutputReset.Name = "cmnuOutputReset"
        Me.cmnuOutputReset.Size = New System.Drawing.Size(195, 22)
        Me.cmnuOutputReset.Text = "設定の解除(&R)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(192, 6)
        '
        'cmnuGetField
        '
        Me.cmnuGetField.Name = "cmnuGetField"
        Me.cmnuGetField.Size = New System.Drawing.Size(195, 22)
        Me.cmnuGetField.Text = "出力定義より項目名比較"
        '
        'fpList_Sheet1
        '
        Me.fpList_Sheet1.Reset()
        Me.fpList_Sheet1.SheetName = "Sheet1"
        Me.fpList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '設定処理
        '初期値設定
        Me.fpList_Sheet1.ColumnCount = 7
        Me.fpList_Sheet1.ColumnHeader.RowCount = 2
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 5
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "出力元報告書定義"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "フィールド名"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "データ形式"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "列番号"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "出力先ファイル"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "RepAtID"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "報告書"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "項目名"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "フィールド名"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "順序"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "FindexNo"
        Me.fpList_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "列見出し"
        Me.fpList_Sheet1.ColumnHeader.Rows.Get(0).Height = 25.0!
        Me.fpList_Sheet1.ColumnHeader.Rows.Get(1).Height = 28.0!
        CellType3.DecimalPlaces = 0
        CellType3.MaximumValue = 10000000
        CellType3.MinimumValue = -10000000
        Me.fpList_Sheet1.Columns.Get(0).CellType = CellType3
        Me.fpList_Sheet1.Columns.Get(0).Label = "RepAtID"
        Me.fpList_Sheet1.Columns.Get(0).Width = 0.0!
        Me.fpList_Sheet1.Columns.Get(1).CellType = TextCellType1
        Me.fpList_Sheet1.Columns.Get(1).Label = "報告書"
        Me.fpList_Sheet1.Columns.Get(1).Width = 127.0!
        Me.fpList_Sheet1.Columns.Get(2).CellType = TextCellType4
        Me.fpList_Sheet1.Columns.Get(2).Label = "項目名"
        Me.fpList_Sheet1.Columns.Get(2).Width = 133.0!
        Me.fpList_Sheet1.Columns.Get(3).Label = "フィールド名"
        Me.fpList_Sheet1.Columns.Get(3).Width = 79.0!
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 10000000
        NumberCellType1.MinimumValue = -10000000
        Me.fpList_Sheet1.Columns.Get(4).CellType = NumberCellType1
        Me.fpList_Sheet1.Columns.Get(4).Label = "順序"
        Me.fpList_Sheet1.Columns.Get(4).Width = 43.0!
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 10000000
        NumberCellType2.MinimumValue = -10000000
        Me.fpList_Sheet1.Columns.Get(5).CellType = NumberCellType2
        Me.fpList_Sheet1.Columns.Get(5).Label = "FindexNo"
        Me.fpList_Sheet1.Columns.Get(5).Width = 57.0!
        Me.fpList_Sheet1.Columns.Get(6).Label = "列見出し"
        Me.fpList_Sheet1.Columns.Get(6).Width = 81.0!
        Me.fpList_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.fpList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuRowInsert, Me.ToolStripSeparator1, Me.mnuRowDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(133, 54)
        '
        'cmnuRowInsert
        '
        Me.cmnuRowInsert.Name = "cmnuRowInsert"
        Me.cmnuRowInsert.Size = New System.Drawing.Size(132, 22)
        Me.cmnuRowInsert.Text = "行の挿入(&I)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(129, 6)
        '
        'mnuRowDelete
        '
        Me.mnuRowDelete.Name = "mnuRowDelete"
        Me.mnuRowDelete.Size = New System.Drawing.Size(132, 22)
        Me.mnuRowDelete.Text = "行の削除(&D)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdApply)
        Me.GroupBox1.Controls.Add(Me.cmdClose)
        Me.GroupBox1.Controls.Add(Me.txtCsvCode)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtRepID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtCsvTitle)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(897, 76)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.Location = New System.Drawing.Point(817, 12)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(68, 23)
        Me.cmdApply.TabIndex = 13
        Me.cmdApply.Text = "登録"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(817, 42)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(68, 24)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'txtCsvCode
        '
        Me.txtCsvCode.Location = New System.Drawing.Point(137, 16)
        Me.txtCsvCode.Name = "txtCsvCode"
        Me.txtCsvCode.Size = New System.Drawing.Size(83, 19)
        Me.txtCsvCode.TabIndex = 89
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(77, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 12)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "出力コード"
        '
        'txtRepID
        '
        Me.txtRepID.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRepID.Enabled = False
        Me.txtRepID.Location = New System.Drawing.Point(33, 16)
        Me.txtRepID.Name = "txtRepID"
        Me.txtRepID.Size = New System.Drawing.Size(28, 19)
        Me.txtRepID.TabIndex = 11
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
        'txtCsvTitle
        '
        Me.txtCsvTitle.Location = New System.Drawing.Point(304, 16)
        Me.txtCsvTitle.Name = "txtCsvTitle"
        Me.txtCsvTitle.Size = New System.Drawing.Size(155, 19)
        Me.txtCsvTitle.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(235, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "出力定義名"
        '
        'cboRepCode
        '
        Me.cboRepCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRepCode.FormattingEnabled = True
        Me.cboRepCode.Location = New System.Drawing.Point(68, 5)
        Me.cboRepCode.Name = "cboRepCode"
        Me.cboRepCode.Size = New System.Drawing.Size(197, 20)
        Me.cboRepCode.TabIndex = 90
        '
        'cmdAttendRep
        '
        Me.cmdAttendRep.Location = New System.Drawing.Point(271, 5)
        Me.cmdAttendRep.Name = "cmdAttendRep"
        Me.cmdAttendRep.Size = New System.Drawing.Size(71, 21)
        Me.cmdAttendRep.TabIndex = 92
        Me.cmdAttendRep.Text = "選択割当"
        Me.cmdAttendRep.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "報告書"
        '
        'fpCSV
        '
        Me.fpCSV.About = "2.5.2012.2005"
        Me.fpCSV.AccessibleDescription = "fpCSV, Sheet1, Row 0, Column 0, "
        Me.fpCSV.BackColor = System.Drawing.SystemColors.Control
        Me.fpCSV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fpCSV.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.fpCSV.Location = New System.Drawing.Point(3, 38)
        Me.fpCSV.Name = "fpCSV"
        Me.fpCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fpCSV.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.fpCSV_Sheet1})
        Me.fpCSV.Size = New System.Drawing.Size(268, 429)
        Me.fpCSV.TabIndex = 5
        TipAppearance2.BackColor = System.Drawing.SystemColors.Info
        TipAppearance2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance2.ForeColor = System.Drawing.SystemColors.InfoText
        Me.fpCSV.TextTipAppearance = TipAppearance2
        Me.fpCSV.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'fpCSV_Sheet1
        '
        Me.fpCSV_Sheet1.Reset()
        Me.fpCSV_Sheet1.SheetName = "Sheet1"
        Me.fpCSV_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '設定処理
        '初期値設定
        Me.fpCSV_Sheet1.ColumnCount = 6
        Me.fpCSV_Sheet1.ColumnHeader.RowCount = 2
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 5
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "出力ファイル定義"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "出力先ファイル定義"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "出力対象"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "No"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "項目名"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "出力対象"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "FindexNo"
        Me.fpCSV_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "FieldName"
        Me.fpCSV_Sheet1.ColumnHeader.Rows.Get(0).Height = 25.0!
        Me.fpCSV_Sheet1.ColumnHeader.Rows.Get(1).Height = 30.0!
        Me.fpCSV_Sheet1.Columns.Get(0).Label = "No"
        Me.fpCSV_Sheet1.Columns.Get(0).Width = 0.0!
        Me.fpCSV_Sheet1.Columns.Get(1).CellType = TextCellType2
        Me.fpCSV_Sheet1.Columns.Get(1).Label = "項目名"
        Me.fpCSV_Sheet1.Columns.Get(1).Width = 141.0!
        Me.fpCSV_Sheet1.Columns.Get(2).CellType = CheckBoxCellType1
        Me.fpCSV_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.fpCSV_Sheet1.Columns.Get(2).Label = "出力対象"
        Me.fpCSV_Sheet1.Columns.Get(2).Visible = False
        Me.fpCSV_Sheet1.Columns.Get(2).Width = 38.0!
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.MaximumValue = 10000000
        NumberCellType3.MinimumValue = -10000000
        Me.fpCSV_Sheet1.Columns.Get(3).CellType = NumberCellType3
        Me.fpCSV_Sheet1.Columns.Get(3).Label = "FindexNo"
        Me.fpCSV_Sheet1.Columns.Get(4).Label = "FieldName"
        Me.fpCSV_Sheet1.Columns.Get(4).Width = 71.0!
        Me.fpCSV_Sheet1.Columns.Get(5).Width = 0.0!
        Me.fpCSV_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.fpCSV_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.89632!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.10368!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 82)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(897, 476)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.fpCSV, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(620, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(274, 470)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdReLoad)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cboCsvList)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(268, 29)
        Me.Panel1.TabIndex = 0
        '
        'cmdReLoad
        '
        Me.cmdReLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReLoad.Location = New System.Drawing.Point(191, 6)
        Me.cmdReLoad.Name = "cmdReLoad"
        Me.cmdReLoad.Size = New System.Drawing.Size(71, 20)
        Me.cmdReLoad.TabIndex = 96
        Me.cmdReLoad.Text = "再表示"
        Me.cmdReLoad.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "表示内容"
        '
        'cboCsvList
        '
        Me.cboCsvList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCsvList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCsvList.FormattingEnabled = True
        Me.cboCsvList.Items.AddRange(New Object() {"0：全て", "1：未設定", "2：設定済"})
        Me.cboCsvList.Location = New System.Drawing.Point(72, 6)
        Me.cboCsvList.Name = "cboCsvList"
        Me.cboCsvList.Size = New System.Drawing.Size(113, 20)
        Me.cboCsvList.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.fpList, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(611, 470)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboRepCode)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.cmdAttendRep)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(605, 29)
        Me.Panel2.TabIndex = 0
        '
        'frmCsvRepAttend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(897, 558)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCsvRepAttend"
        Me.Text = "CSVファイル出力定義"
        CType(Me.fpList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.fpList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.fpCSV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpCSV_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fpList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboRepCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAttendRep As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents txtCsvCode As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtRepID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCsvTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuRowInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRowDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fpCSV As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpCSV_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuOutputSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuOutputReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboCsvList As System.Windows.Forms.ComboBox
    Friend WithEvents cmdReLoad As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuGetField As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
