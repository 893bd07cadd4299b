<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssTotal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.tssDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lstFile = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuChangeSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDelFileList = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDeleteCheckedRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuAttendReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnSelectData = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstTargetFile = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuSelectReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdReload = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdSelect = New System.Windows.Forms.Button()
        Me.cmdAttendTemplate = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboUserID = New System.Windows.Forms.ComboBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdExchange = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lstTranceResult = New System.Windows.Forms.ListView()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mmnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileDataTrance = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewMix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.tlsMasterUser = New System.Windows.Forms.ToolStrip()
        Me.tlsShowFolder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsAttendTemplate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsMasterUserUpDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsShowMix = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsViewManager = New System.Windows.Forms.ToolStripButton()
        Me.tlsMasterUserDelete = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.tlsMasterUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssLabel1, Me.ToolStripStatusLabel1, Me.tssCount, Me.tssTotal, Me.ToolStripProgressBar1, Me.tssDate})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 518)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(532, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssLabel1
        '
        Me.tssLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssLabel1.Name = "tssLabel1"
        Me.tssLabel1.Size = New System.Drawing.Size(13, 17)
        Me.tssLabel1.Text = " "
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(305, 17)
        Me.ToolStripStatusLabel1.Text = "　　                  　　　　　　　　　　　　　　　　　　　　　　　　"
        '
        'tssCount
        '
        Me.tssCount.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssCount.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssCount.Name = "tssCount"
        Me.tssCount.Size = New System.Drawing.Size(21, 17)
        Me.tssCount.Text = "   "
        '
        'tssTotal
        '
        Me.tssTotal.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssTotal.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tssTotal.Name = "tssTotal"
        Me.tssTotal.Size = New System.Drawing.Size(21, 17)
        Me.tssTotal.Text = "   "
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'tssDate
        '
        Me.tssDate.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssDate.Name = "tssDate"
        Me.tssDate.Size = New System.Drawing.Size(25, 17)
        Me.tssDate.Text = "    "
        '
        'txtID
        '
        Me.txtID.AcceptsReturn = True
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtID.Location = New System.Drawing.Point(68, 20)
        Me.txtID.MaxLength = 0
        Me.txtID.Name = "txtID"
        Me.txtID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtID.Size = New System.Drawing.Size(132, 19)
        Me.txtID.TabIndex = 46
        Me.txtID.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(7, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "ユーザID"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "note_close.ico")
        Me.ImageList1.Images.SetKeyName(1, "note_open.ico")
        '
        'lstFile
        '
        Me.lstFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFile.ContextMenuStrip = Me.ContextMenuStrip2
        Me.lstFile.Location = New System.Drawing.Point(3, 3)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.Size = New System.Drawing.Size(506, 159)
        Me.lstFile.TabIndex = 1
        Me.lstFile.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuChangeSelect, Me.ToolStripSeparator7, Me.cmnuDel, Me.ToolStripSeparator9, Me.cmnuAttendReport, Me.ToolStripSeparator1, Me.cmnSelectData})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(169, 110)
        '
        'cmnuChangeSelect
        '
        Me.cmnuChangeSelect.Name = "cmnuChangeSelect"
        Me.cmnuChangeSelect.Size = New System.Drawing.Size(168, 22)
        Me.cmnuChangeSelect.Text = "チェックの切り替え"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(165, 6)
        '
        'cmnuDel
        '
        Me.cmnuDel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuDelFileList, Me.cmnuDeleteCheckedRow})
        Me.cmnuDel.Name = "cmnuDel"
        Me.cmnuDel.Size = New System.Drawing.Size(168, 22)
        Me.cmnuDel.Text = "削除"
        '
        'cmnuDelFileList
        '
        Me.cmnuDelFileList.Name = "cmnuDelFileList"
        Me.cmnuDelFileList.Size = New System.Drawing.Size(220, 22)
        Me.cmnuDelFileList.Text = "一覧から削除（カーソル行対象)"
        Me.cmnuDelFileList.ToolTipText = "反転している行を削除します。"
        '
        'cmnuDeleteCheckedRow
        '
        Me.cmnuDeleteCheckedRow.Name = "cmnuDeleteCheckedRow"
        Me.cmnuDeleteCheckedRow.Size = New System.Drawing.Size(220, 22)
        Me.cmnuDeleteCheckedRow.Text = "選択行を削除(チェックオン対象)"
        Me.cmnuDeleteCheckedRow.ToolTipText = "チェックオンを対象に削除します。"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(165, 6)
        '
        'cmnuAttendReport
        '
        Me.cmnuAttendReport.Name = "cmnuAttendReport"
        Me.cmnuAttendReport.Size = New System.Drawing.Size(168, 22)
        Me.cmnuAttendReport.Text = "手動帳票割当"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(165, 6)
        '
        'cmnSelectData
        '
        Me.cmnSelectData.Name = "cmnSelectData"
        Me.cmnSelectData.Size = New System.Drawing.Size(168, 22)
        Me.cmnSelectData.Text = "カーソル行を選択(&S)"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(532, 469)
        Me.TabControl1.TabIndex = 50
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(524, 444)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Note"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lstTargetFile, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdReload, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(518, 438)
        Me.TableLayoutPanel2.TabIndex = 60
        '
        'lstTargetFile
        '
        Me.lstTargetFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTargetFile.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstTargetFile.Location = New System.Drawing.Point(3, 237)
        Me.lstTargetFile.Name = "lstTargetFile"
        Me.lstTargetFile.Size = New System.Drawing.Size(512, 144)
        Me.lstTargetFile.TabIndex = 6
        Me.lstTargetFile.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSelectReset})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(135, 26)
        '
        'cmnuSelectReset
        '
        Me.cmnuSelectReset.Name = "cmnuSelectReset"
        Me.cmnuSelectReset.Size = New System.Drawing.Size(134, 22)
        Me.cmnuSelectReset.Text = "選択解除(&R)"
        '
        'cmdReload
        '
        Me.cmdReload.Location = New System.Drawing.Point(3, 3)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(82, 23)
        Me.cmdReload.TabIndex = 0
        Me.cmdReload.Text = "再読み込み"
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstFile, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 32)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(512, 199)
        Me.TableLayoutPanel1.TabIndex = 59
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.cmdSelect)
        Me.Panel1.Controls.Add(Me.cmdAttendTemplate)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 168)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(506, 28)
        Me.Panel1.TabIndex = 49
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(405, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(97, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "↑選択解除"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cmdSelect
        '
        Me.cmdSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelect.Enabled = False
        Me.cmdSelect.Location = New System.Drawing.Point(302, 3)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(97, 23)
        Me.cmdSelect.TabIndex = 4
        Me.cmdSelect.Text = "↓チェックを選択"
        Me.cmdSelect.UseVisualStyleBackColor = True
        '
        'cmdAttendTemplate
        '
        Me.cmdAttendTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAttendTemplate.Enabled = False
        Me.cmdAttendTemplate.Location = New System.Drawing.Point(1, 2)
        Me.cmdAttendTemplate.Name = "cmdAttendTemplate"
        Me.cmdAttendTemplate.Size = New System.Drawing.Size(128, 23)
        Me.cmdAttendTemplate.TabIndex = 2
        Me.cmdAttendTemplate.Text = "自動テンプレート割当"
        Me.cmdAttendTemplate.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(135, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "手動テンプレート割当"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.cboUserID)
        Me.GroupBox1.Controls.Add(Me.txtUserName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmdExchange)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 387)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 48)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        '
        'cboUserID
        '
        Me.cboUserID.FormattingEnabled = True
        Me.cboUserID.Location = New System.Drawing.Point(60, 19)
        Me.cboUserID.Name = "cboUserID"
        Me.cboUserID.Size = New System.Drawing.Size(102, 20)
        Me.cboUserID.TabIndex = 7
        '
        'txtUserName
        '
        Me.txtUserName.AcceptsReturn = True
        Me.txtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserName.Location = New System.Drawing.Point(223, 19)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserName.Size = New System.Drawing.Size(132, 19)
        Me.txtUserName.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(170, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "ユーザ名"
        '
        'cmdExchange
        '
        Me.cmdExchange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExchange.Enabled = False
        Me.cmdExchange.Location = New System.Drawing.Point(412, 13)
        Me.cmdExchange.Name = "cmdExchange"
        Me.cmdExchange.Size = New System.Drawing.Size(96, 31)
        Me.cmdExchange.TabIndex = 9
        Me.cmdExchange.Text = "データ変換"
        Me.cmdExchange.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.lstTranceResult)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(496, 444)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "変換結果"
        '
        'lstTranceResult
        '
        Me.lstTranceResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTranceResult.Location = New System.Drawing.Point(0, 0)
        Me.lstTranceResult.Name = "lstTranceResult"
        Me.lstTranceResult.Size = New System.Drawing.Size(496, 412)
        Me.lstTranceResult.TabIndex = 10
        Me.lstTranceResult.UseCompatibleStateImageBehavior = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmnuFile, Me.編集EToolStripMenuItem, Me.mnuView, Me.ツールTToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(532, 24)
        Me.MenuStrip1.TabIndex = 57
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mmnuFile
        '
        Me.mmnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileReload, Me.ToolStripSeparator4, Me.mnuFileDataTrance, Me.ToolStripSeparator5, Me.mnuFileExit})
        Me.mmnuFile.Name = "mmnuFile"
        Me.mmnuFile.Size = New System.Drawing.Size(66, 20)
        Me.mmnuFile.Text = "ファイル(&F)"
        '
        'mnuFileReload
        '
        Me.mnuFileReload.Name = "mnuFileReload"
        Me.mnuFileReload.Size = New System.Drawing.Size(144, 22)
        Me.mnuFileReload.Text = "再読み込み(&R)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(141, 6)
        '
        'mnuFileDataTrance
        '
        Me.mnuFileDataTrance.Name = "mnuFileDataTrance"
        Me.mnuFileDataTrance.Size = New System.Drawing.Size(144, 22)
        Me.mnuFileDataTrance.Text = "データ変換(&E)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(141, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(144, 22)
        Me.mnuFileExit.Text = "終了(&X)"
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditAll, Me.mnuEditReset, Me.mnuEditChange})
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.編集EToolStripMenuItem.Text = "編集(&E)"
        '
        'mnuEditAll
        '
        Me.mnuEditAll.Name = "mnuEditAll"
        Me.mnuEditAll.Size = New System.Drawing.Size(152, 22)
        Me.mnuEditAll.Text = "全てチェック(&A)"
        '
        'mnuEditReset
        '
        Me.mnuEditReset.Name = "mnuEditReset"
        Me.mnuEditReset.Size = New System.Drawing.Size(152, 22)
        Me.mnuEditReset.Text = "チェックの解除(&R)"
        '
        'mnuEditChange
        '
        Me.mnuEditChange.Name = "mnuEditChange"
        Me.mnuEditChange.Size = New System.Drawing.Size(152, 22)
        Me.mnuEditChange.Text = "チェックの切り替え"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewManager, Me.ToolStripSeparator12, Me.mnuViewMix})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(57, 20)
        Me.mnuView.Text = "表示(&V)"
        '
        'mnuViewManager
        '
        Me.mnuViewManager.Image = CType(resources.GetObject("mnuViewManager.Image"), System.Drawing.Image)
        Me.mnuViewManager.Name = "mnuViewManager"
        Me.mnuViewManager.Size = New System.Drawing.Size(191, 22)
        Me.mnuViewManager.Text = "Tegakitous.DB Manager"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(188, 6)
        '
        'mnuViewMix
        '
        Me.mnuViewMix.Image = CType(resources.GetObject("mnuViewMix.Image"), System.Drawing.Image)
        Me.mnuViewMix.Name = "mnuViewMix"
        Me.mnuViewMix.Size = New System.Drawing.Size(191, 22)
        Me.mnuViewMix.Text = "データ結合(&M)"
        '
        'ツールTToolStripMenuItem
        '
        Me.ツールTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsOption})
        Me.ツールTToolStripMenuItem.Name = "ツールTToolStripMenuItem"
        Me.ツールTToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ツールTToolStripMenuItem.Text = "ツール(&T)"
        '
        'mnuToolsOption
        '
        Me.mnuToolsOption.Name = "mnuToolsOption"
        Me.mnuToolsOption.Size = New System.Drawing.Size(129, 22)
        Me.mnuToolsOption.Text = "オプション(&O)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVer, Me.ToolStripSeparator14, Me.mnuHelpDoc})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'mnuVer
        '
        Me.mnuVer.Name = "mnuVer"
        Me.mnuVer.Size = New System.Drawing.Size(155, 22)
        Me.mnuVer.Text = "バージョン情報(V)"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(152, 6)
        '
        'mnuHelpDoc
        '
        Me.mnuHelpDoc.Name = "mnuHelpDoc"
        Me.mnuHelpDoc.Size = New System.Drawing.Size(155, 22)
        Me.mnuHelpDoc.Text = "ヘルプ(&H)"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(532, 469)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(532, 494)
        Me.ToolStripContainer1.TabIndex = 59
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsMasterUser)
        '
        'tlsMasterUser
        '
        Me.tlsMasterUser.AllowMerge = False
        Me.tlsMasterUser.CanOverflow = False
        Me.tlsMasterUser.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsMasterUser.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsMasterUser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsShowFolder, Me.ToolStripSeparator10, Me.tlsAttendTemplate, Me.ToolStripSeparator11, Me.tlsMasterUserUpDate, Me.ToolStripSeparator8, Me.tlsShowMix, Me.ToolStripSeparator15, Me.tlsViewManager, Me.tlsMasterUserDelete})
        Me.tlsMasterUser.Location = New System.Drawing.Point(3, 0)
        Me.tlsMasterUser.Name = "tlsMasterUser"
        Me.tlsMasterUser.Size = New System.Drawing.Size(454, 25)
        Me.tlsMasterUser.TabIndex = 3
        '
        'tlsShowFolder
        '
        Me.tlsShowFolder.Image = CType(resources.GetObject("tlsShowFolder.Image"), System.Drawing.Image)
        Me.tlsShowFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsShowFolder.Name = "tlsShowFolder"
        Me.tlsShowFolder.Size = New System.Drawing.Size(83, 22)
        Me.tlsShowFolder.Text = "再読み込み"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'tlsAttendTemplate
        '
        Me.tlsAttendTemplate.Enabled = False
        Me.tlsAttendTemplate.Image = CType(resources.GetObject("tlsAttendTemplate.Image"), System.Drawing.Image)
        Me.tlsAttendTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsAttendTemplate.Name = "tlsAttendTemplate"
        Me.tlsAttendTemplate.Size = New System.Drawing.Size(127, 22)
        Me.tlsAttendTemplate.Text = "自動テンプレート割当"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'tlsMasterUserUpDate
        '
        Me.tlsMasterUserUpDate.Enabled = False
        Me.tlsMasterUserUpDate.Image = CType(resources.GetObject("tlsMasterUserUpDate.Image"), System.Drawing.Image)
        Me.tlsMasterUserUpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsMasterUserUpDate.Name = "tlsMasterUserUpDate"
        Me.tlsMasterUserUpDate.Size = New System.Drawing.Size(77, 22)
        Me.tlsMasterUserUpDate.Text = "データ変換"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator8.Visible = False
        '
        'tlsShowMix
        '
        Me.tlsShowMix.Image = CType(resources.GetObject("tlsShowMix.Image"), System.Drawing.Image)
        Me.tlsShowMix.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsShowMix.Name = "tlsShowMix"
        Me.tlsShowMix.Size = New System.Drawing.Size(77, 22)
        Me.tlsShowMix.Text = "データ編集"
        Me.tlsShowMix.ToolTipText = "変換データの編集／ファイル出力"
        Me.tlsShowMix.Visible = False
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tlsViewManager
        '
        Me.tlsViewManager.Image = CType(resources.GetObject("tlsViewManager.Image"), System.Drawing.Image)
        Me.tlsViewManager.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsViewManager.Name = "tlsViewManager"
        Me.tlsViewManager.Size = New System.Drawing.Size(146, 22)
        Me.tlsViewManager.Text = "Tegakitous.DB Manager"
        Me.tlsViewManager.ToolTipText = "データ取込"
        '
        'tlsMasterUserDelete
        '
        Me.tlsMasterUserDelete.Image = CType(resources.GetObject("tlsMasterUserDelete.Image"), System.Drawing.Image)
        Me.tlsMasterUserDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsMasterUserDelete.Name = "tlsMasterUserDelete"
        Me.tlsMasterUserDelete.Size = New System.Drawing.Size(49, 22)
        Me.tlsMasterUserDelete.Text = "削除"
        Me.tlsMasterUserDelete.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 540)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "手書きデータ取込み"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.tlsMasterUser.ResumeLayout(False)
        Me.tlsMasterUser.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tssDate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lstFile As System.Windows.Forms.ListView
    Friend WithEvents tssCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdReload As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lstTranceResult As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mmnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExchange As System.Windows.Forms.Button
    Friend WithEvents mnuEditReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuChangeSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileDataTrance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ツールTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsOption As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents txtUserName As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboUserID As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAttendTemplate As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuAttendReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDeleteCheckedRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDelFileList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents tlsMasterUser As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsViewManager As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsShowFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsAttendTemplate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsMasterUserUpDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsMasterUserDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsShowMix As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewMix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstTargetFile As System.Windows.Forms.ListView
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuSelectReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnSelectData As System.Windows.Forms.ToolStripMenuItem

End Class
