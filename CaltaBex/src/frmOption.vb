' Options dialog that copies settings from gobjInfo's standard and folder sections, gobjCallaVia
' and My.Settings into its controls, and writes them back only when OK succeeds. Load fills the
' controls, builds the axis ListView from gobjCallaVia.RepDatas and shows a sample output file
' name. Check-box and option handlers rebuild that sample from a scratch clsInfoStd as the user
' edits. OK saves in a fixed order: ini fields first (this can stop the save), then the axis list
' to XML, then the CallaVia path and My.Settings. Most routines run under On Error Resume Next, so
' a failing statement is skipped rather than raised.
Option Strict Off
Option Explicit On
''' <summary>
''' Options dialog. Load fills the controls from gobjInfo, gobjCallaVia and My.Settings, and only the
''' OK button writes them back.
''' </summary>
Public Class frmOption
    ''' <summary>
    ''' Each step runs only if the previous one passed. fnSaveInit returning -1 (database prompt
    ''' declined) leaves the dialog open with nothing saved. An axis save failure shows a message
    ''' after the ini has already been written.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        On Error Resume Next


        ' fnSaveInit never assigns a return value on success, so it then returns the Long default
        ' 0 and saving continues.
        If fnSaveInit() = -1 Then
            Exit Sub
        End If
        gobjInfo.SaveIni()
        ' Clears any error left by SaveIni or fnSaveInit under Resume Next. Without this, an
        ' earlier failure would be reported as an axis save failure.
        Err.Clear()
        ' sbSaveXmlAxis has no handler of its own, so its ApplicationException comes back here.
        ' Resume Next turns it into a nonzero Err.Number.
        Call sbSaveXmlAxis()
        If Err.Number <> 0 Then
            MsgBox("軸データの保存に失敗しました。", MsgBoxStyle.Critical, "設定NG")
            Exit Sub
        End If
        gobjCallaVia.CallaViaExeFile = txtCallaVia.Text

        ' The NumericUpDown values are Decimal and are converted implicitly because Option Strict
        ' is Off.
        My.Settings.MaxFindCount = NumericUpDown1.Value
        '自動取得上限容量
        My.Settings.MaxDriveValue = NumericUpDown2.Value
        ' Persists the settings. Without Save, the Reload in the next Load would discard the new
        ' limits.
        My.Settings.Save()

        ' Setting DialogResult lets a caller that used ShowDialog tell OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Nothing is written on cancel. Any edits to the axis list are lost because the list is
    ''' rebuilt from gobjCallaVia on the next Load.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    '-------------------------------------------------------------------
    'MailAddressのフォーマット確認
    '-------------------------------------------------------------------
    Private Function fnCheckMailAddress(ByVal strMailAddress As String) As Boolean

        ' Returns False for an empty string or when any comma-separated part lacks "@". For
        ' example, "a@x,b" fails on "b", while "a@x,b@y" returns True. No other format is checked.
        On Error Resume Next

        Dim strArray() As String
        Dim lngCount As Integer
        Dim blnRet As Boolean = True

        If strMailAddress = "" Then
            Return False
        End If

        ' Split on a string with no comma gives a one-element array, so a single address is
        ' checked the same way.
        strArray = Split(strMailAddress, ",")
        For lngCount = LBound(strArray) To UBound(strArray)
            If InStr(strArray(lngCount), "@") = 0 Then
                fnCheckMailAddress = False
                Return False
            End If
        Next
        Return blnRet

    End Function

    '-------------------------------------------------------------------
    'リスト初期化
    '-------------------------------------------------------------------
    Private Sub sbInitListFile(ByRef objLists As ListView)

        ' Sizes the columns as fractions of the ListView's current width. With a width of 600, No
        ' and ID get 30 each, the template name 360, paper 60, and every other column 180. The
        ' total is larger than the width, so the list scrolls horizontally.
        On Error Resume Next


        With objLists
            .Columns.Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .HotTracking = True
            .HideSelection = False
            .CheckBoxes = False

            Dim lngSize As Long = .Width

            ' lngSize * 1 / 20 uses floating-point division. CType then rounds to Integer, so a
            ' width of 610 gives 30.5, which rounds to 30.
            .Columns.Add("IndexNo", "No", CType(lngSize * 1 / 20, Integer))
            .Columns.Add("ID", "ID", CType(lngSize * 1 / 20, Integer))
            .Columns.Add("FormName", "テンプレート名", CType(lngSize * 6 / 10, Integer))

            .Columns.Add("FormSize", "用紙", CType(lngSize * 1 / 10, Integer))
            .Columns.Add("FormDirect", "向き", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("LorralorFileName", "ファイル名", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("DefX", "X", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("DefY", "Y", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("Renewal", "更新日", CType(lngSize * 3 / 10, Integer))
        End With

    End Sub
    '-------------------------------------------------------------------
    'リスト初期化
    '-------------------------------------------------------------------
    Private Sub sbInitListAxis(ByRef objLists As ListView)

        ' Defines the axis list columns. Their order sets the SubItems indexes that sbLoadXmlAxis,
        ' sbSaveXmlAxis and sbEditAxis rely on: 1 paper, 2 direction, 3 file, 4 X, 5 Y, 6 date.
        On Error Resume Next

        With objLists
            .Columns.Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .HotTracking = True
            .HideSelection = False
            .CheckBoxes = False

            Dim lngSize As Long = .Width

            ' These widths are only a start: sbLoadXmlAxis calls AutoResizeColumns after filling
            ' the list, which resizes the columns to fit their contents.
            .Columns.Add("IndexNo", "No", CType(lngSize * 1 / 20, Integer))
            .Columns.Add("FormSize", "用紙", CType(lngSize * 1 / 10, Integer))
            .Columns.Add("FormDirect", "向き", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("LorralorAxisFileName", "ファイル名", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("DefX", "X", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("DefY", "Y", CType(lngSize * 3 / 10, Integer))
            .Columns.Add("Renewal", "更新日", CType(lngSize * 3 / 10, Integer))
        End With

    End Sub
    '-------------------------------------------------------------------
    'Xml Save Axis
    '-------------------------------------------------------------------
    Private Sub sbSaveXmlAxis()

        ' Rebuilds gobjCallaVia.RepDatas from the rows of lstAxis and writes it with SaveXml. This
        ' has no On Error handler, so a failure raises to OK_Button_Click.
        Dim blnRet As Boolean
        Dim lngIndexNo As Long
        Dim enmSize As enmPaperSize
        Dim enmDirection As enmPaper
        Dim objList As ListViewItem
        Dim objXmlData As clsXmlData
        Dim strCaption As String

        strCaption = ""

        enmSize = enmPaperSize.enmA4
        enmDirection = enmPaper.enmVer

        lngIndexNo = 0
        blnRet = False

        ' The collection is emptied first, so the saved list holds exactly the rows currently
        ' shown and in their display order. Rows removed from the view would not survive.
        gobjCallaVia.RepDatas.DeleteAllCollection()

        For Each objList In lstAxis.Items
            lngIndexNo = lngIndexNo + 1
            With gobjCallaVia.RepDatas
                ' Because the collection was just cleared, the keys run "1", "2", … in the same
                ' order as lngIndexNo.
                objXmlData = .Add(CStr(gobjCallaVia.RepDatas.Count + 1))
                objXmlData.IndexNo = lngIndexNo
                ' Cells hold text like "1:A4". Val reads only the leading number and stops at the
                ' colon, so Val("1:A4") gives 1.
                objXmlData.PaperSize = Val(objList.SubItems(1).Text)
                objXmlData.PapaerDirection = Val(objList.SubItems(2).Text)
                ' Concatenates the two numbers as text and parses the result. For example, paper 1
                ' and direction 2 give "12", so RepType is 12.
                objXmlData.RepType = Val(objXmlData.PaperSize & objXmlData.PapaerDirection)
                objXmlData.RepAXisLorralorFileName = objList.SubItems(3).Text
                objXmlData.DefX = Val(objList.SubItems(4).Text)
                objXmlData.DefY = Val(objList.SubItems(5).Text)
                ' Every row gets today's date on each save, whether or not it was edited.
                objXmlData.Renewal = Format(Now, "yyyy/MM/dd")
            End With
        Next

        ' A False result is turned into an exception so the caller's Err check can show the
        ' failure message.
        blnRet = gobjCallaVia.SaveXml("")
        If blnRet = False Then
            Throw New System.ApplicationException("軸データの保存に失敗しました。")
        End If

    End Sub
    '-------------------------------------------------------------------
    'FomeLoad事前処理
    '-------------------------------------------------------------------
    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fills the controls one by one. Under Resume Next, one bad value, such as a width outside
        ' a NumericUpDown's Minimum/Maximum, skips only that assignment.
        Dim objInfoWD As clsInfoWD
        Dim objInfoStd As clsInfoStd
        Dim blnRetA4 As Boolean
        Dim blnRetA5 As Boolean
        Dim blnRetFree As Boolean
        Dim strFileName As String
        Dim strRetName As String

        On Error Resume Next

        objInfoStd = gobjInfo.InfoStd()

        txtTmpSaveDntFolder.Text = objInfoStd.TempFolder
        txtNewFileName.Text = objInfoStd.BaseFileName
        ' Any nonzero flag counts as checked, mirroring fnSaveInit, which writes 1 or 0.
        chkAutoNum.Checked = IIf(objInfoStd.AddNumber = 0, False, True)
        chkAddDate.Checked = IIf(objInfoStd.AddDate = 0, False, True)
        chkAddTime.Checked = IIf(objInfoStd.AddTime = 0, False, True)
        chkMakeDateFolder.Checked = IIf(objInfoStd.MakeDateFolder = 0, False, True)
        chkAddID.Checked = IIf(objInfoStd.AddID = 0, False, True)

        ' DataCopy 1 selects Copy and 0 selects Move. Any other value leaves both options
        ' unchecked.
        optCopy.Checked = IIf(objInfoStd.DataCopy = 1, True, False)
        optMove.Checked = IIf(objInfoStd.DataCopy = 0, True, False)
        chkTranceDnt.Checked = IIf(objInfoStd.TranceDnt = 0, False, True)
        chkHeaderApply.Checked = IIf(objInfoStd.HeaderApply = 0, False, True)

        ' This box is loaded from AutoExcange only. fnSaveInit writes both AutoMode and
        ' AutoExcange from it.
        chkAutoTrance.Checked = IIf(objInfoStd.AutoExcange = 1, True, False)

        txtExportFolder.Text = objInfoStd.CSVExportFolder
        ' UseBaseFileName 0 selects optUseBaseFileName. The inversion matches fnSaveInit, which
        ' stores 1 when optUseNewFileName is checked.
        Call sbCheckBaseFile(IIf(objInfoStd.UseBaseFileName = 0, True, False))
        ' OverWriteMode 0 means overwrite. Any other value selects the child-number option, and
        ' saving always writes back 0 or 1.
        Select Case objInfoStd.OverWriteMode
            Case 0
                optOverWrite.Checked = True
                optAddChildNum.Checked = False
            Case Else
                optOverWrite.Checked = False
                optAddChildNum.Checked = True
        End Select
        ' Any DemoMode other than -1 disables the auto-mode check box.
        If objInfoStd.DemoMode <> -1 Then
            chkAutoMode.Enabled = False
        End If
        ' The path and file name are joined here. fnSaveInit splits them again with
        ' Path.GetDirectoryName and Path.GetFileName, so D:\db\x.mdb round-trips as "D:\db" and
        ' "x.mdb".
        txtDBFile.Text = objInfoStd.DBPath & "\" & objInfoStd.DBFile
        lblColor.BackColor = objInfoStd.SelectColorArea
        'SearchSubFloder
        chkSearchSubFolder.Checked = IIf(objInfoStd.SearchSubFloder = 0, False, True)
        'PenColor
        lblBlack.BackColor = System.Drawing.ColorTranslator.FromOle(CType(objInfoStd.PenBlackColor, Integer))
        ' Pen colours are stored as OLE colour integers, in BGR order. FromOle and ToOle in
        ' fnSaveInit convert both ways, so for example ToOle(Color.Red) is 255.
        lblRed.BackColor = System.Drawing.ColorTranslator.FromOle(CType(objInfoStd.PenRedColor, Integer))
        lblBlue.BackColor = System.Drawing.ColorTranslator.FromOle(CType(objInfoStd.PenBlueColor, Integer))
        'PenWidth
        nupdBlack.Value = objInfoStd.PenBlackWidth
        nupdRed.Value = objInfoStd.PenRedWidth
        nupdBlue.Value = objInfoStd.PenBlueWidth
        objInfoStd = Nothing
        objInfoWD = gobjInfo.InfoWD()

        txtTargetFolder.Text = objInfoWD.TargetFolder
        ' The run mode decides which folder controls are enabled (see sbChangeMode).
        Call sbChangeMode(objInfoWD.RunMode)

        Select Case objInfoWD.RunMode
            Case 0
                blnRetA4 = True
                blnRetA5 = False
                blnRetFree = False
            Case 1
                blnRetA4 = False
                blnRetA5 = True
                blnRetFree = False
            Case 2
                blnRetA4 = False
                blnRetA5 = False
                blnRetFree = True
        End Select
        objInfoWD = Nothing
        txtCallaVia.Text = gobjCallaVia.CallaViaExeFile
        ' Columns must exist before sbLoadXmlAxis adds sub-items. Otherwise the rows would have
        ' nothing to show them in.
        Call sbInitListAxis(lstAxis)
        '----------------------------------------------------------------------
        '   新しい情報ファイル追加
        '----------------------------------------------------------------------
        Call sbLoadXmlAxis()

        strFileName = ""
        strRetName = ""

        ' Any check-box handlers that ran while Load set values above built their samples from
        ' partly filled controls. This recomputes the sample from the stored settings. The label
        ' is then overwritten with strRetName, so only that value is shown.
        lblFileNameSample.Text = fnMakeFileName(gobjInfo.InfoStd, _
                                                                "", Now, "12345", 0, "C:\BK-001.DNT", strRetName)
        lblFileNameSample.Text = strRetName
        '----------------------------------------------------------------------
        '   新しいオプション
        '----------------------------------------------------------------------
        My.Settings.Reload()
        ' Reload above re-reads the stored settings, discarding unsaved in-memory changes, so
        ' after a Cancel these boxes show the last saved values.
        NumericUpDown1.Value = My.Settings.MaxFindCount
        'ファイル検索設定
        NumericUpDown2.Value = My.Settings.MaxDriveValue

    End Sub
    '-------------------------------------------------------------------
    'サンプルFile名生成
    '-------------------------------------------------------------------
    Private Sub sbGetSampleFileName(ByVal objInfoStd As clsInfoStd)

        ' Copies only the name-related controls into the clsInfoStd it is given and previews a
        ' name for a fixed sample: ID "12345", index 0 and source "C:\BK-001.DNT". The handlers
        ' pass a fresh clsInfoStd, so the stored settings are not changed by previewing.
        Dim strFileName As String
        Dim strRetName As String

        strFileName = ""
        strRetName = ""

        On Error Resume Next

        With objInfoStd
            .TempFolder = Trim(txtTmpSaveDntFolder.Text)
            .BaseFileName = Trim(txtNewFileName.Text)
            .UseBaseFileName = IIf(optUseNewFileName.Checked, 1, 0)
            .AddNumber = IIf(chkAutoNum.Checked, 1, 0)
            .AddDate = IIf(chkAddDate.Checked, 1, 0)
            .AddTime = IIf(chkAddTime.Checked, 1, 0)
            .MakeDateFolder = IIf(chkMakeDateFolder.Checked, 1, 0)
            .AddID = IIf(chkAddID.Checked, 1, 0)
            .OverWriteMode = IIf(optOverWrite.Checked, 0, 1)
        End With

        ' The function result is replaced on the next line. The label ends up showing strRetName
        ' as set by the call.
        lblFileNameSample.Text = fnMakeFileName(objInfoStd, _
                                                                "", Now, "12345", 0, "C:\BK-001.DNT", strRetName)
        lblFileNameSample.Text = strRetName

    End Sub
    '-------------------------------------------------------------------
    'Iniファイルに情報を書き込む
    '-------------------------------------------------------------------
    Private Function fnSaveInit() As Long

        ' Writes every control back into the objects returned by gobjInfo. It returns -1 only when
        ' the database file is missing and the user declines the prompt.
        Dim objInfoWD As clsInfoWD
        Dim objInfoStd As clsInfoStd
        Dim strDBPath As String
        Dim strDBFile As String
        Dim strDBPathandFile As String

        On Error Resume Next

        strDBPath = ""
        strDBFile = ""
        strDBPathandFile = ""

        ' All fields are assigned before the file check below, so they are already set on the
        ' returned object even when -1 is returned.
        objInfoStd = gobjInfo.InfoStd()

        With objInfoStd
            '-----------------------------------------------------------------------
            '   変換データ出力設定
            '-----------------------------------------------------------------------
            .TempFolder = Trim(txtTmpSaveDntFolder.Text)
            .BaseFileName = Trim(txtNewFileName.Text)
            ' The same name fields are set in sbGetSampleFileName. Changing the encoding here also
            ' needs a change there and in frmOption_Load.
            .UseBaseFileName = IIf(optUseNewFileName.Checked, 1, 0)
            .AddNumber = IIf(chkAutoNum.Checked, 1, 0)
            .AddDate = IIf(chkAddDate.Checked, 1, 0)
            .AddTime = IIf(chkAddTime.Checked, 1, 0)
            .MakeDateFolder = IIf(chkMakeDateFolder.Checked, 1, 0)
            .AddID = IIf(chkAddID.Checked, 1, 0)
            .OverWriteMode = IIf(optOverWrite.Checked, 0, 1)
            '-----------------------------------------------------------------------
            '   変換モードの設定
            '-----------------------------------------------------------------------
            .AutoMode = IIf(chkAutoTrance.Checked, 1, 0)
            ' A checked Copy option stores 1, and otherwise 0 (Move), matching how Load reads
            ' DataCopy.
            .DataCopy = IIf(optCopy.Checked, 1, 0)
            .TranceDnt = IIf(chkTranceDnt.Checked, 1, 0)
            .HeaderApply = IIf(chkHeaderApply.Checked, 1, 0)

            '-----------------------------------------------------------------------
            '   データベースファイルの設定
            '-----------------------------------------------------------------------
            strDBPathandFile = txtDBFile.Text
            ' For a bare file name with no folder, GetDirectoryName returns an empty string, so
            ' DBPath becomes empty.
            strDBPath = System.IO.Path.GetDirectoryName(strDBPathandFile)
            strDBFile = System.IO.Path.GetFileName(strDBPathandFile)
            .DBPath = strDBPath
            .DBFile = strDBFile

            '-----------------------------------------------------------------------
            '   変換データ編集の設定
            '-----------------------------------------------------------------------
            .SelectColorArea = lblColor.BackColor
            ' AutoExcange and AutoMode both follow chkAutoTrance, so they are saved with the same
            ' value.
            .AutoExcange = IIf(chkAutoTrance.Checked, 1, 0)
            'CSVファイル出力先

            .CSVExportFolder = txtExportFolder.Text
            'SearchSubFloder
            .SearchSubFloder = IIf(chkSearchSubFolder.Checked, 1, 0)
            'PenColor
            .PenBlackColor = System.Drawing.ColorTranslator.ToOle(lblBlack.BackColor)
            ' ToOle keeps only the RGB part of each colour as an integer. That is the form Load
            ' reads back with FromOle.
            .PenRedColor = System.Drawing.ColorTranslator.ToOle(lblRed.BackColor)
            .PenBlueColor = System.Drawing.ColorTranslator.ToOle(lblBlue.BackColor)
            'PenWidth
            .PenBlackWidth = nupdBlack.Value
            .PenRedWidth = nupdRed.Value
            .PenBlueWidth = nupdBlue.Value
        End With

        ' The check uses the full path typed in the text box, not the split DBPath and DBFile.
        If System.IO.File.Exists(strDBPathandFile) = False Then

            If MsgBox("データベースファイルが設定されていません。", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "設定NG") = MsgBoxResult.Yes Then
                ' Yes passes the split path and file to gobjRMData.OpenDB and lets saving
                ' continue.
                gobjRMData.OpenDB(objInfoStd.DBPath, objInfoStd.DBFile)
            Else
                ' No stops the OK handler before SaveIni, so nothing is written to disk.
                Return (-1)
            End If
        End If

        objInfoStd = Nothing
        objInfoWD = gobjInfo.InfoWD()
        With objInfoWD
            '-----------------------------------------------------------------------
            '   フォルダの設定
            '-----------------------------------------------------------------------
            .RunMode = 0
            .TargetFolder = Trim(txtTargetFolder.Text)
        End With
        objInfoWD = Nothing

    End Function


    '-------------------------------------------------------------------
    'ベースファイル名有無を設定
    '-------------------------------------------------------------------
    Private Sub sbCheckBaseFile(ByVal blnRet As Boolean)

        ' Setting one option to True triggers its CheckedChanged handler, which clears the other
        ' option and updates the new-name controls.
        If blnRet = True Then
            optUseBaseFileName.Checked = True
        Else
            optUseNewFileName.Checked = True
        End If
    End Sub
    '---------------------------------------------------------------------
    '自動・手動設定
    '---------------------------------------------------------------------
    Private Sub sbChangeMode(ByVal intSelect As Integer)

        ' Mode 0 enables only the target-folder box and its browse button. Mode 2 disables the
        ' group box, the date-folder check box and Label2. Mode 1, and any value outside 0–2,
        ' leaves all flags False: folder controls off, the rest on.
        On Error Resume Next

        Dim blnDBAuto As Boolean
        Dim blnFileAuto As Boolean
        Dim blnManual As Boolean
        Select Case intSelect
            Case 0
                blnDBAuto = True
                blnFileAuto = False
                blnManual = False
            Case 1
                blnDBAuto = False
                blnFileAuto = True
                blnManual = False
            Case 2
                blnDBAuto = False
                blnFileAuto = False
                blnManual = True
        End Select

        txtTargetFolder.Enabled = blnDBAuto
        cmdRef_1.Enabled = blnDBAuto
        GroupBox3.Enabled = Not blnManual
        chkMakeDateFolder.Enabled = Not blnManual
        Label2.Enabled = Not blnManual

    End Sub
    '-------------------------------------------------------------------
    '田ファイル参照
    '-------------------------------------------------------------------
    Private Sub cmdRef_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRef_1.Click


        ' When the folder dialog is cancelled, the text box keeps its current value.
        txtTargetFolder.Text = fnGetFolder(txtTargetFolder.Text)

    End Sub
    '-------------------------------------------------------------------
    '一時folderのファイル参照
    '-------------------------------------------------------------------
    Private Sub cmdRefDntTmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefDntTmp.Click

        txtTmpSaveDntFolder.Text = fnGetFolder(txtTmpSaveDntFolder.Text)

    End Sub
    '-------------------------------------------------------------------
    '指定されたフォルダを選択<=== FileOpen
    '-------------------------------------------------------------------
    Private Function fnGetFolder(ByVal strBeforeFolder As String) As String

        ' Opens the folder dialog at the current path. It returns the new path on OK, or the
        ' original string unchanged otherwise.
        Dim strRet As String

        strRet = ""

        On Error Resume Next

        strRet = strBeforeFolder

        FolderBrowserDialog1.SelectedPath = strRet

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strRet = FolderBrowserDialog1.SelectedPath
        End If

        Return strRet

    End Function
    '-------------------------------------------------------------------
    'Fileを検索してtxtBoxにセットする
    '-------------------------------------------------------------------
    Private Sub optUseBaseFileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseBaseFileName.CheckedChanged
        
        ' Acts only on the checked transition. Unchecking the partner option from inside the other
        ' handler then does no second update.
        Dim objInfoStd As New clsInfoStd
        
        
        On Error Resume Next

        If optUseBaseFileName.Checked = True Then
            ' Clearing the partner option explicitly keeps exactly one of the two selected.
            optUseNewFileName.Checked = Not optUseBaseFileName.Checked
            txtNewFileName.Enabled = Not optUseBaseFileName.Checked
            cmdRefNewFile.Enabled = Not optUseBaseFileName.Checked

            ' The scratch object means the preview does not touch gobjInfo until OK.
            Call sbGetSampleFileName(objInfoStd)
        End If

    End Sub


    Private Sub optUseNewFileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseNewFileName.CheckedChanged

        Dim objInfoStd As New clsInfoStd

        On Error Resume Next

        ' This mirrors optUseBaseFileName_CheckedChanged: choosing a new name enables its text box
        ' and browse button.
        If optUseNewFileName.Checked = True Then
            optUseBaseFileName.Checked = Not optUseNewFileName.Checked
            txtNewFileName.Enabled = optUseNewFileName.Checked
            cmdRefNewFile.Enabled = optUseNewFileName.Checked

            Call sbGetSampleFileName(objInfoStd)
        End If
       

    End Sub

    ''' <summary>
    ''' Each name-related control rebuilds the preview on every change, including changes made while
    ''' Load fills the form.
    ''' </summary>
    Private Sub chkAutoNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoNum.CheckedChanged

        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)

    End Sub

    Private Sub chkAddDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddDate.CheckedChanged

        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)

    End Sub

    Private Sub chkAddTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddTime.CheckedChanged
        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)

    End Sub

    Private Sub optOverWrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOverWrite.CheckedChanged

        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)

    End Sub

    Private Sub optAddChildNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAddChildNum.CheckedChanged
        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)

    End Sub

    Private Sub chkAddID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddID.CheckedChanged
        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)
    End Sub

    Private Sub chkMakeDateFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMakeDateFolder.CheckedChanged
        Dim objInfoStd As New clsInfoStd

        Call sbGetSampleFileName(objInfoStd)
    End Sub

    Private Sub cmdRefNewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefNewFile.Click

    End Sub
   

    ''' <summary>
    ''' Double-clicking a row edits the focused item, like the Edit button does.
    ''' </summary>
    Private Sub lstAxis_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAxis.MouseDoubleClick

        Call sbEditAxis()

    End Sub
    '-----------------------------------------------------------------
    'Axis編集処理
    '-----------------------------------------------------------------
    Private Sub sbEditAxis()

        ' Edits the focused axis row in frmAxisStd. The row is updated only on OK, and the
        ' collection is not changed until OK_Button_Click saves the list.
        Dim objFrmAxis As frmAxisStd
        Dim lngSize As enmPaperSize
        Dim lngDirection As enmPaper
        Dim strSize As String

        On Error Resume Next

        strSize = ""

        ' Returns when no row has focus, for example in an empty list.
        If lstAxis.FocusedItem Is Nothing = True Then
            Exit Sub
        End If

        objFrmAxis = New frmAxisStd

        With objFrmAxis
            ' The same Val parsing as sbSaveXmlAxis reads the leading number from cells like
            ' "1:A4".
            .PaperSize = Val(lstAxis.FocusedItem.SubItems(1).Text)
            .PaperDirection = Val(lstAxis.FocusedItem.SubItems(2).Text)
            .RepFileName = lstAxis.FocusedItem.SubItems(3).Text
            .DefX = Val(lstAxis.FocusedItem.SubItems(4).Text)
            .DefY = Val(lstAxis.FocusedItem.SubItems(5).Text)
            ' Column 0 shows the IndexNo written by sbLoadXmlAxis.
            .IndexNo = CType(Val(lstAxis.FocusedItem.Text), Integer)

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                lngSize = .PaperSize
                lngDirection = .PaperDirection

                ' Any size other than enmA4 is labelled A5, and any direction other than enmHol is
                ' labelled 縦.
                strSize = IIf(lngSize = enmPaperSize.enmA4, "A4", "A5")

                ' Cells are written back as number:label so that sbSaveXmlAxis can recover the
                ' number with Val.
                lstAxis.FocusedItem.SubItems(1).Text = CStr(lngSize) & ":" & strSize

                strSize = IIf(lngDirection = enmPaper.enmHol, "横", "縦")
                lstAxis.FocusedItem.SubItems(2).Text = CStr(lngDirection) & ":" & strSize

                lstAxis.FocusedItem.SubItems(3).Text = .RepFileName
                ' Format with "0.0" keeps one decimal, so 12.34 is shown as 12.3, and that rounded
                ' value is what gets saved.
                lstAxis.FocusedItem.SubItems(4).Text = Format(.DefX, "0.0")
                lstAxis.FocusedItem.SubItems(5).Text = Format(.DefY, "0.0")
                ' The form is also disposed below on either path, so a cancelled dialog does not
                ' stay allocated.
                .Close()
            End If
        End With
        objFrmAxis.Dispose()

    End Sub

    ''' <summary>
    ''' Fills lstAxis from gobjCallaVia.RepDatas, one row per item, using the cell formats that
    ''' sbEditAxis and sbSaveXmlAxis parse.
    ''' </summary>
    Private Sub sbLoadXmlAxis()

        Dim lngSize As enmPaperSize
        Dim lngDirection As enmPaper
        Dim objList As ListViewItem
        Dim objXmlData As clsXmlData
        Dim strCaption As String

        strCaption = ""

        On Error Resume Next

        ' Clearing first means calling this again rebuilds the list instead of appending
        ' duplicates.
        lstAxis.Items.Clear()

        For Each objXmlData In gobjCallaVia.RepDatas
            objList = lstAxis.Items.Add(CStr(lstAxis.Items.Count + 1))

            ' The provisional running count used to create the row is replaced by the stored
            ' IndexNo.
            objList.Text = CStr(objXmlData.IndexNo)
            lngSize = CType(objXmlData.PaperSize, enmPaperSize)
            lngDirection = CType(objXmlData.PapaerDirection, enmPaper)
            ' The caption is chosen from the enum: enmA4 gives "A4" and anything else "A5". The
            ' cell then reads like "1:A4".
            strCaption = IIf(lngSize = enmPaperSize.enmA4, "A4", "A5")
            objList.SubItems.Add(lngSize & ":" & strCaption)

            strCaption = IIf(lngDirection = enmPaper.enmHol, "横", "縦")
            objList.SubItems.Add(lngDirection & ":" & strCaption)
            objList.SubItems.Add(objXmlData.RepAXisLorralorFileName)
            objList.SubItems.Add(Format(objXmlData.DefX, "0.0"))
            objList.SubItems.Add(Format(objXmlData.DefY, "0.0"))
            objList.SubItems.Add(objXmlData.Renewal)
        Next
        ' Replaces the fractional widths set by sbInitListAxis with widths that fit the loaded
        ' contents.
        lstAxis.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub

    Private Sub lstAxis_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAxis.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Passes enmExe to fnGetFile, with the current path as the starting value.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        txtCallaVia.Text = fnGetFile(txtCallaVia.Text, enmFileType.enmExe, "")

    End Sub
    '-------------------------------------------------------------------
    '一時folderのファイル参照
    '-------------------------------------------------------------------
    Private Sub txtTmpSaveDntFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTmpSaveDntFolder.TextChanged

    End Sub

    Private Sub cmdRefDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefDB.Click
        ' Passes the current database path and enmMdb to fnPutFile.
        txtDBFile.Text = fnPutFile(txtDBFile.Text, enmFileType.enmMdb)
    End Sub

    Private Sub cmdAxisEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAxisEdit.Click

        Call sbEditAxis()

    End Sub

    Private Sub chkAutoMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoMode.CheckedChanged
        ' The default-template combo follows the auto-mode box. Load disables that box when
        ' DemoMode is not -1.
        cboDefaultTemplate.Enabled = chkAutoMode.Checked
    End Sub

    Private Sub cmdExportFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportFolder.Click
        txtExportFolder.Text = fnGetFolder(txtExportFolder.Text)
    End Sub

    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click
        ' The colour dialog starts at the current area colour. Cancel leaves the label unchanged,
        ' and fnSaveInit reads the label's BackColor.
        Dim CLR As New ColorDialog
        Dim clrBack As Color
        clrBack = lblColor.BackColor
        With CLR
            .Color = clrBack
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                lblColor.BackColor = .Color
            End If
        End With

    End Sub

    ''' <summary>
    ''' Pen colours can be picked by double-clicking a swatch or with its button. Both paths use
    ''' fnSelectColor and store the result in the label.
    ''' </summary>
    Private Sub lblBlack_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBlack.MouseDoubleClick
        lblBlack.BackColor = fnSelectColor(lblBlack.BackColor)
    End Sub

    Private Sub lblBlue_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBlue.MouseDoubleClick
        lblBlue.BackColor = fnSelectColor(lblBlue.BackColor)
    End Sub

    Private Sub lblRed_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRed.MouseDoubleClick
        lblRed.BackColor = fnSelectColor(lblRed.BackColor)
    End Sub

    Private Sub cmdBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlack.Click
        lblBlack.BackColor = fnSelectColor(lblBlack.BackColor)
    End Sub

    Private Sub cmdBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlue.Click
        lblBlue.BackColor = fnSelectColor(lblBlue.BackColor)
    End Sub

    Private Sub cmdRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRed.Click
        lblRed.BackColor = fnSelectColor(lblRed.BackColor)
    End Sub

    ''' <summary>
    ''' Opens a colour dialog seeded with the given colour and returns the picked colour. If the
    ''' dialog is cancelled, the input is returned unchanged.
    ''' </summary>
    Private Function fnSelectColor(ByVal lngColor As System.Drawing.Color) As System.Drawing.Color
        Dim CLR As New ColorDialog

        With CLR
            .Color = lngColor
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                lngColor = .Color
            End If

        End With

        Return lngColor

    End Function
End Class
