' Edits one CSV definition, made of a header record in gobjRMData.CsvLists and one field record
' per grid row in gobjRMData.CsvFields, both keyed by the CSV id. On load with a positive id, the
' text boxes are filled from the header and the grid from the fields. Importing a CSV copies the
' chosen file into the application's Csv_Form folder and builds one grid row per value of the
' file's first header. Apply saves the header first, which hands the stored id back by reference,
' then saves the grid rows under that id. Grid columns run: 0 index, 1 field name, 2 data-type
' combo, 3 column number, 4 header text, 5 sum flag, 6 comments, 7 Excel range, 8 print comment.
Imports DalvaTec
Imports System.IO
Imports TelroLin

Public Class frmCsvAttend

    ''' <summary>
    ''' Backing store for CsvAtID. It is declared String, so the property converts to and from Long
    ''' implicitly. A value of zero or less means a new definition, so load reads nothing from the
    ''' database.
    ''' </summary>
    Private mlngCSVAtID As String
    ''' <summary>
    ''' Items for the column-2 combo, filled at load before any grid row is built; both the import
    ''' path and fnCsvFieldLoad rely on it.
    ''' </summary>
    Private mstrDataType() As String                'データ形式

    ''' <summary>
    ''' Starting folder handed to the file picker; nothing here assigns it, so it stays empty.
    ''' </summary>
    Private mstrDefFolder As String = ""

#Region " プロパティ "

    ''' <summary>
    ''' Set by the caller before the form is shown, because frmCsvAttend_Load reads it to decide
    ''' whether to load a stored definition.
    ''' </summary>
    Public Property CsvAtID() As Long
        Get
            CsvAtID = mlngCSVAtID
        End Get
        Set(ByVal Value As Long)
            mlngCSVAtID = Value
        End Set
    End Property

#End Region

    Private Sub frmCsvAttend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lngCnt As Long
        'データ形式
        mstrDataType = fnArrayDataType()

        '一覧ｸﾘｱ
        Me.fpList.SuspendLayout()
        ' Emptying the grid first means a new definition starts with no rows, and a reload never
        ' keeps rows from an earlier one.
        Me.fpList_Sheet1.RowCount = 0

        ' Only a positive id reads stored data; otherwise the form opens blank for a new entry.
        If mlngCSVAtID > 0 Then
            ' The header load fills the text boxes and the field load fills the grid; the counts
            ' they return are ignored.
            lngCnt = fnCsvListLoad(gobjRMData.CsvLists, mlngCSVAtID)
            lngCnt = fnCsvFieldLoad(gobjRMData.CsvFields, mlngCSVAtID)
        End If

        Me.fpList.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Selects, in an existing combo cell, the first array entry whose numeric value (via Val)
    ''' equals that of strValue. A blank strValue selects nothing. The return value is never
    ''' assigned, so the function returns 0 in every case.
    ''' </summary>
    Private Function fnFindSpreadCellCombo( _
        ByVal objList As FarPoint.Win.Spread.FpSpread, _
        ByVal strDim() As String, _
        ByVal intRow As Integer, _
        ByVal intCol As Integer, _
        ByVal strValue As String) As Long

        Dim ctxt As New FarPoint.Win.Spread.CellType.TextCellType
        Dim intCnt As Integer

        On Error Resume Next

        For intCnt = LBound(strDim) To UBound(strDim)
            If Trim(strValue) <> "" Then
                ' Empty entries are skipped because Val("") is 0 and would otherwise match a value
                ' of "0".
                If Val(strDim(intCnt)) = Val(strValue) And Not strDim(intCnt) = "" Then
                    objList.ActiveSheet.SetValue(intRow, intCol, strDim(intCnt))
                    Exit Function
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Runs the import with the file name from the text box; the row count it returns is not used.
    ''' </summary>
    Private Sub cmdLoadCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadCsv.Click
        Dim lngResult As Long
        lngResult = fnUploadCsvFile((txtCsvFileName.Text))

        Me.fpList.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Installs a read-only combo cell type holding strDim at (intRow, intCol), then selects the
    ''' entry equal to strValue. Returns -1 when strDim is Nothing. Otherwise it returns the 1-based
    ''' position of the match, or the item count when nothing matches; with 5 items and strValue ""
    ''' that gives 5.
    ''' </summary>
    Private Function fnSetSpreadCellCombo( _
        ByVal objList As FarPoint.Win.Spread.FpSpread, _
        ByVal strDim() As String, _
        ByVal intRow As Integer, _
        ByVal intCol As Integer, _
        ByVal strValue As String) As Long

        Dim cboDate As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim lngCnt As Integer

        Dim intCnt As Long
        Dim ctxt As New FarPoint.Win.Spread.CellType.TextCellType

        On Error Resume Next

        If strDim Is Nothing Then
            fnSetSpreadCellCombo = -1
            Exit Function
        Else
            cboDate.Items = strDim
        End If

        cboDate.Editable = False
        ' UBound + 2 is one more than the item count, so for UBound 4 (5 items) the drop-down
        ' shows 6 lines and needs no scrolling.
        cboDate.MaxDrop = UBound(strDim) + 2
        objList.ActiveSheet.Cells(intRow, intCol).CellType = cboDate
        For lngCnt = LBound(strDim) To UBound(strDim)
            intCnt = intCnt + 1
            If strDim(lngCnt) = strValue Then
                objList.ActiveSheet.SetValue(intRow, intCol, strDim(lngCnt))
                Exit For
            End If
        Next

        fnSetSpreadCellCombo = intCnt
    End Function

    ''' <summary>
    ''' Acts only when strCsvFile does not name an existing file. It then asks for a file starting
    ''' in the Csv_Form folder, fills the grid from it, and copies it into that folder, overwriting
    ''' any file of the same name. Returns the imported row count, 0 when nothing is done or the
    ''' picker is cancelled, and -1 on any exception.
    ''' </summary>
    Private Function fnUploadCsvFile( _
                   ByRef strCsvFile As String) As Long

        Dim lngRow As Long
        Dim lngCnt As Long
        Dim strResult As String
        Dim strBuf As String = ""
        Dim strFolderName As String
        Dim strFileName As String
        Dim lngRowCount As Long = 0
        Dim strPath As String
        Const cstrCsvFolder As String = "\LORRALOR_Form\Csv_Form"

        strPath = gobjInfo.AppDefaultPath & cstrCsvFolder

        strResult = ""
        strFolderName = ""

        Try
            If File.Exists(strCsvFile) = False Then
                strResult = fnPutFileName(strCsvFile, mstrDefFolder, enmFileType.enmCsv, strPath)

                ' An empty result means the picker was cancelled; leaving here returns the default
                ' 0.
                If strResult.Length = 0 Then Exit Function
                ' The grid is filled before the copy, so a copy failure leaves the rows in place
                ' but still returns -1.
                lngRowCount = fnGetFileInportCsv(strResult)

                Dim strDataFile As String = ""
                Dim strNewDataFile As String = ""

                strDataFile = strResult
                strNewDataFile = gobjInfo.AppDefaultPath & cstrCsvFolder & "\" & Path.GetFileName(strResult)

                strFolderName = Path.GetDirectoryName(strNewDataFile)
                ' The Csv_Form folder may not exist yet, and File.Copy needs the target folder to
                ' be present.
                If Directory.Exists(strFolderName) = False Then Directory.CreateDirectory(strFolderName)

                lblBaseFolder.Text = strFolderName

                txtCsvFileName.Text = Path.GetFileName(strNewDataFile)
                ' The title defaults to the file name without its extension, so that Apply's title
                ' check passes unless the user clears it.
                txtCsvTitle.Text = Path.GetFileNameWithoutExtension(strNewDataFile)
                File.Copy(strDataFile, strNewDataFile, True)
            End If
        Catch ex As Exception
            lngRowCount = -1
        End Try

        Return lngRowCount

    End Function

    ''' <summary>
    ''' Parses the file with clsCsvFile and uses only the first entry of CsvHeaders. It sizes the
    ''' grid to that entry's value count and writes one row per value. For example, 3 values give
    ''' rows named CSV_1 to CSV_3 with those values in column 4, and a return of 3. Returns -1 after
    ''' logging on any error.
    ''' </summary>
    Private Function fnGetFileInportCsv(ByRef strFileName As String) As Integer

        Dim objCsvFile As clsCsvFile
        Dim strErrMsg As String

        On Error GoTo errExit

        ' An empty name is sent to the log path with a message naming the missing file; strErrMsg
        ' is set only here.
        If strFileName.Length = 0 Then
            strErrMsg = strFileName & "無し"
            GoTo errExit
        End If

        objCsvFile = New clsCsvFile

        Call objCsvFile.GetCsvFileData(strFileName)

        Dim lngRow As Integer = 0
        Dim lngCol As Integer = 0
        Dim lngRes As Long

        Dim objCsvData As DalvaTec.clsCsvData
        Dim objDataValue As DalvaTec.clsDataValue


        For Each objCsvData In objCsvFile.CsvHeaders
            fpList_Sheet1.RowCount = objCsvData.DataValues.Count

            For Each objDataValue In objCsvData.DataValues
                lngRes = fnSetSpreadCellCombo(fpList, mstrDataType, lngRow, 2, "")
                ' Each imported row's data type is preset to the entry whose numeric value is 4.
                lngRes = fnFindSpreadCellCombo(fpList, mstrDataType, lngRow, 2, "4")
                fpList_Sheet1.SetValue(lngRow, 0, lngRow + 1)
                fpList_Sheet1.SetValue(lngRow, 1, "CSV_" & lngRow + 1)
                fpList_Sheet1.SetValue(lngRow, 4, objDataValue.DataValue)

                lngRow = lngRow + 1
            Next
            ' Leaving after the first header means any further headers in the file are ignored.
            Exit For
        Next

        fnGetFileInportCsv = lngRow

        Exit Function
errExit:
        ' Logs the error number and description together with strErrMsg, which stays empty for
        ' every error except the empty-name case.
        Call gobjLogging.ErrLog(Err.Number, "FILE", "GetFileInportCsv Method" & Err.Description & "==" & strErrMsg)
        fnGetFileInportCsv = -1

    End Function

    ''' <summary>
    ''' Returns at once with no action.
    ''' </summary>
    Private Sub cmdRef_Pdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRef_Pdf.Click
        Exit Sub
    End Sub

    ''' <summary>
    ''' Requires a code, a title and at least one grid row. It then saves the header, which may
    ''' replace lngCsvAtID with the stored id, and finally saves the field rows under that id. The
    ''' form closes with OK only when the field update reports a positive result.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click

        Dim strCsvCode As String = txtCsvCode.Text
        Dim strCsvTitle As String = txtCsvTitle.Text

        '---CSV情報更新
        Dim lngCsvAtID As Long = Val(txtCsvAtID.Text)

        Dim lngRes As Long
        Dim intRowCount As Integer

        ' Errors are skipped, so a failed step falls through to the result checks below.
        On Error Resume Next

        If strCsvCode.Length = 0 Then
            MsgBox("出力コードが入力されていません。", MsgBoxStyle.Critical, "登録")
            Exit Sub
        End If

        If strCsvTitle.Length = 0 Then
            MsgBox("出力名が入力されていません。", MsgBoxStyle.Critical, "登録")
            Exit Sub
        End If

        intRowCount = Me.fpList_Sheet1.RowCount
        If intRowCount = 0 Then
            MsgBox("データが設定されていません。", MsgBoxStyle.Critical, "登録")
            Exit Sub
        End If

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        lngRes = fnCsvListUpDate( _
                gobjRMData.CsvLists, _
                lngCsvAtID, _
                strCsvCode, _
                strCsvTitle)

        Me.Cursor = Windows.Forms.Cursors.Default
        ' A new definition starts with id 0; if the header save could not read back a positive id,
        ' the fields would have no key to be stored under, so saving stops here.
        If lngRes < 0 Or lngCsvAtID <= 0 Then
            MsgBox("NG")
            Exit Sub
        End If

        '---項目リスト更新
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        lngRes = fnCsvFieldUpDate( _
                gobjRMData.CsvFields, _
                lngCsvAtID)

        Me.Cursor = Windows.Forms.Cursors.Default

        ' Success is judged by the field update once the list update above has passed.
        If lngRes > 0 Then
            MsgBox("データベースに登録できました。", MsgBoxStyle.Information, "データベース登録")
            ' OK tells the caller that the definition was stored.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("データベースに登録できませんでした。", MsgBoxStyle.Critical, "データベース登録")
        End If
    End Sub

    ''' <summary>
    ''' Clears the collection, then loads by code (when the id is 0) or by id. It updates the last
    ''' record matching either the code or the id, or adds a record keyed Count + 1. After Update it
    ''' reloads by code and writes the stored id back through the ByRef lngCsvAtID, which is how a
    ''' new definition gets its id to cmdApply_Click. Returns the result of that reload Find, a
    ''' negative Update result, or -1.
    ''' </summary>
    Private Function fnCsvListUpDate(ByRef objCsvLists As clsCsvLists,
                                     ByRef lngCsvAtID As Long,
                                     ByVal strCsvCode As String,
                                     ByVal strCsvTitle As String) As Long

        Dim lngRet As Long
        Dim blnFind As Boolean = False
        Dim objCsvList As clsCsvList = Nothing
        Dim objCsvListWk As clsCsvList

        Try
            '---既存データ削除
            Call objCsvLists.DeleteAllCollection()

            '---CSV情報取得
            If lngCsvAtID = 0 Then
                lngRet = objCsvLists.Find("", strCsvCode)
            Else
                lngRet = objCsvLists.Find(lngCsvAtID)
            End If

            For Each objCsvListWk In objCsvLists
                ' The loop does not stop at a match, so when several records match the last one is
                ' edited.
                If objCsvListWk.CsvCode = strCsvCode Or objCsvListWk.CsvAtID = lngCsvAtID Then
                    objCsvList = objCsvListWk
                    blnFind = True
                End If
            Next

            If objCsvList Is Nothing Then
                objCsvList = objCsvLists.Add(objCsvLists.Count + 1)
            End If

            With objCsvList
                ' For a new definition this writes 0; the id read back after Update is the one
                ' used from then on.
                .CsvAtID = lngCsvAtID
                .CsvCode = strCsvCode
                .Comments = txtComments.Text
                .CsvFileName = txtCsvFileName.Text
                .CsvOutputFolder = lblBaseFolder.Text
                .CsvTitle = strCsvTitle
                .LinkCode = txtLinkCode.Text
                .ExcelPrintFormatFile = txtExcelFile.Text
            End With

            lngRet = objCsvLists.Update()
            If lngRet < 0 Then Return lngRet
            ' The reload is by code rather than by id, because a new record's id is not known
            ' until it has been stored.
            lngRet = objCsvLists.Find("", strCsvCode)

            For Each objCsvListWk In objCsvLists
                If objCsvListWk.CsvCode = strCsvCode Then
                    lngCsvAtID = objCsvListWk.CsvAtID
                    Exit For
                End If
            Next

        Catch ex As Exception
            lngRet = -1
        End Try

        Return lngRet

    End Function

    ''' <summary>
    ''' Matches each grid row to the stored field with the same CSV id and FIndexNo (row + 1),
    ''' adding a field when none exists. It copies the row's cells into that field, removes stored
    ''' fields past the last row, and saves. Returns Update's result, or -1 on an exception.
    ''' </summary>
    Private Function fnCsvFieldUpDate( _
                         ByRef objCsvFields As clsCsvFields, _
                         ByVal lngCsvAtID As Long) As Long

        Dim lngRet As Long
        Dim blnFind As Boolean = False
        Dim objCsvField As clsCsvField = Nothing

        Dim lngRowColCount As Integer
        Dim lngFIndexNo As Integer
        Dim lngColNum As Integer
        Dim lngRow As Integer
        Dim objCsvFieldWk As clsCsvField

        Try
            lngRowColCount = fpList_Sheet1.RowCount

            '---既存データ削除
            Call objCsvFields.DeleteAllCollection()

            '---項目リスト取得
            lngRet = objCsvFields.Find("", lngCsvAtID)

            '---項目リスト更新
            For lngRow = 0 To lngRowColCount - 1
                lngFIndexNo = lngRow + 1

                objCsvField = Nothing

                For Each objCsvFieldWk In objCsvFields
                    If objCsvFieldWk.CsvAtID = lngCsvAtID And _
                       objCsvFieldWk.FIndexNo = lngFIndexNo Then
                        objCsvField = objCsvFieldWk
                        blnFind = True
                    End If
                Next

                If objCsvField Is Nothing Then
                    objCsvField = objCsvFields.Add(objCsvFields.Count + 1)
                End If

                With objCsvField
                    .CsvAtID = lngCsvAtID
                    .FIndexNo = lngFIndexNo

                    .FieldName = Trim(fpList_Sheet1.GetValue(lngRow, 1))
                    ' Val takes the leading number of the combo text, so the stored type is the
                    ' entry's numeric value.
                    .DataType = Val(fpList_Sheet1.GetValue(lngRow, 2))

                    lngColNum = fpList_Sheet1.GetValue(lngRow, 3)
                    ' A blank or zero column number falls back to the field's position; for
                    ' example, row 2 (FIndexNo 3) with an empty cell stores ColNum 3.
                    .ColNum = IIf(lngColNum = 0, lngFIndexNo, lngColNum)

                    .ColHeader = Trim(fpList_Sheet1.GetValue(lngRow, 4))
                    ' The sum-flag cell value is stored as it is, without Trim.
                    .SumData = (fpList_Sheet1.GetValue(lngRow, 5))
                    .Comments = Trim(fpList_Sheet1.GetValue(lngRow, 6))
                    .ExcelRange = Trim(fpList_Sheet1.GetValue(lngRow, 7))
                    .PrintComment = Trim(fpList_Sheet1.GetValue(lngRow, 8))

                End With

            Next

            ' Stored fields beyond the grid's rows are removed, so a shorter CSV leaves none behind.
            For lngRow = objCsvFields.Count To 1 Step -1
                ' The loop runs from the end so that each Delete does not shift positions it has
                ' not visited yet.
                If objCsvFields(lngRow).FIndexNo > lngRowColCount Then lngRet = objCsvFields.Delete(lngRow)
            Next

            '---更新
            lngRet = objCsvFields.Update()

        Catch ex As Exception
            lngRet = -1
        End Try

        Return lngRet

    End Function

    ''' <summary>
    ''' Loads the header record with the given id and fills the text boxes from the first match. The
    ''' folder label is always set to the application's Csv_Form folder, not to the stored
    ''' CsvOutputFolder. Returns the Find result, or -1 on an exception.
    ''' </summary>
    Private Function fnCsvListLoad( _
                       ByRef objCsvLists As clsCsvLists, _
                       ByRef lngCsvAtID As Long) As Long

        Dim lngRet As Long
        Dim blnFind As Boolean = False
        Dim objCsvList As clsCsvList = Nothing
        Dim objCsvListWk As clsCsvList

        Try
            Call objCsvLists.DeleteAllCollection()
            lngRet = objCsvLists.Find(lngCsvAtID)
            For Each objCsvListWk In objCsvLists
                If objCsvListWk.CsvAtID = lngCsvAtID Then
                    With objCsvListWk
                        txtCsvAtID.Text = lngCsvAtID
                        txtCsvCode.Text = .CsvCode
                        txtCsvTitle.Text = .CsvTitle
                        txtComments.Text = .Comments
                        txtCsvFileName.Text = .CsvFileName
                        lblBaseFolder.Text = gobjInfo.AppDefaultPath & "\LORRALOR_Form\Csv_Form"
                        txtLinkCode.Text = .LinkCode
                        txtExcelFile.Text = .ExcelPrintFormatFile
                    End With
                    Exit For
                End If
            Next

        Catch ex As Exception
            lngRet = -1
        End Try

        Return lngRet

    End Function

    ''' <summary>
    ''' Sizes the grid to the stored field count and writes one row per field in collection order.
    ''' Column 2 gets a fresh combo with the stored DataType selected by numeric match, and the sum
    ''' flag is normalised to 1 or 0. Returns -1 on an exception, otherwise the last value assigned
    ''' to lngRet, which is 0 whenever at least one row was written.
    ''' </summary>
    Private Function fnCsvFieldLoad( _
                     ByRef objCsvFields As clsCsvFields, _
                     ByVal lngCsvAtID As Long) As Long

        Dim lngRet As Long
        Dim blnFind As Boolean = False
        Dim objCsvField As clsCsvField = Nothing

        Try
            Call objCsvFields.DeleteAllCollection()
            lngRet = objCsvFields.Find("", lngCsvAtID)

            fpList_Sheet1.RowCount = objCsvFields.Count

            Dim lngRow As Integer = 0
            For Each objCsvField In objCsvFields
                With objCsvField
                    fpList_Sheet1.SetValue(lngRow, 0, .FIndexNo)
                    fpList_Sheet1.SetValue(lngRow, 1, .FieldName)
                    lngRet = fnSetSpreadCellCombo(fpList, mstrDataType, lngRow, 2, "")
                    ' DataType is passed as text and compared with Val, so an entry whose leading
                    ' number equals the stored type is selected.
                    lngRet = fnFindSpreadCellCombo(fpList, mstrDataType, lngRow, 2, .DataType)

                    fpList_Sheet1.SetValue(lngRow, 3, .ColNum)
                    fpList_Sheet1.SetValue(lngRow, 4, .ColHeader)
                    fpList_Sheet1.SetValue(lngRow, 5, IIf(.SumData = 1, 1, 0))
                    fpList_Sheet1.SetValue(lngRow, 6, .Comments)
                    fpList_Sheet1.SetValue(lngRow, 7, .ExcelRange)
                    fpList_Sheet1.SetValue(lngRow, 8, .PrintComment)

                End With
                lngRow = lngRow + 1
            Next

        Catch ex As Exception
            lngRet = -1
        End Try

        Return lngRet

    End Function

    ''' <summary>
    ''' Sets the sum-flag column to 1 on every row.
    ''' </summary>
    Private Sub cmdAllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllCheck.Click

        Dim lngRow As Integer
        Dim intVal As Integer

        On Error Resume Next


        For lngRow = 0 To Me.fpList_Sheet1.RowCount - 1

            intVal = (Me.fpList_Sheet1.Cells(lngRow, 5).Value)
            fpList_Sheet1.Cells(lngRow, 5).Value = 1
        Next

    End Sub

    ''' <summary>
    ''' Inverts the sum flag on every row: 1 becomes 0 and any other value, including a blank cell,
    ''' becomes 1.
    ''' </summary>
    Private Sub cmdSelectChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectChange.Click

        Dim lngRow As Integer
        Dim intVal As Integer

        On Error Resume Next

        For lngRow = 0 To Me.fpList_Sheet1.RowCount - 1

            intVal = (Me.fpList_Sheet1.Cells(lngRow, 5).Value)
            fpList_Sheet1.Cells(lngRow, 5).Value = IIf(intVal = 1, 0, 1)

        Next

    End Sub

    ''' <summary>
    ''' Returns at once with no action.
    ''' </summary>
    Private Sub lblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Exit Sub
    End Sub
End Class
