<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataAttendToCsv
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataAttendToCsv))
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim TipAppearance2 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdMix = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboCsvTitle = New System.Windows.Forms.ComboBox()
        Me.txtDataUserID = New System.Windows.Forms.TextBox()
        Me.cmdSetRepField = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpDataS = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDataE = New System.Windows.Forms.DateTimePicker()
        Me.lstMix = New System.Windows.Forms.ListView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データ選択SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.データ結合MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolAllOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSelectDataRecNo = New System.Windows.Forms.Button()
        Me.lstRecordNos = New System.Windows.Forms.ListView()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.FpCsvData = New FarPoint.Win.Spread.FpSpread()
        Me.FpCsvData_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.cmdSelectData = New System.Windows.Forms.Button()
        Me.fpData = New FarPoint.Win.Spread.FpSpread()
        Me.fpData_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tlsCsv = New System.Windows.Forms.ToolStrip()
        Me.tlsCsvExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvUpDate = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.FpCsvData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpCsvData_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpData_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlsCsv.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(213, 75)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(401, 300)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(393, 275)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "      "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdMix
        '
        Me.cmdMix.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMix.Location = New System.Drawing.Point(552, 381)
        Me.cmdMix.Name = "cmdMix"
        Me.cmdMix.Size = New System.Drawing.Size(62, 21)
        Me.cmdMix.TabIndex = 2
        Me.cmdMix.Text = "結合⇒"
        Me.cmdMix.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboCsvTitle)
        Me.GroupBox1.Controls.Add(Me.txtDataUserID)
        Me.GroupBox1.Controls.Add(Me.cmdSetRepField)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dtpDataS)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpDataE)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(620, 72)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "出力対象"
        '
        'cboCsvTitle
        '
        Me.cboCsvTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCsvTitle.FormattingEnabled = True
        Me.cboCsvTitle.Location = New System.Drawing.Point(6, 18)
        Me.cboCsvTitle.Name = "cboCsvTitle"
        Me.cboCsvTitle.Size = New System.Drawing.Size(162, 20)
        Me.cboCsvTitle.TabIndex = 1
        '
        'txtDataUserID
        '
        Me.txtDataUserID.Location = New System.Drawing.Point(90, 45)
        Me.txtDataUserID.Name = "txtDataUserID"
        Me.txtDataUserID.Size = New System.Drawing.Size(78, 19)
        Me.txtDataUserID.TabIndex = 6
        '
        'cmdSetRepField
        '
        Me.cmdSetRepField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSetRepField.Location = New System.Drawing.Point(518, 44)
        Me.cmdSetRepField.Name = "cmdSetRepField"
        Me.cmdSetRepField.Size = New System.Drawing.Size(96, 20)
        Me.cmdSetRepField.TabIndex = 12
        Me.cmdSetRepField.Text = "検索"
        Me.cmdSetRepField.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ユーザID"
        '
        'dtpDataS
        '
        Me.dtpDataS.Location = New System.Drawing.Point(207, 19)
        Me.dtpDataS.Name = "dtpDataS"
        Me.dtpDataS.Size = New System.Drawing.Size(115, 19)
        Me.dtpDataS.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(174, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "日付"
        '
        'dtpDataE
        '
        Me.dtpDataE.Location = New System.Drawing.Point(207, 44)
        Me.dtpDataE.Name = "dtpDataE"
        Me.dtpDataE.Size = New System.Drawing.Size(115, 19)
        Me.dtpDataE.TabIndex = 3
        '
        'lstMix
        '
        Me.lstMix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMix.Location = New System.Drawing.Point(6, 408)
        Me.lstMix.Name = "lstMix"
        Me.lstMix.Size = New System.Drawing.Size(608, 81)
        Me.lstMix.TabIndex = 4
        Me.lstMix.UseCompatibleStateImageBehavior = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.編集EToolStripMenuItem, Me.ツールTToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(984, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル出力ToolStripMenuItem, Me.ToolStripSeparator1, Me.mnuFileExit})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'ファイル出力ToolStripMenuItem
        '
        Me.ファイル出力ToolStripMenuItem.Name = "ファイル出力ToolStripMenuItem"
        Me.ファイル出力ToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ファイル出力ToolStripMenuItem.Text = "ファイル出力(&S)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(140, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(143, 22)
        Me.mnuFileExit.Text = "閉じる(&X)"
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.データ選択SToolStripMenuItem, Me.ToolStripSeparator2, Me.データ結合MToolStripMenuItem})
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.編集EToolStripMenuItem.Text = "編集(&E)"
        '
        'データ選択SToolStripMenuItem
        '
        Me.データ選択SToolStripMenuItem.Name = "データ選択SToolStripMenuItem"
        Me.データ選択SToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.データ選択SToolStripMenuItem.Text = "データ選択(&S)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(136, 6)
        '
        'データ結合MToolStripMenuItem
        '
        Me.データ結合MToolStripMenuItem.Name = "データ結合MToolStripMenuItem"
        Me.データ結合MToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.データ結合MToolStripMenuItem.Text = "データ結合(&M)"
        '
        'ツールTToolStripMenuItem
        '
        Me.ツールTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolAllOutput})
        Me.ツールTToolStripMenuItem.Name = "ツールTToolStripMenuItem"
        Me.ツールTToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ツールTToolStripMenuItem.Text = "ツール(&T)"
        '
        'mnuToolAllOutput
        '
        Me.mnuToolAllOutput.Name = "mnuToolAllOutput"
        Me.mnuToolAllOutput.Size = New System.Drawing.Size(162, 22)
        Me.mnuToolAllOutput.Text = "CSV出力項目全て"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(984, 522)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(984, 547)
        Me.ToolStripContainer1.TabIndex = 6
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsCsv)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(354, 64)
        Me.Panel1.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(249, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 19)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "データNG"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Yellow
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(249, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 19)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "データ無し"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(249, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "代入OK"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSelectDataRecNo
        '
        Me.cmdSelectDataRecNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectDataRecNo.Location = New System.Drawing.Point(6, 381)
        Me.cmdSelectDataRecNo.Name = "cmdSelectDataRecNo"
        Me.cmdSelectDataRecNo.Size = New System.Drawing.Size(94, 21)
        Me.cmdSelectDataRecNo.TabIndex = 17
        Me.cmdSelectDataRecNo.Text = "一括選択"
        Me.cmdSelectDataRecNo.UseVisualStyleBackColor = True
        '
        'lstRecordNos
        '
        Me.lstRecordNos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstRecordNos.Location = New System.Drawing.Point(6, 96)
        Me.lstRecordNos.Name = "lstRecordNos"
        Me.lstRecordNos.Size = New System.Drawing.Size(205, 279)
        Me.lstRecordNos.TabIndex = 16
        Me.lstRecordNos.UseCompatibleStateImageBehavior = False
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.Location = New System.Drawing.Point(6, 495)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(94, 21)
        Me.cmdClear.TabIndex = 15
        Me.cmdClear.Text = "初期化"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'FpCsvData
        '
        Me.FpCsvData.About = "2.5.2012.2005"
        Me.FpCsvData.AccessibleDescription = "FpCsvData, Sheet1, Row 0, Column 0, "
        Me.FpCsvData.BackColor = System.Drawing.SystemColors.Control
        Me.FpCsvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FpCsvData.Location = New System.Drawing.Point(3, 73)
        Me.FpCsvData.Name = "FpCsvData"
        Me.FpCsvData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FpCsvData.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpCsvData_Sheet1})
        Me.FpCsvData.Size = New System.Drawing.Size(354, 446)
        Me.FpCsvData.TabIndex = 7
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.FpCsvData.TextTipAppearance = TipAppearance1
        '
        'FpCsvData_Sheet1
        '
        Me.FpCsvData_Sheet1.Reset()
        Me.FpCsvData_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.FpCsvData_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpCsvData_Sheet1.ColumnCount = 1
        Me.FpCsvData_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "出力データ"
        Me.FpCsvData_Sheet1.Columns.Get(0).Label = "出力データ"
        Me.FpCsvData_Sheet1.Columns.Get(0).Width = 198.0!
        Me.FpCsvData_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.FpCsvData_Sheet1.RowHeader.Columns.Get(0).Width = 180.0!
        Me.FpCsvData_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'cmdSelectData
        '
        Me.cmdSelectData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectData.Location = New System.Drawing.Point(213, 381)
        Me.cmdSelectData.Name = "cmdSelectData"
        Me.cmdSelectData.Size = New System.Drawing.Size(94, 21)
        Me.cmdSelectData.TabIndex = 6
        Me.cmdSelectData.Text = "↓データ選択"
        Me.cmdSelectData.UseVisualStyleBackColor = True
        '
        'fpData
        '
        Me.fpData.About = "2.5.2012.2005"
        Me.fpData.AccessibleDescription = "fpData, Sheet1, Row 0, Column 0, "
        Me.fpData.BackColor = System.Drawing.SystemColors.Control
        Me.fpData.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.fpData.Location = New System.Drawing.Point(14, 339)
        Me.fpData.Name = "fpData"
        Me.fpData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fpData.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.fpData_Sheet1})
        Me.fpData.Size = New System.Drawing.Size(261, 110)
        Me.fpData.TabIndex = 5
        TipAppearance2.BackColor = System.Drawing.SystemColors.Info
        TipAppearance2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance2.ForeColor = System.Drawing.SystemColors.InfoText
        Me.fpData.TextTipAppearance = TipAppearance2
        Me.fpData.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.fpData.Visible = False
        '
        'fpData_Sheet1
        '
        Me.fpData_Sheet1.Reset()
        Me.fpData_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.fpData_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.fpData_Sheet1.RowCount = 1
        Me.fpData_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.fpData_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(6, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(204, 18)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "ページグループ（行を選択し「一括選択」）"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlsCsv
        '
        Me.tlsCsv.AllowMerge = False
        Me.tlsCsv.CanOverflow = False
        Me.tlsCsv.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsCsv.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsCsv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsCsvExport, Me.ToolStripSeparator12, Me.tlsCsvFind, Me.ToolStripSeparator13, Me.tlsCsvUpDate})
        Me.tlsCsv.Location = New System.Drawing.Point(3, 0)
        Me.tlsCsv.Name = "tlsCsv"
        Me.tlsCsv.Size = New System.Drawing.Size(220, 25)
        Me.tlsCsv.TabIndex = 7
        '
        'tlsCsvExport
        '
        Me.tlsCsvExport.Image = CType(resources.GetObject("tlsCsvExport.Image"), System.Drawing.Image)
        Me.tlsCsvExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvExport.Name = "tlsCsvExport"
        Me.tlsCsvExport.Size = New System.Drawing.Size(83, 22)
        Me.tlsCsvExport.Text = "ファイル出力"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvFind
        '
        Me.tlsCsvFind.Image = CType(resources.GetObject("tlsCsvFind.Image"), System.Drawing.Image)
        Me.tlsCsvFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvFind.Name = "tlsCsvFind"
        Me.tlsCsvFind.Size = New System.Drawing.Size(49, 22)
        Me.tlsCsvFind.Text = "検索"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvUpDate
        '
        Me.tlsCsvUpDate.Image = CType(resources.GetObject("tlsCsvUpDate.Image"), System.Drawing.Image)
        Me.tlsCsvUpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvUpDate.Name = "tlsCsvUpDate"
        Me.tlsCsvUpDate.Size = New System.Drawing.Size(73, 22)
        Me.tlsCsvUpDate.Text = "詳細情報"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 571)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.fpData)
        Me.SplitContainer1.Size = New System.Drawing.Size(984, 522)
        Me.SplitContainer1.SplitterDistance = 620
        Me.SplitContainer1.TabIndex = 20
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FpCsvData, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.40996!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 86.59004!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(360, 522)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.cmdClear)
        Me.Panel2.Controls.Add(Me.cmdSelectDataRecNo)
        Me.Panel2.Controls.Add(Me.lstMix)
        Me.Panel2.Controls.Add(Me.cmdMix)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.lstRecordNos)
        Me.Panel2.Controls.Add(Me.cmdSelectData)
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(620, 522)
        Me.Panel2.TabIndex = 19
        '
        'frmDataAttendToCsv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 593)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmDataAttendToCsv"
        Me.Text = "変換データ編集（データ結合CSVファイル出力)"
        Me.TabControl1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.FpCsvData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpCsvData_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlsCsv.ResumeLayout(False)
        Me.tlsCsv.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdMix As System.Windows.Forms.Button
    Friend WithEvents txtDataUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDataE As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDataS As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboCsvTitle As System.Windows.Forms.ComboBox
    Friend WithEvents lstMix As System.Windows.Forms.ListView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlsCsv As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsCsvExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsCsvFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ファイル出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データ選択SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents データ結合MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdSetRepField As System.Windows.Forms.Button
    Friend WithEvents fpData As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpData_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents cmdSelectData As System.Windows.Forms.Button
    Friend WithEvents FpCsvData As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpCsvData_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents tlsCsvUpDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdSelectDataRecNo As System.Windows.Forms.Button
    Friend WithEvents lstRecordNos As System.Windows.Forms.ListView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ツールTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolAllOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
