<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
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

    'Windows フォームデザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォームデザイナーで必要です。
    'Windows フォームデザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkAddID = New System.Windows.Forms.CheckBox
        Me.lblFileNameSample = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optOverWrite = New System.Windows.Forms.RadioButton
        Me.optAddChildNum = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkMakeDateFolder = New System.Windows.Forms.CheckBox
        Me.optUseNewFileName = New System.Windows.Forms.RadioButton
        Me.optUseBaseFileName = New System.Windows.Forms.RadioButton
        Me.chkAddDate = New System.Windows.Forms.CheckBox
        Me.chkAddTime = New System.Windows.Forms.CheckBox
        Me.chkAutoNum = New System.Windows.Forms.CheckBox
        Me.cmdRefNewFile = New System.Windows.Forms.Button
        Me.txtNewFileName = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdRefDntTmp = New System.Windows.Forms.Button
        Me.txtTmpSaveDntFolder = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpDir = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDBFile = New System.Windows.Forms.TextBox
        Me.cmdRefDB = New System.Windows.Forms.Button
        Me.lblIndex = New System.Windows.Forms.Label
        Me.txtTargetFolder = New System.Windows.Forms.TextBox
        Me.cmdRef_1 = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmdAxisEdit = New System.Windows.Forms.Button
        Me.lstAxis = New System.Windows.Forms.ListView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.chkSearchSubFolder = New System.Windows.Forms.CheckBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.chkAutoTrance = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmdExportFolder = New System.Windows.Forms.Button
        Me.txtExportFolder = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.cboDefaultTemplate = New System.Windows.Forms.ComboBox
        Me.optMove = New System.Windows.Forms.RadioButton
        Me.optCopy = New System.Windows.Forms.RadioButton
        Me.chkHeaderApply = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.chkTranceDnt = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtCallaVia = New System.Windows.Forms.TextBox
        Me.chkAutoMode = New System.Windows.Forms.CheckBox
        Me.chkDataCopy = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.cmdRed = New System.Windows.Forms.Button
        Me.cmdBlue = New System.Windows.Forms.Button
        Me.cmdBlack = New System.Windows.Forms.Button
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.lblRed = New System.Windows.Forms.Label
        Me.lblBlue = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.nupdRed = New System.Windows.Forms.NumericUpDown
        Me.lblBlack = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.nupdBlue = New System.Windows.Forms.NumericUpDown
        Me.nupdBlack = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdColor = New System.Windows.Forms.Button
        Me.lblColor = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpDir.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.nupdRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupdBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupdBlack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(312, 399)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(453, 391)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.grpDir)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(445, 366)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "基本設定"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.chkAddID)
        Me.GroupBox2.Controls.Add(Me.lblFileNameSample)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.chkMakeDateFolder)
        Me.GroupBox2.Controls.Add(Me.optUseNewFileName)
        Me.GroupBox2.Controls.Add(Me.optUseBaseFileName)
        Me.GroupBox2.Controls.Add(Me.chkAddDate)
        Me.GroupBox2.Controls.Add(Me.chkAddTime)
        Me.GroupBox2.Controls.Add(Me.chkAutoNum)
        Me.GroupBox2.Controls.Add(Me.cmdRefNewFile)
        Me.GroupBox2.Controls.Add(Me.txtNewFileName)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(4, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(432, 220)
        Me.GroupBox2.TabIndex = 53
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ファイル名設定"
        Me.GroupBox2.Visible = False
        '
        'chkAddID
        '
        Me.chkAddID.AutoSize = True
        Me.chkAddID.Location = New System.Drawing.Point(15, 120)
        Me.chkAddID.Name = "chkAddID"
        Me.chkAddID.Size = New System.Drawing.Size(184, 16)
        Me.chkAddID.TabIndex = 9
        Me.chkAddID.Text = "入力したIDをファイル名に付与する"
        Me.chkAddID.UseVisualStyleBackColor = True
        '
        'lblFileNameSample
        '
        Me.lblFileNameSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileNameSample.Location = New System.Drawing.Point(14, 191)
        Me.lblFileNameSample.Name = "lblFileNameSample"
        Me.lblFileNameSample.Size = New System.Drawing.Size(405, 19)
        Me.lblFileNameSample.TabIndex = 61
        Me.lblFileNameSample.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optOverWrite)
        Me.GroupBox3.Controls.Add(Me.optAddChildNum)
        Me.GroupBox3.Location = New System.Drawing.Point(254, 148)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(165, 37)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        '
        'optOverWrite
        '
        Me.optOverWrite.AutoSize = True
        Me.optOverWrite.Location = New System.Drawing.Point(13, 13)
        Me.optOverWrite.Name = "optOverWrite"
        Me.optOverWrite.Size = New System.Drawing.Size(56, 16)
        Me.optOverWrite.TabIndex = 11
        Me.optOverWrite.TabStop = True
        Me.optOverWrite.Text = "上書き"
        Me.optOverWrite.UseVisualStyleBackColor = True
        '
        'optAddChildNum
        '
        Me.optAddChildNum.AutoSize = True
        Me.optAddChildNum.Location = New System.Drawing.Point(76, 13)
        Me.optAddChildNum.Name = "optAddChildNum"
        Me.optAddChildNum.Size = New System.Drawing.Size(83, 16)
        Me.optAddChildNum.TabIndex = 12
        Me.optAddChildNum.TabStop = True
        Me.optAddChildNum.Text = "子番号付与"
        Me.optAddChildNum.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(15, 163)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(225, 16)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "同名ファイル存在時、上書き（Mail転送を除く）"
        '
        'chkMakeDateFolder
        '
        Me.chkMakeDateFolder.AutoSize = True
        Me.chkMakeDateFolder.Location = New System.Drawing.Point(15, 142)
        Me.chkMakeDateFolder.Name = "chkMakeDateFolder"
        Me.chkMakeDateFolder.Size = New System.Drawing.Size(241, 16)
        Me.chkMakeDateFolder.TabIndex = 10
        Me.chkMakeDateFolder.Text = "日付のフォルダ名を作成する（Mail転送を除く）"
        Me.chkMakeDateFolder.UseVisualStyleBackColor = True
        '
        'optUseNewFileName
        '
        Me.optUseNewFileName.AutoSize = True
        Me.optUseNewFileName.Location = New System.Drawing.Point(15, 45)
        Me.optUseNewFileName.Name = "optUseNewFileName"
        Me.optUseNewFileName.Size = New System.Drawing.Size(93, 16)
        Me.optUseNewFileName.TabIndex = 5
        Me.optUseNewFileName.TabStop = True
        Me.optUseNewFileName.Text = "新規ファイル名"
        Me.optUseNewFileName.UseVisualStyleBackColor = True
        '
        'optUseBaseFileName
        '
        Me.optUseBaseFileName.AutoSize = True
        Me.optUseBaseFileName.Location = New System.Drawing.Point(15, 23)
        Me.optUseBaseFileName.Name = "optUseBaseFileName"
        Me.optUseBaseFileName.Size = New System.Drawing.Size(114, 16)
        Me.optUseBaseFileName.TabIndex = 3
        Me.optUseBaseFileName.TabStop = True
        Me.optUseBaseFileName.Text = "元ファイル名を使用"
        Me.optUseBaseFileName.UseVisualStyleBackColor = True
        '
        'chkAddDate
        '
        Me.chkAddDate.AutoSize = True
        Me.chkAddDate.Location = New System.Drawing.Point(15, 76)
        Me.chkAddDate.Name = "chkAddDate"
        Me.chkAddDate.Size = New System.Drawing.Size(225, 16)
        Me.chkAddDate.TabIndex = 7
        Me.chkAddDate.Text = "ファイル名に日付を追加する[YYYYMMDD]"
        Me.chkAddDate.UseVisualStyleBackColor = True
        '
        'chkAddTime
        '
        Me.chkAddTime.AutoSize = True
        Me.chkAddTime.Location = New System.Drawing.Point(15, 98)
        Me.chkAddTime.Name = "chkAddTime"
        Me.chkAddTime.Size = New System.Drawing.Size(205, 16)
        Me.chkAddTime.TabIndex = 8
        Me.chkAddTime.Text = "ファイル名に時刻を追加する[hhmmss]"
        Me.chkAddTime.UseVisualStyleBackColor = True
        '
        'chkAutoNum
        '
        Me.chkAutoNum.AutoSize = True
        Me.chkAutoNum.Location = New System.Drawing.Point(246, 22)
        Me.chkAutoNum.Name = "chkAutoNum"
        Me.chkAutoNum.Size = New System.Drawing.Size(176, 16)
        Me.chkAutoNum.TabIndex = 4
        Me.chkAutoNum.Text = "ファイル名に通し番号を追加する"
        Me.chkAutoNum.UseVisualStyleBackColor = True
        Me.chkAutoNum.Visible = False
        '
        'cmdRefNewFile
        '
        Me.cmdRefNewFile.Location = New System.Drawing.Point(385, 42)
        Me.cmdRefNewFile.Name = "cmdRefNewFile"
        Me.cmdRefNewFile.Size = New System.Drawing.Size(41, 22)
        Me.cmdRefNewFile.TabIndex = 47
        Me.cmdRefNewFile.Text = "参照"
        Me.cmdRefNewFile.UseVisualStyleBackColor = True
        Me.cmdRefNewFile.Visible = False
        '
        'txtNewFileName
        '
        Me.txtNewFileName.AcceptsReturn = True
        Me.txtNewFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtNewFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNewFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewFileName.Location = New System.Drawing.Point(123, 44)
        Me.txtNewFileName.MaxLength = 0
        Me.txtNewFileName.Name = "txtNewFileName"
        Me.txtNewFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNewFileName.Size = New System.Drawing.Size(257, 19)
        Me.txtNewFileName.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.cmdRefDntTmp)
        Me.GroupBox1.Controls.Add(Me.txtTmpSaveDntFolder)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(4, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(432, 49)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "一時保存ファイル設定"
        '
        'cmdRefDntTmp
        '
        Me.cmdRefDntTmp.Location = New System.Drawing.Point(385, 16)
        Me.cmdRefDntTmp.Name = "cmdRefDntTmp"
        Me.cmdRefDntTmp.Size = New System.Drawing.Size(41, 22)
        Me.cmdRefDntTmp.TabIndex = 47
        Me.cmdRefDntTmp.Text = "参照"
        Me.cmdRefDntTmp.UseVisualStyleBackColor = True
        '
        'txtTmpSaveDntFolder
        '
        Me.txtTmpSaveDntFolder.AcceptsReturn = True
        Me.txtTmpSaveDntFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtTmpSaveDntFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTmpSaveDntFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTmpSaveDntFolder.Location = New System.Drawing.Point(105, 18)
        Me.txtTmpSaveDntFolder.MaxLength = 0
        Me.txtTmpSaveDntFolder.Name = "txtTmpSaveDntFolder"
        Me.txtTmpSaveDntFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTmpSaveDntFolder.Size = New System.Drawing.Size(275, 19)
        Me.txtTmpSaveDntFolder.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(106, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "一時フォルダ名"
        '
        'grpDir
        '
        Me.grpDir.BackColor = System.Drawing.SystemColors.Control
        Me.grpDir.Controls.Add(Me.Label1)
        Me.grpDir.Controls.Add(Me.txtDBFile)
        Me.grpDir.Controls.Add(Me.cmdRefDB)
        Me.grpDir.Controls.Add(Me.lblIndex)
        Me.grpDir.Controls.Add(Me.txtTargetFolder)
        Me.grpDir.Controls.Add(Me.cmdRef_1)
        Me.grpDir.ForeColor = System.Drawing.Color.Black
        Me.grpDir.Location = New System.Drawing.Point(4, 6)
        Me.grpDir.Name = "grpDir"
        Me.grpDir.Size = New System.Drawing.Size(432, 73)
        Me.grpDir.TabIndex = 53
        Me.grpDir.TabStop = False
        Me.grpDir.Text = "保存設定"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "DBファイル名"
        '
        'txtDBFile
        '
        Me.txtDBFile.Location = New System.Drawing.Point(105, 43)
        Me.txtDBFile.Name = "txtDBFile"
        Me.txtDBFile.Size = New System.Drawing.Size(275, 19)
        Me.txtDBFile.TabIndex = 1
        '
        'cmdRefDB
        '
        Me.cmdRefDB.Location = New System.Drawing.Point(385, 41)
        Me.cmdRefDB.Name = "cmdRefDB"
        Me.cmdRefDB.Size = New System.Drawing.Size(41, 22)
        Me.cmdRefDB.TabIndex = 6
        Me.cmdRefDB.Text = "参照"
        Me.cmdRefDB.UseVisualStyleBackColor = True
        '
        'lblIndex
        '
        Me.lblIndex.Location = New System.Drawing.Point(6, 19)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(76, 25)
        Me.lblIndex.TabIndex = 1
        Me.lblIndex.Text = "変換結果　　保存フォルダ名"
        '
        'txtTargetFolder
        '
        Me.txtTargetFolder.Location = New System.Drawing.Point(105, 18)
        Me.txtTargetFolder.Name = "txtTargetFolder"
        Me.txtTargetFolder.Size = New System.Drawing.Size(275, 19)
        Me.txtTargetFolder.TabIndex = 0
        '
        'cmdRef_1
        '
        Me.cmdRef_1.Location = New System.Drawing.Point(385, 16)
        Me.cmdRef_1.Name = "cmdRef_1"
        Me.cmdRef_1.Size = New System.Drawing.Size(41, 22)
        Me.cmdRef_1.TabIndex = 3
        Me.cmdRef_1.Text = "参照"
        Me.cmdRef_1.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(445, 366)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "その他"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.80695!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.19305!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(439, 360)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmdAxisEdit)
        Me.GroupBox4.Controls.Add(Me.lstAxis)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(433, 123)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "基本補正"
        '
        'cmdAxisEdit
        '
        Me.cmdAxisEdit.Location = New System.Drawing.Point(380, 10)
        Me.cmdAxisEdit.Name = "cmdAxisEdit"
        Me.cmdAxisEdit.Size = New System.Drawing.Size(50, 21)
        Me.cmdAxisEdit.TabIndex = 1
        Me.cmdAxisEdit.Text = "編集"
        Me.cmdAxisEdit.UseVisualStyleBackColor = True
        '
        'lstAxis
        '
        Me.lstAxis.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstAxis.Location = New System.Drawing.Point(3, 35)
        Me.lstAxis.Name = "lstAxis"
        Me.lstAxis.Size = New System.Drawing.Size(427, 85)
        Me.lstAxis.TabIndex = 0
        Me.lstAxis.UseCompatibleStateImageBehavior = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox14)
        Me.Panel1.Controls.Add(Me.chkAutoTrance)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.cboDefaultTemplate)
        Me.Panel1.Controls.Add(Me.optMove)
        Me.Panel1.Controls.Add(Me.optCopy)
        Me.Panel1.Controls.Add(Me.chkHeaderApply)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.chkTranceDnt)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtCallaVia)
        Me.Panel1.Controls.Add(Me.chkAutoMode)
        Me.Panel1.Controls.Add(Me.chkDataCopy)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 132)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(433, 124)
        Me.Panel1.TabIndex = 5
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox14.Controls.Add(Me.chkSearchSubFolder)
        Me.GroupBox14.Controls.Add(Me.Label51)
        Me.GroupBox14.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox14.ForeColor = System.Drawing.Color.Black
        Me.GroupBox14.Location = New System.Drawing.Point(0, 81)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(430, 37)
        Me.GroupBox14.TabIndex = 150
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "ファイル検索設定"
        '
        'chkSearchSubFolder
        '
        Me.chkSearchSubFolder.AutoSize = True
        Me.chkSearchSubFolder.Location = New System.Drawing.Point(8, 17)
        Me.chkSearchSubFolder.Name = "chkSearchSubFolder"
        Me.chkSearchSubFolder.Size = New System.Drawing.Size(169, 16)
        Me.chkSearchSubFolder.TabIndex = 12
        Me.chkSearchSubFolder.Text = "サブフォルダも含めて検索する。"
        Me.chkSearchSubFolder.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(196, 18)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(142, 12)
        Me.Label51.TabIndex = 148
        Me.Label51.Text = "自動取得上限容量(MByte)"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(354, 14)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(58, 19)
        Me.NumericUpDown2.TabIndex = 4
        Me.NumericUpDown2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkAutoTrance
        '
        Me.chkAutoTrance.AutoSize = True
        Me.chkAutoTrance.Location = New System.Drawing.Point(11, 63)
        Me.chkAutoTrance.Name = "chkAutoTrance"
        Me.chkAutoTrance.Size = New System.Drawing.Size(210, 16)
        Me.chkAutoTrance.TabIndex = 8
        Me.chkAutoTrance.Text = "自動変換（デジタルノートパッド接続時）"
        Me.chkAutoTrance.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.cmdExportFolder)
        Me.GroupBox5.Controls.Add(Me.txtExportFolder)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Location = New System.Drawing.Point(0, 20)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(432, 39)
        Me.GroupBox5.TabIndex = 70
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "CSVファイル出力先"
        '
        'cmdExportFolder
        '
        Me.cmdExportFolder.Location = New System.Drawing.Point(385, 14)
        Me.cmdExportFolder.Name = "cmdExportFolder"
        Me.cmdExportFolder.Size = New System.Drawing.Size(41, 22)
        Me.cmdExportFolder.TabIndex = 47
        Me.cmdExportFolder.Text = "参照"
        Me.cmdExportFolder.UseVisualStyleBackColor = True
        '
        'txtExportFolder
        '
        Me.txtExportFolder.AcceptsReturn = True
        Me.txtExportFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtExportFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExportFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExportFolder.Location = New System.Drawing.Point(83, 16)
        Me.txtExportFolder.MaxLength = 0
        Me.txtExportFolder.Name = "txtExportFolder"
        Me.txtExportFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExportFolder.Size = New System.Drawing.Size(297, 19)
        Me.txtExportFolder.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "フォルダ名"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "変換データ初期表示数"
        Me.Label6.Visible = False
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(130, 92)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(50, 19)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown1.Visible = False
        '
        'cboDefaultTemplate
        '
        Me.cboDefaultTemplate.FormattingEnabled = True
        Me.cboDefaultTemplate.Location = New System.Drawing.Point(83, 33)
        Me.cboDefaultTemplate.Name = "cboDefaultTemplate"
        Me.cboDefaultTemplate.Size = New System.Drawing.Size(297, 20)
        Me.cboDefaultTemplate.TabIndex = 6
        Me.cboDefaultTemplate.Visible = False
        '
        'optMove
        '
        Me.optMove.AutoSize = True
        Me.optMove.Location = New System.Drawing.Point(105, 2)
        Me.optMove.Name = "optMove"
        Me.optMove.Size = New System.Drawing.Size(87, 16)
        Me.optMove.TabIndex = 2
        Me.optMove.Text = "元データ移動"
        Me.optMove.UseVisualStyleBackColor = True
        '
        'optCopy
        '
        Me.optCopy.AutoSize = True
        Me.optCopy.Checked = True
        Me.optCopy.Location = New System.Drawing.Point(9, 2)
        Me.optCopy.Name = "optCopy"
        Me.optCopy.Size = New System.Drawing.Size(90, 16)
        Me.optCopy.TabIndex = 1
        Me.optCopy.TabStop = True
        Me.optCopy.Text = "元データコピー"
        Me.optCopy.UseVisualStyleBackColor = True
        '
        'chkHeaderApply
        '
        Me.chkHeaderApply.AutoSize = True
        Me.chkHeaderApply.Location = New System.Drawing.Point(198, 2)
        Me.chkHeaderApply.Name = "chkHeaderApply"
        Me.chkHeaderApply.Size = New System.Drawing.Size(134, 16)
        Me.chkHeaderApply.TabIndex = 3
        Me.chkHeaderApply.Text = "HCC設定値ヘッダ使用"
        Me.chkHeaderApply.UseVisualStyleBackColor = True
        Me.chkHeaderApply.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(387, 127)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 22)
        Me.Button1.TabIndex = 65
        Me.Button1.Text = "参照"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'chkTranceDnt
        '
        Me.chkTranceDnt.AutoSize = True
        Me.chkTranceDnt.Location = New System.Drawing.Point(331, 2)
        Me.chkTranceDnt.Name = "chkTranceDnt"
        Me.chkTranceDnt.Size = New System.Drawing.Size(88, 16)
        Me.chkTranceDnt.TabIndex = 4
        Me.chkTranceDnt.Text = "元データ転送"
        Me.chkTranceDnt.UseVisualStyleBackColor = True
        Me.chkTranceDnt.Visible = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(11, 132)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(106, 13)
        Me.Label10.TabIndex = 64
        Me.Label10.Text = "変換エンジン"
        Me.Label10.Visible = False
        '
        'txtCallaVia
        '
        Me.txtCallaVia.AcceptsReturn = True
        Me.txtCallaVia.BackColor = System.Drawing.SystemColors.Window
        Me.txtCallaVia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCallaVia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCallaVia.Location = New System.Drawing.Point(128, 129)
        Me.txtCallaVia.MaxLength = 0
        Me.txtCallaVia.Name = "txtCallaVia"
        Me.txtCallaVia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCallaVia.Size = New System.Drawing.Size(253, 19)
        Me.txtCallaVia.TabIndex = 63
        Me.txtCallaVia.Visible = False
        '
        'chkAutoMode
        '
        Me.chkAutoMode.AutoSize = True
        Me.chkAutoMode.Location = New System.Drawing.Point(227, 91)
        Me.chkAutoMode.Name = "chkAutoMode"
        Me.chkAutoMode.Size = New System.Drawing.Size(72, 16)
        Me.chkAutoMode.TabIndex = 5
        Me.chkAutoMode.Text = "自動転送"
        Me.chkAutoMode.UseVisualStyleBackColor = True
        Me.chkAutoMode.Visible = False
        '
        'chkDataCopy
        '
        Me.chkDataCopy.AutoSize = True
        Me.chkDataCopy.Location = New System.Drawing.Point(374, 73)
        Me.chkDataCopy.Name = "chkDataCopy"
        Me.chkDataCopy.Size = New System.Drawing.Size(51, 16)
        Me.chkDataCopy.TabIndex = 59
        Me.chkDataCopy.Text = "コピー"
        Me.chkDataCopy.UseVisualStyleBackColor = True
        Me.chkDataCopy.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox8)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.cmdColor)
        Me.Panel2.Controls.Add(Me.lblColor)
        Me.Panel2.Location = New System.Drawing.Point(3, 262)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(433, 95)
        Me.Panel2.TabIndex = 6
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox8.Controls.Add(Me.cmdRed)
        Me.GroupBox8.Controls.Add(Me.cmdBlue)
        Me.GroupBox8.Controls.Add(Me.cmdBlack)
        Me.GroupBox8.Controls.Add(Me.Label57)
        Me.GroupBox8.Controls.Add(Me.Label58)
        Me.GroupBox8.Controls.Add(Me.lblRed)
        Me.GroupBox8.Controls.Add(Me.lblBlue)
        Me.GroupBox8.Controls.Add(Me.Label53)
        Me.GroupBox8.Controls.Add(Me.nupdRed)
        Me.GroupBox8.Controls.Add(Me.lblBlack)
        Me.GroupBox8.Controls.Add(Me.Label54)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Controls.Add(Me.nupdBlue)
        Me.GroupBox8.Controls.Add(Me.nupdBlack)
        Me.GroupBox8.ForeColor = System.Drawing.Color.Black
        Me.GroupBox8.Location = New System.Drawing.Point(190, 4)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(243, 86)
        Me.GroupBox8.TabIndex = 155
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "ペン設定"
        Me.GroupBox8.Visible = False
        '
        'cmdRed
        '
        Me.cmdRed.Font = New System.Drawing.Font("MS UI Gothic", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdRed.Location = New System.Drawing.Point(223, 64)
        Me.cmdRed.Name = "cmdRed"
        Me.cmdRed.Size = New System.Drawing.Size(15, 17)
        Me.cmdRed.TabIndex = 172
        Me.cmdRed.Text = "▼"
        Me.cmdRed.UseVisualStyleBackColor = True
        '
        'cmdBlue
        '
        Me.cmdBlue.Font = New System.Drawing.Font("MS UI Gothic", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdBlue.Location = New System.Drawing.Point(223, 44)
        Me.cmdBlue.Name = "cmdBlue"
        Me.cmdBlue.Size = New System.Drawing.Size(15, 17)
        Me.cmdBlue.TabIndex = 171
        Me.cmdBlue.Text = "▼"
        Me.cmdBlue.UseVisualStyleBackColor = True
        '
        'cmdBlack
        '
        Me.cmdBlack.Font = New System.Drawing.Font("MS UI Gothic", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdBlack.Location = New System.Drawing.Point(223, 26)
        Me.cmdBlack.Name = "cmdBlack"
        Me.cmdBlack.Size = New System.Drawing.Size(15, 17)
        Me.cmdBlack.TabIndex = 170
        Me.cmdBlack.Text = "▼"
        Me.cmdBlack.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(189, 12)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(17, 12)
        Me.Label57.TabIndex = 169
        Me.Label57.Text = "色"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(117, 12)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(25, 12)
        Me.Label58.TabIndex = 168
        Me.Label58.Text = "太さ"
        '
        'lblRed
        '
        Me.lblRed.BackColor = System.Drawing.Color.Red
        Me.lblRed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRed.Location = New System.Drawing.Point(173, 63)
        Me.lblRed.Name = "lblRed"
        Me.lblRed.Size = New System.Drawing.Size(49, 16)
        Me.lblRed.TabIndex = 155
        '
        'lblBlue
        '
        Me.lblBlue.BackColor = System.Drawing.Color.Blue
        Me.lblBlue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBlue.Location = New System.Drawing.Point(173, 45)
        Me.lblBlue.Name = "lblBlue"
        Me.lblBlue.Size = New System.Drawing.Size(49, 16)
        Me.lblBlue.TabIndex = 154
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(10, 62)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(50, 12)
        Me.Label53.TabIndex = 153
        Me.Label53.Text = "3．赤ペン"
        '
        'nupdRed
        '
        Me.nupdRed.Location = New System.Drawing.Point(111, 62)
        Me.nupdRed.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nupdRed.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nupdRed.Name = "nupdRed"
        Me.nupdRed.Size = New System.Drawing.Size(43, 19)
        Me.nupdRed.TabIndex = 152
        Me.nupdRed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nupdRed.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lblBlack
        '
        Me.lblBlack.BackColor = System.Drawing.Color.Black
        Me.lblBlack.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBlack.Location = New System.Drawing.Point(173, 27)
        Me.lblBlack.Name = "lblBlack"
        Me.lblBlack.Size = New System.Drawing.Size(49, 16)
        Me.lblBlack.TabIndex = 151
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(10, 46)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(50, 12)
        Me.Label54.TabIndex = 150
        Me.Label54.Text = "2．青ペン"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(10, 28)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(50, 12)
        Me.Label52.TabIndex = 149
        Me.Label52.Text = "1．黒ペン"
        '
        'nupdBlue
        '
        Me.nupdBlue.Location = New System.Drawing.Point(111, 44)
        Me.nupdBlue.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nupdBlue.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nupdBlue.Name = "nupdBlue"
        Me.nupdBlue.Size = New System.Drawing.Size(43, 19)
        Me.nupdBlue.TabIndex = 15
        Me.nupdBlue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nupdBlue.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nupdBlack
        '
        Me.nupdBlack.Location = New System.Drawing.Point(111, 26)
        Me.nupdBlack.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nupdBlack.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nupdBlack.Name = "nupdBlack"
        Me.nupdBlack.Size = New System.Drawing.Size(43, 19)
        Me.nupdBlack.TabIndex = 14
        Me.nupdBlack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nupdBlack.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(175, 12)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "変換データ編集画面の選択領域色"
        '
        'cmdColor
        '
        Me.cmdColor.Location = New System.Drawing.Point(102, 21)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(85, 20)
        Me.cmdColor.TabIndex = 1
        Me.cmdColor.Text = "色選択"
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'lblColor
        '
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColor.Location = New System.Drawing.Point(8, 24)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(86, 16)
        Me.lblColor.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(460, 429)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "オプション設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpDir.ResumeLayout(False)
        Me.grpDir.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.nupdRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupdBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupdBlack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRefDntTmp As System.Windows.Forms.Button
    Public WithEvents txtTmpSaveDntFolder As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpDir As System.Windows.Forms.GroupBox
    Friend WithEvents lblIndex As System.Windows.Forms.Label
    Friend WithEvents txtTargetFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdRef_1 As System.Windows.Forms.Button
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAddDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoNum As System.Windows.Forms.CheckBox
    Friend WithEvents cmdRefNewFile As System.Windows.Forms.Button
    Public WithEvents txtNewFileName As System.Windows.Forms.TextBox
    Friend WithEvents optUseNewFileName As System.Windows.Forms.RadioButton
    Friend WithEvents optUseBaseFileName As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optAddChildNum As System.Windows.Forms.RadioButton
    Friend WithEvents optOverWrite As System.Windows.Forms.RadioButton
    Friend WithEvents chkMakeDateFolder As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFileNameSample As System.Windows.Forms.Label
    Friend WithEvents chkAddID As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkAutoMode As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstAxis As System.Windows.Forms.ListView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents txtCallaVia As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkDataCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkTranceDnt As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDBFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdRefDB As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkHeaderApply As System.Windows.Forms.CheckBox
    Friend WithEvents optMove As System.Windows.Forms.RadioButton
    Friend WithEvents optCopy As System.Windows.Forms.RadioButton
    Friend WithEvents cmdAxisEdit As System.Windows.Forms.Button
    Friend WithEvents cboDefaultTemplate As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdExportFolder As System.Windows.Forms.Button
    Public WithEvents txtExportFolder As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdColor As System.Windows.Forms.Button
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents chkAutoTrance As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSearchSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRed As System.Windows.Forms.Button
    Friend WithEvents cmdBlue As System.Windows.Forms.Button
    Friend WithEvents cmdBlack As System.Windows.Forms.Button
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents lblRed As System.Windows.Forms.Label
    Friend WithEvents lblBlue As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents nupdRed As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBlack As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents nupdBlue As System.Windows.Forms.NumericUpDown
    Friend WithEvents nupdBlack As System.Windows.Forms.NumericUpDown

End Class
