<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserInfo
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナーで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents cmdAdd As System.Windows.Forms.Button
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents _Frame_0 As System.Windows.Forms.GroupBox
	Public WithEvents TextBox7 As System.Windows.Forms.TextBox
	Public WithEvents TextBox5 As System.Windows.Forms.TextBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents TextBox6 As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents TextBox4 As System.Windows.Forms.TextBox
	Public WithEvents cboJobType As System.Windows.Forms.ComboBox
	Public WithEvents _optSexType_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSexType_0 As System.Windows.Forms.RadioButton
	Public WithEvents _txtUser_8 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_9 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_10 As System.Windows.Forms.TextBox
	Public WithEvents _Label_16 As System.Windows.Forms.Label
	Public WithEvents _Label_20 As System.Windows.Forms.Label
	Public WithEvents _Label_15 As System.Windows.Forms.Label
	Public WithEvents _Label_3 As System.Windows.Forms.Label
	Public WithEvents _Label_4 As System.Windows.Forms.Label
	Public WithEvents _Frame_5 As System.Windows.Forms.GroupBox
	Public WithEvents txtPassword As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _txtUser_14 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtUser_5 As System.Windows.Forms.TextBox
	Public WithEvents _Label_18 As System.Windows.Forms.Label
	Public WithEvents _Label_11 As System.Windows.Forms.Label
	Public WithEvents _Label_10 As System.Windows.Forms.Label
	Public WithEvents _Label_5 As System.Windows.Forms.Label
	Public WithEvents _Label_8 As System.Windows.Forms.Label
	Public WithEvents _Label_0 As System.Windows.Forms.Label
	Friend WithEvents cmdCheckUserID As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserInfo))
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.cmdClose = New System.Windows.Forms.Button
		Me._Frame_0 = New System.Windows.Forms.GroupBox
		Me.TextBox7 = New System.Windows.Forms.TextBox
		Me.TextBox5 = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.TextBox6 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.TextBox4 = New System.Windows.Forms.TextBox
		Me.cboJobType = New System.Windows.Forms.ComboBox
		Me._optSexType_1 = New System.Windows.Forms.RadioButton
		Me._optSexType_0 = New System.Windows.Forms.RadioButton
		Me._txtUser_8 = New System.Windows.Forms.TextBox
		Me._txtUser_9 = New System.Windows.Forms.TextBox
		Me._txtUser_10 = New System.Windows.Forms.TextBox
		Me._Label_16 = New System.Windows.Forms.Label
		Me._Label_20 = New System.Windows.Forms.Label
		Me._Label_15 = New System.Windows.Forms.Label
		Me._Label_3 = New System.Windows.Forms.Label
		Me._Label_4 = New System.Windows.Forms.Label
		Me._Frame_5 = New System.Windows.Forms.GroupBox
		Me.txtPassword = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me._txtUser_14 = New System.Windows.Forms.TextBox
		Me._txtUser_3 = New System.Windows.Forms.TextBox
		Me._txtUser_2 = New System.Windows.Forms.TextBox
		Me._txtUser_1 = New System.Windows.Forms.TextBox
		Me._txtUser_0 = New System.Windows.Forms.TextBox
		Me._txtUser_5 = New System.Windows.Forms.TextBox
		Me._Label_18 = New System.Windows.Forms.Label
		Me._Label_11 = New System.Windows.Forms.Label
		Me._Label_10 = New System.Windows.Forms.Label
		Me._Label_5 = New System.Windows.Forms.Label
		Me._Label_8 = New System.Windows.Forms.Label
		Me._Label_0 = New System.Windows.Forms.Label
		Me.cmdCheckUserID = New System.Windows.Forms.Button
		Me.TableLayoutPanel1.SuspendLayout()
		Me._Frame_0.SuspendLayout()
		Me._Frame_5.SuspendLayout()
		Me.SuspendLayout()
		Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.cmdAdd, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.cmdClose, 1, 0)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(506, 219)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 1
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
		Me.TableLayoutPanel1.TabIndex = 38
		Me.cmdAdd.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdAdd.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.cmdAdd.Location = New System.Drawing.Point(3, 3)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.Size = New System.Drawing.Size(67, 21)
		Me.cmdAdd.TabIndex = 0
		Me.cmdAdd.Text = "登録"
		Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdClose.Location = New System.Drawing.Point(76, 3)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(67, 21)
		Me.cmdClose.TabIndex = 1
		Me.cmdClose.Text = "閉じる"
		Me._Frame_0.BackColor = System.Drawing.SystemColors.Control
		Me._Frame_0.Controls.Add(Me.TextBox7)
		Me._Frame_0.Controls.Add(Me.TextBox5)
		Me._Frame_0.Controls.Add(Me.Label7)
		Me._Frame_0.Controls.Add(Me.TextBox6)
		Me._Frame_0.Controls.Add(Me.Label6)
		Me._Frame_0.Controls.Add(Me.TextBox4)
		Me._Frame_0.Controls.Add(Me.cboJobType)
		Me._Frame_0.Controls.Add(Me._optSexType_1)
		Me._Frame_0.Controls.Add(Me._optSexType_0)
		Me._Frame_0.Controls.Add(Me._txtUser_8)
		Me._Frame_0.Controls.Add(Me._txtUser_9)
		Me._Frame_0.Controls.Add(Me._txtUser_10)
		Me._Frame_0.Controls.Add(Me._Label_16)
		Me._Frame_0.Controls.Add(Me._Label_20)
		Me._Frame_0.Controls.Add(Me._Label_15)
		Me._Frame_0.Controls.Add(Me._Label_3)
		Me._Frame_0.Controls.Add(Me._Label_4)
		Me._Frame_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame_0.Location = New System.Drawing.Point(311, 5)
		Me._Frame_0.Name = "_Frame_0"
		Me._Frame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame_0.Size = New System.Drawing.Size(338, 209)
		Me._Frame_0.TabIndex = 37
		Me._Frame_0.TabStop = False
		Me._Frame_0.Text = "ユーザ情報"
		Me.TextBox7.AcceptsReturn = True
		Me.TextBox7.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox7.Location = New System.Drawing.Point(68, 145)
		Me.TextBox7.MaxLength = 0
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox7.Size = New System.Drawing.Size(195, 19)
		Me.TextBox7.TabIndex = 30
		Me.TextBox7.Visible = False
		Me.TextBox5.AcceptsReturn = True
		Me.TextBox5.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox5.Location = New System.Drawing.Point(68, 124)
		Me.TextBox5.MaxLength = 0
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox5.Size = New System.Drawing.Size(195, 19)
		Me.TextBox5.TabIndex = 26
		Me.TextBox5.Visible = False
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(5, 147)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(100, 17)
		Me.Label7.TabIndex = 58
		Me.Label7.Text = "予備"
		Me.Label7.Visible = False
		Me.TextBox6.AcceptsReturn = True
		Me.TextBox6.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox6.Location = New System.Drawing.Point(268, 145)
		Me.TextBox6.MaxLength = 0
		Me.TextBox6.Name = "TextBox6"
		Me.TextBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox6.Size = New System.Drawing.Size(60, 19)
		Me.TextBox6.TabIndex = 31
		Me.TextBox6.Visible = False
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(5, 126)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(100, 17)
		Me.Label6.TabIndex = 55
		Me.Label6.Text = "予備"
		Me.Label6.Visible = False
		Me.TextBox4.AcceptsReturn = True
		Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox4.Location = New System.Drawing.Point(268, 124)
		Me.TextBox4.MaxLength = 0
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox4.Size = New System.Drawing.Size(60, 19)
		Me.TextBox4.TabIndex = 27
		Me.TextBox4.Visible = False
		Me.cboJobType.BackColor = System.Drawing.SystemColors.Window
		Me.cboJobType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboJobType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboJobType.Location = New System.Drawing.Point(68, 101)
		Me.cboJobType.Name = "cboJobType"
		Me.cboJobType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboJobType.Size = New System.Drawing.Size(227, 20)
		Me.cboJobType.TabIndex = 21
		Me.cboJobType.Visible = False
		Me._optSexType_1.BackColor = System.Drawing.SystemColors.Control
		Me._optSexType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSexType_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optSexType_1.Location = New System.Drawing.Point(206, 81)
		Me._optSexType_1.Name = "_optSexType_1"
		Me._optSexType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSexType_1.Size = New System.Drawing.Size(57, 17)
		Me._optSexType_1.TabIndex = 17
		Me._optSexType_1.TabStop = True
		Me._optSexType_1.Text = "女性"
		Me._optSexType_1.UseVisualStyleBackColor = False
		Me._optSexType_0.BackColor = System.Drawing.SystemColors.Control
		Me._optSexType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optSexType_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optSexType_0.Location = New System.Drawing.Point(142, 81)
		Me._optSexType_0.Name = "_optSexType_0"
		Me._optSexType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optSexType_0.Size = New System.Drawing.Size(57, 17)
		Me._optSexType_0.TabIndex = 16
		Me._optSexType_0.TabStop = True
		Me._optSexType_0.Text = "男性"
		Me._optSexType_0.UseVisualStyleBackColor = False
		Me._txtUser_8.AcceptsReturn = True
		Me._txtUser_8.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me._txtUser_8.Location = New System.Drawing.Point(68, 15)
		Me._txtUser_8.MaxLength = 0
		Me._txtUser_8.Name = "_txtUser_8"
		Me._txtUser_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_8.Size = New System.Drawing.Size(256, 19)
		Me._txtUser_8.TabIndex = 8
		Me._txtUser_9.AcceptsReturn = True
		Me._txtUser_9.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_9.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txtUser_9.Location = New System.Drawing.Point(68, 36)
		Me._txtUser_9.MaxLength = 0
		Me._txtUser_9.Name = "_txtUser_9"
		Me._txtUser_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_9.Size = New System.Drawing.Size(226, 19)
		Me._txtUser_9.TabIndex = 9
		Me._txtUser_10.AcceptsReturn = True
		Me._txtUser_10.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_10.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txtUser_10.Location = New System.Drawing.Point(68, 57)
		Me._txtUser_10.MaxLength = 0
		Me._txtUser_10.Name = "_txtUser_10"
		Me._txtUser_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_10.Size = New System.Drawing.Size(226, 19)
		Me._txtUser_10.TabIndex = 10
		Me._Label_16.BackColor = System.Drawing.SystemColors.Control
		Me._Label_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_16.Location = New System.Drawing.Point(5, 15)
		Me._Label_16.Name = "_Label_16"
		Me._Label_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_16.Size = New System.Drawing.Size(103, 17)
		Me._Label_16.TabIndex = 41
		Me._Label_16.Text = "住所"
		Me._Label_20.BackColor = System.Drawing.SystemColors.Control
		Me._Label_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_20.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_20.Location = New System.Drawing.Point(5, 104)
		Me._Label_20.Name = "_Label_20"
		Me._Label_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_20.Size = New System.Drawing.Size(60, 17)
		Me._Label_20.TabIndex = 38
		Me._Label_20.Text = "区分"
		Me._Label_20.Visible = False
		Me._Label_15.BackColor = System.Drawing.SystemColors.Control
		Me._Label_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_15.Location = New System.Drawing.Point(5, 81)
		Me._Label_15.Name = "_Label_15"
		Me._Label_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_15.Size = New System.Drawing.Size(103, 14)
		Me._Label_15.TabIndex = 36
		Me._Label_15.Text = "性別"
		Me._Label_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_3.Location = New System.Drawing.Point(5, 57)
		Me._Label_3.Name = "_Label_3"
		Me._Label_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_3.Size = New System.Drawing.Size(103, 17)
		Me._Label_3.TabIndex = 33
		Me._Label_3.Text = "メール"
		Me._Label_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_4.Location = New System.Drawing.Point(5, 36)
		Me._Label_4.Name = "_Label_4"
		Me._Label_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_4.Size = New System.Drawing.Size(103, 17)
		Me._Label_4.TabIndex = 32
		Me._Label_4.Text = "TEL番号"
		Me._Frame_5.BackColor = System.Drawing.SystemColors.Control
		Me._Frame_5.Controls.Add(Me.cmdCheckUserID)
		Me._Frame_5.Controls.Add(Me.txtPassword)
		Me._Frame_5.Controls.Add(Me.Label3)
		Me._Frame_5.Controls.Add(Me._txtUser_14)
		Me._Frame_5.Controls.Add(Me._txtUser_3)
		Me._Frame_5.Controls.Add(Me._txtUser_2)
		Me._Frame_5.Controls.Add(Me._txtUser_1)
		Me._Frame_5.Controls.Add(Me._txtUser_0)
		Me._Frame_5.Controls.Add(Me._txtUser_5)
		Me._Frame_5.Controls.Add(Me._Label_18)
		Me._Frame_5.Controls.Add(Me._Label_11)
		Me._Frame_5.Controls.Add(Me._Label_10)
		Me._Frame_5.Controls.Add(Me._Label_5)
		Me._Frame_5.Controls.Add(Me._Label_8)
		Me._Frame_5.Controls.Add(Me._Label_0)
		Me._Frame_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame_5.Location = New System.Drawing.Point(6, 5)
		Me._Frame_5.Name = "_Frame_5"
		Me._Frame_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame_5.Size = New System.Drawing.Size(299, 209)
		Me._Frame_5.TabIndex = 36
		Me._Frame_5.TabStop = False
		Me._Frame_5.Text = "ユーザ基本情報"
		Me.txtPassword.AcceptsReturn = True
		Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
		Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.txtPassword.Location = New System.Drawing.Point(75, 180)
		Me.txtPassword.MaxLength = 0
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = "*"c
		Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPassword.Size = New System.Drawing.Size(213, 19)
		Me.txtPassword.TabIndex = 9
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(6, 181)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(70, 17)
		Me.Label3.TabIndex = 46
		Me.Label3.Text = "パスワード"
		Me._txtUser_14.AcceptsReturn = True
		Me._txtUser_14.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_14.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
		Me._txtUser_14.Location = New System.Drawing.Point(75, 56)
		Me._txtUser_14.MaxLength = 0
		Me._txtUser_14.Name = "_txtUser_14"
		Me._txtUser_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_14.Size = New System.Drawing.Size(213, 19)
		Me._txtUser_14.TabIndex = 2
		Me._txtUser_3.AcceptsReturn = True
		Me._txtUser_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txtUser_3.Location = New System.Drawing.Point(75, 98)
		Me._txtUser_3.MaxLength = 0
		Me._txtUser_3.Name = "_txtUser_3"
		Me._txtUser_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_3.Size = New System.Drawing.Size(213, 19)
		Me._txtUser_3.TabIndex = 5
		Me._txtUser_2.AcceptsReturn = True
		Me._txtUser_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me._txtUser_2.Location = New System.Drawing.Point(75, 77)
		Me._txtUser_2.MaxLength = 0
		Me._txtUser_2.Name = "_txtUser_2"
		Me._txtUser_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_2.Size = New System.Drawing.Size(213, 19)
		Me._txtUser_2.TabIndex = 4
		Me._txtUser_1.AcceptsReturn = True
		Me._txtUser_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_1.ImeMode = System.Windows.Forms.ImeMode.On
		Me._txtUser_1.Location = New System.Drawing.Point(75, 35)
		Me._txtUser_1.MaxLength = 0
		Me._txtUser_1.Name = "_txtUser_1"
		Me._txtUser_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_1.Size = New System.Drawing.Size(213, 19)
		Me._txtUser_1.TabIndex = 1
		Me._txtUser_0.AcceptsReturn = True
		Me._txtUser_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_0.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txtUser_0.Location = New System.Drawing.Point(75, 14)
		Me._txtUser_0.MaxLength = 0
		Me._txtUser_0.Name = "_txtUser_0"
		Me._txtUser_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_0.Size = New System.Drawing.Size(116, 19)
		Me._txtUser_0.TabIndex = 0
		Me._txtUser_5.AcceptsReturn = True
		Me._txtUser_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtUser_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtUser_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtUser_5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me._txtUser_5.Location = New System.Drawing.Point(75, 119)
		Me._txtUser_5.MaxLength = 0
		Me._txtUser_5.Multiline = True
		Me._txtUser_5.Name = "_txtUser_5"
		Me._txtUser_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtUser_5.Size = New System.Drawing.Size(213, 59)
		Me._txtUser_5.TabIndex = 6
		Me._Label_18.BackColor = System.Drawing.SystemColors.Control
		Me._Label_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_18.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_18.ForeColor = System.Drawing.Color.Blue
		Me._Label_18.Location = New System.Drawing.Point(6, 57)
		Me._Label_18.Name = "_Label_18"
		Me._Label_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_18.Size = New System.Drawing.Size(40, 17)
		Me._Label_18.TabIndex = 42
		Me._Label_18.Text = "半角カナ*"
		Me._Label_11.BackColor = System.Drawing.SystemColors.Control
		Me._Label_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_11.ForeColor = System.Drawing.Color.Blue
		Me._Label_11.Location = New System.Drawing.Point(6, 99)
		Me._Label_11.Name = "_Label_11"
		Me._Label_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_11.Size = New System.Drawing.Size(71, 17)
		Me._Label_11.TabIndex = 30
		Me._Label_11.Text = "社員番号*"
		Me._Label_10.BackColor = System.Drawing.SystemColors.Control
		Me._Label_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_10.Location = New System.Drawing.Point(6, 78)
		Me._Label_10.Name = "_Label_10"
		Me._Label_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_10.Size = New System.Drawing.Size(70, 17)
		Me._Label_10.TabIndex = 29
		Me._Label_10.Text = "所属CD"
		Me._Label_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_5.ForeColor = System.Drawing.Color.Blue
		Me._Label_5.Location = New System.Drawing.Point(6, 36)
		Me._Label_5.Name = "_Label_5"
		Me._Label_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_5.Size = New System.Drawing.Size(70, 17)
		Me._Label_5.TabIndex = 27
		Me._Label_5.Text = "氏名*"
		Me._Label_8.BackColor = System.Drawing.SystemColors.Control
		Me._Label_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label_8.ForeColor = System.Drawing.Color.Blue
		Me._Label_8.Location = New System.Drawing.Point(6, 14)
		Me._Label_8.Name = "_Label_8"
		Me._Label_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_8.Size = New System.Drawing.Size(70, 17)
		Me._Label_8.TabIndex = 26
		Me._Label_8.Text = "User ID*"
		Me._Label_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label_0.Location = New System.Drawing.Point(6, 123)
		Me._Label_0.Name = "_Label_0"
		Me._Label_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label_0.Size = New System.Drawing.Size(70, 17)
		Me._Label_0.TabIndex = 25
		Me._Label_0.Text = "説明"
		Me.cmdCheckUserID.Location = New System.Drawing.Point(197, 14)
		Me.cmdCheckUserID.Name = "cmdCheckUserID"
		Me.cmdCheckUserID.Size = New System.Drawing.Size(92, 19)
		Me.cmdCheckUserID.TabIndex = 47
		Me.cmdCheckUserID.Text = "ユーザIDの確認"
		Me.cmdCheckUserID.UseVisualStyleBackColor = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(654, 250)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Controls.Add(Me._Frame_0)
		Me.Controls.Add(Me._Frame_5)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmUserInfo"
		Me.Text = "ユーザ情報"
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me._Frame_0.ResumeLayout(False)
		Me._Frame_0.PerformLayout()
		Me._Frame_5.ResumeLayout(False)
		Me._Frame_5.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
