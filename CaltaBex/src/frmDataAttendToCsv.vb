' Lets the user pick a CSV output definition, shows records of each report linked to it, assemble
' one record per report, and write their mapped field values as a single CSV line. sbFindRepDatas
' labels the output grids from the definition's fields. fnLoadRepField then builds one tab and
' ListView per linked report, and fnFindRepData fills each of those lists. The user then picks
' records into lstMix, either one at a time with sbSelectData or a whole page group with
' cmdSelectDataRecNo_Click. sbExecDataMix writes the mapped values down column 0 of
' FpCsvData_Sheet1, and sbCsvFileExport copies that column into one row of fpData_Sheet1 and saves
' it. Throughout, the shared gobjRMData collections are refilled by each Find call, so every loop
' reads whatever the most recent Find on that collection loaded.
Imports VB = Microsoft.VisualBasic
Imports OnsDB = DalvaTec.clsZalviNixDB

Public Class frmDataAttendToCsv
    Private Sub cmdFindData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Holds the ListView most recently created in fnLoadRepField; the handlers for each list are
    ''' attached with AddHandler, so every tab's list raises the same event methods.
    ''' </summary>
    Private WithEvents lstView As ListView
    ''' <summary>
    ''' The report list whose focused row the user last clicked; sbSelectData and tlsCsvUpDate_Click
    ''' act on it, and it is cleared on a tab change or a new search so a stale list from a removed
    ''' tab is not used.
    ''' </summary>
    Private mobjList As ListView
    Private mobjlistViewItemSorter1 As ListViewItemComparer

    ''' <summary>
    ''' On Error Resume Next lets the form open even if loading the definitions fails, leaving only
    ''' the prompt entry in the combo.
    ''' </summary>
    Private Sub frmDataAttendToCsv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next

        Dim objCsvList As DalvaTec.clsCsvList
        Dim lngCnt As Long


        ' An empty filter loads every CSV definition; each becomes a "code:title" entry that later
        ' handlers split at the colon to recover the code.
        lngCnt = gobjRMData.CsvLists.Find("", "", "")
        cboCsvTitle.Items.Clear()
        cboCsvTitle.Items.Add("テンプレートを選択して下さい。")
        For Each objCsvList In gobjRMData.CsvLists
            cboCsvTitle.Items.Add(objCsvList.CsvCode & ":" & objCsvList.CsvTitle)
        Next

        ' Index 0 is the prompt entry, which has no colon; parsing it yields no matching code, so
        ' sbExecDataMix reports a missing definition.
        cboCsvTitle.SelectedIndex = 0
        sbSetListMixHeader()
        Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Searches one report's table for records added in the chosen date range by the typed user ID,
    ''' rebuilds objLists for that report, and returns the record count from RepDatas.Find as a
    ''' string ("0" after an error).
    ''' </summary>
    Private Function fnFindRepData(ByRef objLists As ListView, ByVal objRepFields As DalvaTec.clsRepFields, _
                               ByVal objRepToCsvs As DalvaTec.clsRepToCsvDatas, _
                               ByVal lngCsvAtID As String, _
                               ByVal strTableName As String, _
                               ByVal lngRepAtID As Long, _
                               ByVal strRepCode As String, _
                               ByRef objListRecs As ListView, ByVal intPageNo As Integer) As String
        Dim lngCnt As Long
        Dim objRepField As DalvaTec.clsRepField
        Dim lngCnt2 As Long
        Dim strBlank As String = ""
        Dim lngViewCnt As Long
        Dim blnBlank As Boolean
        Dim strWhere As String = ""
        Dim strTimeS As String
        Dim strTimeE As String
        Dim strY As String
        Dim strM As String
        Dim strD As String
        Dim strUserID As String
        Dim dtmDT As DateTime
        Dim dtmDE As DateTime
        Dim strSelect As String = ""

        strM = ""
        strD = ""
        strY = ""
        strUserID = ""

        ' Any failure below jumps to ErrFind, which empties the list and shows the error instead
        ' of leaving it half filled.
        On Error GoTo ErrFind
        ''抽出条件の設定
        dtmDT = dtpDataS.Value()
        strTimeS = Format(dtmDT, "yyyy/MM/dd")
        strTimeE = Format(dtpDataE.Value, "yyyy/MM/dd")
        dtmDE = dtpDataE.Value()

        ' Both branches end with strTimeE one day after the chosen end date, so records from any
        ' time on the last day are included; DateSerial rolls day 32 over to the 1st of the next
        ' month.
        If strTimeS = strTimeE Then
            strY = dtmDT.Year
            strM = dtmDT.Month
            strD = dtmDT.Day
            strTimeE = ""
            dtmDT = DateSerial(dtmDT.Year, dtmDT.Month, dtmDT.Day)
            strTimeS = Format(dtmDT, "yyyy/MM/dd")
            dtmDE = DateSerial(dtmDT.Year, dtmDT.Month, dtmDT.Day + 1)
            strTimeE = Format(dtmDE, "yyyy/MM/dd")

        Else
            dtmDE = DateSerial(dtmDE.Year, dtmDE.Month, dtmDE.Day + 1)
            strTimeE = Format(dtmDE, "yyyy/MM/dd")
        End If
        strUserID = txtDataUserID.Text

        ' Clears the shared results first, so a search that raises before Find does not show the
        ' previous report's records.
        gobjRMData.RepDatas.DeleteAllCollection()
        ' Each fragment from fnSetSql is joined to strWhere with AND, and an empty fragment is
        ' skipped, so an empty user ID adds no condition.
        strSelect = gobjRMData.fnSetSql(DalvaTec.modVeldeBexEnum.enmDBDataType.enmString, "RepID", strBlank, "", False, "")
        If strSelect <> "" Then
            If strWhere <> "" Then
                strWhere = strWhere & " AND " & strSelect
            Else
                strWhere = strSelect
            End If
        End If

        ''ユーザID
        strSelect = gobjRMData.fnSetSql(DalvaTec.modVeldeBexEnum.enmDBDataType.enmString, "userid", strUserID, "", True, "")
        If strSelect <> "" Then
            If strWhere <> "" Then
                strWhere = strWhere & " AND " & strSelect
            Else
                strWhere = strSelect
            End If
        End If
        ''日付範囲
        strSelect = gobjRMData.fnSetSql(DalvaTec.modVeldeBexEnum.enmDBDataType.enmDate, "AddTime", strTimeS, "", False, strTimeE)
        If strSelect <> "" Then
            If strWhere <> "" Then
                strWhere = strWhere & " AND " & strSelect
            Else
                strWhere = strSelect
            End If
        End If

        ' Loads into the shared gobjRMData.RepDatas, which the count check and the loader below
        ' read.
        lngCnt = gobjRMData.RepDatas.Find(objRepFields, strTableName, "", strRepCode, "", "", False, 0, strWhere)

        lngCnt2 = 0

        ' Counts fields with ViewField at least 1; when none are visible, blnBlank is passed to
        ' both list routines.
        For Each objRepField In objRepFields

            If objRepField.ViewField >= 1 Then
                lngCnt2 = lngCnt2 + 1
            End If
        Next


        If lngCnt2 = 0 Then
            blnBlank = True
        Else
            blnBlank = False
        End If

        sbInitListRepData(objLists, objRepFields, blnBlank)

        ' The rows are filled only when the search returned records; otherwise the list keeps just
        ' the headers from sbInitListRepData.
        If gobjRMData.RepDatas.Count > 0 Then
            sbILoadListRepData(objLists, objRepFields, objRepToCsvs, gobjRMData.RepDatas, CLng(lngCsvAtID), _
                                blnBlank, objListRecs, intPageNo, "")
        End If

        ' The normal path returns here so that it never falls through into the ErrFind handler
        ' below.
        Return CStr(lngCnt)

ErrFind:
        objLists.Items.Clear()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "帳票検索")
        Return "0"

    End Function

    Private Function fnLoadColHeader(ByVal objRepFields As DalvaTec.clsRepField) As Long

        Dim lngRet As Long
        lngRet = 0
        Return lngRet

    End Function
    ''' <summary>
    ''' The list's Name is the report code set in fnLoadRepField, so it is passed on as the report
    ''' ID.
    ''' </summary>
    Private Sub lstView_MouseDoubleClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim objListView As ListView
        Dim strRepID As String

        objListView = CType(sender, ListView)

        On Error Resume Next
        strRepID = objListView.Name

        sbLoadDnt(objListView, strRepID)
    End Sub
    ''' <summary>
    ''' Remembers the list only if a row has focus, so sbSelectData later has a row to read.
    ''' </summary>
    Private Sub lstView_MouseClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim objListView As ListView
        Dim strRepID As String

        objListView = CType(sender, ListView)

        On Error Resume Next
        strRepID = objListView.Name
        mobjList = Nothing
        If Not objListView.FocusedItem Is Nothing Then
            mobjList = objListView
        End If
    End Sub
    Private Sub sbSetSorter()


    End Sub
    Private Sub lstView_ColumnClick(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.ColumnClickEventArgs)

    End Sub
    Private Sub lstListRow_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Button1 As Button
        Button1 = CType(sender, Button)

    End Sub

    Private Sub cmdSetRepField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetRepField.Click
        sbFindRepDatas()
    End Sub
    ''' <summary>
    ''' Uses the selected definition to size and label both grids, then rebuilds the report tabs.
    ''' Any exception is swallowed by the empty Catch.
    ''' </summary>
    Private Sub sbFindRepDatas()
        Dim lngAtnd As Long
        Dim objCsvField As DalvaTec.clsCsvField
        Dim objCsvList As DalvaTec.clsCsvList
        Dim lngCsvAtID As Long
        Dim strCsvArr() As String
        Dim lngCnt As Long
        Dim strSel As String
        Dim lngColMax As Integer
        Dim lngRowMax As Integer
        Dim intCol As Integer
        Dim intRow As Integer
        Dim strFind As String = ""
        Dim strCsvTitle As String = ""

        Try

            sbSetSorter()

            strCsvTitle = cboCsvTitle.Text
            mobjList = Nothing

            If strCsvTitle.Length = 0 Then
                MsgBox("出力対象を選択してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "出力対象")
                Exit Sub
            End If

            ' Only a text that starts with a colon stops here; the prompt entry passes and leaves
            ' lngCsvAtID at 0 because no code matches.
            If strCsvTitle.IndexOf(":") = 0 Then
                Exit Sub
            End If

            strCsvArr = Split(strCsvTitle, ":")
            strFind = strCsvArr(0)
            lngCnt = gobjRMData.CsvLists.Find("", strFind, "")

            For Each objCsvList In gobjRMData.CsvLists
                If objCsvList.CsvCode = strFind Then
                    lngCsvAtID = objCsvList.CsvAtID
                    Exit For
                End If
            Next
            ' With the all-output menu item checked, the kind filter is empty; otherwise "1" is
            ' passed to the field search.
            Dim strSheetKind As String = IIf(mnuToolAllOutput.Checked, "", "1")

            lngCnt = gobjRMData.CsvFields.Find("", CStr(lngCsvAtID), "", "", strSheetKind)

            ' The definition's fields are laid out across columns of fpData_Sheet1 and down rows
            ' of FpCsvData_Sheet1, so sbSetCsvOutputData can copy row i of one into column i of
            ' the other.
            lngColMax = gobjRMData.CsvFields.Count
            lngRowMax = lngColMax
            fpData_Sheet1.ColumnCount = lngColMax
            FpCsvData_Sheet1.RowCount = lngRowMax
            intCol = 0
            intRow = 0

            For Each objCsvField In gobjRMData.CsvFields
                fpData_Sheet1.Columns(intCol).Label = objCsvField.ColHeader
                ' Width is 40 per header character; a 5-character header gives 200.
                fpData_Sheet1.Columns(intCol).Width = objCsvField.ColHeader.Length * 40

                FpCsvData_Sheet1.Rows(intRow).Label = objCsvField.ColHeader

                intCol = intCol + 1
                intRow = intRow + 1
            Next
            ' Rebuilds the tabs and record lists for this definition; its result is not checked.
            lngCnt = fnLoadRepField(lngCsvAtID)

        Catch ex As Exception

        End Try
    End Sub
    Private Function fnSetListRecoedNo() As Long
        Dim lngRet As Long

        Return lngRet

    End Function
    ''' <summary>
    ''' Builds one tab per report linked to the CSV definition, each holding a ListView filled by
    ''' fnFindRepData. It also rebuilds lstRecordNos with one column per report code. Returns -1
    ''' when no link exists, else the field count of the last report processed.
    ''' </summary>
    Private Function fnLoadRepField(ByVal lngCsvAtID As Long) As Long
        Dim lngCnt As Integer
        Dim lngRet As Long
        Dim lngCnt2 As Integer
        Dim lngCnt3 As Integer
        Dim objRepToCsv As DalvaTec.clsRepToCsvData
        Dim objRepDist As DalvaTec.clsRepToCsvDataDist
        Dim objTabPage As TabPage
        Dim objListView As ListView
        Dim objRepList As DalvaTec.clsRepList
        Dim strClmName As String = ""
        Dim strRepName As String
        Dim strRepTable As String
        Dim lngRepAtID As Long
        Dim strWhere As String = ""
        Dim strRepCode As String
        Dim strTableName As String = ""
        Dim strRepID As String = ""
        Dim strDis As String = ""


        lngCnt = 0

        strRepTable = ""
        strRepName = ""
        lngRepAtID = 0
        strRepCode = ""
        strTableName = ""
        strDis = ""

        On Error Resume Next

        strWhere = " LinkTableID = " & lngCsvAtID

        ' Loads the distinct RepAtID values linked to this definition; each one drives one pass of
        ' the loop below.
        lngRet = gobjRMData.RepToCsvDataDists.Find("RepAtID", "LinkTableID", CStr(lngCsvAtID), DalvaTec.modVeldeBexEnum.enmDBDataType.enmLong)

        If lngRet <= 0 Then

            MsgBox("CSVファイル出力定義が行われていません。事前に定義を設定して下さい。", MsgBoxStyle.Critical, "結合定義無し")
            Return -1
        End If
        ''CSVファイル→ 項目→

        lngRet = gobjRMData.RepLists.Find("", "", "", "", "", "")

        ' Loads the field-to-CSV mappings for this definition; they are passed to every
        ' fnFindRepData call.
        lngRet = gobjRMData.RepToCsvDatas.Find("", "", "", "", CStr(lngCsvAtID), False)

        lngCnt2 = gobjRMData.RepToCsvDataDists.Count
        Dim objPage As TabPage

        ' Tabs from a previous definition are removed so only this definition's reports appear.
        For Each objPage In TabControl1.TabPages
            TabControl1.TabPages.Remove(objPage)
        Next

        ' Columns 0 and 1 are fixed; the loop below appends one column per report, in link order,
        ' which is the layout cmdSelectDataRecNo_Click reads.
        lstRecordNos.Columns.Clear()
        lstRecordNos.Items.Clear()
        lstRecordNos.View = View.Details
        lstRecordNos.FullRowSelect = True
        lstRecordNos.GridLines = True
        lstRecordNos.Columns.Add("No")
        lstRecordNos.Columns.Add("ページグループ番号")

        lngCnt = 0

        '呼び込みデータがどのの報告書のデータ項目から取り込むかを確認する（ヘッダー設定するため）
        For Each objRepDist In gobjRMData.RepToCsvDataDists
            '変換対象ビューが見つかった時点でフィールドデータリストを作成する。
            lngCnt = lngCnt + 1

            For Each objRepList In gobjRMData.RepLists
                ' DistinctData holds the RepAtID as text, so Val converts it for the comparison.
                If objRepList.RepAtID = Val(objRepDist.DistinctData) Then
                    strClmName = objRepList.RepCode & ":" & objRepList.ReportName
                    strTableName = objRepList.RepTableName
                    lngRepAtID = objRepList.RepAtID
                    strRepCode = objRepList.RepCode
                    ' The column text is the report code, which cmdSelectDataRecNo_Click later
                    ' matches against RepCode.
                    lstRecordNos.Columns.Add(strRepCode)
                End If
            Next

            objTabPage = New TabPage
            objTabPage.Text = strClmName
            TabControl1.TabPages.Add(objTabPage)
            ' Loads this report's field definitions into the shared RepFields passed to
            ' fnFindRepData.
            lngRet = gobjRMData.RepFields.Find("", objRepDist.DistinctData, "", "", "", False)
            lngCnt3 = gobjRMData.RepFields.Count
            lstView = New ListView
            ' Naming the list with the report code is how the click handlers, sbSelectData and
            ' sbLoadDnt find out which report a list shows.
            lstView.Name = strRepCode
            lstView.Columns.Clear()
            lstView.View = View.Details
            lstView.FullRowSelect = True
            lstView.GridLines = True

            ' lngCnt, counted from 1 per linked report, goes in as the page number, together with
            ' lstRecordNos.
            lngRet = CLng(fnFindRepData(lstView, gobjRMData.RepFields, gobjRMData.RepToCsvDatas, _
                         CStr(lngCsvAtID), _
                         strTableName, lngRepAtID, strRepCode, lstRecordNos, lngCnt))
            objTabPage.Controls.Add(lstView)
            ' Handlers are attached per list because each list is created here at run time.
            AddHandler lstView.MouseDoubleClick, AddressOf lstView_MouseDoubleClick
            AddHandler lstView.MouseClick, AddressOf lstView_MouseClick
            AddHandler lstView.ColumnClick, AddressOf lstView_ColumnClick
            lstView.Dock = DockStyle.Fill
            lstView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Next

        lstRecordNos.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        Return lngCnt3

    End Function
    ''' <summary>
    ''' For each report linked to the CSV definition, collects the first field with a LinkRecNo
    ''' above 0 into a local clsDataValues list keyed by a 1-based running number; the caller gets
    ''' lngCnt2, which no statement here assigns.
    ''' </summary>
    Private Function fnLoadRepFieldLink(ByVal lngCsvAtID As Long) As Long
        Dim lngCnt As Integer
        Dim lngRet As Long
        Dim lngCnt2 As Integer

        Dim objDValue As DalvaTec.clsDataValue
        Dim objDValues As DalvaTec.clsDataValues
        Dim objRepFieldD As DalvaTec.clsRepFieldDestinct
        Dim strTableName As String = ""
        Dim strRepName As String
        Dim strRepTable As String
        Dim lngRepAtID As Long
        Dim strWhere As String = ""
        Dim strRepCode As String
        Dim strRepID As String = ""
        Dim strDis As String = ""
        Dim lngID As Long
        Dim objField As DalvaTec.clsRepField
        Dim strName As String


        lngCnt = 0

        strRepTable = ""
        strRepName = ""
        lngRepAtID = 0
        strRepCode = ""
        strTableName = ""
        strDis = ""
        strName = ""

        objDValues = New DalvaTec.clsDataValues
        objDValue = New DalvaTec.clsDataValue

        On Error Resume Next

        strWhere = " LinkTableID = " & lngCsvAtID

        lngRet = gobjRMData.RepFieldDestincts.Find("RepAtID", strWhere)

        ' Each distinct row carries a RepAtID as text; that report's fields are loaded, and only
        ' the first linked field found is kept.
        For Each objRepFieldD In gobjRMData.RepFieldDestincts
            lngID = Val(objRepFieldD.DistinctData)
            lngRet = gobjRMData.RepFields.Find("", CStr(lngID), "", "", "", False)
            For Each objField In gobjRMData.RepFields
                If objField.LinkRecNo > 0 Then
                    objDValue = objDValues.Add(CStr(objDValues.Count + 1))
                    objDValue.IndexNo = objField.FIndexNo
                    objDValue.FieldName = objField.FieldName
                    objDValue.FindKey = objField.RepAtID
                    Exit For
                End If
            Next
        Next


        For Each objDValue In objDValues
            strWhere = ""
        Next
        Return lngCnt2

    End Function
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sets the fixed column layout of lstMix: 0 No, 1 report code, 2 report name, 3 record number,
    ''' 4 user ID, 5 date. sbSelectData, sbAddListMixRow, sbExecDataMix and sbLoadDnt all index
    ''' sub-items by these positions.
    ''' </summary>
    Private Sub sbSetListMixHeader()

        lstMix.Columns.Clear()

        lstMix.View = View.Details
        lstMix.FullRowSelect = True
        lstMix.GridLines = True
        ' Keeps the selected row highlighted while focus is on another control.
        lstMix.HideSelection = False
        lstMix.CheckBoxes = False
        lstMix.Columns.Add("No")
        lstMix.Columns.Add("報告書コード")
        lstMix.Columns.Add("報告書名")
        lstMix.Columns.Add("DataNo")
        lstMix.Columns.Add("ユーザID")
        lstMix.Columns.Add("日付")
        lstMix.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
    End Sub
    ''' <summary>
    ''' Opens frmConvData for the focused record of a report list and, on OK, writes the returned
    ''' record number back into that list and the matching lstMix row.
    ''' </summary>
    Private Sub sbLoadDnt(ByVal objListView As ListView, ByVal strRepID As String)
        Dim strDntPath As String = ""
        Dim strImgPath As String = ""
        Dim lngDID As Long
        Dim objDnt As DalvaTec.clsRepUpLoad
        Dim lngUpLogCol As Long
        Dim lngCnt As Long = 0
        Dim lngUpLoadAtNo As Long = 0
        Dim strFolder As String = ""
        Dim strImg As String = ""
        Dim strImgDir As String = ""


        ' Exit Sub inside this Try leaves the whole method, so the edit dialog does not open when
        ' the list is empty, has no focused row, or has no visible upload-log column.
        Try
            If objListView.Items.Count = 0 Then
                Exit Sub
            End If

            If objListView.FocusedItem Is Nothing Then
                Exit Sub
            End If

            strFolder = gobjInfo.InfoWD.TargetFolder
            ' The item text is the record number; Val gives 0 for text that is not numeric.
            lngDID = Val(objListView.FocusedItem.Text)

            lngUpLogCol = fnGetUpLogColumn(strRepID)

            If lngUpLogCol <= 0 Then
                Exit Sub
            End If

            ' The index from fnGetUpLogColumn is used directly as a sub-item index. It reads the
            ' upload log number only if the list's sub-items follow the visible field order
            ' counted there.
            lngUpLoadAtNo = CLng(Val(objListView.FocusedItem.SubItems(CInt(lngUpLogCol)).Text))

            ' The matching upload row's image file name is read into strImg, which the dialog code
            ' below does not use.
            lngCnt = gobjRMData.RepUpLoads.Find(CStr(lngUpLoadAtNo), "", "", "", "", "", "", "", "")


            For Each objDnt In gobjRMData.RepUpLoads
                If objDnt.AtNo = lngUpLoadAtNo Then
                    strImgDir = objDnt.ImgFileName

                    strImg = strImgDir
                    Exit For
                End If
            Next

        Catch ex As Exception

        End Try

        Try
            Dim objfrmView As New frmConvData

            Dim lngDataID As Long

            lngDataID = 0

            objfrmView.RepID = strRepID
            objfrmView.DataAtNo = lngDID
            ' This form is hidden while the dialog is modal and shown again afterwards; Me.Show is
            ' also called after the Try so the form returns even after an error.
            Me.Hide()
            If objfrmView.ShowDialog() = DialogResult.OK Then
                lngDataID = objfrmView.DataAtNo

                objListView.FocusedItem.Text = CStr(lngDataID)

                Dim lvi As ListViewItem

                For Each lvi In lstMix.Items
                    ' lstMix is matched on both the old record number (column 3) and the report
                    ' code (column 1), because each report has at most one row there.
                    If Val(lvi.SubItems(3).Text) = lngDID And lvi.SubItems(1).Text = strRepID Then
                        lvi.SubItems(3).Text = CStr(lngDataID)
                        Exit For
                    End If
                Next

                Dim lvcol1 As ColumnHeader
                For Each lvcol1 In lstRecordNos.Columns


                Next


            End If
            objfrmView.Dispose()
            Me.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        Me.Show()
    End Sub
    ''' <summary>
    ''' Returns the position of the UploadLogID field among a report's visible fields, used as a
    ''' sub-item index into the report list, or 0 when that field is not found or is not visible.
    ''' </summary>
    Private Function fnGetUpLogColumn(ByVal strRepID As String) As Long
        Dim lngCnt As Long
        Dim lngCnt0 As Long
        Dim objRepField As DalvaTec.clsRepField
        Dim objRepList As DalvaTec.clsRepList
        Dim strTable As String = ""
        Dim strWhere As String = ""
        Dim strView As String = ""
        Dim lngBefore As Long = 0
        Dim lngAfter As Long = 0

        On Error Resume Next

        ' strRepID filters the report definitions; the fields of each one returned are scanned in
        ' turn.
        lngCnt0 = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")

        For Each objRepList In gobjRMData.RepLists
            lngCnt = gobjRMData.RepFields.Find("", CStr(objRepList.RepAtID), "", "", "", False)
            For Each objRepField In gobjRMData.RepFields

                ' Only fields with ViewField above 0 count, matching the columns shown in the
                ' list.
                If objRepField.ViewField > 0 Then
                    lngBefore = lngBefore + 1
                    ' The comparison ignores case. The count includes the matched field and is
                    ' then reduced by 1, so the visible fields A, B, UploadLogID give 2. That
                    ' value matches the field's sub-item index when the record number sits in the
                    ' item text.
                    If StrConv(objRepField.FieldName, VbStrConv.Uppercase) = StrConv("UploadLogID", VbStrConv.Uppercase) Then
                        lngBefore = lngBefore - 1
                        lngAfter = lngBefore
                        Exit For
                    End If
                End If
            Next
        Next

        ' A result of 0, including UploadLogID being the first visible field, makes sbLoadDnt stop
        ' without opening the dialog.
        Return lngAfter

    End Function
    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub
    Private Sub ToolStripContainer1_ContentPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripContainer1.ContentPanel.Load

    End Sub
    Private Sub cmdSelectData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectData.Click
        sbSelectData()
    End Sub
    ''' <summary>
    ''' Copies the focused row of the last clicked report list into lstMix, replacing that report's
    ''' existing row if there is one, so lstMix holds at most one record per report code.
    ''' </summary>
    Private Sub sbSelectData()
        Dim intCnt As Integer
        Dim lngCnt As Long
        Dim lngAtNo As Long
        Dim objLV As ListViewItem
        Dim blnF As Boolean
        Dim objRepList As DalvaTec.clsRepList
        Dim strRepCode As String
        Dim strRepName As String
        Dim strCSVValue As String = ""
        Dim dtmDate As DateTime

        strRepName = ""
        On Error Resume Next

        intCnt = TabControl1.SelectedIndex

        ' Nothing happens until a row was clicked in a report list on the current tab; changing
        ' tabs clears mobjList.
        If mobjList Is Nothing Then
            Exit Sub
        End If
        If mobjList.FocusedItem Is Nothing Then
            MsgBox("結合したいデータを選択してください。", MsgBoxStyle.Information, "データの選択")
            Exit Sub
        End If

        ' The list name is the report code, which is looked up to get the report's display name.
        strRepCode = mobjList.Name

        lngCnt = gobjRMData.RepLists.Find("", "", "", "", "", "")

        For Each objRepList In gobjRMData.RepLists
            If objRepList.RepCode = strRepCode Then
                strRepName = objRepList.ReportName
                Exit For
            End If
        Next

        strCSVValue = mobjList.FocusedItem.SubItems(2).Text
        ' If sub-item 1 does not parse as a date, CDate raises and Resume Next leaves dtmDate at
        ' its initial default.
        dtmDate = CDate(mobjList.FocusedItem.SubItems(1).Text)
        lngAtNo = CLng(Val(mobjList.FocusedItem.Text))

        ' Only the chosen row is drawn in red, so each report list shows which record is currently
        ' selected.
        For Each objLV In mobjList.Items
            objLV.ForeColor = Color.Black
        Next
        mobjList.FocusedItem.ForeColor = Color.Red

        For Each objLV In lstMix.Items
            If strRepCode = objLV.SubItems(1).Text Then
                objLV.SubItems(2).Text = strRepName
                objLV.SubItems(3).Text = CStr(lngAtNo)
                objLV.SubItems(4).Text = strCSVValue
                objLV.SubItems(5).Text = CStr(dtmDate)

                blnF = True
                Exit For
            End If
        Next

        If blnF = False Then
            ' The new row's number is Count+1 before the add, which equals Count after it, so both
            ' assignments store the same value.
            objLV = lstMix.Items.Add(CStr(lstMix.Items.Count + 1))
            objLV.Text = CStr(lstMix.Items.Count)
            objLV.SubItems.Add(strRepCode)
            objLV.SubItems.Add(strRepName)
            objLV.SubItems.Add(CStr(lngAtNo))
            objLV.SubItems.Add(strCSVValue)
            objLV.SubItems.Add(CStr(dtmDate))

        End If

        sbSortListView(lstMix, 2, True)

    End Sub
    Private Sub cmdMix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMix.Click
        sbExecDataMix()
    End Sub
    ''' <summary>
    ''' Fills column 0 of FpCsvData_Sheet1, one row per CSV field, with values from the record
    ''' chosen for each report in lstMix. sbCsvFileExport later exports that column.
    ''' </summary>
    Private Sub sbExecDataMix()
        Dim intCnt As Integer
        Dim blnF As Boolean = False
        Dim lngRepAtID As Long
        Dim lngDNo As Long
        Dim lngCnt As Long
        Dim objCsvL As DalvaTec.clsCsvList

        Dim lngCsvID As Long = 0
        Dim objLV As ListViewItem
        Dim objRepData As DalvaTec.clsRepData
        Dim objRepList As DalvaTec.clsRepList
        Dim objRepToCsvT As DalvaTec.clsRepToCsvData
        Dim objDValue As DalvaTec.clsDataValue
        Dim strArr() As String
        Dim strCsvID As String
        Dim strRepID As String
        Dim strTable As String = ""

        On Error Resume Next

        strCsvID = cboCsvTitle.Text

        If strCsvID.Length = 0 Then
            MsgBox("出力対象定義が選択されていません。選択してから行ってください。", MsgBoxStyle.Exclamation, "選択NG")
            Exit Sub

        End If

        ' The definition code is the text before the first colon of the selected "code:title"
        ' entry.
        strArr = Split(strCsvID, ":")

        strCsvID = strArr(0)

        lngCnt = gobjRMData.CsvLists.Find("", "", "")
        For Each objCsvL In gobjRMData.CsvLists
            If objCsvL.CsvCode = strCsvID Then
                lngCsvID = objCsvL.CsvAtID
                Exit For
            End If

        Next

        ' A code that matches no definition, such as the prompt entry, leaves lngCsvID at 0 and
        ' stops here.
        If lngCsvID = 0 Then
            MsgBox("出力対象定義が存在しません。。マスタを確認して下さい。", MsgBoxStyle.Exclamation, "選択NG")
            Exit Sub
        End If

        ' Clearing the column and setting it white means any cell still white afterwards received
        ' no value, because fnSetSpreadDataCSV colors every cell it writes.
        For intCnt = 0 To FpCsvData_Sheet1.RowCount - 1
            FpCsvData_Sheet1.Cells(intCnt, 0).Text = ""
            FpCsvData_Sheet1.Cells(intCnt, 0).BackColor = Color.White

        Next

        ' lstMix column 1 is the report code and column 3 the record number chosen for it.
        For Each objLV In lstMix.Items
            strRepID = objLV.SubItems(1).Text
            lngDNo = Val(objLV.SubItems(3).Text)

            lngCnt = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")
            blnF = False
            For Each objRepList In gobjRMData.RepLists
                If objRepList.RepCode = strRepID Then
                    lngRepAtID = objRepList.RepAtID
                    strTable = objRepList.RepTableName
                    blnF = True
                    Exit For
                End If
            Next
            If blnF = True Then
                ' Loads only this report's mappings for this definition, so fields from other
                ' reports are not written in this pass.
                lngCnt = gobjRMData.RepToCsvDatas.Find("", CStr(lngRepAtID), "", "", CStr(lngCsvID), False)
                lngCnt = gobjRMData.RepFields.Find("", CStr(lngRepAtID), "", "", "", True)
                ' Loads the record whose number was chosen, using the report's table and fields.
                lngCnt = gobjRMData.RepDatas.Find(gobjRMData.RepFields, strTable, CStr(lngDNo), "", "", "", False, 100, "")
                For Each objRepData In gobjRMData.RepDatas
                    For Each objRepToCsvT In gobjRMData.RepToCsvDatas
                        ' Mappings with LinkOrderNo 0 are not output. Several mappings may share a
                        ' LinkFieldNo, with LinkOrderNo giving their part order; the parts are
                        ' joined in the order the mappings are iterated.
                        If objRepToCsvT.LinkOrderNo > 0 Then
                            ' LinkFieldNo is 1-based and the grid rows are 0-based, so field 3
                            ' goes to row 2.
                            intCnt = objRepToCsvT.LinkFieldNo - 1
                            For Each objDValue In objRepData.DataValues
                                ' Only the first data value whose field name equals the mapping's
                                ' field is written.
                                If objRepToCsvT.FieldName = objDValue.FieldName Then
                                    lngCnt = fnSetSpreadDataCSV(objRepToCsvT, objDValue.DataValue, intCnt, 0)
                                    Exit For

                                End If
                            Next

                        End If
                    Next
                Next

            End If
        Next

    End Sub
    ''' <summary>
    ''' Copies column 0 of FpCsvData_Sheet1 into row 0 of fpData_Sheet1, so CSV field i becomes
    ''' column i. This relies on both sizes having been set from the same field count in
    ''' sbFindRepDatas.
    ''' </summary>
    Private Sub sbSetCsvOutputData()
        Dim intRow As Integer
        Dim intCol As Integer
        On Error Resume Next
        ' Setting the row count to 0 and then 1 drops rows from an earlier export, leaving exactly
        ' one output line.
        fpData_Sheet1.RowCount = 0
        fpData_Sheet1.RowCount = 1

        For intCol = 0 To FpCsvData_Sheet1.RowCount - 1

            fpData_Sheet1.SetValue(0, intCol, FpCsvData_Sheet1.GetValue(intCol, 0))

        Next

    End Sub
    ''' <summary>
    ''' Writes one report value into a cell of fpData_Sheet1, combining it with the cell's current
    ''' text by LinkOrderNo, then appends the field's PrintComment, colors the cell and returns
    ''' intRow.
    ''' </summary>
    Private Function fnSetSpreadData(ByVal objRepF As DalvaTec.clsRepField, ByVal strDataValue As String, ByVal intRow As Integer, ByVal intCol As Integer) As Long
        Dim objCBox As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim objText As New FarPoint.Win.Spread.CellType.TextCellType
        Dim objCb As New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim objDt As New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim objNum As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim blnCanEidt As Boolean
        Dim lngRet As Long = 0
        Dim lngCnt As Integer = 0
        Dim objView As FarPoint.Win.Spread.SheetView = Nothing
        Dim objList As ListView = Nothing
        Dim tSplit() As String = Nothing
        Dim strData2 As String
        Dim strValue As String
        Dim strB As String = ""
        Dim colR As Color = Color.Cyan
        On Error Resume Next


        ' Line breaks are removed by joining the split parts, but only when a CR-LF pair occurs
        ' after the first character.
        If strDataValue.IndexOf(vbCrLf) > 0 Then

            tSplit = Split(strDataValue, vbCrLf)

            For Each strData2 In tSplit
                strB = strB & strData2
            Next
            strDataValue = strB
        End If

        objView = fpData_Sheet1
        strValue = objView.GetValue(intRow, intCol)


        ' For date fields, LinkOrderNo 1 is the year, 2 appends the month after a slash and 3
        ' appends the day; for other types, any part after the first is appended with no
        ' separator.
        Select Case objRepF.DataType
            Case DalvaTec.modVeldeBexEnum.enmDBDataType.enmDate
                Select Case objRepF.LinkOrderNo
                    Case 1
                        Dim lngYY As Long
                        lngYY = Val(strDataValue)
                        ' Years up to 2000 get 2000 added, so 5 becomes 2005, while 2015 stays
                        ' 2015.
                        strDataValue = IIf(lngYY <= 2000, lngYY + 2000, lngYY)

                    Case 2
                        strDataValue = strValue & "/" & strDataValue

                    Case 3
                        strDataValue = strValue & "/" & strDataValue
                        ' Once the day is appended, text that does not parse as a date turns the
                        ' cell pink.
                        If IsDate(strDataValue) = False Then
                            colR = Color.Pink
                        End If
                End Select

            Case Else
                If objRepF.LinkOrderNo > 1 Then

                    strDataValue = strValue & strDataValue
                End If


        End Select

            ''備考の設定
            strDataValue = strDataValue & objRepF.PrintComment


            objView.SetValue(intRow, intCol, strDataValue)
            objView.Cells(intRow, intCol).BackColor = colR
            ' Any error skipped by Resume Next is logged with its number negated.
            If Err.Number <> 0 Then
                gobjLogging.ErrLog(-Err.Number, "FRM", "frm_Viewer.sbListFormatReportList:" & Err.Description, Nothing)
            End If
            Return intRow
    End Function
    ''' <summary>
    ''' Same combining logic as fnSetSpreadData but for FpCsvData_Sheet1 and a mapping row: it
    ''' handles enmDateTime, adds an hour and minute step, and does not append a comment. Returns
    ''' intRow.
    ''' </summary>
    Private Function fnSetSpreadDataCSV(ByVal objReptoCsv As DalvaTec.clsRepToCsvData, ByVal strDataValue As String, ByVal intRow As Integer, ByVal intCol As Integer) As Long

        Dim objCBox As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim objText As New FarPoint.Win.Spread.CellType.TextCellType
        Dim objCb As New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim objDt As New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim objNum As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim blnCanEidt As Boolean
        Dim lngRet As Long = 0
        Dim lngCnt As Integer = 0
        Dim objView As FarPoint.Win.Spread.SheetView = Nothing
        Dim objList As ListView = Nothing
        Dim tSplit() As String = Nothing
        Dim strData2 As String
        Dim strValue As String
        Dim strB As String = ""
        Dim colR As Color = Color.Cyan

        On Error Resume Next
        Dim lngYY As Long
        Dim lngNum As Long

        If strDataValue.IndexOf(vbCrLf) > 0 Then

            tSplit = Split(strDataValue, vbCrLf)

            For Each strData2 In tSplit
                strB = strB & strData2
            Next
            strDataValue = strB
        End If


        objView = FpCsvData_Sheet1
        strValue = objView.GetValue(intRow, intCol)
        ' An empty cell returns Nothing, which is turned into "" so the Length checks below work.
        If strValue Is Nothing Then
            strValue = ""
        End If


        Select Case objReptoCsv.DataType
            Case DalvaTec.modVeldeBexEnum.enmDBDataType.enmDateTime
                Select Case objReptoCsv.LinkOrderNo
                    Case 1

                        lngYY = Val(strDataValue)
                        ' Part 1 replaces the cell with the year; a value of 24 becomes 2024.
                        strDataValue = IIf(lngYY <= 2000, lngYY + 2000, lngYY)

                    Case 2
                        ' The month is prefixed with the year and a slash only when a year is
                        ' already in the cell; otherwise the month stands alone.
                        If strValue.Length > 0 Then
                            strDataValue = strValue & "/" & strDataValue
                        End If
                    Case 3
                        ' The day is always appended after a slash; if the combined text is not a
                        ' valid date, the cell turns pink.
                        strDataValue = strValue & "/" & strDataValue
                        If IsDate(strDataValue) = False Then
                            colR = Color.Pink
                        End If
                    Case 4
                        ' Part 4 replaces the cell with the number parsed by Val, so "09" becomes
                        ' "9" and non-numeric text becomes "0".
                        lngNum = Val(strDataValue)
                        strDataValue = CStr(lngNum)
                    Case 5
                        ' Part 5 is appended after a colon, so parts 4 and 5 of "09" and "05" give
                        ' "9:05".
                        strDataValue = strValue & ":" & strDataValue
                    Case Else
                End Select
            Case Else
                ' For other types, part 1 replaces the cell and each later part is appended
                ' directly, so "AB" then "CD" gives "ABCD".
                If objReptoCsv.LinkOrderNo > 1 Then

                    strDataValue = strValue & strDataValue
                End If


        End Select

        objView.SetValue(intRow, intCol, strDataValue)
        ' Cyan marks a written value, pink a bad date and yellow a value that came out empty.
        If colR = Color.Cyan And strDataValue.Length = 0 Then
            colR = Color.Yellow
        End If
        objView.Cells(intRow, intCol).BackColor = colR
        ' Errors skipped by Resume Next are logged with the number negated.
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-Err.Number, "FRM", "frm_Viewer.sbListFormatReportList:" & Err.Description, Nothing)
        End If
        Return intRow

    End Function
    ''' <summary>
    ''' The focused list belongs to the tab that was left, so the selection must be clicked again
    ''' before selecting or editing.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        mobjList = Nothing
    End Sub
    Private Sub tlsCsvExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsCsvExport.Click
        sbCsvFileExport()

    End Sub
    ''' <summary>
    ''' Saves the assembled CSV line to a file the user chooses, with the header labels. It exports
    ''' whatever sbExecDataMix last wrote, so the merge has to run first. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub sbCsvFileExport()
        Dim strFileName As String
        Dim strDate As String
        Dim blnFile As Boolean
        Dim strFolder As String
        Dim strFileName2 As String


        Try
            ' Nothing is exported until at least one record has been selected into lstMix.
            If lstMix.Items.Count = 0 Then
                Exit Sub
            End If

            ' The proposed file name is the current time in yyyyMMddHHmm form, 12 digits plus
            ' ".csv", inside the configured export folder.
            strDate = Format(Now(), "yyyyMMddHHmm")

            strFolder = gobjInfo.InfoStd.CSVExportFolder & "\" & strDate & ".csv"


            ' An empty path means the user cancelled, and nothing is written.
            strFileName2 = fnPutFile(strFolder, modOnsNoteUsbCheck.enmFileType.enmCsv)
            If strFileName2.Length = 0 Then
                Exit Sub
            End If
            sbSetCsvOutputData()

            ' Custom headers are included, rows end with a CR and cells are separated by commas
            ' with no quote character.
            blnFile = fpData_Sheet1.SaveTextFile(strFileName2, True, FarPoint.Win.Spread.Model.IncludeHeaders.BothCustomOnly, vbCr, ",", "")

            If blnFile = True Then
                MsgBox("ファイルを出力しました。" & vbCrLf & strFileName2, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Me.Text)
            Else
                MsgBox("ファイルを出力できませんでした。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub tlsCsvFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsCsvFind.Click
        sbFindRepDatas()
    End Sub

    Private Sub tlsCsvUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsCsvUpDate.Click
        Dim intCnt As Integer
        Dim strName As String
        Dim strRepCode As String = ""
        Dim strRepName As String = ""
        On Error Resume Next

        intCnt = TabControl1.SelectedIndex

        If mobjList Is Nothing Then
            Exit Sub
        End If

        If mobjList.FocusedItem Is Nothing Then
            MsgBox("表示したいデータを選択してください。", MsgBoxStyle.Information, "データの選択")
            Exit Sub
        End If

        strName = mobjList.Name

        sbLoadDnt(mobjList, strName)

    End Sub

    Private Sub ファイル出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル出力ToolStripMenuItem.Click
        sbCsvFileExport()
    End Sub

    Private Sub データ選択SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles データ選択SToolStripMenuItem.Click
        sbSelectData()
    End Sub

    Private Sub データ結合MToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles データ結合MToolStripMenuItem.Click
        sbExecDataMix()
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        lstMix.Items.Clear()
    End Sub
    ''' <summary>
    ''' Declared without a Handles clause; it resolves the selected definition the same way
    ''' sbFindRepDatas does and passes its ID to fnLoadRepFieldLink.
    ''' </summary>
    Private Sub テストToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim lngAtnd As Long
        Dim objCsvList As DalvaTec.clsCsvList
        Dim lngCsvAtID As Long
        Dim strCsvArr() As String
        Dim lngCnt As Long
        Dim strSel As String
        Dim strFind As String = ""
        Dim strCsvTitle As String = ""
        Dim lngCnt0 As Long

        strCsvTitle = cboCsvTitle.Text
        mobjList = Nothing

        If strCsvTitle.Length = 0 Then
            MsgBox("出力対象を選択してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "出力対象")
            Exit Sub
        End If

        If strCsvTitle.IndexOf(":") = 0 Then
            Exit Sub
        End If

        strCsvArr = Split(strCsvTitle, ":")
        strFind = strCsvArr(0)
        lngCnt = gobjRMData.CsvLists.Find("", strFind, "")

        For Each objCsvList In gobjRMData.CsvLists
            If objCsvList.CsvCode = strFind Then
                lngCsvAtID = objCsvList.CsvAtID
                Exit For
            End If
        Next

        lngCnt = fnLoadRepFieldLink(lngCsvAtID)

    End Sub

    ''' <summary>
    ''' Replaces lstMix with one row per report that has a record in the focused page-group row of
    ''' lstRecordNos, after the user confirms.
    ''' </summary>
    Private Sub cmdSelectDataRecNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectDataRecNo.Click
        Dim lngRecNo As Long
        Dim lngRecNoA As Long
        Dim lngCnt As Long
        Dim lngAtNo As Long
        Dim strHeader As String
        Dim intRow As Integer
        Dim objItem As ListViewItem
        Dim objRepList As DalvaTec.clsRepList
        Dim strRepAtID As String = ""
        Dim strReportName As String = ""
        Dim strTableName As String = ""
        Dim strRepID As String = ""
        Dim dtmDate As DateTime = #12:00:00 AM#
        Dim lngCnt0 As Long
        Dim objHeader As Windows.Forms.ColumnHeader
        Dim intCol As Integer
        Dim intHeaderIndex As Integer
        Dim objRepData As DalvaTec.clsRepData
        Dim strUserID As String = ""

        If lstRecordNos.Items.Count = 0 Then
            Exit Sub
        End If
        If lstRecordNos.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' Sub-item 1 is the page group number, which is shown in the confirmation prompt.
        strRepID = lstRecordNos.FocusedItem.SubItems(1).Text

        If MsgBox("記録番号：" & strRepID & "を一括選択します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "一括選択") = MsgBoxResult.No Then
            Exit Sub
        End If


        lngCnt0 = gobjRMData.RepLists.Find("", "", "", "", "", "")
        ' lstMix is emptied first, so only reports from this page group remain afterwards.
        lstMix.Items.Clear()


        ' Columns 2 to Count-1 each hold one report code, and the focused row holds that report's
        ' record number in the same column. intRow runs from 3, so intCol starts at index 2.
        For intRow = 3 To lstRecordNos.Columns.Count()
            intCol = intRow - 1
            ' A page group without a record of this report has no cell, or an empty one, in its column.
            If intCol >= lstRecordNos.FocusedItem.SubItems.Count OrElse lstRecordNos.FocusedItem.SubItems(intCol).Text = "" Then Continue For
            ' Val takes the leading number of the cell, giving 0 for non-numeric text.
            lngRecNo = CLng(Val(lstRecordNos.FocusedItem.SubItems(intCol).Text))
            strHeader = ""
            strReportName = ""
            strTableName = ""
            strRepAtID = ""
            For Each objHeader In lstRecordNos.Columns

                intHeaderIndex = objHeader.Index

                If intHeaderIndex = intCol Then
                    strHeader = objHeader.Text

                    For Each objRepList In gobjRMData.RepLists
                        If objRepList.RepCode = strHeader Then
                            ' sbAddListMixRow gets the header text as the code and
                            ' strReportName as the name.
                            strReportName = objRepList.ReportName
                            strTableName = objRepList.RepTableName
                            strRepAtID = CStr(objRepList.RepAtID)
                            Exit For
                        End If
                    Next

                    ' The record's user and date are looked up only when the header matched a
                    ' known report; the row is added either way.
                    If strTableName.Length > 0 Then
                        lngCnt0 = gobjRMData.RepFields.Find("", strRepAtID, "", "", "", False)
                        ' Loads the record with this number from the report's table to read its
                        ' UserID and AddTime.
                        lngCnt0 = gobjRMData.RepDatas.Find(gobjRMData.RepFields, strTableName, CStr(lngRecNo), "", "", "", False, 100, "")
                        For Each objRepData In gobjRMData.RepDatas
                            If objRepData.AtNo = lngRecNo Then
                                strUserID = objRepData.UserID
                                dtmDate = objRepData.AddTime
                                Exit For
                            End If

                        Next

                    End If

                    ' One lstMix row is added or replaced for each report column that holds a
                    ' record number.
                    sbAddListMixRow(strHeader, strReportName, lngRecNo, strUserID, dtmDate)
                    Exit For
                End If
            Next
        Next

        sbSortListView(lstMix, 2, True)

    End Sub
    ''' <summary>
    ''' Adds a row to lstMix, or updates the row that already has this report code, keeping the
    ''' fixed column order set in sbSetListMixHeader.
    ''' </summary>
    Private Sub sbAddListMixRow(ByVal strRepCode As String, ByVal strRepName As String, _
                                ByVal lngAtNo As Long, ByVal strUserID As String, ByVal dtmDate As Date)
        On Error Resume Next
        Dim objLV As ListViewItem
        Dim blnF As Boolean
        ' The first row with the same code in column 1 is overwritten, so each report keeps a
        ' single selected record.
        For Each objLV In lstMix.Items
            If strRepCode = objLV.SubItems(1).Text Then
                objLV.SubItems(2).Text = strRepName
                objLV.SubItems(3).Text = CStr(lngAtNo)
                objLV.SubItems(4).Text = strUserID
                objLV.SubItems(5).Text = CStr(dtmDate)

                blnF = True
                Exit For
            End If
        Next

        If blnF = False Then
            ' The new row's number is Count+1 before the add, and Count after it, which is the
            ' same value.
            objLV = lstMix.Items.Add(CStr(lstMix.Items.Count + 1))
            objLV.Text = CStr(lstMix.Items.Count)
            objLV.SubItems.Add(strRepCode)
            objLV.SubItems.Add(strRepName)
            objLV.SubItems.Add(CStr(lngAtNo))
            objLV.SubItems.Add(strUserID)
            objLV.SubItems.Add(CStr(dtmDate))

        End If

    End Sub


    ''' <summary>
    ''' The check mark decides whether the next field load in sbFindRepDatas uses an empty kind
    ''' filter or "1".
    ''' </summary>
    Private Sub mnuToolAllOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolAllOutput.Click
        mnuToolAllOutput.Checked = Not mnuToolAllOutput.Checked
    End Sub
End Class
