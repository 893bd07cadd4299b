''' <summary>
''' Edits how the fields of one or more reports feed the fields of one CSV output definition,
''' identified by CsvAtID. fpCSV lists the definition's CSV fields, and column 0 holds a 1/0 flag
''' (cyan row) for each field that some report field points at. fpList holds one row per report
''' field: AtNo, report "code:name", header and field name, followed by the link columns 4 to 6
''' (order, CSV FIndexNo, CSV header). On load, the CSV fields are shown first and the saved links
''' are read back into fpList afterwards, because marking a link needs its fpCSV row to exist
''' already. Report fields are added from the combo, and links are set through frmCsvField or by
''' matching headers; cmdApply then rebuilds the stored links for the definition from the complete
''' fpList rows.
''' </summary>
Public Class frmCsvRepAttend

    ''' <summary>
    ''' Holds the CSV output definition's AtID as text; CsvAtID converts it in both directions, and
    ''' Load and cmdApply compare it with 0 to decide whether an existing definition is being
    ''' edited.
    ''' </summary>
    Private mlngCSVAtID As String ' CSV出力定義AtID
    ''' <summary>
    ''' Data type list returned by fnArrayDataType at Load; it is the item list for the combo cells
    ''' in fpList column 2, built by fnSetSpreadCellCombo and searched by fnFindSpreadCellCombo.
    ''' </summary>
    Private mstrDataType As String()    'データタイプの配列
    Private mstrDefFolder As String = "" 'デフォルトフォルダ
    Private mblnFpList As Boolean
    Private mblnFpCsv As Boolean

    '-------------------------------------------------------------------------------
    ' 機能      : CSVのAtIDプロパティ
    '
    ' 返り値    : Long
    '
    ' 機能説明  : CSV出力定義のAtIDを取得・設定する
    '
    ' 備考      :
    '-------------------------------------------------------------------------------
    Public Property CsvAtID() As Long
        Get
            CsvAtID = mlngCSVAtID
        End Get
        Set(ByVal value As Long)
            ' The Long is stored in its text form, so 12 is kept as "12" and is read back as 12 by
            ' the getter through implicit conversion.
            mlngCSVAtID = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Fills cboRepCode with a leading blank item and one "RepCode:ReportName" item per report, the
    ''' same text that cmdAttendRep_Click writes into fpList column 1 and that fnCsvFieldUpDate
    ''' splits at the colon to get the code back.
    ''' </summary>
    Private Sub sbLoadRepListToCombo()
        Dim lngRet As Long
        Dim objRepList As DalvaTec.clsRepList

        lngRet = gobjRMData.RepLists.Find("", "", "", "", "", "")
        cboRepCode.Items.Clear()
        ' The blank first item lets the combo show no report; cmdAttendRep_Click ignores an empty
        ' selection.
        cboRepCode.Items.Add("")

        For Each objRepList In gobjRMData.RepLists
            cboRepCode.Items.Add(objRepList.RepCode & ":" & objRepList.ReportName)
        Next

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : スプレッドのComboを設定する
    '
    ' 返り値    : Long    0   正常終了
    '                   -1  異常終了
    '
    ' 機能説明  : 引渡しによりスプレッドのComboを設定する
    '
    ' 備考      :
    '-------------------------------------------------------------------------------
    Private Function fnFindSpreadCellCombo(ByVal objList As FarPoint.Win.Spread.FpSpread, _
                                          ByVal strDim() As String, _
                                          ByVal intRow As Integer, _
                                          ByVal intCol As Integer, _
                                          ByVal strValue As String _
                                          ) As Long
        'コンボボックスセルタイプ
        Dim objCombo As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        ' Selects in the given cell the first entry of strDim whose leading number equals that of
        ' strValue; the return value is never assigned, so callers always get 0.
        Dim lngLoopCnt As Integer
        Dim objCell As New FarPoint.Win.Spread.CellType.TextCellType

        ' Any error, such as a row outside the sheet, is skipped and the cell is left as it was.
        On Error Resume Next

        With objCombo
            'データ検索処理
            For lngLoopCnt = LBound(strDim) To UBound(strDim)
                ' A blank strValue matches nothing, so the cell keeps the value it already has.
                If Trim(strValue) = "" Then
                Else
                    ' Val reads only the leading number, so an entry "4:x" matches strValue "4";
                    ' empty entries are excluded because Val("") is 0 and would otherwise match a
                    ' value of "0".
                    If Val(strDim(lngLoopCnt)) = Val(strValue) And strDim(lngLoopCnt) <> "" Then
                        objList.ActiveSheet.SetValue(intRow, intCol, strDim(lngLoopCnt))
                        Exit For
                    End If
                End If
            Next
        End With

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : スプレッドのComboを設定する
    '
    ' 返り値    : Long    0   正常終了
    '                   -1  異常終了
    '
    ' 機能説明  : 引渡しによりスプレッドのComboを設定する
    '
    ' 備考      :
    '-------------------------------------------------------------------------------
    Private Function fnSetSpreadCellCombo(ByVal objList As FarPoint.Win.Spread.FpSpread, _
                                          ByVal strDim() As String, _
                                          ByVal intRow As Integer, _
                                          ByVal intCol As Integer, _
                                          ByVal strValue As String _
                                          ) As Long
        'コンボボックスセルタイプ
        Dim objCombo As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        ' Turns the cell into a read-only drop-down that lists strDim and selects the entry equal
        ' to strValue. It returns -1 when strDim is Nothing, otherwise the 1-based position of the
        ' match, or the entry count when nothing matches: with {"a","b","c"}, "b" gives 2 and ""
        ' gives 3.
        Dim lngLoopCnt As Integer
        Dim lngRet As Long
        Dim objCell As New FarPoint.Win.Spread.CellType.TextCellType

        ' Errors from the spread are skipped and execution continues with the next statement.
        On Error Resume Next

        ' Without a list there is nothing to show; -1 tells the caller that no combo was set.
        If strDim Is Nothing Then
            fnSetSpreadCellCombo = -1
            Exit Function
        End If

        With objCombo
            .Items = strDim             'リストを代入します。
            .Editable = False               'リストにない値が入力できるか？(デフォルトはTrue)
            ' The drop height covers the whole list plus one line: five entries give UBound 4 and
            ' a MaxDrop of 6.
            .MaxDrop = UBound(strDim) + 2   'ドロップリストの行数を指定します。(デフォルトは8)

            'セルにコンボボックスセルタイプ設定
            objList.ActiveSheet.Cells(intRow, intCol).CellType = objCombo

            'データ設定処理
            For lngLoopCnt = LBound(strDim) To UBound(strDim)
                ' The counter is raised before the comparison, so it ends on the 1-based index of
                ' the match.
                lngRet = lngRet + 1
                If strDim(lngLoopCnt) = strValue Then
                    objList.ActiveSheet.SetValue(intRow, intCol, strDim(lngLoopCnt))
                    Exit For
                End If

            Next
        End With

        fnSetSpreadCellCombo = lngRet

    End Function

    ''' <summary>
    ''' Reads a CSV file and fills fpList with one row per value of its first header record: a row
    ''' number in column 0, the generated name "CSV_n" in column 1, the data-type combo in column 2
    ''' preset to the entry numbered 4, and the raw value in column 4. Returns the number of rows
    ''' written, 0 for an empty file name, or -1 after logging an error.
    ''' </summary>
    Private Function fnGetFileInportCsv(ByRef strFileName As String) As Integer

        'CSVファイルにて納品されたファイル名を取得し、該当ファイルのデータより【データ項目】を読み込み表示する。

        On Error GoTo ErrorHandler
        Dim objCsvFile As New clsCsvFile
        Dim objCsvData As clsCsvData
        Dim obDataValue As clsDataValue
        Dim lngLoopCnt As Integer
        Dim lngLoopCntDataVal As Integer
        Dim lngRet As Long
        Dim strEvent As String = ""

        ' An empty name ends the function before any read, returning the Integer default 0.
        If strFileName.Length = 0 Then
            strEvent = strFileName & "無し"
            Exit Function
        End If

        objCsvFile.GetCsvFileData(strFileName)

        For Each objCsvData In objCsvFile.CsvHeaders
            ''タイトル格納
            fpList_Sheet1.RowCount = objCsvData.DataValues.Count
            For Each obDataValue In objCsvData.DataValues

                ' The cell first becomes a data-type combo, and then the entry whose leading
                ' number is 4 is selected in it.
                lngRet = fnSetSpreadCellCombo(fpList, mstrDataType, lngLoopCntDataVal, 2, "")
                lngRet = fnFindSpreadCellCombo(fpList, mstrDataType, lngLoopCntDataVal, 2, "4")

                ''行数設定
                fpList_Sheet1.SetValue(lngLoopCntDataVal, 0, lngLoopCntDataVal + 1)
                ' The texts number rows from 1, so row index 2 becomes 3 and "CSV_3".
                fpList_Sheet1.SetValue(lngLoopCntDataVal, 1, "CSV_" & lngLoopCntDataVal + 1)
                fpList_Sheet1.SetValue(lngLoopCntDataVal, 4, obDataValue.DataValue)

                lngLoopCntDataVal = lngLoopCntDataVal + 1
            Next
            ' Only the first record is used; later records in CsvHeaders are ignored.
            Exit For
        Next

        ' For a record with three values this returns 3.
        Return lngLoopCntDataVal

        Exit Function
ErrorHandler:
        gobjLogging.ErrLog(Err.Number, "FILE", "GetFileInportCsv Method" & Err.Description & "==" & strEvent, Nothing)
        Return -1

    End Function

    ''' <summary>
    ''' Checks the code, the title, the row count and the definition id. It then rebuilds the stored
    ''' links through fnCsvFieldUpDate and closes the form with OK only when at least one link was
    ''' saved.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click

        Dim lngRow As Integer
        Dim strCsvCode As String = txtCsvCode.Text
        Dim strCsvTitle As String = txtCsvTitle.Text
        Dim lngRet As Long

        On Error Resume Next

        If strCsvCode.Length = 0 Then
            MsgBox("出力コードが入力されていません。", MsgBoxStyle.Critical, "登録")
            Exit Sub
        End If

        If strCsvTitle.Length = 0 Then
            MsgBox("出力名が入力されていません。", MsgBoxStyle.Critical, "登録")
            Exit Sub
        End If

        lngRow = fpList_Sheet1.RowCount

        If lngRow = 0 Then
            MsgBox("データが設定されていません。", MsgBoxStyle.Critical, "登録")
            Exit Sub
        End If

        ' Links are stored with this id as LinkTableID, so a definition without a positive AtID
        ' cannot be saved.
        If mlngCSVAtID <= 0 Then
            MsgBox("NG")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        lngRet = fnCsvFieldUpDate(mlngCSVAtID)
        Me.Cursor = Cursors.Default

        ' A result of 0 means that no fpList row had an order, a CSV field and an AtNo all set.
        ' This case is reported as a failure, and by then fnCsvFieldUpDate has already called
        ' DeleteData for this id.
        If lngRet > 0 Then
            MsgBox("CSVファイル出力定義をデータベースに登録しました。", MsgBoxStyle.Information, Me.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("CSVファイル出力定義をデータベースに登録できませんでした。", MsgBoxStyle.Critical, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds all report-to-CSV links for lngCsvAtID from fpList. It calls DeleteData for the id,
    ''' builds one link for each complete row and writes the set with Update. Returns the number of
    ''' links built, the negative Update result when that fails, or -1 on an exception.
    ''' </summary>
    Private Function fnCsvFieldUpDate(ByVal lngCsvAtID As Long) As Long


        Dim lngRtc As Long  'データ取得用
        Dim blnTran As Boolean = False 'トランザクション実行フラグ
        Dim lngRow As Integer
        Dim lngRecCnt As Integer
        Dim objCsvFields As DalvaTec.clsCsvFields
        Dim objCsvField As DalvaTec.clsCsvField 'レコードセットオブジェクト

        Dim strSplit() As String
        Dim objRepToCsvData As DalvaTec.clsRepToCsvData
        Dim lngIdx As Integer
        Dim lngRtc1 As Long
        Dim strRepCode As String = ""
        Dim strH As String
        Dim strHeader As String = ""
        Dim lngCnt As Long = 0
        Dim lngFindex As Long = 0
        Dim lngGetRepAtID As Long

        Dim lngAtNo As Long
        Dim lngLinkOrderNo As Integer
        Dim lngLinkFieldNo As Integer
        Dim strLinkField As String = ""

        Dim objRepList As DalvaTec.clsRepList
        Dim objRepField As DalvaTec.clsRepField

        Dim objRepToCsvDatas As DalvaTec.clsRepToCsvDatas
        Dim lngRecMax As Integer

        Try
            lngRtc = gobjRMData.RepLists.Find("", "", "", "", "", "")
            ' DeleteData runs before any link is rebuilt, so what is stored afterwards comes only
            ' from the grid rows handled below.
            lngRtc = gobjRMData.RepToCsvDatas.DeleteData(lngCsvAtID)
            ' Clearing the in-memory collection makes the Add keys (Count + 1) start again at 1.
            gobjRMData.RepToCsvDatas.DeleteAllCollection()


            lngRecMax = fpList_Sheet1.RowCount

            lngRecCnt = 0

            For lngIdx = 0 To (lngRecMax - 1)

                ' Column 1 holds "RepCode:ReportName", and the part before the first colon is the
                ' report code: "R01:Sales" gives "R01".
                strRepCode = fpList_Sheet1.GetValue(lngIdx, 1)
                strSplit = Split(strRepCode, ":")
                strRepCode = strSplit(0)

                ' The report's AtID is needed both to look up its field and to tag the saved link.
                For Each objRepList In gobjRMData.RepLists
                    If objRepList.RepCode = strRepCode Then
                        lngGetRepAtID = objRepList.RepAtID
                        Exit For
                    End If
                Next

                lngAtNo = Val(fpList_Sheet1.GetValue(lngIdx, 0))
                ' Looks up RepFields by this AtNo within that report; the loop below still checks
                ' AtNo before copying anything.
                lngRtc1 = gobjRMData.RepFields.Find(lngAtNo, lngGetRepAtID, "", "", "", False)
                lngLinkOrderNo = Val(fpList_Sheet1.GetValue(lngIdx, 4))
                lngLinkFieldNo = Val(fpList_Sheet1.GetValue(lngIdx, 5))
                strHeader = Trim(fpList_Sheet1.GetValue(lngIdx, 6))
                strLinkField = Trim(fpList_Sheet1.GetValue(lngIdx, 3))


                ' A row is saved only when its AtNo, CSV field number and order number are all
                ' greater than 0; a row with order 2 and field 5 but AtNo 0 is skipped.
                If lngAtNo > 0 And lngLinkFieldNo > 0 And lngLinkOrderNo > 0 Then

                    lngRecCnt = lngRecCnt + 1

                    ' New links are keyed by position: the first gets 1 and the next gets 2.
                    objRepToCsvData = gobjRMData.RepToCsvDatas.Add(gobjRMData.RepToCsvDatas.Count + 1)
                    objRepToCsvData.RepAtID = lngGetRepAtID
                    ' FIndexNo starts as the CSV field number and is replaced by the report
                    ' field's own FIndexNo when that field is found below; fnLoadRepField matches
                    ' links to rows by that report FIndexNo.
                    objRepToCsvData.FIndexNo = lngLinkFieldNo
                    objRepToCsvData.LinkTableID = lngCsvAtID
                    objRepToCsvData.LinkFieldNo = lngLinkFieldNo
                    objRepToCsvData.LinkOrderNo = lngLinkOrderNo
                    objRepToCsvData.LinkField = strHeader


                    ' Copies the report field's description into the link, so the stored record
                    ' carries it together with the CSV position.
                    For Each objRepField In gobjRMData.RepFields
                        If lngAtNo = objRepField.AtNo Then
                            With objRepToCsvData
                                .FIndexNo = objRepField.FIndexNo
                                .FieldName = objRepField.FieldName
                                .DataType = objRepField.DataType
                                .ColNum = objRepField.ColNum
                                .FindKey = objRepField.FindKey
                                .ViewField = objRepField.ViewField
                                .SumData = objRepField.SumData
                            End With
                            Exit For
                        End If
                    Next
                End If
            Next

            If lngRecCnt > 0 Then
                lngRtc1 = gobjRMData.RepToCsvDatas.Update("")
                ' A negative Update result replaces the count, so cmdApply_Click sees a failure.
                If lngRtc1 < 0 Then lngRecCnt = lngRtc1
            End If

            lngRtc = lngRecCnt

        Catch ex As Exception
            lngRtc = -1
        End Try


        '終了処理
        Return lngRtc

    End Function

    ''' <summary>
    ''' Reloads objCsvFields for lngCsvAtID and writes one fpList row per field: FIndexNo, field
    ''' name, the data-type combo set from DataType, column number, header, a True/False sum flag,
    ''' comments, Excel range and print comment. The value returned is the last helper result or -1,
    ''' not a row count.
    ''' </summary>
    Private Function fnCsvFieldLoad(ByRef objCsvFields As DalvaTec.clsCsvFields, ByVal lngCsvAtID As Long) As Long

        Dim lngRtc As Long 'データ取得用
        Dim blnTran As Boolean = False '
        Dim lngRecCnt As Integer
        Dim objCsvField As DalvaTec.clsCsvField

        Try

            ' The collection is cleared before Find, so entries from an earlier definition do not
            ' remain.
            objCsvFields.DeleteAllCollection()
            lngRtc = objCsvFields.Find("", lngCsvAtID, "", "", "")

            fpList_Sheet1.RowCount = objCsvFields.Count

            '初期化
            lngRecCnt = 0

            For Each objCsvField In objCsvFields

                With objCsvField
                    fpList_Sheet1.SetValue(lngRecCnt, 0, .FIndexNo)
                    fpList_Sheet1.SetValue(lngRecCnt, 1, .FieldName)

                    ' The combo is created with nothing selected, and then fnFindSpreadCellCombo
                    ' chooses its entry by the leading number of DataType.
                    lngRtc = fnSetSpreadCellCombo(fpList, mstrDataType, lngRecCnt, 2, "")
                    lngRtc = fnFindSpreadCellCombo(fpList, mstrDataType, lngRecCnt, 2, .DataType)
                    fpList_Sheet1.SetValue(lngRecCnt, 3, .ColNum)
                    fpList_Sheet1.SetValue(lngRecCnt, 4, .ColHeader)
                    ' Only a SumData of exactly 1 shows as True; any other number becomes False.
                    fpList_Sheet1.SetValue(lngRecCnt, 5, IIf(.SumData = 1, True, False))
                    fpList_Sheet1.SetValue(lngRecCnt, 6, .Comments)
                    fpList_Sheet1.SetValue(lngRecCnt, 7, .ExcelRange)
                    fpList_Sheet1.SetValue(lngRecCnt, 8, .PrintComment)
                End With

                lngRecCnt = lngRecCnt + 1

            Next

        Catch ex As Exception
            lngRtc = -1
        End Try

        '終了処理
        Return lngRtc

    End Function

    ''' <summary>
    ''' Prepares both grids. When an AtID was given, it shows the definition's CSV fields in fpCSV,
    ''' its code and title in the text boxes and its saved links in fpList. It then locks the
    ''' controls that add report fields if any links were loaded.
    ''' </summary>
    Private Sub frmCsvRepAttend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lngRtc As Long
        Dim objCsvFields As DalvaTec.clsCsvFields
        Dim objCsvField As DalvaTec.clsCsvField
        Dim objCsvLists As DalvaTec.clsCsvLists
        Dim objCsvList As DalvaTec.clsCsvList

        'データ項目の設定
        mstrDataType = fnArrayDataType() 'データタイプへの配列を返す

        ' Layout is suspended while the rows are rebuilt and is resumed at the end.
        fpList.SuspendLayout()
        fpList_Sheet1.RowCount = 0
        fpCSV_Sheet1.RowCount = 0

        sbLoadRepListToCombo()

        ' With no AtID both grids stay empty, and only the report combo is filled.
        If mlngCSVAtID > 0 Then

            lngRtc = gobjRMData.CsvFields.Find("", mlngCSVAtID, "", "", "")
            ' fpCSV must be filled before fnLoadRepField runs, because that function colours fpCSV
            ' rows by FIndexNo and finds nothing to colour in an empty grid.
            sbSetCsvFieldToList()
            lngRtc = gobjRMData.CsvLists.Find(mlngCSVAtID, "", "")

            For Each objCsvList In gobjRMData.CsvLists
                If objCsvList.CsvAtID = mlngCSVAtID Then
                    txtCsvCode.Text = objCsvList.CsvCode
                    txtRepID.Text = objCsvList.CsvAtID
                    txtCsvTitle.Text = objCsvList.CsvTitle
                    Exit For
                End If
            Next

            ' The returned count is the field count of the last report read back, so it is 0 when
            ' no linked report was found.
            lngRtc = fnLoadRepField(mlngCSVAtID)

            ' Once saved links are shown, adding reports and matching headers in bulk are switched
            ' off.
            If lngRtc > 0 Then
                cboRepCode.Enabled = False
                cmdAttendRep.Enabled = False
                cmnuGetField.Enabled = False
            End If

        End If

        fpList.ResumeLayout()

    End Sub

    Private Sub fpList_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles fpList.CellClick

    End Sub

    Private Sub fpList_ComboSelChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles fpList.ComboSelChange

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : スプレッドのComboを設定する
    '
    ' 返り値    : Long    0   正常終了
    '                   -1  異常終了
    '
    ' 機能説明  : 引渡しによりスプレッドのComboを設定する
    '
    ' 備考      :
    '-------------------------------------------------------------------------------
    Private Function fnSetSpreadCellComboRepList(ByVal objList As FarPoint.Win.Spread.FpSpread, _
                                                 ByVal intRow As Integer, _
                                                 ByVal intCol As Integer, _
                                                 ByVal strRepCode As String, _
                                                 ByVal intFIndexNo As Integer _
                                               ) As Long

        ' Writes into row intRow the report text for strRepCode at intCol, the
        ' "FIndexNo:ColHeader" text of the field numbered intFIndexNo at intCol + 1, and that
        ' field's FieldName at intCol + 2; each is blank when there is no match. Returns the
        ' number of fields found for the report.
        Dim lngRet As Long
        Dim intCnt As Integer
        Dim lngPos As Long
        Dim lngRecCnt As Long
        Dim objCombo As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim objC2 As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim strDim() As String = Nothing
        Dim strSelData As String = ""
        Dim lngGetRepAtID As Long = 0
        Dim strAtNo As String = ""
        Dim objCell As New FarPoint.Win.Spread.CellType.TextCellType
        Dim strHeader As String = ""


        Dim objRepList As DalvaTec.clsRepList
        Dim objRepField As DalvaTec.clsRepField


        '初期化
        strSelData = ""

        ' Errors are skipped, including those raised while reading an empty report list.
        On Error Resume Next

        'データ数入力
        lngRecCnt = gobjRMData.RepLists.Count()

        ' ReDim n gives n + 1 slots (0 to n), so the array holds one more element than there are
        ' records, and the last element stays Nothing.
        ReDim strDim(lngRecCnt)

        If lngRecCnt <= 0 Then
            ReDim strDim(0)
            strDim(0) = ""
        Else
            '配列の数を求める
            ReDim strDim(lngRecCnt)
            '初期化
            lngPos = 0

            For Each objRepList In gobjRMData.RepLists
                strDim(lngPos) = objRepList.RepCode & ":" & objRepList.ReportName

                ' There is no Exit For, so if several reports share the code, the last one wins.
                If strRepCode = objRepList.RepCode Then
                    lngGetRepAtID = objRepList.RepAtID
                    strSelData = strDim(lngPos)
                End If

                lngPos = lngPos + 1

            Next

        End If

        objList.ActiveSheet.SetValue(intRow, intCol, strSelData)

        ' With no matching report the AtID stays 0, and the field search is made for AtID 0.
        lngRet = gobjRMData.RepFields.Find("", lngGetRepAtID, "", "", "", True)


        lngRecCnt = gobjRMData.RepFields.Count()

        strSelData = ""
        ReDim strDim(lngRecCnt)

        '-----------------
        '項目表示
        '-----------------

        If lngRecCnt <= 0 Then
            ReDim strDim(0)
            strDim(0) = ""
        Else

            '配列の数を求める
            ReDim strDim(lngRecCnt)
            '初期化
            lngPos = 0

            For Each objRepField In gobjRMData.RepFields
                strDim(lngPos) = objRepField.FIndexNo & ":" & objRepField.ColHeader

                ' The last field with this FIndexNo decides the selected text and the header.
                If objRepField.FIndexNo = intFIndexNo Then
                    strAtNo = objRepField.AtNo
                    strSelData = strDim(lngPos)
                    strHeader = objRepField.FieldName
                End If

                lngPos = lngPos + 1
            Next

        End If

        'FIndexNoセット
        objList.ActiveSheet.SetValue(intRow, intCol + 1, strSelData)

        'データ項目設定
        objList.ActiveSheet.SetValue(intRow, intCol + 2, strHeader)

        ' lngPos ends at the field count: 6 for a report with six fields, or 0 when there are
        ' none.
        Return lngPos

    End Function

    ''' <summary>
    ''' Fills row intRow of a CSV field grid from gobjRMData.CsvFields: "FIndexNo:ColHeader" at
    ''' intCol, the FIndexNo at intCol + 2, FieldName at intCol + 3 and ColHeader at intCol + 4.
    ''' With intCol 1 these are columns 1, 3, 4 and 5, and column 3 is the one sbSetCsvListColor
    ''' searches. Returns the number of CSV fields.
    ''' </summary>
    Private Function fnSetSpreadCellComboCsvField(ByVal objList As FarPoint.Win.Spread.FpSpread, _
                                                 ByVal intRow As Integer, _
                                                 ByVal intCol As Integer, _
                                                 ByVal intFIndexNo As Integer _
                                                 ) As Long

        Dim lngRet As Long
        Dim lngPos As Long
        Dim lngRecCnt As Long
        Dim objCombo As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim objC2 As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim strDim() As String = Nothing
        Dim strSelData As String = ""
        Dim lngGetCsvAtID As Long = 0
        Dim strAtNo As String = ""
        Dim intSelFIndexNo As Integer
        Dim objCell As New FarPoint.Win.Spread.CellType.TextCellType
        Dim strHeader As String = ""
        Dim strFieldName As String = ""
        Dim strColHeader As String = ""

        Dim objCsvField As DalvaTec.clsCsvField

        On Error Resume Next

        lngRecCnt = gobjRMData.CsvFields.Count()
        ReDim strDim(lngRecCnt)
        strHeader = ""

        'データ対応
        If lngRecCnt <= 0 Then
            ReDim strDim(0)
            strDim(0) = ""
        Else
            ReDim strDim(lngRecCnt)
            '初期化
            lngPos = 0

            For Each objCsvField In gobjRMData.CsvFields
                strDim(lngPos) = objCsvField.FIndexNo & ":" & objCsvField.ColHeader

                ' A field matches on its FIndexNo, or, when intFIndexNo is 0, on row position, so
                ' row 2 takes FIndexNo 3. There is no Exit For, so the last match wins.
                If objCsvField.FIndexNo = intFIndexNo Or (intFIndexNo = 0 And objCsvField.FIndexNo = (intRow + 1)) Then
                    strAtNo = objCsvField.AtNo
                    strSelData = strDim(lngPos)
                    strFieldName = objCsvField.FieldName
                    intSelFIndexNo = objCsvField.FIndexNo
                    strColHeader = objCsvField.ColHeader
                End If

                lngPos = lngPos + 1
            Next
        End If

        ' Text cells are written only when a match was found, so an unmatched row keeps its old
        ' text but gets FIndexNo 0 at intCol + 2.
        If strSelData.Length > 0 Then
            objList.ActiveSheet.SetValue(intRow, intCol, strSelData)
        End If

        objList.ActiveSheet.SetValue(intRow, intCol + 2, intSelFIndexNo)

        If strFieldName.Length > 0 Then
            objList.ActiveSheet.SetValue(intRow, intCol + 3, strFieldName)
        End If

        If strColHeader.Length > 0 Then
            objList.ActiveSheet.SetValue(intRow, intCol + 4, strColHeader)
        End If

        Return lngPos

    End Function

    ''' <summary>
    ''' Appends one fpList row per field of the report chosen in cboRepCode. It first rejects a
    ''' blank choice, a choice with no code and a report that is already listed.
    ''' </summary>
    Private Sub cmdAttendRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttendRep.Click

        Dim lngRetCnt As Integer
        Dim lngIdx As Integer
        Dim lngDetCnt As Integer
        Dim lngRc As Long = 0
        Dim objRepList As DalvaTec.clsRepList
        Dim strP As String = ""
        Dim strSplit() As String = Nothing
        Dim lngGetRepAtID As Long = 0
        Dim lngNo As Integer
        Dim lngRecCnt As Integer
        Dim lngFindex As Integer
        Dim strCompRepCode As String = ""
        Dim strHead As String = ""

        '行数の取得
        strP = cboRepCode.Text
        strCompRepCode = strP

        '初期化
        If strP.Length = 0 Then
            Exit Sub
        End If

        ' A text that starts with a colon has no report code to look up.
        If strP.IndexOf(":") = 0 Then
            Exit Sub
        End If

        lngRetCnt = fpList_Sheet1.RowCount

        For lngIdx = 0 To lngRetCnt - 1
            strHead = fpList_Sheet1.GetValue(lngIdx, 1)

            ' Duplicates are found by comparing the whole "code:name" text with column 1, which
            ' this handler fills with that same text.
            If strHead = strCompRepCode Then
                MsgBox("既に選択されている報告書です。", MsgBoxStyle.Information, "")
                Exit Sub
            End If
        Next


        '配列に格納
        strSplit = Split(strP, ":")

        '報告書コード
        strP = strSplit(0)


        For Each objRepList In gobjRMData.RepLists
            If objRepList.RepCode = strP Then
                lngGetRepAtID = objRepList.RepAtID
                Exit For
            End If
        Next

        ' An unknown code leaves the AtID at 0, and nothing is added.
        If lngGetRepAtID = 0 Then
            Exit Sub
        End If

        lngRc = gobjRMData.RepFields.Find("", lngGetRepAtID, "", "", "", True)

        lngRecCnt = gobjRMData.RepFields.Count

        If lngRecCnt = 0 Then
            Exit Sub
        End If

        ' New rows follow the existing ones: with 3 rows and 5 fields, RowCount becomes 8 and rows
        ' 3 to 7 are filled.
        fpList_Sheet1.RowCount = lngRetCnt + lngRecCnt

        '項目表示作成


        '行数
        lngDetCnt = lngRetCnt
        '空白
        lngIdx = 0

        '行数、FIndexNo設定
        lngIdx = lngRetCnt

        Dim objRepField As DalvaTec.clsRepField

        For Each objRepField In gobjRMData.RepFields
            ' Columns 4 to 6 of the new rows stay empty until a CSV field is assigned to them.
            fpList_Sheet1.SetValue(lngIdx, 0, objRepField.AtNo)
            fpList_Sheet1.SetValue(lngIdx, 1, strCompRepCode)
            fpList_Sheet1.SetValue(lngIdx, 2, objRepField.ColHeader)
            fpList_Sheet1.SetValue(lngIdx, 3, objRepField.FieldName)
            lngIdx = lngIdx + 1
        Next

        MsgBox("報告書定義を表示しました。", MsgBoxStyle.Information, "報告書定義")

    End Sub

    ''' <summary>
    ''' Rebuilds fpList from the links saved for lngCsvAtID, listing all fields of each distinct
    ''' linked report. A field that has a saved link gets its order, CSV field number and header in
    ''' columns 4 to 6, and its CSV row is marked. Returns the field count of the last report
    ''' processed, or 0 when none is linked.
    ''' </summary>
    Private Function fnLoadRepField(ByVal lngCsvAtID As Long) As Long
        '報告書定義読み込み
        '詳細内容読み込み

        Dim lngRc As Long
        Dim strParam As String = ""
        Dim strSysCriteria As String = ""
        Dim objRepField As DalvaTec.clsRepField
        Dim objRepFields As DalvaTec.clsRepFields
        Dim objRepList As DalvaTec.clsRepList
        Dim objRepToCsvData As DalvaTec.clsRepToCsvData
        Dim strSplit() As String
        Dim strRetBuf As String = ""
        Dim lngFieldCnt As Integer
        Dim lngRetCnt As Integer
        Dim strP As String = ""
        Dim strI As String = ""
        Dim lngIdx As Integer
        Dim objRepToCsvDataDist As DalvaTec.clsRepToCsvDataDist

        ' Each entry of this distinct list for the definition drives one block of rows, and its
        ' DistinctData is used below as the report AtID.
        lngRc = gobjRMData.RepToCsvDataDists.Find("RepAtID", "LinkTableID", lngCsvAtID, DalvaTec.modVeldeBexEnum.enmDBDataType.LongDataType)
        lngRc = gobjRMData.RepToCsvDatas.Find("", "", "", "", lngCsvAtID, True)
        strSysCriteria = " LinkTableID = " & lngCsvAtID
        lngRc = gobjRMData.RepFieldDestincts.Find("RepAtID", strSysCriteria)
        lngRc = gobjRMData.RepLists.Find("", "", "", "", "", "")

        ' The grid is cleared, and lngRetCnt then tracks the next row to fill across all reports.
        fpList_Sheet1.RowCount = 0
        lngRetCnt = fpList_Sheet1.RowCount


        For Each objRepToCsvDataDist In gobjRMData.RepToCsvDataDists

            lngRc = gobjRMData.RepFields.Find("", objRepToCsvDataDist.DistinctData, "", "", "", True)

            lngFieldCnt = gobjRMData.RepFields.Count()
            ' RowCount grows by each report's field count, so the blocks follow one another.
            fpList_Sheet1.RowCount = fpList_Sheet1.RowCount + lngFieldCnt

            For Each objRepField In gobjRMData.RepFields
                If lngRetCnt < fpList_Sheet1.RowCount Then
                    fpList_Sheet1.SetValue(lngRetCnt, 0, objRepField.AtNo)

                    ' The report's "code:name" text is rebuilt from RepLists, in the format that
                    ' cboRepCode and fnCsvFieldUpDate use.
                    For Each objRepList In gobjRMData.RepLists
                        If objRepList.RepAtID = objRepField.RepAtID Then
                            strP = objRepList.RepCode & ":" & objRepList.ReportName
                        End If
                    Next

                    fpList_Sheet1.SetValue(lngRetCnt, 1, strP)
                    fpList_Sheet1.SetValue(lngRetCnt, 2, objRepField.ColHeader)
                    fpList_Sheet1.SetValue(lngRetCnt, 3, objRepField.FieldName)

                    For Each objRepToCsvData In gobjRMData.RepToCsvDatas
                        ' A link belongs to this row when both the report AtID and the report
                        ' FIndexNo agree, which is the pair fnCsvFieldUpDate stores; only the
                        ' first such link is shown.
                        If objRepToCsvData.RepAtID = objRepField.RepAtID And _
                            objRepToCsvData.FIndexNo = objRepField.FIndexNo Then
                            fpList_Sheet1.SetValue(lngRetCnt, 4, objRepToCsvData.LinkOrderNo)
                            fpList_Sheet1.SetValue(lngRetCnt, 5, objRepToCsvData.LinkFieldNo)
                            fpList_Sheet1.SetValue(lngRetCnt, 6, objRepToCsvData.LinkField)
                            ' Marking here keeps the fpCSV flags in step with the links shown
                            ' after a load.
                            sbSetCsvListColor(objRepToCsvData.LinkFieldNo, True)
                            Exit For
                        End If
                    Next

                End If
                lngRetCnt = lngRetCnt + 1
            Next


        Next

        Return lngFieldCnt

    End Function

    ''' <summary>
    ''' Sizes fpCSV to the number of CSV fields and fills row n with the field whose FIndexNo is n +
    ''' 1, at the standard height of 20.
    ''' </summary>
    Private Sub sbSetCsvFieldToList()

        Dim lngCnt As Integer
        Dim lngAtNo As Long
        Dim lngRecMax As Integer

        lngRecMax = gobjRMData.CsvFields.Count
        fpCSV_Sheet1.RowCount = lngRecMax

        For lngCnt = 0 To lngRecMax - 1
            ' Passing lngCnt + 1 ties row 0 to FIndexNo 1; a gap in the numbering leaves that
            ' row's text blank and its FIndexNo at 0.
            lngAtNo = fnSetSpreadCellComboCsvField(fpCSV, lngCnt, 1, lngCnt + 1)
            fpCSV_Sheet1.Rows(lngCnt).Height = 20.0!
        Next

    End Sub

    ''' <summary>
    ''' Inserts a row above the active fpCSV row and fills it for the CSV field given by the leading
    ''' number of column 1, so "7:Name" gives 7. A blank column 1 gives 0, which falls back to the
    ''' field numbered row index + 1.
    ''' </summary>
    Private Sub cmnuRowInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRowInsert.Click
        Dim lngIdx As Integer = 0
        Dim lngNo As Integer = 0
        Dim lngRetCnt As Integer

        On Error Resume Next

        lngIdx = fpCSV_Sheet1.ActiveRowIndex
        lngNo = Val(fpCSV_Sheet1.GetValue(lngIdx, 1))

        ' 選択行の上に行の挿入を行います
        fpCSV_Sheet1.AddRows(lngIdx, 1)
        lngRetCnt = fnSetSpreadCellComboCsvField(fpCSV, lngIdx, 1, lngNo)
    End Sub

    ''' <summary>
    ''' Removes only the active fpCSV row; links in fpList that point at that field are left as they
    ''' are.
    ''' </summary>
    Private Sub mnuRowDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowDelete.Click
        Dim lngIdx As Integer = 0
        Dim lngNo As Integer = 0

        On Error Resume Next

        lngIdx = fpCSV_Sheet1.ActiveRowIndex
        fpCSV_Sheet1.RemoveRows(lngIdx, 1)

    End Sub

    Private Sub fpList_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles fpList.TopChange

    End Sub

    Private Sub fpCSV_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles fpCSV.TopChange

    End Sub

    ''' <summary>
    ''' Assigns one CSV field, chosen in frmCsvField, to the first selected range of fpList. Each
    ''' row gets a running order number starting at 1, plus the field's FIndexNo and name, and the
    ''' field's fpCSV row is marked. With rows 2 to 4 selected, they get orders 1, 2 and 3 for the
    ''' same field.
    ''' </summary>
    Private Sub cmnuOutputSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuOutputSet.Click

        Dim objRange() As FarPoint.Win.Spread.Model.CellRange
        Dim frmCsvField As frmCsvField
        Dim lngFIndexNo As Integer = 0
        Dim lngIdx As Integer
        Dim lngRow As Integer
        Dim lngRepCnt As Integer
        Dim lngCnt As Integer
        Dim lngAtNo As Integer
        Dim lngHeight As Integer
        Dim lngStRow As Integer
        Dim lngEndRow As Integer
        Dim lngCsvIdx As Integer
        Dim strFIndexNo As String = ""
        Dim strField As String = ""
        Dim strColHedear As String = ""

        On Error Resume Next

        lngRow = fpCSV_Sheet1.ActiveRowIndex

        '先頭のセルを取得
        objRange = fpList.ActiveSheet.GetSelections

        ' Only the first selection is used, and lngEndRow holds its row count, not a last row.
        For lngIdx = 0 To objRange.Length - 1
            lngStRow = objRange(lngIdx).Row
            lngEndRow = objRange(lngIdx).RowCount
            Exit For
        Next

        frmCsvField = New frmCsvField

        '項目を取得します

        frmCsvField.CsvFields = gobjRMData.CsvFields

        ' Cancelling the dialog leaves fpList unchanged.
        If frmCsvField.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lngFIndexNo = frmCsvField.FIndexNo
            strField = frmCsvField.CsvField
            lngHeight = 0

            For lngRow = lngStRow To lngStRow + lngEndRow - 1
                lngHeight = lngHeight + 1
                fpList_Sheet1.SetValue(lngRow, 4, lngHeight)
                fpList_Sheet1.SetValue(lngRow, 5, lngFIndexNo)
                fpList_Sheet1.SetValue(lngRow, 6, strField)
                ' Marking is repeated for each row but affects only the one fpCSV row of that
                ' field.
                sbSetCsvListColor(lngFIndexNo, True)
            Next
        End If

        frmCsvField.Close()
        frmCsvField = Nothing
    End Sub

    ''' <summary>
    ''' Marks (blnAdd True: cyan, column 0 = 1) or unmarks (white, 0) the first fpCSV row whose
    ''' column 3 holds intFindexNo; nothing changes when no row has it. cmdReLoad_Click filters rows
    ''' by that column 0 flag.
    ''' </summary>
    Private Sub sbSetCsvListColor(ByVal intFindexNo As Integer, ByVal blnAdd As Boolean)

        Dim lngIdx As Integer
        Dim lngCsvIdx As Integer

        For lngCsvIdx = 0 To fpCSV_Sheet1.RowCount - 1
            lngIdx = Val(fpCSV_Sheet1.GetValue(lngCsvIdx, 3))
            ' The flag is a plain 1 or 0, not a count of links.
            If lngIdx = intFindexNo Then
                If blnAdd = True Then
                    fpCSV_Sheet1.Cells(lngCsvIdx, 0, lngCsvIdx, fpCSV_Sheet1.ColumnCount - 1).BackColor = Color.Cyan
                    fpCSV_Sheet1.SetValue(lngCsvIdx, 0, 1)
                Else
                    fpCSV_Sheet1.Cells(lngCsvIdx, 0, lngCsvIdx, fpCSV_Sheet1.ColumnCount - 1).BackColor = Color.White
                    fpCSV_Sheet1.SetValue(lngCsvIdx, 0, 0)
                End If

                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Clears columns 4 to 6 for the rows of the first fpList selection and unmarks the CSV field
    ''' that each row had pointed to.
    ''' </summary>
    Private Sub cmnuOutputReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuOutputReset.Click

        Dim objRange() As FarPoint.Win.Spread.Model.CellRange
        Dim lngFIndexNo As Integer = 0
        Dim lngIdx As Integer
        Dim lngRow As Integer
        Dim lngRepCnt As Integer
        Dim lngCnt As Integer
        Dim lngAtNo As Integer
        Dim lngHeight As Integer
        Dim lngStRow As Integer
        Dim lngEndRow As Integer

        lngRow = fpCSV_Sheet1.ActiveRowIndex

        '先頭のセルを取得
        objRange = fpList.ActiveSheet.GetSelections

        For lngIdx = 0 To objRange.Length - 1
            lngStRow = objRange(lngIdx).Row
            lngEndRow = objRange(lngIdx).RowCount
            Exit For
        Next


        For lngRow = lngStRow To lngStRow + lngEndRow - 1
            ' The field number is read before the cells are cleared, because unmarking needs it.
            lngFIndexNo = Val(fpList_Sheet1.GetValue(lngRow, 5))
            fpList_Sheet1.SetValue(lngRow, 4, "")
            fpList_Sheet1.SetValue(lngRow, 5, "")
            fpList_Sheet1.SetValue(lngRow, 6, "")
            sbSetCsvListColor(lngFIndexNo, False)
        Next

    End Sub

    ''' <summary>
    ''' Shows or hides fpCSV rows by the leading number of cboCsvList: 0 shows all rows, 1 only
    ''' unmarked rows and 2 only marked rows, and hidden rows get height 0. Text without a leading
    ''' number gives 0 and shows all rows.
    ''' </summary>
    Private Sub cmdReLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReLoad.Click

        Dim lngRow As Integer
        Dim lngCnt As Integer
        Dim lngItem As Integer
        Dim lngSelItem As Integer

        On Error Resume Next

        lngSelItem = Val(cboCsvList.Text)

        '表示内容
        '0：全て
        '1：未設定
        '2：設定済

        '再表示処理

        For lngRow = 0 To fpCSV_Sheet1.RowCount - 1
            ' Column 0 is the flag set by sbSetCsvListColor.
            lngCnt = Val(fpCSV_Sheet1.GetValue(lngRow, 0))

            Select Case lngSelItem
                Case 0
                    fpCSV_Sheet1.Rows(lngRow).Height = 20.0!
                Case 1
                    If lngCnt = 0 Then
                        fpCSV_Sheet1.Rows(lngRow).Height = 20.0!
                    Else
                        fpCSV_Sheet1.Rows(lngRow).Height = 0.0!
                    End If
                Case 2
                    If lngCnt = 0 Then
                        fpCSV_Sheet1.Rows(lngRow).Height = 0.0!
                    Else
                        fpCSV_Sheet1.Rows(lngRow).Height = 20.0!
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' After confirmation, links each fpList row to the CSV field whose ColHeader equals the row's
    ''' report header in column 2. It then disables itself, so the matching runs only once.
    ''' </summary>
    Private Sub cmnuGetField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuGetField.Click

        Dim lngRow As Integer
        Dim lngRecCnt As Integer
        Dim lngIDX As Integer
        Dim objCsvField As DalvaTec.clsCsvField
        Dim strHeader As String

        On Error Resume Next

        If MsgBox("出力ファイル定義より項目名を一括割当します。よろしいですか？", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo, "出力項目一括取得") = MsgBoxResult.No Then
            Exit Sub
        End If

        lngRecCnt = fpList_Sheet1.RowCount
        For lngIDX = 0 To lngRecCnt - 1
            strHeader = Trim(fpList_Sheet1.GetValue(lngIDX, 2))

            For Each objCsvField In gobjRMData.CsvFields
                If objCsvField.ColHeader = strHeader Then
                    ' fnGetOrderNo is called before this row's column 5 is set, so the first row
                    ' matched to a field gets order 1 and a second gets 2, provided no earlier
                    ' links to that field exist.
                    fpList_Sheet1.SetValue(lngIDX, 4, fnGetOrderNo(objCsvField.FIndexNo))
                    fpList_Sheet1.SetValue(lngIDX, 5, objCsvField.FIndexNo)
                    fpList_Sheet1.SetValue(lngIDX, 6, objCsvField.ColHeader)
                    sbSetCsvListColor(objCsvField.FIndexNo, True)
                    Exit For
                End If
            Next
        Next

        cmnuGetField.Enabled = False

    End Sub

    ''' <summary>
    ''' Returns one more than the number of fpList rows whose column 5 holds intFindexNo, which is
    ''' the next free order number for that CSV field: with two rows already on field 5, it returns
    ''' 3.
    ''' </summary>
    Private Function fnGetOrderNo(ByVal intFindexNo As Integer) As Long

        Dim lngRecCnt As Integer
        Dim lngCnt As Integer
        Dim lngFindex As Integer
        Dim lngRow As Integer

        lngRecCnt = fpList_Sheet1.RowCount

        fnGetOrderNo = 1

        For lngRow = 0 To lngRecCnt - 1
            lngFindex = Val(fpList_Sheet1.GetValue(lngRow, 5))
            If lngFindex = intFindexNo Then
                fnGetOrderNo = fnGetOrderNo + 1
            End If
        Next
    End Function


End Class
