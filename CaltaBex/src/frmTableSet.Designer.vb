<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance
        Dim CustomCultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableSet))
        Me.FpSpread1 = New FarPoint.Win.Spread.FpSpread
        Me.FpSpread1_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblLockReset = New System.Windows.Forms.Label
        Me.chkShowAxis = New System.Windows.Forms.CheckBox
        Me.cmdReloadLORRALOR = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboLinkRec = New System.Windows.Forms.ComboBox
        Me.cmdViewPDF = New System.Windows.Forms.Button
        Me.cmdRef_Tif = New System.Windows.Forms.Button
        Me.txtRepCode = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtPdfFile = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblDelete = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.nudAxisX = New System.Windows.Forms.NumericUpDown
        Me.nudAxisY = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboSize = New System.Windows.Forms.ComboBox
        Me.optType2 = New System.Windows.Forms.RadioButton
        Me.optType1 = New System.Windows.Forms.RadioButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblBaseFolder = New System.Windows.Forms.Label
        Me.cmdRef_Pdf = New System.Windows.Forms.Button
        Me.txtTif = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtAtNo = New System.Windows.Forms.TextBox
        Me.txtRepID = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdRef_Lorralor = New System.Windows.Forms.Button
        Me.txtRepName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLorralor = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTableName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.cmdAllCheck = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdAllOutput = New System.Windows.Forms.Button
        Me.cmdAllFind = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpSpread1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudAxisX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAxisY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FpSpread1
        '
        Me.FpSpread1.About = "2.5.2012.2005"
        Me.FpSpread1.AccessibleDescription = "FpSpread1, Sheet1, Row 0, Column 0, 1"
        Me.FpSpread1.BackColor = System.Drawing.SystemColors.Control
        Me.FpSpread1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FpSpread1.EditModeReplace = True
        Me.FpSpread1.Location = New System.Drawing.Point(3, 183)
        Me.FpSpread1.Name = "FpSpread1"
        Me.FpSpread1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FpSpread1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpSpread1_Sheet1})
        Me.FpSpread1.Size = New System.Drawing.Size(789, 353)
        Me.FpSpread1.TabIndex = 0
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.FpSpread1.TextTipAppearance = TipAppearance1
        '
        'FpSpread1_Sheet1
        '
        Me.FpSpread1_Sheet1.Reset()
        Me.FpSpread1_Sheet1.SheetName = "Sheet1"
        Me.FpSpread1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpSpread1_Sheet1.ColumnCount = 19
        Me.FpSpread1_Sheet1.RowCount = 10
        Me.FpSpread1_Sheet1.Cells.Get(0, 0).Value = 1
        Me.FpSpread1_Sheet1.Cells.Get(0, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(0, 1).Value = "AtNo"
        Me.FpSpread1_Sheet1.Cells.Get(0, 2).Value = "オートナンバー"
        Me.FpSpread1_Sheet1.Cells.Get(0, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(0, 4).Value = "オートNo"
        Me.FpSpread1_Sheet1.Cells.Get(0, 5).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(0, 5).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(0, 6).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(0, 6).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(0, 15).Value = "オートNo"
        Me.FpSpread1_Sheet1.Cells.Get(0, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(0, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(0, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(0, 18).Value = 1
        Me.FpSpread1_Sheet1.Cells.Get(1, 0).Value = 2
        Me.FpSpread1_Sheet1.Cells.Get(1, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(1, 1).Value = "EventTime"
        Me.FpSpread1_Sheet1.Cells.Get(1, 2).Value = "日付/時刻型"
        Me.FpSpread1_Sheet1.Cells.Get(1, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(1, 4).Value = "報告日時"
        Me.FpSpread1_Sheet1.Cells.Get(1, 15).Value = "報告日時"
        Me.FpSpread1_Sheet1.Cells.Get(1, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(1, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(1, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(1, 18).Value = 3
        Me.FpSpread1_Sheet1.Cells.Get(2, 0).Value = 3
        Me.FpSpread1_Sheet1.Cells.Get(2, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(2, 1).Value = "AddTime"
        Me.FpSpread1_Sheet1.Cells.Get(2, 2).Value = "日付/時刻型"
        Me.FpSpread1_Sheet1.Cells.Get(2, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(2, 4).Value = "登録日時"
        Me.FpSpread1_Sheet1.Cells.Get(2, 5).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(2, 5).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(2, 6).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(2, 6).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(2, 15).Value = "登録日時"
        Me.FpSpread1_Sheet1.Cells.Get(2, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(2, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(2, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(2, 18).Value = 3
        Me.FpSpread1_Sheet1.Cells.Get(3, 0).Value = 4
        Me.FpSpread1_Sheet1.Cells.Get(3, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(3, 1).Value = "UserID"
        Me.FpSpread1_Sheet1.Cells.Get(3, 2).Value = "文字型"
        Me.FpSpread1_Sheet1.Cells.Get(3, 3).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(3, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(3, 3).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(3, 3).Value = 20
        Me.FpSpread1_Sheet1.Cells.Get(3, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(3, 4).Value = "ユーザID"
        Me.FpSpread1_Sheet1.Cells.Get(3, 5).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(3, 5).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(3, 6).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(3, 6).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(3, 15).Value = "ユーザID"
        Me.FpSpread1_Sheet1.Cells.Get(3, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(3, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(3, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(3, 18).Value = 4
        Me.FpSpread1_Sheet1.Cells.Get(4, 0).Value = 5
        Me.FpSpread1_Sheet1.Cells.Get(4, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(4, 1).Value = "RepATID"
        Me.FpSpread1_Sheet1.Cells.Get(4, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(4, 4).Value = "テンプレートNo"
        Me.FpSpread1_Sheet1.Cells.Get(4, 5).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(4, 5).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(4, 6).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(4, 6).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(4, 15).Value = "帳票No"
        Me.FpSpread1_Sheet1.Cells.Get(4, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(4, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(4, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(4, 18).Value = 1
        Me.FpSpread1_Sheet1.Cells.Get(5, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 0).Value = 6
        Me.FpSpread1_Sheet1.Cells.Get(5, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(5, 1).Value = "RepID"
        Me.FpSpread1_Sheet1.Cells.Get(5, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 3).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(5, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(5, 3).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(5, 3).Value = 10
        Me.FpSpread1_Sheet1.Cells.Get(5, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(5, 4).Value = "テンプレートID"
        Me.FpSpread1_Sheet1.Cells.Get(5, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 5).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(5, 5).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(5, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 6).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(5, 6).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(5, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Cells.Get(5, 15).Value = "帳票ID"
        Me.FpSpread1_Sheet1.Cells.Get(5, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(5, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(5, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(5, 18).Value = 4
        Me.FpSpread1_Sheet1.Cells.Get(6, 0).Value = 7
        Me.FpSpread1_Sheet1.Cells.Get(6, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(6, 1).Value = "Sended"
        Me.FpSpread1_Sheet1.Cells.Get(6, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(6, 4).Value = "確認済"
        Me.FpSpread1_Sheet1.Cells.Get(6, 15).Value = "送信済"
        Me.FpSpread1_Sheet1.Cells.Get(6, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(6, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(6, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(6, 18).Value = 1
        Me.FpSpread1_Sheet1.Cells.Get(7, 0).Value = 8
        Me.FpSpread1_Sheet1.Cells.Get(7, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(7, 1).Value = "DntFileName"
        Me.FpSpread1_Sheet1.Cells.Get(7, 3).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(7, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(7, 3).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(7, 3).Value = 255
        Me.FpSpread1_Sheet1.Cells.Get(7, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(7, 4).Value = "DNTファイル名"
        Me.FpSpread1_Sheet1.Cells.Get(7, 15).Value = "DNTファイル名"
        Me.FpSpread1_Sheet1.Cells.Get(7, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(7, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(7, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(7, 18).Value = 4
        Me.FpSpread1_Sheet1.Cells.Get(8, 0).Value = 9
        Me.FpSpread1_Sheet1.Cells.Get(8, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(8, 1).Value = "UploadLogID"
        Me.FpSpread1_Sheet1.Cells.Get(8, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(8, 4).Value = "アップロードログID"
        Me.FpSpread1_Sheet1.Cells.Get(8, 5).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(8, 5).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(8, 6).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(8, 6).Value = True
        Me.FpSpread1_Sheet1.Cells.Get(8, 15).Value = "アップロードログID"
        Me.FpSpread1_Sheet1.Cells.Get(8, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(8, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(8, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(8, 18).Value = 1
        Me.FpSpread1_Sheet1.Cells.Get(9, 0).Value = 10
        Me.FpSpread1_Sheet1.Cells.Get(9, 1).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(9, 1).Value = "Renewal"
        Me.FpSpread1_Sheet1.Cells.Get(9, 2).Value = "日付/時刻型"
        Me.FpSpread1_Sheet1.Cells.Get(9, 4).Locked = True
        Me.FpSpread1_Sheet1.Cells.Get(9, 4).Value = "更新日"
        Me.FpSpread1_Sheet1.Cells.Get(9, 15).Value = "更新日"
        Me.FpSpread1_Sheet1.Cells.Get(9, 18).ParseFormatInfo = CType(CustomCultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.FpSpread1_Sheet1.Cells.Get(9, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.FpSpread1_Sheet1.Cells.Get(9, 18).ParseFormatString = "n"
        Me.FpSpread1_Sheet1.Cells.Get(9, 18).Value = 3
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "No"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "フィールド名"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "データタイプ"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "桁数"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "項目名"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "検索"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "表示"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "ファイル出力"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "備考"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "X1"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Y1"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "X2"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Y2"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "セル"
        Me.FpSpread1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "印字データ"
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 10000000
        NumberCellType2.MinimumValue = -10000000
        Me.FpSpread1_Sheet1.Columns.Get(0).CellType = NumberCellType2
        Me.FpSpread1_Sheet1.Columns.Get(0).Label = "No"
        Me.FpSpread1_Sheet1.Columns.Get(0).Width = 27.0!
        Me.FpSpread1_Sheet1.Columns.Get(1).CellType = TextCellType1
        Me.FpSpread1_Sheet1.Columns.Get(1).Label = "フィールド名"
        Me.FpSpread1_Sheet1.Columns.Get(1).Width = 84.0!
        ComboBoxCellType1.ButtonAlign = FarPoint.Win.ButtonAlign.Right
        ComboBoxCellType1.Items = New String() {"", "0:(A)オートNo", "1:(N)数", "2:(G)実数", "3:(D)日付/時刻型", "4:(T)文字型"}
        Me.FpSpread1_Sheet1.Columns.Get(2).CellType = ComboBoxCellType1
        Me.FpSpread1_Sheet1.Columns.Get(2).Label = "データタイプ"
        Me.FpSpread1_Sheet1.Columns.Get(2).Width = 141.0!
        Me.FpSpread1_Sheet1.Columns.Get(3).Label = "桁数"
        Me.FpSpread1_Sheet1.Columns.Get(3).Width = 34.0!
        Me.FpSpread1_Sheet1.Columns.Get(4).Label = "項目名"
        Me.FpSpread1_Sheet1.Columns.Get(4).Width = 191.0!
        Me.FpSpread1_Sheet1.Columns.Get(5).CellType = CheckBoxCellType1
        Me.FpSpread1_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.FpSpread1_Sheet1.Columns.Get(5).Label = "検索"
        Me.FpSpread1_Sheet1.Columns.Get(5).Width = 33.0!
        Me.FpSpread1_Sheet1.Columns.Get(6).CellType = CheckBoxCellType2
        Me.FpSpread1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.FpSpread1_Sheet1.Columns.Get(6).Label = "表示"
        Me.FpSpread1_Sheet1.Columns.Get(6).Width = 33.0!
        Me.FpSpread1_Sheet1.Columns.Get(7).CellType = CheckBoxCellType3
        Me.FpSpread1_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.FpSpread1_Sheet1.Columns.Get(7).Label = "ファイル出力"
        Me.FpSpread1_Sheet1.Columns.Get(7).Width = 71.0!
        Me.FpSpread1_Sheet1.Columns.Get(8).Label = "備考"
        Me.FpSpread1_Sheet1.Columns.Get(8).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(8).Width = 38.0!
        Me.FpSpread1_Sheet1.Columns.Get(9).Label = "X1"
        Me.FpSpread1_Sheet1.Columns.Get(9).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(10).Label = "Y1"
        Me.FpSpread1_Sheet1.Columns.Get(10).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(11).Label = "X2"
        Me.FpSpread1_Sheet1.Columns.Get(11).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(12).Label = "Y2"
        Me.FpSpread1_Sheet1.Columns.Get(12).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(13).CellType = TextCellType2
        Me.FpSpread1_Sheet1.Columns.Get(13).Label = "セル"
        Me.FpSpread1_Sheet1.Columns.Get(13).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(13).Width = 51.0!
        Me.FpSpread1_Sheet1.Columns.Get(14).CellType = TextCellType3
        Me.FpSpread1_Sheet1.Columns.Get(14).Label = "印字データ"
        Me.FpSpread1_Sheet1.Columns.Get(14).Width = 122.0!
        Me.FpSpread1_Sheet1.Columns.Get(15).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(16).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(17).Visible = False
        Me.FpSpread1_Sheet1.Columns.Get(18).Visible = False
        Me.FpSpread1_Sheet1.FrozenColumnCount = 5
        Me.FpSpread1_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.FpSpread1_Sheet1.RowHeader.Columns.Get(0).Width = 26.0!
        Me.FpSpread1_Sheet1.Rows.Get(0).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(1).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(2).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(3).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(4).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(5).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(6).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(7).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(8).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.Rows.Get(9).BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FpSpread1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.FpSpread1.SetViewportLeftColumn(0, 0, 5)
        Me.FpSpread1.SetActiveViewport(0, 0, -1)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(116, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem1.Text = "上に移動"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem2.Text = "下に移動"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblLockReset)
        Me.GroupBox1.Controls.Add(Me.chkShowAxis)
        Me.GroupBox1.Controls.Add(Me.cmdReloadLORRALOR)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboLinkRec)
        Me.GroupBox1.Controls.Add(Me.cmdViewPDF)
        Me.GroupBox1.Controls.Add(Me.cmdRef_Tif)
        Me.GroupBox1.Controls.Add(Me.txtRepCode)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtPdfFile)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lblDelete)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lblBaseFolder)
        Me.GroupBox1.Controls.Add(Me.cmdRef_Pdf)
        Me.GroupBox1.Controls.Add(Me.txtTif)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtAtNo)
        Me.GroupBox1.Controls.Add(Me.txtRepID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmdRef_Lorralor)
        Me.GroupBox1.Controls.Add(Me.txtRepName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtLorralor)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtTableName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(681, 168)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'lblLockReset
        '
        Me.lblLockReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLockReset.AutoSize = True
        Me.lblLockReset.Location = New System.Drawing.Point(664, 104)
        Me.lblLockReset.Name = "lblLockReset"
        Me.lblLockReset.Size = New System.Drawing.Size(11, 12)
        Me.lblLockReset.TabIndex = 96
        Me.lblLockReset.Text = "*"
        '
        'chkShowAxis
        '
        Me.chkShowAxis.AutoSize = True
        Me.chkShowAxis.Location = New System.Drawing.Point(255, 138)
        Me.chkShowAxis.Name = "chkShowAxis"
        Me.chkShowAxis.Size = New System.Drawing.Size(72, 16)
        Me.chkShowAxis.TabIndex = 95
        Me.chkShowAxis.Text = "座標表示"
        Me.chkShowAxis.UseVisualStyleBackColor = True
        '
        'cmdReloadLORRALOR
        '
        Me.cmdReloadLORRALOR.Location = New System.Drawing.Point(333, 136)
        Me.cmdReloadLORRALOR.Name = "cmdReloadLORRALOR"
        Me.cmdReloadLORRALOR.Size = New System.Drawing.Size(94, 19)
        Me.cmdReloadLORRALOR.TabIndex = 94
        Me.cmdReloadLORRALOR.Text = "定義読込"
        Me.cmdReloadLORRALOR.UseVisualStyleBackColor = True
        Me.cmdReloadLORRALOR.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(464, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 12)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "ページグループ番号"
        '
        'cboLinkRec
        '
        Me.cboLinkRec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinkRec.FormattingEnabled = True
        Me.cboLinkRec.Location = New System.Drawing.Point(567, 134)
        Me.cboLinkRec.Name = "cboLinkRec"
        Me.cboLinkRec.Size = New System.Drawing.Size(94, 20)
        Me.cboLinkRec.TabIndex = 93
        '
        'cmdViewPDF
        '
        Me.cmdViewPDF.Location = New System.Drawing.Point(599, 80)
        Me.cmdViewPDF.Name = "cmdViewPDF"
        Me.cmdViewPDF.Size = New System.Drawing.Size(62, 19)
        Me.cmdViewPDF.TabIndex = 91
        Me.cmdViewPDF.Text = "PDF表示"
        Me.cmdViewPDF.UseVisualStyleBackColor = True
        '
        'cmdRef_Tif
        '
        Me.cmdRef_Tif.Location = New System.Drawing.Point(553, 101)
        Me.cmdRef_Tif.Name = "cmdRef_Tif"
        Me.cmdRef_Tif.Size = New System.Drawing.Size(41, 19)
        Me.cmdRef_Tif.TabIndex = 90
        Me.cmdRef_Tif.Text = "参照"
        Me.cmdRef_Tif.UseVisualStyleBackColor = True
        '
        'txtRepCode
        '
        Me.txtRepCode.Location = New System.Drawing.Point(349, 16)
        Me.txtRepCode.Name = "txtRepCode"
        Me.txtRepCode.Size = New System.Drawing.Size(65, 19)
        Me.txtRepCode.TabIndex = 89
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(275, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 12)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "テンプレートID"
        '
        'txtPdfFile
        '
        Me.txtPdfFile.Location = New System.Drawing.Point(89, 80)
        Me.txtPdfFile.Name = "txtPdfFile"
        Me.txtPdfFile.Size = New System.Drawing.Size(460, 19)
        Me.txtPdfFile.TabIndex = 87
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 83)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(73, 12)
        Me.Label16.TabIndex = 86
        Me.Label16.Text = "PDFファイル名"
        '
        'lblDelete
        '
        Me.lblDelete.AutoSize = True
        Me.lblDelete.Location = New System.Drawing.Point(33, 19)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(11, 12)
        Me.lblDelete.TabIndex = 82
        Me.lblDelete.Text = "*"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(599, 59)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(62, 19)
        Me.Button1.TabIndex = 81
        Me.Button1.Text = "定義読込"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.nudAxisX)
        Me.GroupBox2.Controls.Add(Me.nudAxisY)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cboSize)
        Me.GroupBox2.Controls.Add(Me.optType2)
        Me.GroupBox2.Controls.Add(Me.optType1)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(5, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(241, 38)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "用紙"
        '
        'nudAxisX
        '
        Me.nudAxisX.Location = New System.Drawing.Point(289, 13)
        Me.nudAxisX.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudAxisX.Name = "nudAxisX"
        Me.nudAxisX.Size = New System.Drawing.Size(49, 19)
        Me.nudAxisX.TabIndex = 86
        Me.nudAxisX.Visible = False
        '
        'nudAxisY
        '
        Me.nudAxisY.Location = New System.Drawing.Point(360, 13)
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
        Me.Label14.Location = New System.Drawing.Point(246, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 78
        Me.Label14.Text = "補正"
        Me.Label14.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(119, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 77
        Me.Label13.Text = "方向"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 12)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "サイズ"
        '
        'cboSize
        '
        Me.cboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSize.FormattingEnabled = True
        Me.cboSize.Items.AddRange(New Object() {"0:A5", "1:A4"})
        Me.cboSize.Location = New System.Drawing.Point(47, 13)
        Me.cboSize.Name = "cboSize"
        Me.cboSize.Size = New System.Drawing.Size(59, 20)
        Me.cboSize.TabIndex = 62
        '
        'optType2
        '
        Me.optType2.AutoSize = True
        Me.optType2.Location = New System.Drawing.Point(193, 15)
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
        Me.optType1.Location = New System.Drawing.Point(153, 15)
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
        Me.Label10.Location = New System.Drawing.Point(278, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 73
        Me.Label10.Text = "X"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(344, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 12)
        Me.Label11.TabIndex = 75
        Me.Label11.Text = "Y"
        Me.Label11.Visible = False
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
        '
        'txtTif
        '
        Me.txtTif.Location = New System.Drawing.Point(89, 101)
        Me.txtTif.Name = "txtTif"
        Me.txtTif.Size = New System.Drawing.Size(460, 19)
        Me.txtTif.TabIndex = 69
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 12)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "TIFファイル名"
        '
        'txtAtNo
        '
        Me.txtAtNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAtNo.Enabled = False
        Me.txtAtNo.Location = New System.Drawing.Point(602, 101)
        Me.txtAtNo.Name = "txtAtNo"
        Me.txtAtNo.Size = New System.Drawing.Size(42, 19)
        Me.txtAtNo.TabIndex = 12
        Me.txtAtNo.Visible = False
        '
        'txtRepID
        '
        Me.txtRepID.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRepID.Enabled = False
        Me.txtRepID.Location = New System.Drawing.Point(89, 16)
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
        'cmdRef_Lorralor
        '
        Me.cmdRef_Lorralor.Location = New System.Drawing.Point(553, 59)
        Me.cmdRef_Lorralor.Name = "cmdRef_Lorralor"
        Me.cmdRef_Lorralor.Size = New System.Drawing.Size(41, 19)
        Me.cmdRef_Lorralor.TabIndex = 6
        Me.cmdRef_Lorralor.Text = "参照"
        Me.cmdRef_Lorralor.UseVisualStyleBackColor = True
        '
        'txtRepName
        '
        Me.txtRepName.Location = New System.Drawing.Point(506, 16)
        Me.txtRepName.Name = "txtRepName"
        Me.txtRepName.Size = New System.Drawing.Size(155, 19)
        Me.txtRepName.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(429, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "テンプレート名"
        '
        'txtLorralor
        '
        Me.txtLorralor.Location = New System.Drawing.Point(89, 59)
        Me.txtLorralor.Name = "txtLorralor"
        Me.txtLorralor.Size = New System.Drawing.Size(460, 19)
        Me.txtLorralor.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "HCCファイル名"
        '
        'txtTableName
        '
        Me.txtTableName.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTableName.Enabled = False
        Me.txtTableName.Location = New System.Drawing.Point(184, 16)
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(85, 19)
        Me.txtTableName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(123, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "テーブル名"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.Location = New System.Drawing.Point(25, 3)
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
        Me.cmdClose.Location = New System.Drawing.Point(25, 33)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(68, 23)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdAllCheck
        '
        Me.cmdAllCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAllCheck.Location = New System.Drawing.Point(8, 119)
        Me.cmdAllCheck.Name = "cmdAllCheck"
        Me.cmdAllCheck.Size = New System.Drawing.Size(85, 21)
        Me.cmdAllCheck.TabIndex = 15
        Me.cmdAllCheck.Text = "表示全選択"
        Me.cmdAllCheck.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FpSpread1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(795, 539)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(789, 174)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.cmdApply, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdAllOutput, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdAllCheck, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdAllFind, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdClose, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(690, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 8
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 9.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(96, 168)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'cmdAllOutput
        '
        Me.cmdAllOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAllOutput.Location = New System.Drawing.Point(8, 149)
        Me.cmdAllOutput.Name = "cmdAllOutput"
        Me.cmdAllOutput.Size = New System.Drawing.Size(85, 19)
        Me.cmdAllOutput.TabIndex = 16
        Me.cmdAllOutput.Text = "出力全選択"
        Me.cmdAllOutput.UseVisualStyleBackColor = True
        '
        'cmdAllFind
        '
        Me.cmdAllFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAllFind.Location = New System.Drawing.Point(8, 89)
        Me.cmdAllFind.Name = "cmdAllFind"
        Me.cmdAllFind.Size = New System.Drawing.Size(85, 21)
        Me.cmdAllFind.TabIndex = 17
        Me.cmdAllFind.Text = "検索全選択"
        Me.cmdAllFind.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(681, 168)
        Me.Panel1.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 539)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(795, 22)
        Me.StatusStrip1.TabIndex = 17
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'frmTableSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 561)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTableSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "テンプレートテーブル定義"
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpSpread1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudAxisX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAxisY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpSpread1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRef_Lorralor As System.Windows.Forms.Button
    Friend WithEvents txtRepName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLorralor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRepID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAtNo As System.Windows.Forms.TextBox
    Friend WithEvents optType2 As System.Windows.Forms.RadioButton
    Friend WithEvents optType1 As System.Windows.Forms.RadioButton
    Friend WithEvents cboSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdRef_Pdf As System.Windows.Forms.Button
    Friend WithEvents txtTif As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblBaseFolder As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdAllCheck As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents nudAxisY As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAxisX As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtPdfFile As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtRepCode As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmdRef_Tif As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents cmdAllOutput As System.Windows.Forms.Button
    Friend WithEvents cmdViewPDF As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboLinkRec As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAllFind As System.Windows.Forms.Button
    Friend WithEvents chkShowAxis As System.Windows.Forms.CheckBox
    Friend WithEvents cmdReloadLORRALOR As System.Windows.Forms.Button
    Friend WithEvents lblLockReset As System.Windows.Forms.Label
End Class
