<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttendRep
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
    Me.Label2 = New System.Windows.Forms.Label()
    Me.cboRep = New System.Windows.Forms.ComboBox()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.OK_Button = New System.Windows.Forms.Button()
    Me.Cancel_Button = New System.Windows.Forms.Button()
    Me.nudAxisX = New System.Windows.Forms.NumericUpDown()
    Me.nudAxisY = New System.Windows.Forms.NumericUpDown()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblDefX = New System.Windows.Forms.Label()
    Me.lblDefY = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.cmdAttend = New System.Windows.Forms.Button()
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.nudAxisX, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nudAxisY, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(14, 15)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(71, 12)
    Me.Label2.TabIndex = 32
    Me.Label2.Text = "テンプレート名"
    '
    'cboRep
    '
    Me.cboRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboRep.FormattingEnabled = True
    Me.cboRep.Location = New System.Drawing.Point(91, 12)
    Me.cboRep.Name = "cboRep"
    Me.cboRep.Size = New System.Drawing.Size(231, 20)
    Me.cboRep.TabIndex = 34
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.ColumnCount = 2
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(179, 87)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 1
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
    Me.TableLayoutPanel1.TabIndex = 35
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
    'nudAxisX
    '
    Me.nudAxisX.Location = New System.Drawing.Point(202, 62)
    Me.nudAxisX.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
    Me.nudAxisX.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
    Me.nudAxisX.Name = "nudAxisX"
    Me.nudAxisX.Size = New System.Drawing.Size(49, 19)
    Me.nudAxisX.TabIndex = 91
    '
    'nudAxisY
    '
    Me.nudAxisY.Location = New System.Drawing.Point(273, 62)
    Me.nudAxisY.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
    Me.nudAxisY.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
    Me.nudAxisY.Name = "nudAxisY"
    Me.nudAxisY.Size = New System.Drawing.Size(49, 19)
    Me.nudAxisY.TabIndex = 92
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(187, 65)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(12, 12)
    Me.Label10.TabIndex = 88
    Me.Label10.Text = "X"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(257, 65)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(12, 12)
    Me.Label11.TabIndex = 89
    Me.Label11.Text = "Y"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(123, 65)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(53, 12)
    Me.Label1.TabIndex = 94
    Me.Label1.Text = "位置補正"
    '
    'lblDefX
    '
    Me.lblDefX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblDefX.Location = New System.Drawing.Point(202, 35)
    Me.lblDefX.Name = "lblDefX"
    Me.lblDefX.Size = New System.Drawing.Size(47, 16)
    Me.lblDefX.TabIndex = 95
    Me.lblDefX.Text = "0"
    Me.lblDefX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblDefY
    '
    Me.lblDefY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblDefY.Location = New System.Drawing.Point(275, 35)
    Me.lblDefY.Name = "lblDefY"
    Me.lblDefY.Size = New System.Drawing.Size(47, 16)
    Me.lblDefY.TabIndex = 96
    Me.lblDefY.Text = "0"
    Me.lblDefY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(257, 37)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(12, 12)
    Me.Label3.TabIndex = 98
    Me.Label3.Text = "Y"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(187, 38)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(12, 12)
    Me.Label4.TabIndex = 97
    Me.Label4.Text = "X"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'cmdAttend
    '
    Me.cmdAttend.Location = New System.Drawing.Point(123, 33)
    Me.cmdAttend.Name = "cmdAttend"
    Me.cmdAttend.Size = New System.Drawing.Size(50, 20)
    Me.cmdAttend.TabIndex = 99
    Me.cmdAttend.Text = "代入"
    Me.cmdAttend.UseVisualStyleBackColor = True
    '
    'frmAttendRep
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(337, 126)
    Me.Controls.Add(Me.cmdAttend)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.lblDefY)
    Me.Controls.Add(Me.lblDefX)
    Me.Controls.Add(Me.nudAxisX)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.Label11)
    Me.Controls.Add(Me.nudAxisY)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Controls.Add(Me.cboRep)
    Me.Controls.Add(Me.Label2)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "frmAttendRep"
    Me.Text = "テンプレート割当"
    Me.TableLayoutPanel1.ResumeLayout(False)
    CType(Me.nudAxisX, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nudAxisY, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cboRep As System.Windows.Forms.ComboBox
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents Cancel_Button As System.Windows.Forms.Button
  Friend WithEvents nudAxisX As System.Windows.Forms.NumericUpDown
  Friend WithEvents nudAxisY As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lblDefX As System.Windows.Forms.Label
  Friend WithEvents lblDefY As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents cmdAttend As System.Windows.Forms.Button

End Class
