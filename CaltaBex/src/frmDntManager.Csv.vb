' Handles the CSV parts of the manager form. It lists export definitions in lstCsv, opens the
' dialogs that add, edit, delete or assign them, sorts each list view by the clicked column, and
' writes any list view to a Shift_JIS CSV file. Every export button goes through fnSaveFileToCSV,
' which chooses the file name and passes the list to fnOutputListViewToCsv, which quotes each cell
' with fnCsvField from modCommonRef. The edit, delete and assign handlers read the definition ID
' back from column 0 of lstCsv, so fnFindCsvList must keep writing CsvAtID there. The dialog
' handlers rebuild the list through fnFindCsvList only when their dialog returns OK.
Option Strict Off
Option Explicit On
Imports DalvaTec
Imports TelroLin
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.IO
Imports System.Text
Partial Public Class frmDntManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads gobjRMData.CsvLists and rebuilds lstCsv from it, returning the collection's Count
    ''' after the reload; the value Find returns is discarded. Columns come out as ID, code, title,
    ''' file name and renewal, and tlsCsvDelete_Click relies on that order when it reads subitems 1
    ''' and 2.
    ''' </summary>
    Private Function fnFindCsvList() As Long

        Dim lngRet As Long = 0

        lngRet = gobjRMData.CsvLists.Find("", "", "")
        lngRet = gobjRMData.CsvLists.Count

        Dim objListItem As System.Windows.Forms.ListViewItem
        Dim objCsvList As clsCsvList

        lstCsv.Items.Clear()

        For Each objCsvList In gobjRMData.CsvLists

            ' The running number passed to Add is only a placeholder; the next line replaces the
            ' item text with CsvAtID, the value the edit, delete and assign handlers parse with
            ' Val.
            objListItem = lstCsv.Items.Add(lstCsv.Items.Count + 1)
            objListItem.Text = objCsvList.CsvAtID
            objListItem.SubItems.Add(objCsvList.CsvCode)
            objListItem.SubItems.Add(objCsvList.CsvTitle)
            objListItem.SubItems.Add(objCsvList.CsvFileName)
            objListItem.SubItems.Add(objCsvList.Renewal)

        Next
        ' Widths fit the header text, not the cell contents.
        lstCsv.AutoResizeColumns(System.Windows.Forms.ColumnHeaderAutoResizeStyle.HeaderSize)

        Return lngRet
    End Function
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButton2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.Close()
    End Sub

    Private Sub tlsCsvDataExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvDataExport.Click

        Dim lngRet As Long
        lngRet = fnSaveFileToCSV(Me.lstCsvData)
    End Sub

    Private Sub tlsCsvDataDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvDataDelete.Click
        ' Only shows a warning; no data is touched.
        MsgBox("CSVDATA本バージョンでは利用できません。", vbExclamation, Me.Text)
    End Sub

    Private Sub tlsCsvExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvExport.Click

        Dim lngRet As Long

        ' Tab 0 exports lstTemplate, tab 1 lstUser and tab 2 lstCsv; any other tab index exports
        ' nothing.
        Select Case Me.TabControl3.SelectedIndex
            Case 0
                lngRet = fnSaveFileToCSV(Me.lstTemplate)

            Case 1
                lngRet = fnSaveFileToCSV(Me.lstUser)

            Case 2
                lngRet = fnSaveFileToCSV(Me.lstCsv)
        End Select


    End Sub

    Private Sub tlsCsvAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvAdd.Click
        On Error Resume Next

        ' Opened without setting CsvAtID, unlike the update handler; the list is rebuilt only
        ' after OK, and the count fnFindCsvList returns is not used as an ID.
        Dim frmCsv As New frmCsvAttend
        Dim lngCsvAtID As Long = 0

        If frmCsv.ShowDialog() = DialogResult.OK Then
            lngCsvAtID = fnFindCsvList()
        End If
        frmCsv.Dispose()

        frmCsv = Nothing

    End Sub

    Private Sub tlsCsvUpDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvUpDate.Click

        Dim frmCsv As frmCsvAttend
        Dim lngCsvAtID As Long = 0

        On Error Resume Next

        If Me.lstCsv.FocusedItem Is Nothing Then Exit Sub

        frmCsv = New frmCsvAttend
        ' Val gives 0 for text that does not start with digits, and that 0 is passed to the dialog
        ' unchanged here.
        lngCsvAtID = Val(Me.lstCsv.FocusedItem.Text)
        frmCsv.CsvAtID = lngCsvAtID
        If frmCsv.ShowDialog() = DialogResult.OK Then
            lngCsvAtID = fnFindCsvList()
        End If
        frmCsv.Dispose()

    End Sub

    Private Sub tlsCsvDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvDelete.Click
        Dim lngCsvAtID As Long
        Dim lngRet As Long = 0
        Dim strCode As String
        Dim strTitle As String

        ' Both guards are needed because FocusedItem can be Nothing even when rows exist.
        If Me.lstCsv.Items.Count = 0 Then Exit Sub
        If Me.lstCsv.FocusedItem Is Nothing Then Exit Sub

        lngCsvAtID = Val(Me.lstCsv.FocusedItem.Text)
        strCode = Me.lstCsv.FocusedItem.SubItems(1).Text
        strTitle = Me.lstCsv.FocusedItem.SubItems(2).Text

        ' DefaultButton2 makes No the default, so pressing Enter cancels; the prompt starts with
        ' code and title joined by a colon, e.g. "A01:Monthly".
        If MsgBox(strCode + ":" + strTitle + "ファイル出力定義を削除します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.No Then Exit Sub

        ' DeleteData takes the ID as a string and only a return of exactly 1 counts as success;
        ' then just the focused row is removed, without a full reload.
        lngRet = gobjRMData.CsvLists.DeleteData(CStr(lngCsvAtID))

        If lngRet = 1 Then
            MsgBox(strCode + ":" + strTitle + "ファイル出力定義を削除しました。", MsgBoxStyle.Information, Me.Text)
            Me.lstCsv.FocusedItem.Remove()

        Else
            MsgBox(strCode + ":" + strTitle + "ファイル出力定義を削除できませんでした。", MsgBoxStyle.Exclamation, Me.Text)
        End If

    End Sub

    Private Sub tlsCsvAttend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsCsvAttend.Click


        Dim frmCsvRep As frmCsvRepAttend
        Dim lngCsvAtID As Long = 0

        On Error Resume Next

        If Me.lstCsv.FocusedItem Is Nothing Then Exit Sub
        lngCsvAtID = Val(Me.lstCsv.FocusedItem.Text)

        ' An ID of 0 means the focused row's text was not numeric, so there is no definition to
        ' assign.
        If lngCsvAtID = 0 Then
            MsgBox("出力ファイルの割当を行うファイル定義を選択してください。", MsgBoxStyle.Critical, "出力ファイル割当")
            Exit Sub
        End If
        frmCsvRep = New frmCsvRepAttend
        frmCsvRep.CsvAtID = lngCsvAtID

        ' The dialog result is ignored and lstCsv is not reloaded afterwards.
        frmCsvRep.ShowDialog()
        frmCsvRep.Dispose()

    End Sub

    Private Sub cmdMix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMix.Click

        Dim frmDataToCsv As frmDataAttendToCsv

        frmDataToCsv = New frmDataAttendToCsv
        frmDataToCsv.ShowDialog()
        frmDataToCsv.Dispose()


    End Sub

    ''' <summary>
    ''' Same flow as tlsCsvUpDate_Click, but without On Error Resume Next, so an error raised by the
    ''' dialog is not suppressed here.
    ''' </summary>
    Private Sub lstCsv_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstCsv.MouseDoubleClick

        Dim frmCsv As frmCsvAttend
        Dim lngCsvAtID As Long = 0

        If Me.lstCsv.FocusedItem Is Nothing Then Exit Sub

        frmCsv = New frmCsvAttend
        lngCsvAtID = Val(Me.lstCsv.FocusedItem.Text)
        frmCsv.CsvAtID = lngCsvAtID

        If frmCsv.ShowDialog() = DialogResult.OK Then
            lngCsvAtID = fnFindCsvList()
        End If
        frmCsv.Dispose()
    End Sub

    Private Sub tlsToolsRepInport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsToolsRepInport.Click
        '帳票定義追加機能
        Dim lngRet As Long = 0

        ' fnAddPack runs only on an explicit Yes, because No is the default button; any positive
        ' result counts as success.
        If MsgBox("テンプレート定義追加パックを導入します。よろしいですか？", _
            MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "追加") _
             = MsgBoxResult.Yes Then

            lngRet = fnAddPack()

            If lngRet > 0 Then
                MsgBox("追加パックを導入しました。", MsgBoxStyle.Information, "追加")
            Else
                MsgBox("追加パック導入できませんでした。管理者にご確認ください。", MsgBoxStyle.Critical, "追加")
            End If
        End If
    End Sub

    Private Sub tlsExportCsv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsExportCsv.Click
        Dim lngRet As Long
        lngRet = fnSaveFileToCSV(Me.lstData)
    End Sub

    Private Sub tlsDataConvine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsDataConvine.Click
        Dim frmDataToCsv As frmDataAttendToCsv

        frmDataToCsv = New frmDataAttendToCsv

        ' The manager is hidden while the modal dialog runs and is shown again once it closes.
        Me.Hide()
        frmDataToCsv.ShowDialog()
        frmDataToCsv.Dispose()
        Me.Show()
    End Sub
    ''' <summary>
    ''' Empty lists are skipped before a file name is asked for, so no empty file is created. Errors
    ''' raised here are swallowed, and the outcome is reported only through the message boxes.
    ''' </summary>
    Private Function fnSaveFileToCSV(ByVal objLists As ListView) As Long

        Dim lngRet As Long
        Dim strFileName As String
        Dim strTime As String
        Dim strPath As String
        Dim strMsg As String = ""
        Try

            If objLists.Items.Count = 0 Then Exit Try

            strTime = Format(Now, "yyyyMMddHHmm")
            ' The suggested name is the export folder plus a yyyyMMddHHmm stamp and ".csv", so two
            ' exports within the same minute propose the same name; an empty name back from
            ' fnPutFile ends the export without writing.
            strFileName = fnPutFile(gobjInfo.InfoStd.CSVExportFolder + "\" + strTime + ".csv", enmFileType.enmCsv)
            If strFileName.Length = 0 Then Exit Try

            lngRet = fnOutputListViewToCsv(strFileName, objLists, strMsg)

            ' A positive count means rows were written; 0 (no rows) and -1 (exception) both show
            ' the error box, and strMsg is empty in the 0 case.
            If lngRet > 0 Then
                MsgBox("ファイルを出力しました。" + vbCrLf + strFileName, MsgBoxStyle.Information, Me.Text)
            Else 'エラー発生
                MsgBox("ファイルを出力できませんでした。" + vbCrLf + strMsg, MsgBoxStyle.Critical, Me.Text)
            End If


        Catch exp As Exception


        End Try
    End Function
    ''' <summary>
    ''' Writes one header line and then one line per item. Returns 0 for an empty list without
    ''' creating the file, the item count on success, or -1 with the exception text in strMsg.
    ''' </summary>
    Private Function fnOutputListViewToCsv(ByVal strFileName As String, ByRef objLists As ListView, ByRef strMsg As String) As Long
        '指定したファイルにリストビューの項目を出力する
        Dim lngColumnCount As Integer        '見出し項目の数
        Dim lngDataCount As Integer             'データ数
        Dim lngSubItemCount As Integer          'サブアイテムの数
        Dim aryList As ListViewItem.ListViewSubItem()
        Dim strData As String()
        Dim objListViewItem As ListViewItem
        Dim objListViewSubItem As Object
        Dim objColumn As Object
        Dim strSEPA As String = ""
        Dim strWork As String = ""
        Dim objWriter As System.IO.StreamWriter = Nothing

        Dim lngRet As Long
        Dim ii As Integer
        Dim intIndex As Integer

        Try
            strMsg = ""

            lngColumnCount = objLists.Columns.Count      '見出し行数
            lngDataCount = objLists.Items.Count

            If lngDataCount = 0 Then
                fnOutputListViewToCsv = 0
                Exit Function
            End If

            ' Append is False, so an existing file is replaced; the text is encoded as Shift_JIS.
            objWriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' VB array bounds are upper indexes, so ReDim with the column count gives Count+1
            ' slots; 5 columns give indexes 0 to 5.
            ReDim strData(lngColumnCount)

            intIndex = 0
            For Each objColumn In objLists.Columns
                strData(intIndex) = fnCsvField(objColumn.text)
                intIndex = intIndex + 1
            Next
            ' Header texts are quoted where needed, as the cells are.
            strWork = Join(strData, ",")
            objWriter.WriteLine(strWork)
            strData = Nothing

            For Each objListViewItem In objLists.Items
                ReDim strData(lngColumnCount)
                intIndex = 0

                ' SubItems includes the item's own text at index 0, so the loop below overwrites
                ' this slot with the quoted form of the same text.
                strData(0) = objListViewItem.Text

                For Each objListViewSubItem In objListViewItem.SubItems
                    strData(intIndex) = fnCsvField(objListViewSubItem.text)
                    intIndex = intIndex + 1
                Next
                strWork = Join(strData, ",")
                objWriter.WriteLine(strWork)

            Next
            objWriter.Close()

            fnOutputListViewToCsv = lngDataCount

        Catch ex As Exception
            strMsg = ex.Message
            ' The writer is closed on failure too, and lines already written stay in the file.
            If objWriter IsNot Nothing Then objWriter.Close()
            fnOutputListViewToCsv = -1
        End Try


    End Function
    Private Sub cboDataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataType.SelectedIndexChanged
        ' The keyword box is usable only while a data type is selected.
        If Me.cboDataType.Text = "" Then
            Me.txtDataFindKeyWord.Enabled = False
        Else
            Me.txtDataFindKeyWord.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Picks numeric or text comparison for the clicked lstData column by mapping the column back
    ''' to a report field. Visible fields are those with ViewField of 1 or more, counted in
    ''' collection order, and the nth visible field is column n-1; fields with ViewField 1, 0 and 2
    ''' put the third field in column 1.
    ''' </summary>
    Private Sub lstData_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstData.ColumnClick
        On Error Resume Next

        Dim lngRet As Long
        Dim NumberColum As Boolean
        Dim intSetColum As Long
        Dim intFieldCount As Long
        Dim objRepField As clsRepField

        NumberColum = False
        mobjlistViewItemSorter1.Column = e.Column
        intSetColum = e.Column

        For Each objRepField In gobjRMData.RepFields
            If objRepField.ViewField >= 1 Then
                intFieldCount = intFieldCount + 1
                If intFieldCount - 1 = intSetColum Then

                    ' Only the five data types listed compare as integers; every other type, and a
                    ' column with no matching field, sorts as text.
                    Select Case objRepField.DataType
                        Case enmDBDataType.enmOnsNumber, enmDBDataType.enmOnsTorokuNo, enmDBDataType.enmOnsNengappi, enmDBDataType.enmOnsRenban, enmDBDataType.enmOnsTax
                            NumberColum = True
                        Case Else
                            NumberColum = False
                    End Select
                End If
            End If

        Next

        If NumberColum = True Then
            mobjlistViewItemSorter1.Mode = ListViewItemComparer.ComparerMode.Integer
        Else
            mobjlistViewItemSorter1.Mode = ListViewItemComparer.ComparerMode.String
        End If
        lstData.Sort()

    End Sub
    Private Sub lstTemplate_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstTemplate.ColumnClick
        On Error Resume Next

        ' Template columns always sort as text, whichever column is clicked.
        mobjlistViewItemSorter2.Column = e.Column
        mobjlistViewItemSorter2.Mode = ListViewItemComparer.ComparerMode.String
        lstTemplate.Sort()
    End Sub
    Private Sub lstUser_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstUser.ColumnClick
        On Error Resume Next

        mobjlistViewItemSorter3.Column = e.Column
        'Micosoftより指定の列でマニュアルソート無効だと、このような方法
        Select Case e.Column
            ' In lstUser, column 0 compares as integers and every other column as text.
            Case 0
                mobjlistViewItemSorter3.Mode = ListViewItemComparer.ComparerMode.Integer
            Case Else
                mobjlistViewItemSorter3.Mode = ListViewItemComparer.ComparerMode.String
        End Select

        lstUser.Sort()
    End Sub
    Private Sub lstCsv_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstCsv.ColumnClick
        On Error Resume Next
        mobjlistViewItemSorter4.Column = e.Column
        'Micosoftより指定の列でマニュアルソート無効だと、このような方法
        Select Case e.Column
            ' Column 0 holds the numeric CsvAtID, so integer comparison keeps "9" ahead of "10",
            ' which text order would reverse.
            Case 0
                mobjlistViewItemSorter4.Mode = ListViewItemComparer.ComparerMode.Integer
            Case Else
                mobjlistViewItemSorter4.Mode = ListViewItemComparer.ComparerMode.String
        End Select

        lstCsv.Sort()
    End Sub
    Private Sub lstLog_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstLog.ColumnClick
        On Error Resume Next

        mobjlistViewItemSorter5.Column = e.Column
        ' Log columns always sort as text.
        mobjlistViewItemSorter5.Mode = ListViewItemComparer.ComparerMode.String
        lstLog.Sort()

    End Sub
    Private Sub cmdSimpleFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimpleFind.Click

        Dim lngRet As Long

        ' The list is cleared first so the search result replaces the rows instead of adding to
        ' them; afterwards the columns are sized to their headers and the sorters are reset
        ' through sbSetListSorter with only its first flag set.
        Me.lstData.Items.Clear()
        lngRet = fnFindRepData(False, False)   '常に最新の情報を取得
        Me.lstData.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        sbSetListSorter(True, False, False, False, False, False)

    End Sub
    Private Sub mnuFileBackupFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileBackupFolder.Click

        Dim strFolder As String = ""
        '自動保存フォルダを表示する。

        Try
            ' The folder opens through fnShellOpenInfo, so Windows file associations are used
            ' there and xdg-open on Linux; a missing folder or any error is ignored silently.
            strFolder = gobjInfo.InfoWD.TargetFolder
            If IO.Directory.Exists(strFolder) = True Then
                Process.Start(fnShellOpenInfo(strFolder))
            End If

        Catch ex As Exception

        End Try


    End Sub
    Private Sub cmnuFileBackupFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuFileBackupFolder.Click
        'メニュー構成変更　トレイアイコンから自動保存フォルダから読み込み
        'データ整理オーバーホールのため関数はそのまま呼び出し
        Dim strFolder As String = ""
        '自動保存フォルダを表示する。

        Try
            ' fnLoadDntSaveFolder returns an empty string on every failure, so one message covers
            ' no selection, no matching upload and a vanished folder.
            strFolder = fnLoadDntSaveFolder()

            If strFolder.Length <= 0 Then
                MsgBox("手書きデータファイルが所定のフォルダに存在しません。" + vbCrLf + _
                        "手書きファイルが手動で移動もしくは削除されています。", MsgBoxStyle.Critical, "ファイルが見つかりません。")
                Exit Sub
            End If

            ' Checked again because the folder can be removed between the lookup and this call.
            If IO.Directory.Exists(strFolder) = True Then
                Process.Start(fnShellOpenInfo(strFolder))
            Else
                MsgBox("手書きデータファイルが所定のフォルダに存在しません。" + vbCrLf + _
                       "手書きファイルが手動で移動もしくは削除されています。", MsgBoxStyle.Critical, "ファイルが見つかりません。")
            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Reads the AtNo of the focused lstData row from the column fnGetUpLogColumn reports, searches
    ''' RepUpLoads for it, and returns the directory of the first matching upload's DntFileName.
    ''' Returns "" when the list is empty, nothing is focused, the column is not found, no upload
    ''' matches, that directory no longer exists, or an error occurs.
    ''' </summary>
    Private Function fnLoadDntSaveFolder() As String
        '手書きDB配置フォルダを返す。
        Dim lngUpLogCol As Long          '最新UPログの列
        Dim lngUpLogKeyColum As Long   　'最新UPログID複数該当の場合KEY列位置
        Dim strUpLogKey As String       '最新UPログKEY
        Dim lngAtNo As Long             '司書番号
        Dim lngWork As Long
        Dim lngUpLoadID As Long
        Dim objUpLoad As clsRepUpLoad
        Dim strDntFileName As String
        Dim strFolder As String

        'UPログの最新IDを特定する。


        lngUpLoadID = 0
        lngAtNo = 0
        strUpLogKey = ""
        strFolder = ""
        strDntFileName = ""

        Try
            If lstData.Items.Count = 0 Then Exit Try
            If lstData.FocusedItem Is Nothing Then Exit Try

            lngWork = Val(lstData.FocusedItem.Text)
            lngUpLogCol = fnGetUpLogColumn(strUpLogKey)
            ' A column of 0 or less means fnGetUpLogColumn found no usable column.
            If lngUpLogCol <= 0 Then Exit Try

            ' The value from fnGetUpLogColumn is used as the subitem index of the column that holds
            ' AtNo.
            lngAtNo = Val(lstData.FocusedItem.SubItems(CInt(lngUpLogCol)).Text)

            ' Find's return value is not used; the loop below scans the collection as Find leaves
            ' it.
            lngUpLoadID = gobjRMData.RepUpLoads.Find(CStr(lngAtNo), "", "", "", "", "", "", "", "")

            For Each objUpLoad In gobjRMData.RepUpLoads
                ' Only the first record with this AtNo decides the result: if its folder is
                ' missing, the loop still stops and "" is returned without trying later records.
                If objUpLoad.AtNo = lngAtNo Then
                    strDntFileName = objUpLoad.DntFileName
                    strFolder = System.IO.Path.GetDirectoryName(strDntFileName)
                    If System.IO.Directory.Exists(strFolder) = True Then
                        Exit For
                    Else
                        strFolder = ""
                        Exit For
                    End If
                End If

            Next

            Exit Try

        Catch ex As Exception

        End Try

        fnLoadDntSaveFolder = strFolder

    End Function
End Class
