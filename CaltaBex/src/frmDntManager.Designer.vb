Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Partial Class frmDntManager
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDntManager))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstData = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuFileBackupFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picDntView = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.clstKeyColumn = New System.Windows.Forms.CheckedListBox()
        Me.txtDataUserID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDataFindKeyWord = New System.Windows.Forms.TextBox()
        Me.cboDataType = New System.Windows.Forms.ComboBox()
        Me.cmdFindData = New System.Windows.Forms.Button()
        Me.cmdSimpleFind = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDataE = New System.Windows.Forms.DateTimePicker()
        Me.dtpDataS = New System.Windows.Forms.DateTimePicker()
        Me.cboDataTemplate = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.picTemplate = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblRepID = New System.Windows.Forms.Label()
        Me.lblTableName = New System.Windows.Forms.Label()
        Me.lblAtNo = New System.Windows.Forms.Label()
        Me.lblRepName = New System.Windows.Forms.Label()
        Me.lblRepCode = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblPdf = New System.Windows.Forms.Label()
        Me.nudAxisX = New System.Windows.Forms.NumericUpDown()
        Me.nudAxisY = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSize = New System.Windows.Forms.ComboBox()
        Me.optType2 = New System.Windows.Forms.RadioButton()
        Me.optType1 = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblLorralorFile = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblBaseFolder = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lstTemplate = New System.Windows.Forms.ListView()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstUser = New System.Windows.Forms.ListView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboUserDepartment = New System.Windows.Forms.ComboBox()
        Me.txtMasterUserName = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmdUserFind = New System.Windows.Forms.Button()
        Me.txtMasterUserID = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.lstCsv = New System.Windows.Forms.ListView()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmdUpLogFind = New System.Windows.Forms.Button()
        Me.cboUpLogType = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtUpLogUserID = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.dtpUpLogEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpUpLogStart = New System.Windows.Forms.DateTimePicker()
        Me.cboUpLogTemplate = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdSysLogFind = New System.Windows.Forms.Button()
        Me.cboSysLogType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.dtpSysLogEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpSysLogStart = New System.Windows.Forms.DateTimePicker()
        Me.lstLog = New System.Windows.Forms.ListView()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstCsvData = New System.Windows.Forms.ListView()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cmdMix = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileBackupFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlsToolsRepInport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.tlsTemplate = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsTemplateAdd = New System.Windows.Forms.ToolStripButton()
        Me.tlsTemplateUpDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsTemplateDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsTemplatePrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsTemplateViewRatio = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.tlsCsvData = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsCsvDataFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvDataExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvDataUpdate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvDataDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsMasterUser = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsMasterUserFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsMasterUserAdd = New System.Windows.Forms.ToolStripButton()
        Me.tlsMasterUserUpDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsMasterUserDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.tlsData = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsDataFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsExportCsv = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsDataUpDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsDataDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.tlsDataConvine = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsDataViewRatio = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsLog = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsLogFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.tlsCsv = New System.Windows.Forms.ToolStrip()
        Me.tlsLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tlsCsvFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvAdd = New System.Windows.Forms.ToolStripButton()
        Me.tlsCsvUpDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvAttend = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsCsvDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picDntView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.picTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.nudAxisX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAxisY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.tlsTemplate.SuspendLayout()
        Me.tlsCsvData.SuspendLayout()
        Me.tlsMasterUser.SuspendLayout()
        Me.tlsData.SuspendLayout()
        Me.tlsLog.SuspendLayout()
        Me.tlsCsv.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(826, 406)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(818, 381)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "変換データ管理"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.50739!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.49261!))
        Me.TableLayoutPanel2.Controls.Add(Me.lstData, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.33333!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(812, 375)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'lstData
        '
        Me.lstData.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstData.Location = New System.Drawing.Point(201, 3)
        Me.lstData.Name = "lstData"
        Me.lstData.Size = New System.Drawing.Size(608, 369)
        Me.lstData.TabIndex = 0
        Me.lstData.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuFileBackupFolder})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(148, 26)
        '
        'cmnuFileBackupFolder
        '
        Me.cmnuFileBackupFolder.Name = "cmnuFileBackupFolder"
        Me.cmnuFileBackupFolder.Size = New System.Drawing.Size(147, 22)
        Me.cmnuFileBackupFolder.Text = "フォルダを開く(&F)"
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(192, 369)
        Me.Panel3.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.picDntView)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 393)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(175, 99)
        Me.Panel1.TabIndex = 1
        '
        'picDntView
        '
        Me.picDntView.BackColor = System.Drawing.Color.White
        Me.picDntView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picDntView.Location = New System.Drawing.Point(3, 6)
        Me.picDntView.Name = "picDntView"
        Me.picDntView.Size = New System.Drawing.Size(153, 78)
        Me.picDntView.TabIndex = 0
        Me.picDntView.TabStop = False
        Me.picDntView.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox8)
        Me.GroupBox2.Controls.Add(Me.cmdSimpleFind)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.dtpDataE)
        Me.GroupBox2.Controls.Add(Me.dtpDataS)
        Me.GroupBox2.Controls.Add(Me.cboDataTemplate)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 386)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label3)
        Me.GroupBox8.Controls.Add(Me.clstKeyColumn)
        Me.GroupBox8.Controls.Add(Me.txtDataUserID)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.Label4)
        Me.GroupBox8.Controls.Add(Me.txtDataFindKeyWord)
        Me.GroupBox8.Controls.Add(Me.cboDataType)
        Me.GroupBox8.Controls.Add(Me.cmdFindData)
        Me.GroupBox8.ForeColor = System.Drawing.Color.Black
        Me.GroupBox8.Location = New System.Drawing.Point(9, 145)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(140, 227)
        Me.GroupBox8.TabIndex = 14
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "絞り込み検索"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ユーザID"
        '
        'clstKeyColumn
        '
        Me.clstKeyColumn.FormattingEnabled = True
        Me.clstKeyColumn.Location = New System.Drawing.Point(6, 68)
        Me.clstKeyColumn.Name = "clstKeyColumn"
        Me.clstKeyColumn.Size = New System.Drawing.Size(128, 88)
        Me.clstKeyColumn.TabIndex = 12
        '
        'txtDataUserID
        '
        Me.txtDataUserID.Location = New System.Drawing.Point(6, 30)
        Me.txtDataUserID.Name = "txtDataUserID"
        Me.txtDataUserID.Size = New System.Drawing.Size(128, 19)
        Me.txtDataUserID.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 161)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "キーワード"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "データ区分"
        '
        'txtDataFindKeyWord
        '
        Me.txtDataFindKeyWord.Enabled = False
        Me.txtDataFindKeyWord.Location = New System.Drawing.Point(6, 176)
        Me.txtDataFindKeyWord.Name = "txtDataFindKeyWord"
        Me.txtDataFindKeyWord.Size = New System.Drawing.Size(128, 19)
        Me.txtDataFindKeyWord.TabIndex = 10
        '
        'cboDataType
        '
        Me.cboDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataType.FormattingEnabled = True
        Me.cboDataType.Location = New System.Drawing.Point(6, 68)
        Me.cboDataType.Name = "cboDataType"
        Me.cboDataType.Size = New System.Drawing.Size(128, 20)
        Me.cboDataType.TabIndex = 8
        Me.cboDataType.Visible = False
        '
        'cmdFindData
        '
        Me.cmdFindData.Location = New System.Drawing.Point(76, 201)
        Me.cmdFindData.Name = "cmdFindData"
        Me.cmdFindData.Size = New System.Drawing.Size(58, 21)
        Me.cmdFindData.TabIndex = 9
        Me.cmdFindData.Text = "検索"
        Me.cmdFindData.UseVisualStyleBackColor = True
        '
        'cmdSimpleFind
        '
        Me.cmdSimpleFind.Location = New System.Drawing.Point(90, 120)
        Me.cmdSimpleFind.Name = "cmdSimpleFind"
        Me.cmdSimpleFind.Size = New System.Drawing.Size(58, 21)
        Me.cmdSimpleFind.TabIndex = 13
        Me.cmdSimpleFind.Text = "検索"
        Me.cmdSimpleFind.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "日付"
        '
        'dtpDataE
        '
        Me.dtpDataE.Location = New System.Drawing.Point(9, 97)
        Me.dtpDataE.Name = "dtpDataE"
        Me.dtpDataE.Size = New System.Drawing.Size(140, 19)
        Me.dtpDataE.TabIndex = 3
        '
        'dtpDataS
        '
        Me.dtpDataS.Location = New System.Drawing.Point(9, 72)
        Me.dtpDataS.Name = "dtpDataS"
        Me.dtpDataS.Size = New System.Drawing.Size(140, 19)
        Me.dtpDataS.TabIndex = 2
        '
        'cboDataTemplate
        '
        Me.cboDataTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataTemplate.FormattingEnabled = True
        Me.cboDataTemplate.Location = New System.Drawing.Point(9, 31)
        Me.cboDataTemplate.Name = "cboDataTemplate"
        Me.cboDataTemplate.Size = New System.Drawing.Size(140, 20)
        Me.cboDataTemplate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "テンプレート名"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TabControl3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(818, 381)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "マスタ情報管理"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage5)
        Me.TabControl3.Controls.Add(Me.TabPage7)
        Me.TabControl3.Controls.Add(Me.TabPage11)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(3, 3)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(812, 375)
        Me.TabControl3.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(804, 350)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "テンプレート情報"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.0452!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 78.9548!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lstTemplate, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(798, 344)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.TableLayoutPanel4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(170, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(625, 338)
        Me.Panel2.TabIndex = 1
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Panel9, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(625, 338)
        Me.TableLayoutPanel4.TabIndex = 17
        '
        'Panel9
        '
        Me.Panel9.AutoScroll = True
        Me.Panel9.Controls.Add(Me.picTemplate)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(3, 193)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(619, 142)
        Me.Panel9.TabIndex = 3
        '
        'picTemplate
        '
        Me.picTemplate.BackColor = System.Drawing.Color.White
        Me.picTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTemplate.Location = New System.Drawing.Point(4, 3)
        Me.picTemplate.Name = "picTemplate"
        Me.picTemplate.Size = New System.Drawing.Size(285, 234)
        Me.picTemplate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTemplate.TabIndex = 0
        Me.picTemplate.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.Controls.Add(Me.GroupBox3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(619, 184)
        Me.Panel4.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblRepID)
        Me.GroupBox3.Controls.Add(Me.lblTableName)
        Me.GroupBox3.Controls.Add(Me.lblAtNo)
        Me.GroupBox3.Controls.Add(Me.lblRepName)
        Me.GroupBox3.Controls.Add(Me.lblRepCode)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.lblLorralorFile)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.lblDelete)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.lblBaseFolder)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(587, 161)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'lblRepID
        '
        Me.lblRepID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRepID.Location = New System.Drawing.Point(99, 20)
        Me.lblRepID.Name = "lblRepID"
        Me.lblRepID.Size = New System.Drawing.Size(73, 17)
        Me.lblRepID.TabIndex = 96
        '
        'lblTableName
        '
        Me.lblTableName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTableName.Location = New System.Drawing.Point(256, 20)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(236, 17)
        Me.lblTableName.TabIndex = 95
        '
        'lblAtNo
        '
        Me.lblAtNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAtNo.Location = New System.Drawing.Point(493, 40)
        Me.lblAtNo.Name = "lblAtNo"
        Me.lblAtNo.Size = New System.Drawing.Size(73, 17)
        Me.lblAtNo.TabIndex = 94
        '
        'lblRepName
        '
        Me.lblRepName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRepName.Location = New System.Drawing.Point(256, 40)
        Me.lblRepName.Name = "lblRepName"
        Me.lblRepName.Size = New System.Drawing.Size(236, 17)
        Me.lblRepName.TabIndex = 93
        '
        'lblRepCode
        '
        Me.lblRepCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRepCode.Location = New System.Drawing.Point(99, 40)
        Me.lblRepCode.Name = "lblRepCode"
        Me.lblRepCode.Size = New System.Drawing.Size(73, 17)
        Me.lblRepCode.TabIndex = 92
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 12)
        Me.Label7.TabIndex = 91
        Me.Label7.Text = "HCCファイル"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblPdf)
        Me.GroupBox4.Controls.Add(Me.nudAxisX)
        Me.GroupBox4.Controls.Add(Me.nudAxisY)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.cboSize)
        Me.GroupBox4.Controls.Add(Me.optType2)
        Me.GroupBox4.Controls.Add(Me.optType1)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 111)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(302, 44)
        Me.GroupBox4.TabIndex = 77
        Me.GroupBox4.TabStop = False
        '
        'lblPdf
        '
        Me.lblPdf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPdf.Location = New System.Drawing.Point(79, -5)
        Me.lblPdf.Name = "lblPdf"
        Me.lblPdf.Size = New System.Drawing.Size(460, 17)
        Me.lblPdf.TabIndex = 92
        Me.lblPdf.Visible = False
        '
        'nudAxisX
        '
        Me.nudAxisX.Enabled = False
        Me.nudAxisX.Location = New System.Drawing.Point(345, 16)
        Me.nudAxisX.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudAxisX.Name = "nudAxisX"
        Me.nudAxisX.Size = New System.Drawing.Size(49, 19)
        Me.nudAxisX.TabIndex = 86
        Me.nudAxisX.Visible = False
        '
        'nudAxisY
        '
        Me.nudAxisY.Enabled = False
        Me.nudAxisY.Location = New System.Drawing.Point(416, 16)
        Me.nudAxisY.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudAxisY.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudAxisY.Name = "nudAxisY"
        Me.nudAxisY.Size = New System.Drawing.Size(49, 19)
        Me.nudAxisY.TabIndex = 87
        Me.nudAxisY.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(299, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 78
        Me.Label14.Text = "補正"
        Me.Label14.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(153, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 77
        Me.Label13.Text = "用紙方向"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 12)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "用紙サイズ"
        '
        'cboSize
        '
        Me.cboSize.Enabled = False
        Me.cboSize.FormattingEnabled = True
        Me.cboSize.Items.AddRange(New Object() {"0:A5", "1:A4"})
        Me.cboSize.Location = New System.Drawing.Point(73, 15)
        Me.cboSize.Name = "cboSize"
        Me.cboSize.Size = New System.Drawing.Size(64, 20)
        Me.cboSize.TabIndex = 62
        '
        'optType2
        '
        Me.optType2.AutoSize = True
        Me.optType2.Enabled = False
        Me.optType2.Location = New System.Drawing.Point(252, 16)
        Me.optType2.Name = "optType2"
        Me.optType2.Size = New System.Drawing.Size(35, 16)
        Me.optType2.TabIndex = 64
        Me.optType2.TabStop = True
        Me.optType2.Text = "縦"
        Me.optType2.UseVisualStyleBackColor = True
        '
        'optType1
        '
        Me.optType1.AutoSize = True
        Me.optType1.Enabled = False
        Me.optType1.Location = New System.Drawing.Point(212, 16)
        Me.optType1.Name = "optType1"
        Me.optType1.Size = New System.Drawing.Size(35, 16)
        Me.optType1.TabIndex = 63
        Me.optType1.TabStop = True
        Me.optType1.Text = "横"
        Me.optType1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(334, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 73
        Me.Label10.Text = "X"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(400, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 12)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "Y"
        Me.Label11.Visible = False
        '
        'lblLorralorFile
        '
        Me.lblLorralorFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLorralorFile.Location = New System.Drawing.Point(99, 82)
        Me.lblLorralorFile.Name = "lblLorralorFile"
        Me.lblLorralorFile.Size = New System.Drawing.Size(467, 17)
        Me.lblLorralorFile.TabIndex = 90
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 12)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "テンプレートコード"
        '
        'lblDelete
        '
        Me.lblDelete.AutoSize = True
        Me.lblDelete.Location = New System.Drawing.Point(801, 13)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(11, 12)
        Me.lblDelete.TabIndex = 82
        Me.lblDelete.Text = "*"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 12)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "基本フォルダ名"
        '
        'lblBaseFolder
        '
        Me.lblBaseFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBaseFolder.Location = New System.Drawing.Point(99, 60)
        Me.lblBaseFolder.Name = "lblBaseFolder"
        Me.lblBaseFolder.Size = New System.Drawing.Size(467, 17)
        Me.lblBaseFolder.TabIndex = 71
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 12)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "テンプレートID"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(180, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 12)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "テンプレート名"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(180, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 12)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "テーブル名"
        '
        'lstTemplate
        '
        Me.lstTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTemplate.Location = New System.Drawing.Point(3, 3)
        Me.lstTemplate.Name = "lstTemplate"
        Me.lstTemplate.Size = New System.Drawing.Size(161, 338)
        Me.lstTemplate.TabIndex = 2
        Me.lstTemplate.UseCompatibleStateImageBehavior = False
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.TableLayoutPanel7)
        Me.TabPage7.Location = New System.Drawing.Point(4, 21)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(804, 350)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "ユーザ情報"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.70386!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 82.29613!))
        Me.TableLayoutPanel7.Controls.Add(Me.lstUser, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Panel5, 0, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(798, 344)
        Me.TableLayoutPanel7.TabIndex = 0
        '
        'lstUser
        '
        Me.lstUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUser.Location = New System.Drawing.Point(144, 3)
        Me.lstUser.Name = "lstUser"
        Me.lstUser.Size = New System.Drawing.Size(651, 338)
        Me.lstUser.TabIndex = 5
        Me.lstUser.UseCompatibleStateImageBehavior = False
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.Controls.Add(Me.GroupBox5)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(135, 338)
        Me.Panel5.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.cboUserDepartment)
        Me.GroupBox5.Controls.Add(Me.txtMasterUserName)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.cmdUserFind)
        Me.GroupBox5.Controls.Add(Me.txtMasterUserID)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(152, 186)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 94)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 12)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "所属"
        '
        'cboUserDepartment
        '
        Me.cboUserDepartment.FormattingEnabled = True
        Me.cboUserDepartment.Location = New System.Drawing.Point(7, 111)
        Me.cboUserDepartment.Name = "cboUserDepartment"
        Me.cboUserDepartment.Size = New System.Drawing.Size(137, 20)
        Me.cboUserDepartment.TabIndex = 12
        '
        'txtMasterUserName
        '
        Me.txtMasterUserName.Location = New System.Drawing.Point(6, 70)
        Me.txtMasterUserName.Name = "txtMasterUserName"
        Me.txtMasterUserName.Size = New System.Drawing.Size(139, 19)
        Me.txtMasterUserName.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 53)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(29, 12)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "氏名"
        '
        'cmdUserFind
        '
        Me.cmdUserFind.Location = New System.Drawing.Point(87, 145)
        Me.cmdUserFind.Name = "cmdUserFind"
        Me.cmdUserFind.Size = New System.Drawing.Size(58, 21)
        Me.cmdUserFind.TabIndex = 9
        Me.cmdUserFind.Text = "検索"
        Me.cmdUserFind.UseVisualStyleBackColor = True
        '
        'txtMasterUserID
        '
        Me.txtMasterUserID.Location = New System.Drawing.Point(6, 31)
        Me.txtMasterUserID.Name = "txtMasterUserID"
        Me.txtMasterUserID.Size = New System.Drawing.Size(139, 19)
        Me.txtMasterUserID.TabIndex = 6
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(46, 12)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "ユーザID"
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.lstCsv)
        Me.TabPage11.Location = New System.Drawing.Point(4, 21)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(804, 350)
        Me.TabPage11.TabIndex = 2
        Me.TabPage11.Text = "ファイル出力定義"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'lstCsv
        '
        Me.lstCsv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCsv.Location = New System.Drawing.Point(0, 0)
        Me.lstCsv.Name = "lstCsv"
        Me.lstCsv.Size = New System.Drawing.Size(804, 350)
        Me.lstCsv.TabIndex = 0
        Me.lstCsv.UseCompatibleStateImageBehavior = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.TableLayoutPanel8)
        Me.TabPage8.Location = New System.Drawing.Point(4, 21)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(818, 381)
        Me.TabPage8.TabIndex = 3
        Me.TabPage8.Text = "ログ管理"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.76744!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.23256!))
        Me.TableLayoutPanel8.Controls.Add(Me.Panel6, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.lstLog, 1, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(812, 375)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.AutoScroll = True
        Me.Panel6.Controls.Add(Me.TabControl2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(154, 369)
        Me.Panel6.TabIndex = 5
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(154, 369)
        Me.TabControl2.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(146, 344)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "アップロードログ"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.AutoScroll = True
        Me.Panel7.Controls.Add(Me.GroupBox6)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(140, 338)
        Me.Panel7.TabIndex = 3
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cmdUpLogFind)
        Me.GroupBox6.Controls.Add(Me.cboUpLogType)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.txtUpLogUserID)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.dtpUpLogEnd)
        Me.GroupBox6.Controls.Add(Me.dtpUpLogStart)
        Me.GroupBox6.Controls.Add(Me.cboUpLogTemplate)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(160, 262)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'cmdUpLogFind
        '
        Me.cmdUpLogFind.Location = New System.Drawing.Point(91, 231)
        Me.cmdUpLogFind.Name = "cmdUpLogFind"
        Me.cmdUpLogFind.Size = New System.Drawing.Size(58, 21)
        Me.cmdUpLogFind.TabIndex = 9
        Me.cmdUpLogFind.Text = "検索"
        Me.cmdUpLogFind.UseVisualStyleBackColor = True
        '
        'cboUpLogType
        '
        Me.cboUpLogType.FormattingEnabled = True
        Me.cboUpLogType.Location = New System.Drawing.Point(9, 196)
        Me.cboUpLogType.Name = "cboUpLogType"
        Me.cboUpLogType.Size = New System.Drawing.Size(140, 20)
        Me.cboUpLogType.TabIndex = 8
        Me.cboUpLogType.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(9, 179)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 12)
        Me.Label25.TabIndex = 7
        Me.Label25.Text = "ログ区分"
        Me.Label25.Visible = False
        '
        'txtUpLogUserID
        '
        Me.txtUpLogUserID.Location = New System.Drawing.Point(9, 155)
        Me.txtUpLogUserID.Name = "txtUpLogUserID"
        Me.txtUpLogUserID.Size = New System.Drawing.Size(139, 19)
        Me.txtUpLogUserID.TabIndex = 6
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(9, 138)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 12)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "ユーザID"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 66)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(29, 12)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "日付"
        '
        'dtpUpLogEnd
        '
        Me.dtpUpLogEnd.Location = New System.Drawing.Point(9, 106)
        Me.dtpUpLogEnd.Name = "dtpUpLogEnd"
        Me.dtpUpLogEnd.Size = New System.Drawing.Size(140, 19)
        Me.dtpUpLogEnd.TabIndex = 3
        '
        'dtpUpLogStart
        '
        Me.dtpUpLogStart.Location = New System.Drawing.Point(9, 81)
        Me.dtpUpLogStart.Name = "dtpUpLogStart"
        Me.dtpUpLogStart.Size = New System.Drawing.Size(140, 19)
        Me.dtpUpLogStart.TabIndex = 2
        '
        'cboUpLogTemplate
        '
        Me.cboUpLogTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpLogTemplate.FormattingEnabled = True
        Me.cboUpLogTemplate.Location = New System.Drawing.Point(9, 35)
        Me.cboUpLogTemplate.Name = "cboUpLogTemplate"
        Me.cboUpLogTemplate.Size = New System.Drawing.Size(140, 20)
        Me.cboUpLogTemplate.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(9, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(71, 12)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "テンプレート名"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel8)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(146, 344)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "システムログ"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.AutoScroll = True
        Me.Panel8.Controls.Add(Me.GroupBox1)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(140, 338)
        Me.Panel8.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSysLogFind)
        Me.GroupBox1.Controls.Add(Me.cboSysLogType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.dtpSysLogEnd)
        Me.GroupBox1.Controls.Add(Me.dtpSysLogStart)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 163)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'cmdSysLogFind
        '
        Me.cmdSysLogFind.Location = New System.Drawing.Point(96, 132)
        Me.cmdSysLogFind.Name = "cmdSysLogFind"
        Me.cmdSysLogFind.Size = New System.Drawing.Size(58, 21)
        Me.cmdSysLogFind.TabIndex = 9
        Me.cmdSysLogFind.Text = "検索"
        Me.cmdSysLogFind.UseVisualStyleBackColor = True
        '
        'cboSysLogType
        '
        Me.cboSysLogType.FormattingEnabled = True
        Me.cboSysLogType.Location = New System.Drawing.Point(6, 97)
        Me.cboSysLogType.Name = "cboSysLogType"
        Me.cboSysLogType.Size = New System.Drawing.Size(140, 20)
        Me.cboSysLogType.TabIndex = 8
        Me.cboSysLogType.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "ログ区分"
        Me.Label5.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "日付"
        '
        'dtpSysLogEnd
        '
        Me.dtpSysLogEnd.Location = New System.Drawing.Point(6, 55)
        Me.dtpSysLogEnd.Name = "dtpSysLogEnd"
        Me.dtpSysLogEnd.Size = New System.Drawing.Size(140, 19)
        Me.dtpSysLogEnd.TabIndex = 3
        '
        'dtpSysLogStart
        '
        Me.dtpSysLogStart.Location = New System.Drawing.Point(6, 30)
        Me.dtpSysLogStart.Name = "dtpSysLogStart"
        Me.dtpSysLogStart.Size = New System.Drawing.Size(140, 19)
        Me.dtpSysLogStart.TabIndex = 2
        '
        'lstLog
        '
        Me.lstLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLog.Location = New System.Drawing.Point(163, 3)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(646, 369)
        Me.lstLog.TabIndex = 6
        Me.lstLog.UseCompatibleStateImageBehavior = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 21)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(818, 381)
        Me.TabPage6.TabIndex = 4
        Me.TabPage6.Text = "ファイル出力管理"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.41379!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 77.5862!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstCsvData, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel10, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(812, 375)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'lstCsvData
        '
        Me.lstCsvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCsvData.Location = New System.Drawing.Point(185, 3)
        Me.lstCsvData.Name = "lstCsvData"
        Me.lstCsvData.Size = New System.Drawing.Size(624, 369)
        Me.lstCsvData.TabIndex = 0
        Me.lstCsvData.UseCompatibleStateImageBehavior = False
        '
        'Panel10
        '
        Me.Panel10.AutoScroll = True
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Controls.Add(Me.GroupBox7)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(3, 3)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(176, 369)
        Me.Panel10.TabIndex = 4
        '
        'Panel11
        '
        Me.Panel11.AutoScroll = True
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel11.Location = New System.Drawing.Point(0, 270)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(176, 99)
        Me.Panel11.TabIndex = 1
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cmdMix)
        Me.GroupBox7.Controls.Add(Me.Label15)
        Me.GroupBox7.Controls.Add(Me.TextBox1)
        Me.GroupBox7.Controls.Add(Me.Button1)
        Me.GroupBox7.Controls.Add(Me.ComboBox1)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.Label29)
        Me.GroupBox7.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox7.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox7.Controls.Add(Me.ComboBox2)
        Me.GroupBox7.Controls.Add(Me.Label30)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 7)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(160, 262)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        '
        'cmdMix
        '
        Me.cmdMix.Location = New System.Drawing.Point(11, 225)
        Me.cmdMix.Name = "cmdMix"
        Me.cmdMix.Size = New System.Drawing.Size(58, 21)
        Me.cmdMix.TabIndex = 12
        Me.cmdMix.Text = "結合"
        Me.cmdMix.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 173)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "キーワード"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(9, 188)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(140, 19)
        Me.TextBox1.TabIndex = 10
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(91, 225)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 21)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "検索"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(9, 148)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(140, 20)
        Me.ComboBox1.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 131)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 12)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "データ区分"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(9, 66)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 12)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "日付"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(9, 106)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(140, 19)
        Me.DateTimePicker1.TabIndex = 3
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(9, 81)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(140, 19)
        Me.DateTimePicker2.TabIndex = 2
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(9, 35)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(140, 20)
        Me.ComboBox2.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(9, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(75, 12)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "ファイル出力名"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ツールTToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(826, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileBackupFolder, Me.ToolStripSeparator7, Me.mnuFileExit})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'mnuFileBackupFolder
        '
        Me.mnuFileBackupFolder.Name = "mnuFileBackupFolder"
        Me.mnuFileBackupFolder.Size = New System.Drawing.Size(195, 22)
        Me.mnuFileBackupFolder.Text = "バックアップフォルダ表示(&B)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(192, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(195, 22)
        Me.mnuFileExit.Text = "閉じる(&X)"
        '
        'ツールTToolStripMenuItem
        '
        Me.ツールTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsToolsRepInport, Me.ToolStripSeparator14, Me.mnuToolOption})
        Me.ツールTToolStripMenuItem.Name = "ツールTToolStripMenuItem"
        Me.ツールTToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ツールTToolStripMenuItem.Text = "ツール(&T)"
        '
        'tlsToolsRepInport
        '
        Me.tlsToolsRepInport.Name = "tlsToolsRepInport"
        Me.tlsToolsRepInport.Size = New System.Drawing.Size(232, 22)
        Me.tlsToolsRepInport.Text = "テンプレート定義追加パック導入(&I)"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(229, 6)
        '
        'mnuToolOption
        '
        Me.mnuToolOption.Name = "mnuToolOption"
        Me.mnuToolOption.Size = New System.Drawing.Size(232, 22)
        Me.mnuToolOption.Text = "オプション(&O)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpVer})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'mnuHelpVer
        '
        Me.mnuHelpVer.Name = "mnuHelpVer"
        Me.mnuHelpVer.Size = New System.Drawing.Size(155, 22)
        Me.mnuHelpVer.Text = "バージョン情報(&V)"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 580)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(826, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(826, 406)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(826, 556)
        Me.ToolStripContainer1.TabIndex = 4
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsTemplate)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsCsvData)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsMasterUser)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsData)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsLog)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tlsCsv)
        '
        'tlsTemplate
        '
        Me.tlsTemplate.AllowMerge = False
        Me.tlsTemplate.CanOverflow = False
        Me.tlsTemplate.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsTemplate.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsTemplate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel1, Me.tlsTemplateAdd, Me.tlsTemplateUpDate, Me.ToolStripSeparator22, Me.tlsTemplateDelete, Me.ToolStripSeparator2, Me.tlsTemplatePrint, Me.ToolStripSeparator8, Me.ToolStripLabel1, Me.tlsTemplateViewRatio, Me.ToolStripSeparator4, Me.ToolStripButton3})
        Me.tlsTemplate.Location = New System.Drawing.Point(3, 0)
        Me.tlsTemplate.Name = "tlsTemplate"
        Me.tlsTemplate.Size = New System.Drawing.Size(704, 25)
        Me.tlsTemplate.TabIndex = 4
        '
        'tlsLabel1
        '
        Me.tlsLabel1.Name = "tlsLabel1"
        Me.tlsLabel1.Size = New System.Drawing.Size(151, 22)
        Me.tlsLabel1.Text = "【マスタ管理：テンプレート定義】"
        '
        'tlsTemplateAdd
        '
        Me.tlsTemplateAdd.Image = CType(resources.GetObject("tlsTemplateAdd.Image"), System.Drawing.Image)
        Me.tlsTemplateAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsTemplateAdd.Name = "tlsTemplateAdd"
        Me.tlsTemplateAdd.Size = New System.Drawing.Size(73, 22)
        Me.tlsTemplateAdd.Text = "新規登録"
        '
        'tlsTemplateUpDate
        '
        Me.tlsTemplateUpDate.Image = CType(resources.GetObject("tlsTemplateUpDate.Image"), System.Drawing.Image)
        Me.tlsTemplateUpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsTemplateUpDate.Name = "tlsTemplateUpDate"
        Me.tlsTemplateUpDate.Size = New System.Drawing.Size(82, 22)
        Me.tlsTemplateUpDate.Text = "詳細を確認"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'tlsTemplateDelete
        '
        Me.tlsTemplateDelete.Image = CType(resources.GetObject("tlsTemplateDelete.Image"), System.Drawing.Image)
        Me.tlsTemplateDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsTemplateDelete.Name = "tlsTemplateDelete"
        Me.tlsTemplateDelete.Size = New System.Drawing.Size(49, 22)
        Me.tlsTemplateDelete.Text = "削除"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tlsTemplatePrint
        '
        Me.tlsTemplatePrint.Image = CType(resources.GetObject("tlsTemplatePrint.Image"), System.Drawing.Image)
        Me.tlsTemplatePrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsTemplatePrint.Name = "tlsTemplatePrint"
        Me.tlsTemplatePrint.Size = New System.Drawing.Size(123, 22)
        Me.tlsTemplatePrint.Text = "テンプレートプレビュー"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripLabel1.Text = "テンプレート倍率"
        '
        'tlsTemplateViewRatio
        '
        Me.tlsTemplateViewRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tlsTemplateViewRatio.Items.AddRange(New Object() {"25", "50", "100", "150", "200", "400"})
        Me.tlsTemplateViewRatio.Name = "tlsTemplateViewRatio"
        Me.tlsTemplateViewRatio.Size = New System.Drawing.Size(75, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripButton3.Text = "閉じる"
        '
        'tlsCsvData
        '
        Me.tlsCsvData.AllowMerge = False
        Me.tlsCsvData.CanOverflow = False
        Me.tlsCsvData.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsCsvData.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsCsvData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel3, Me.tlsCsvDataFind, Me.ToolStripSeparator15, Me.tlsCsvDataExport, Me.ToolStripSeparator16, Me.tlsCsvDataUpdate, Me.ToolStripSeparator21, Me.tlsCsvDataDelete, Me.ToolStripButton11, Me.ToolStripSeparator17})
        Me.tlsCsvData.Location = New System.Drawing.Point(3, 25)
        Me.tlsCsvData.Name = "tlsCsvData"
        Me.tlsCsvData.Size = New System.Drawing.Size(393, 25)
        Me.tlsCsvData.TabIndex = 7
        '
        'tlsLabel3
        '
        Me.tlsLabel3.Name = "tlsLabel3"
        Me.tlsLabel3.Size = New System.Drawing.Size(64, 22)
        Me.tlsLabel3.Text = "【CSV出力】"
        '
        'tlsCsvDataFind
        '
        Me.tlsCsvDataFind.Image = CType(resources.GetObject("tlsCsvDataFind.Image"), System.Drawing.Image)
        Me.tlsCsvDataFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvDataFind.Name = "tlsCsvDataFind"
        Me.tlsCsvDataFind.Size = New System.Drawing.Size(49, 22)
        Me.tlsCsvDataFind.Text = "検索"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvDataExport
        '
        Me.tlsCsvDataExport.Image = CType(resources.GetObject("tlsCsvDataExport.Image"), System.Drawing.Image)
        Me.tlsCsvDataExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvDataExport.Name = "tlsCsvDataExport"
        Me.tlsCsvDataExport.Size = New System.Drawing.Size(83, 22)
        Me.tlsCsvDataExport.Text = "ファイル出力"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvDataUpdate
        '
        Me.tlsCsvDataUpdate.Image = CType(resources.GetObject("tlsCsvDataUpdate.Image"), System.Drawing.Image)
        Me.tlsCsvDataUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvDataUpdate.Name = "tlsCsvDataUpdate"
        Me.tlsCsvDataUpdate.Size = New System.Drawing.Size(82, 22)
        Me.tlsCsvDataUpdate.Text = "詳細を確認"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvDataDelete
        '
        Me.tlsCsvDataDelete.Image = CType(resources.GetObject("tlsCsvDataDelete.Image"), System.Drawing.Image)
        Me.tlsCsvDataDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvDataDelete.Name = "tlsCsvDataDelete"
        Me.tlsCsvDataDelete.Size = New System.Drawing.Size(49, 22)
        Me.tlsCsvDataDelete.Text = "削除"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripButton11.Text = "閉じる"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'tlsMasterUser
        '
        Me.tlsMasterUser.AllowMerge = False
        Me.tlsMasterUser.CanOverflow = False
        Me.tlsMasterUser.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsMasterUser.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsMasterUser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel4, Me.tlsMasterUserFind, Me.ToolStripSeparator1, Me.tlsMasterUserAdd, Me.tlsMasterUserUpDate, Me.ToolStripSeparator23, Me.tlsMasterUserDelete, Me.ToolStripSeparator6, Me.ToolStripButton5})
        Me.tlsMasterUser.Location = New System.Drawing.Point(3, 50)
        Me.tlsMasterUser.Name = "tlsMasterUser"
        Me.tlsMasterUser.Size = New System.Drawing.Size(440, 25)
        Me.tlsMasterUser.TabIndex = 2
        '
        'tlsLabel4
        '
        Me.tlsLabel4.Name = "tlsLabel4"
        Me.tlsLabel4.Size = New System.Drawing.Size(127, 22)
        Me.tlsLabel4.Text = "【マスタ管理：ユーザ情報】"
        '
        'tlsMasterUserFind
        '
        Me.tlsMasterUserFind.Image = CType(resources.GetObject("tlsMasterUserFind.Image"), System.Drawing.Image)
        Me.tlsMasterUserFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsMasterUserFind.Name = "tlsMasterUserFind"
        Me.tlsMasterUserFind.Size = New System.Drawing.Size(49, 22)
        Me.tlsMasterUserFind.Text = "検索"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tlsMasterUserAdd
        '
        Me.tlsMasterUserAdd.Image = CType(resources.GetObject("tlsMasterUserAdd.Image"), System.Drawing.Image)
        Me.tlsMasterUserAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsMasterUserAdd.Name = "tlsMasterUserAdd"
        Me.tlsMasterUserAdd.Size = New System.Drawing.Size(73, 22)
        Me.tlsMasterUserAdd.Text = "新規登録"
        '
        'tlsMasterUserUpDate
        '
        Me.tlsMasterUserUpDate.Image = CType(resources.GetObject("tlsMasterUserUpDate.Image"), System.Drawing.Image)
        Me.tlsMasterUserUpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsMasterUserUpDate.Name = "tlsMasterUserUpDate"
        Me.tlsMasterUserUpDate.Size = New System.Drawing.Size(82, 22)
        Me.tlsMasterUserUpDate.Text = "詳細を確認"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'tlsMasterUserDelete
        '
        Me.tlsMasterUserDelete.Image = CType(resources.GetObject("tlsMasterUserDelete.Image"), System.Drawing.Image)
        Me.tlsMasterUserDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsMasterUserDelete.Name = "tlsMasterUserDelete"
        Me.tlsMasterUserDelete.Size = New System.Drawing.Size(49, 22)
        Me.tlsMasterUserDelete.Text = "削除"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripButton5.Text = "閉じる"
        Me.ToolStripButton5.ToolTipText = "閉じる"
        '
        'tlsData
        '
        Me.tlsData.AllowMerge = False
        Me.tlsData.CanOverflow = False
        Me.tlsData.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsData.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel6, Me.tlsDataFind, Me.ToolStripSeparator5, Me.tlsExportCsv, Me.ToolStripSeparator3, Me.tlsDataUpDate, Me.ToolStripSeparator19, Me.tlsDataDelete, Me.ToolStripSeparator9, Me.ToolStripButton4, Me.tlsDataConvine, Me.ToolStripSeparator20, Me.ToolStripButton1, Me.tlsDataViewRatio, Me.ToolStripLabel2, Me.ToolStripSeparator10})
        Me.tlsData.Location = New System.Drawing.Point(3, 75)
        Me.tlsData.Name = "tlsData"
        Me.tlsData.Size = New System.Drawing.Size(606, 25)
        Me.tlsData.TabIndex = 5
        '
        'tlsLabel6
        '
        Me.tlsLabel6.Name = "tlsLabel6"
        Me.tlsLabel6.Size = New System.Drawing.Size(163, 22)
        Me.tlsLabel6.Text = "【変換データ管理：報告書データ】"
        '
        'tlsDataFind
        '
        Me.tlsDataFind.Image = CType(resources.GetObject("tlsDataFind.Image"), System.Drawing.Image)
        Me.tlsDataFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsDataFind.Name = "tlsDataFind"
        Me.tlsDataFind.Size = New System.Drawing.Size(49, 22)
        Me.tlsDataFind.Text = "検索"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tlsExportCsv
        '
        Me.tlsExportCsv.Image = CType(resources.GetObject("tlsExportCsv.Image"), System.Drawing.Image)
        Me.tlsExportCsv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsExportCsv.Name = "tlsExportCsv"
        Me.tlsExportCsv.Size = New System.Drawing.Size(83, 22)
        Me.tlsExportCsv.Text = "ファイル出力"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tlsDataUpDate
        '
        Me.tlsDataUpDate.Image = CType(resources.GetObject("tlsDataUpDate.Image"), System.Drawing.Image)
        Me.tlsDataUpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsDataUpDate.Name = "tlsDataUpDate"
        Me.tlsDataUpDate.Size = New System.Drawing.Size(82, 22)
        Me.tlsDataUpDate.Text = "詳細を確認"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'tlsDataDelete
        '
        Me.tlsDataDelete.Image = CType(resources.GetObject("tlsDataDelete.Image"), System.Drawing.Image)
        Me.tlsDataDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsDataDelete.Name = "tlsDataDelete"
        Me.tlsDataDelete.Size = New System.Drawing.Size(49, 22)
        Me.tlsDataDelete.Text = "削除"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripButton4.Text = "閉じる"
        '
        'tlsDataConvine
        '
        Me.tlsDataConvine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlsDataConvine.Image = CType(resources.GetObject("tlsDataConvine.Image"), System.Drawing.Image)
        Me.tlsDataConvine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsDataConvine.Name = "tlsDataConvine"
        Me.tlsDataConvine.Size = New System.Drawing.Size(89, 22)
        Me.tlsDataConvine.Text = "データ結合をする"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(64, 22)
        Me.ToolStripButton1.Text = "ビューア倍率"
        Me.ToolStripButton1.Visible = False
        '
        'tlsDataViewRatio
        '
        Me.tlsDataViewRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tlsDataViewRatio.Items.AddRange(New Object() {"25", "50", "100", "150", "200", "400"})
        Me.tlsDataViewRatio.Name = "tlsDataViewRatio"
        Me.tlsDataViewRatio.Size = New System.Drawing.Size(75, 25)
        Me.tlsDataViewRatio.Visible = False
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel2.Text = "　"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'tlsLog
        '
        Me.tlsLog.AllowMerge = False
        Me.tlsLog.CanOverflow = False
        Me.tlsLog.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsLog.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel5, Me.tlsLogFind, Me.ToolStripSeparator18, Me.ToolStripButton6})
        Me.tlsLog.Location = New System.Drawing.Point(3, 100)
        Me.tlsLog.Name = "tlsLog"
        Me.tlsLog.Size = New System.Drawing.Size(156, 25)
        Me.tlsLog.TabIndex = 3
        '
        'tlsLabel5
        '
        Me.tlsLabel5.Name = "tlsLabel5"
        Me.tlsLabel5.Size = New System.Drawing.Size(59, 22)
        Me.tlsLabel5.Text = "【ログ管理】"
        '
        'tlsLogFind
        '
        Me.tlsLogFind.Image = CType(resources.GetObject("tlsLogFind.Image"), System.Drawing.Image)
        Me.tlsLogFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsLogFind.Name = "tlsLogFind"
        Me.tlsLogFind.Size = New System.Drawing.Size(49, 22)
        Me.tlsLogFind.Text = "検索"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripButton6.Text = "閉じる"
        Me.ToolStripButton6.ToolTipText = "閉じる"
        '
        'tlsCsv
        '
        Me.tlsCsv.AllowMerge = False
        Me.tlsCsv.CanOverflow = False
        Me.tlsCsv.Dock = System.Windows.Forms.DockStyle.None
        Me.tlsCsv.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tlsCsv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel2, Me.tlsCsvFind, Me.ToolStripSeparator11, Me.tlsCsvExport, Me.ToolStripSeparator12, Me.tlsCsvAdd, Me.tlsCsvUpDate, Me.ToolStripSeparator25, Me.tlsCsvAttend, Me.ToolStripSeparator24, Me.tlsCsvDelete, Me.ToolStripSeparator13, Me.ToolStripButton2})
        Me.tlsCsv.Location = New System.Drawing.Point(3, 125)
        Me.tlsCsv.Name = "tlsCsv"
        Me.tlsCsv.Size = New System.Drawing.Size(646, 25)
        Me.tlsCsv.TabIndex = 6
        '
        'tlsLabel2
        '
        Me.tlsLabel2.Name = "tlsLabel2"
        Me.tlsLabel2.Size = New System.Drawing.Size(131, 22)
        Me.tlsLabel2.Text = "【マスタ管理：ファイル出力】"
        '
        'tlsCsvFind
        '
        Me.tlsCsvFind.Image = CType(resources.GetObject("tlsCsvFind.Image"), System.Drawing.Image)
        Me.tlsCsvFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvFind.Name = "tlsCsvFind"
        Me.tlsCsvFind.Size = New System.Drawing.Size(49, 22)
        Me.tlsCsvFind.Text = "検索"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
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
        'tlsCsvAdd
        '
        Me.tlsCsvAdd.Image = CType(resources.GetObject("tlsCsvAdd.Image"), System.Drawing.Image)
        Me.tlsCsvAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvAdd.Name = "tlsCsvAdd"
        Me.tlsCsvAdd.Size = New System.Drawing.Size(73, 22)
        Me.tlsCsvAdd.Text = "新規登録"
        '
        'tlsCsvUpDate
        '
        Me.tlsCsvUpDate.Image = CType(resources.GetObject("tlsCsvUpDate.Image"), System.Drawing.Image)
        Me.tlsCsvUpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvUpDate.Name = "tlsCsvUpDate"
        Me.tlsCsvUpDate.Size = New System.Drawing.Size(82, 22)
        Me.tlsCsvUpDate.Text = "詳細を確認"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvAttend
        '
        Me.tlsCsvAttend.Image = CType(resources.GetObject("tlsCsvAttend.Image"), System.Drawing.Image)
        Me.tlsCsvAttend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvAttend.Name = "tlsCsvAttend"
        Me.tlsCsvAttend.Size = New System.Drawing.Size(107, 22)
        Me.tlsCsvAttend.Text = "出力ファイル割当"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tlsCsvDelete
        '
        Me.tlsCsvDelete.Image = CType(resources.GetObject("tlsCsvDelete.Image"), System.Drawing.Image)
        Me.tlsCsvDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsCsvDelete.Name = "tlsCsvDelete"
        Me.tlsCsvDelete.Size = New System.Drawing.Size(49, 22)
        Me.tlsCsvDelete.Text = "削除"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripButton2.Text = "閉じる"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmDntManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 602)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmDntManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tegakitous.DB Manager"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picDntView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.picTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.nudAxisX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAxisY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.tlsTemplate.ResumeLayout(False)
        Me.tlsTemplate.PerformLayout()
        Me.tlsCsvData.ResumeLayout(False)
        Me.tlsCsvData.PerformLayout()
        Me.tlsMasterUser.ResumeLayout(False)
        Me.tlsMasterUser.PerformLayout()
        Me.tlsData.ResumeLayout(False)
        Me.tlsData.PerformLayout()
        Me.tlsLog.ResumeLayout(False)
        Me.tlsLog.PerformLayout()
        Me.tlsCsv.ResumeLayout(False)
        Me.tlsCsv.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstData As System.Windows.Forms.ListView
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdFindData As System.Windows.Forms.Button
    Friend WithEvents cboDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDataUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDataE As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDataS As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboDataTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents nudAxisX As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAxisY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSize As System.Windows.Forms.ComboBox
    Friend WithEvents optType2 As System.Windows.Forms.RadioButton
    Friend WithEvents optType1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblBaseFolder As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdUserFind As System.Windows.Forms.Button
    Friend WithEvents txtMasterUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lstUser As System.Windows.Forms.ListView
    Friend WithEvents txtMasterUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdUpLogFind As System.Windows.Forms.Button

    Friend WithEvents cboUpLogType As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtUpLogUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents dtpUpLogEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpUpLogStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboUpLogTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lstLog As System.Windows.Forms.ListView
    Friend WithEvents tlsMasterUser As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsMasterUserAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsMasterUserUpDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsMasterUserDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsMasterUserFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsLog As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsLogFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSysLogFind As System.Windows.Forms.Button
    Friend WithEvents cboSysLogType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dtpSysLogEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSysLogStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents tlsTemplate As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsTemplateAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsTemplateUpDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsTemplateDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstTemplate As System.Windows.Forms.ListView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblLorralorFile As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents picTemplate As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsTemplateViewRatio As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tlsData As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsDataFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsDataUpDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsDataDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsDataViewRatio As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDataFindKeyWord As System.Windows.Forms.TextBox
    Friend WithEvents tlsTemplatePrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblPdf As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboUserDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picDntView As System.Windows.Forms.PictureBox
    Friend WithEvents tlsExportCsv As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstCsvData As System.Windows.Forms.ListView
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents tlsCsv As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsCsvExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsCsvFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsCsvUpDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsCsvDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstCsv As System.Windows.Forms.ListView
    Friend WithEvents tlsCsvData As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsCsvDataExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsCsvDataFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsCsvDataUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsCsvDataDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsCsvAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsCsvAttend As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdMix As System.Windows.Forms.Button
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents tlsToolsRepInport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlsLabel5 As System.Windows.Forms.ToolStripLabel

End Class
