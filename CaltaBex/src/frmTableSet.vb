' Loads a stored report template into a spreadsheet grid and lets the user rebuild its user rows
' from a LORRALOR definition file. It then writes the template header and field definitions back
' through gobjRMData, creating or altering the data table as needed. Form load builds the ten
' fixed base rows, then calls sbLoadReportList, which fills the controls for the template whose ID
' was set through ReportID. Button1_Click and cmdReloadLORRALOR_Click read the LORRALOR file into
' grid rows from row 10 on, while fnUploadLorralorFile brings the LORRALOR, PDF and TIFF files
' into the base folder. cmdApply_Click reads every grid row back through sbSetFieldDataFromSpread
' and saves the list record before its fields. All these methods share the same grid column
' positions, so a column moved in one must be moved in all.
Imports DalvaTec.modVeldeBexEnum
Imports TelroLin.modCallaViaLib

''' <summary>
''' Template definition form. Grid rows 0 to 9 are the fixed base fields set in the designer, and
''' user fields start at row 10. Columns 15 to 18 are hidden and carry the LORRALOR item name, type,
''' option and data type code.
''' </summary>
Public Class frmTableSet

    ''' <summary>
    ''' Template ID to load. It must be assigned through ReportID before the form loads, because
    ''' Load reads it once via sbLoadReportList. An empty ID leaves the header controls blank and
    ''' the grid at the ten base rows.
    ''' </summary>
    Private mstrReportID As String
    ''' <summary>
    ''' Item list for every data type combo cell. Load builds it once with fnArrayDataType, and it
    ''' is passed to fnSetSpreadCellCombo and fnFindSpreadCellCombo.
    ''' </summary>
    Private mstrDataType() As String
    ''' <summary>
    ''' Number of fixed base rows at the top of the grid. User rows start at this row index, and
    ''' records with FIndexNo 1 to this count are treated as base fields.
    ''' </summary>
    Private Const mlngBASE_DATA_CNT As Long = 10
    ''' <summary>
    ''' Base folder under AppDefaultPath, set in Load. The paths shown in txtLorralor, txtPdfFile
    ''' and txtTif are relative to it and begin with "\", so a full path is this folder followed by
    ''' that text.
    ''' </summary>
    Private mstrDefFolder As String = ""

    ''' <summary>
    ''' Sets the template the form shows. It is read only during Load, so changing it later does not
    ''' reload the grid.
    ''' </summary>
    Public Property ReportID() As String
        Get
            Return mstrReportID
        End Get
        Set(ByVal value As String)
            mstrReportID = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares the grid before any template is read. The base folder is created if missing, rows 0
    ''' to 9 get data type combos, the stored template is loaded, and the base rows then get their
    ''' fixed type codes. Saving and LORRALOR loading are disabled when ProgramMode is zero or
    ''' below.
    ''' </summary>
    Private Sub frmTableSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lngRet As Long = 0
        Dim intCol As Integer = 2
        Dim intRow As Integer = 0

        ' This must run before the combo setup below, because a Nothing list makes
        ' fnSetSpreadCellCombo return -1 without changing any cell.
        mstrDataType = fnArrayDataType()

        ' Errors from here on are skipped, so the form still opens if, for example, the folder
        ' cannot be created.
        On Error Resume Next

        ' The coordinate reload button stays off until chkShowAxis is checked.
        cmdReloadLORRALOR.Enabled = False

        ' Resets the grid to the ten base rows. sbLoadReportList enlarges it when the template has
        ' stored fields.
        FpSpread1.ActiveSheet.RowCount = mlngBASE_DATA_CNT

        '初期値設定
        mstrDefFolder = gobjInfo.AppDefaultPath & "\LORRALOR_Form"

        ' The folder must exist before the file dialogs and copy steps use it as their starting
        ' folder or destination.
        If IO.Directory.Exists(mstrDefFolder) = False Then
            IO.Directory.CreateDirectory(mstrDefFolder)
        End If

        FpSpread1.SuspendLayout()
        For intRow = 0 To mlngBASE_DATA_CNT - 1
            ' An empty value sets the combo cell type without choosing an item, unless the list
            ' contains an empty entry, which is then selected.
            lngRet = fnSetSpreadCellCombo(FpSpread1, mstrDataType, intRow, intCol, "")
        Next
        '登録テンプレートリストを読込
        sbLoadReportList()

        ' sbLoadReportList resets every row's combo with an empty value, so the base row types
        ' must be chosen after it. Each code is matched by numeric value against the combo items.
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 0, 2, "0")                'AtNo
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 1, 2, "3")                'EventTime
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 2, 2, "3")                'AddTime
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 3, 2, "4")                'UserID
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 4, 2, "1")                'RepATID
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 5, 2, "4")                'RepID
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 6, 2, "5")                'Sended
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 7, 2, "4")                'DntFileName
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 8, 2, "1")                'UploadLogID
        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, 9, 2, "3")                'Renewal

        FpSpread1.ResumeLayout()

        ' With ProgramMode zero or below, Apply and the LORRALOR load button are disabled.
        If gobjInfo.InfoStd.ProgramMode <= 0 Then
            cmdApply.Enabled = False
            Button1.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Fills the header controls and the grid from the stored template whose ID is
    ''' mstrReportID.
    ''' </summary>
    Private Sub sbLoadReportList()
        Dim objListItem As FarPoint.Win.Spread.Column
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType
        Dim rdo As DalvaTec.clsRepList = Nothing
        Dim rfd As DalvaTec.clsRepField = Nothing
        Dim lngCnt As Integer = 0
        Dim intMaxCnt As Integer
        Dim intRNo As Integer = 0
        Dim lngAtNo As Long
        Dim lngRet As Long
        Dim lngLinkRec As Long
        NumberCellType3 = New FarPoint.Win.Spread.CellType.NumberCellType

        Dim strPrtData As String = ""
        Dim strLinkRecNo As String = ""

        On Error Resume Next

        ' The label is filled before the empty-ID check, so cmdRef_Pdf_Click, cmdRef_Tif_Click and
        ' cmdViewPDF_Click have a base folder even for a new template.
        lblBaseFolder.Text = gobjInfo.AppDefaultPath & "\LORRALOR_Form"

        If mstrReportID = "" Then GoTo sbLoadReportList_Exit

        ' A match means the template already exists. Its file reference buttons, the LORRALOR load
        ' button and the code box are then disabled, so an existing template keeps its code and
        ' files.
        lngRet = gobjRMData.RepLists.Find("", mstrReportID, "", "", "", "")
        If lngRet > 0 Then
            cmdRef_Lorralor.Enabled = False
            cmdRef_Pdf.Enabled = False
            cmdRef_Tif.Enabled = False
            Button1.Enabled = False

            txtRepCode.Enabled = False
        End If

        ' The link combo is rebuilt from the stored fields below, with each item written as
        ' "FIndexNo:FieldName".
        cboLinkRec.Items.Clear()

        ' Only the first record of the filtered collection is used. Its RepAtID, kept in lngAtNo,
        ' selects the field records read below.
        For Each rdo In gobjRMData.RepLists
            lngAtNo = rdo.RepAtID

            txtRepID.Text = rdo.RepID
            txtRepCode.Text = rdo.RepCode
            txtAtNo.Text = CStr(rdo.RepAtID)
            txtRepName.Text = rdo.ReportName
            txtTableName.Text = rdo.RepTableName
            txtLorralor.Text = rdo.LORRALORFormatFileName
            txtPdfFile.Text = rdo.PDFFormatFileName
            txtTif.Text = rdo.TiffFormatFileName

            ' NumericUpDown raises an error for a value outside its range, and that error is
            ' skipped here, leaving the control's earlier value.
            nudAxisX.Value = rdo.XAxis
            nudAxisY.Value = rdo.YAxis
            modDispCtrl.FindDataToCombo(cboSize, rdo.PaperSize)

            ' Any paper type other than enmHol selects optType2.
            If rdo.PaperType = enmPaper.enmHol Then
                optType1.Checked = True
                optType2.Checked = False
            Else
                optType1.Checked = False
                optType2.Checked = True
            End If


            ' The link number and name are kept for the combo text set after the field loop.
            lngLinkRec = rdo.LinkRecFIndexNo
            strLinkRecNo = rdo.LinkRecNoFieldName

            Exit For
        Next
        If mstrReportID = "" Then GoTo sbLoadReportList_Exit

        With FpSpread1
            ' Loads this template's fields by RepAtID, and the grid is then sized to exactly the
            ' number of fields found.
            lngRet = gobjRMData.RepFields.Find("", CStr(lngAtNo), "", "", "", False)
            intMaxCnt = gobjRMData.RepFields.Count

            ' With no fields, the grid keeps the ten base rows set up in Load.
            If intMaxCnt <= 0 Then GoTo sbLoadReportList_Exit

            .ActiveSheet.RowCount = intMaxCnt
            Dim strVals() As String = Nothing
            For Each rfd In gobjRMData.RepFields
                ' Row position comes from FIndexNo, not from collection order, so FIndexNo 11
                ' fills row 10 whatever order the records arrive in.
                intRNo = rfd.FIndexNo - 1
                ' Resets the type combo with no selection. For user rows, the stored type is
                ' selected further down.
                lngRet = fnSetSpreadCellCombo(Me.FpSpread1, mstrDataType, intRNo, 2, "")

                .ActiveSheet.SetValue(intRNo, 8, rfd.Comments)
                .ActiveSheet.SetValue(intRNo, 0, rfd.FIndexNo)

                .ActiveSheet.SetValue(intRNo, 5, rfd.FindKey)
                ' Column 6 shows 1 for any positive ViewField, so the stored view order number
                ' itself is not shown. cmdApply_Click renumbers it from the row order when saving.
                If rfd.ViewField > 0 Then
                    .ActiveSheet.SetValue(intRNo, 6, 1)
                Else
                    .ActiveSheet.SetValue(intRNo, 6, 0)
                End If
                ' Records with FIndexNo 1 to 10 keep the names, types, lengths and headers of the
                ' designer base rows. Only user rows take these values from the record.
                Select Case rfd.FIndexNo
                    Case 1 To mlngBASE_DATA_CNT
                    Case Else
                        .ActiveSheet.SetValue(intRNo, 1, rfd.FieldName)
                        lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, intRNo, 2, CStr(rfd.DataType))
                        .ActiveSheet.SetValue(intRNo, 3, rfd.ColNum)
                        .ActiveSheet.SetValue(intRNo, 4, rfd.ColHeader)
                        ' Unlocks the header cell of a user row. Columns 0 to 4 as a whole are
                        ' locked after the loop.
                        If intRNo > 9 Then
                            .ActiveSheet.Cells(intRNo, 4).Locked = False
                        End If
                End Select

                If rfd.SumData > 0 Then
                    .ActiveSheet.SetValue(intRNo, 7, 1)
                Else
                    .ActiveSheet.SetValue(intRNo, 7, 0)
                End If
                ' Coordinate columns 9 to 12 show two decimal places, and one cell type object is
                ' shared by all four cells.
                NumberCellType3.DecimalPlaces = 2
                .ActiveSheet.Cells(intRNo, 9).CellType = NumberCellType3
                .ActiveSheet.Cells(intRNo, 10).CellType = NumberCellType3
                .ActiveSheet.Cells(intRNo, 11).CellType = NumberCellType3
                .ActiveSheet.Cells(intRNo, 12).CellType = NumberCellType3

                .ActiveSheet.SetValue(intRNo, 9, rfd.X1)
                .ActiveSheet.SetValue(intRNo, 10, rfd.Y1)
                .ActiveSheet.SetValue(intRNo, 11, rfd.X2)
                .ActiveSheet.SetValue(intRNo, 12, rfd.Y2)

                .ActiveSheet.SetValue(intRNo, 13, rfd.ExcelRange)
                .ActiveSheet.SetValue(intRNo, 14, rfd.PrintComment)

                ' The hidden columns keep the LORRALOR item data so that a later save or reload
                ' carries it along. Button1_Click matches items against column 15.
                Me.FpSpread1.ActiveSheet.Cells(intRNo, 15).Text = rfd.ItemName
                Me.FpSpread1.ActiveSheet.Cells(intRNo, 16).Text = rfd.ItemType
                Me.FpSpread1.ActiveSheet.Cells(intRNo, 17).Text = rfd.ItemOption
                Me.FpSpread1.ActiveSheet.Cells(intRNo, 18).Text = CStr(rfd.DataType)
                '
                If rfd.LinkRecNo > 0 Then
                    Me.FpSpread1.ActiveSheet.Rows(intRNo).BackColor = Color.Pink
                    strPrtData = CStr(rfd.FIndexNo) & ":" & rfd.FieldName
                End If
                ' Every field, base rows included, is offered in the link combo.
                cboLinkRec.Items.Add(CStr(rfd.FIndexNo) & ":" & rfd.FieldName)
            Next
            ' The combo text is rebuilt as "FIndexNo:FieldName", for example "12:C_12", which is
            ' the form cmdApply_Click splits at the colon.
            If strLinkRecNo.Length > 0 Then
                cboLinkRec.Text = CStr(lngLinkRec) & ":" & strLinkRecNo
            End If
            ' Locks columns 0 to 4 once rows exist, protecting the number, name, type, length and
            ' header. A double click on lblLockReset unlocks them again.
            If Me.FpSpread1.ActiveSheet.RowCount > 0 Then
                objListItem = Me.FpSpread1.ActiveSheet.Columns(0, 4)
                objListItem.Locked = True

            End If

        End With


sbLoadReportList_Exit:

    End Sub

    Private Function fnFindTableName() As String
        Dim strRet As String = ""

        Return strRet

    End Function

    Private Sub cmdReadSampleField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim No As Integer
        Dim intRow As Integer
        Dim strBuf As String
        Dim strSplitBuf() As String
        Dim objStream As System.IO.Stream = Nothing
        Dim objOpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()

        Dim lngRet As Long
        Dim strMode, strFindKey As String


        Dim strFName As String = ""
        Dim lngCnt As Long = 0
        Dim strMsg As String = ""
        Dim strBuf2 As String = ""
        Dim intRowIndex As Integer = 0

        Dim strPrintData As String = ""
        Dim strValue As String = ""
        Dim strFormat As String = ""
        Dim lngDataLen As Long, rlngDataType As Long
        Dim strValues() As String = Nothing

        objOpenFileDialog1.InitialDirectory = "c:\"
        objOpenFileDialog1.Filter = "CSV files (*.CSV)|*.CSV"
        objOpenFileDialog1.FilterIndex = 1
        objOpenFileDialog1.RestoreDirectory = True
        objOpenFileDialog1.InitialDirectory = mstrDefFolder

        strSplitBuf = Nothing
        If objOpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            lngCnt = fnGetTableList(strValues, True)
            strFName = objOpenFileDialog1.FileName
            If My.Computer.FileSystem.FileExists(strFName) = False Then
                strMsg = strFName & "無し"
                Exit Sub
            End If

            No = FreeFile()
            FileOpen(No, strFName, OpenMode.Input)
            intRow = 0
            Do While EOF(No) = False
                intRow = intRow + 1
                strBuf = LineInput(No)
                Exit Do
            Loop
            FileClose(No)
            lngCnt = CheckSplitData(strBuf, 100, strSplitBuf, ",")
            lngCnt = 0
            For intRow = 0 To UBound(strSplitBuf)
                If Trim(strSplitBuf(intRow)) = "" Then
                    Exit For
                End If
                lngCnt = lngCnt + 1
            Next
            Me.FpSpread1.ActiveSheet.RowCount = mlngBASE_DATA_CNT
            Me.FpSpread1.ActiveSheet.RowCount = lngCnt + mlngBASE_DATA_CNT

            For intRow = 0 To lngCnt - 1
                intRowIndex = intRow + mlngBASE_DATA_CNT
                Me.FpSpread1.ActiveSheet.Cells(intRowIndex, 0).Text = CStr(intRowIndex + 1)

                strPrintData = ""
                strFormat = ""
                strValue = ""
                strMode = ""
                strFindKey = ""

                strBuf = fnSplitDataField(strSplitBuf(intRow), strPrintData, strFormat, strValue, strMode, strFindKey, lngDataLen, rlngDataType)
                Me.FpSpread1.ActiveSheet.Cells(intRowIndex, 1).Text = strPrintData

                Me.FpSpread1.ActiveSheet.Cells(intRowIndex, 2).Text = CStr(rlngDataType)

                lngRet = fnSetSpreadCellCombo(Me.FpSpread1, mstrDataType, intRowIndex, 2, "")
                lngRet = fnFindSpreadCellCombo(Me.FpSpread1, mstrDataType, intRowIndex, 2, CStr(rlngDataType))
                If lngDataLen > 0 Then
                    Me.FpSpread1.ActiveSheet.Cells(intRowIndex, 3).Text = CStr(lngDataLen)
                End If

                Me.FpSpread1.ActiveSheet.Cells(intRowIndex, 4).Text = strFindKey

            Next
        End If

    End Sub

    ''' <summary>
    ''' Makes the cell a non-editable combo over strDim and selects the first item equal to
    ''' strValue. It returns the 1-based position of the match, the item count when nothing matches,
    ''' or -1 when strDim is Nothing. For example, items {"", "1", "2"} with strValue "1" select "1"
    ''' and return 2.
    ''' </summary>
    Private Function fnSetSpreadCellCombo(ByVal objList As FarPoint.Win.Spread.FpSpread, ByVal strDim() As String, ByVal intRow As Integer, ByVal intCol As Integer, ByVal strValue As String) As Long
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim i As Integer
        Dim lngRow As Long
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType

        ComboBoxCellType1 = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        TextCellType2 = New FarPoint.Win.Spread.CellType.TextCellType


        On Error Resume Next

        If strDim Is Nothing Then
            fnSetSpreadCellCombo = -1
            Exit Function
        End If

        ComboBoxCellType1.Items = strDim
        ComboBoxCellType1.Editable = False
        ' The drop-down height is the item count plus one. A zero-based array of 5 items has
        ' UBound 4, giving 6.
        ComboBoxCellType1.MaxDrop = UBound(strDim) + 2
        objList.ActiveSheet.Cells(intRow, intCol).CellType = ComboBoxCellType1

        For i = LBound(strDim) To UBound(strDim)
            lngRow = lngRow + 1
            If strDim(i) = strValue Then
                objList.ActiveSheet.SetValue(intRow, intCol, strDim(i))
                Exit For
            End If
        Next
        fnSetSpreadCellCombo = lngRow

    End Function

    ''' <summary>
    ''' Selects the first non-empty item whose numeric value equals that of strValue, without
    ''' changing the cell type. The comparison goes through Val, so an item "3", or one starting
    ''' with "3", matches code "3", while an item with no leading digits counts as 0. A blank
    ''' strValue or a row at or past RowCount leaves the cell unchanged. It returns 0, or -1 when an
    ''' exception is caught, such as a Nothing list.
    ''' </summary>
    Private Function fnFindSpreadCellCombo(ByVal objList As FarPoint.Win.Spread.FpSpread, ByVal strDim() As String, ByVal intRow As Integer, ByVal intCol As Integer, ByVal strValue As String) As Long
        Dim i As Integer
        Dim lngRow As Long = 0
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType

        Try

            TextCellType2 = New FarPoint.Win.Spread.CellType.TextCellType

            If objList.ActiveSheet.RowCount <= intRow Then Exit Try

            For i = LBound(strDim) To UBound(strDim)
                If Trim(strValue) <> "" Then
                    If Val(strDim(i)) = Val(strValue) And strDim(i) <> "" Then
                        objList.ActiveSheet.SetValue(intRow, intCol, strDim(i))
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            lngRow = -1
        End Try
        fnFindSpreadCellCombo = lngRow

    End Function

    Private Function fnGetTableList(ByRef strData() As String, ByVal blnNULL As Boolean) As Long

        Dim lngRet As Long = 0
        Dim rit As DalvaTec.clsInfoTable

        lngRet = gobjRMData.InfoTables.Find()

        strData = Nothing
        fnGetTableList = 0
        '
        If blnNULL = True Then
            ReDim Preserve strData(0)
            strData(0) = ""
            fnGetTableList = 1
        End If

        For Each rit In gobjRMData.InfoTables
            fnGetTableList = fnGetTableList + 1
            ReDim Preserve strData(fnGetTableList - 1)
            strData(fnGetTableList - 1) = rit.TableName
        Next

    End Function


    Private Function fnGetFieldList(ByVal strTableName As String, ByRef strData() As String) As Long

        Dim rif As DalvaTec.clsInfoField
        Dim lngRet As Long = 0

        lngRet = gobjRMData.InfoFields.Find(strTableName)

        strData = Nothing
        fnGetFieldList = 0

        '
        For Each rif In gobjRMData.InfoFields
            fnGetFieldList = fnGetFieldList + 1
            ReDim Preserve strData(fnGetFieldList - 1)
            strData(fnGetFieldList - 1) = rif.FieldName
        Next

    End Function

    ''' <summary>
    ''' Lets the user pick a LORRALOR file, which fnUploadLorralorFile copies into the base folder
    ''' together with its PDF and TIFF. The file is then shown in txtLorralor relative to that
    ''' folder. Its items are not read into the grid; Button1_Click does that.
    ''' </summary>
    Private Sub cmdRef_Lorralor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRef_Lorralor.Click

        Dim lngRet As Long
        Dim strFile As String = ""

        Dim intLorralorStartPoint As Integer
        Dim strPdf As String = "", strTif As String = ""
        Dim strMsg As String = ""
        Dim strPathFile As String = ""
        Dim blnFind As Boolean = False


        ' strFile is empty here, so fnUploadLorralorFile always shows its file dialog.
        lngRet = fnUploadLorralorFile(strFile, strPdf, strTif, strMsg)

        ' A cancelled dialog also ends here. strFile has then been cleared, so the message shows
        ' no file name.
        If lngRet <> 0 Then
            MsgBox("ファイルを参照できません。" & vbCrLf & strMsg & vbCrLf & strFile, vbOKOnly + MsgBoxStyle.Exclamation, "定義読込")
            Exit Sub

        End If

        strFile = IIf(strPathFile.Length > 0, strPathFile, strFile)

        intLorralorStartPoint = InStr(strFile, mstrDefFolder)
        ' The prefix is cut by length alone. This relies on strFile starting with mstrDefFolder:
        ' "C:\App\LORRALOR_Form\a.lorralor" becomes "\a.lorralor".
        intLorralorStartPoint = Len(mstrDefFolder) + 1

        If blnFind = False Then
            If intLorralorStartPoint > 0 Then
                Me.txtLorralor.Text = Mid(strFile, intLorralorStartPoint)
            Else
                Me.txtLorralor.Text = strFile
            End If
        End If

    End Sub

    Private Function fnSetEtcFileName(ByVal strLorralorFile As String) As Long
        Dim strBuf As String = ""
        Dim strPath As String
        Dim strFile As String = ""
        Dim strFolder As String = ""
        Dim strDuplicate As String = ""
        Dim strLorralorPathFileName As String = ""

        Dim strFindFile As String = ""
        Dim strSaveFile As String = ""
        Dim strInitPath As String = ""

        On Error Resume Next

        strDuplicate = IO.Path.GetFileNameWithoutExtension(strLorralorFile)

        strSaveFile = mstrDefFolder & "\" & strDuplicate & ".pdf"
        '
        If IO.File.Exists(strSaveFile) = False Then
            If MsgBox("テンプレート元PDFファイルが見つかりません。" & vbCrLf & _
                      "手動でPDFファイルを選択しますか？", _
                      MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, _
                      "テンプレートアップロード") = MsgBoxResult.Yes Then
                strSaveFile = fnPutFileName(strSaveFile, mstrDefFolder, enmFileType.enmPdf, "")
                If IO.File.Exists(strSaveFile) = False Then
                    MsgBox("テンプレート元PDFファイルが選択されませんでした。", _
                           MsgBoxStyle.Exclamation, _
                           "テンプレートアップロード")
                    Exit Function
                End If
                Me.txtPdfFile.Text = strSaveFile
            Else
                Exit Function
            End If
        Else
            Me.txtPdfFile.Text = "\" & strDuplicate & ".pdf"
        End If
        '
        strFindFile = mstrDefFolder & "\" & strDuplicate & ".tif"
        '
        If IO.File.Exists(strFindFile) = False Then

            If MsgBox("テンプレート元TIFFファイルが見つかりません。" & vbCrLf & _
                      "手動でTIFFファイルを選択しますか？", _
                      MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, _
                      "テンプレートアップロード") = MsgBoxResult.Yes Then
                strFindFile = fnPutFileName(strFindFile, mstrDefFolder, enmFileType.enmTif, "")
                If IO.File.Exists(strFindFile) = False Then

                    MsgBox("テンプレート元TIFFファイルが選択されませんでした。", _
                           MsgBoxStyle.Exclamation, _
                           "テンプレートアップロード")
                    Exit Function
                End If

                Me.txtTif.Text = strFindFile
            Else
                Exit Function
            End If
        Else
            Me.txtTif.Text = "\" & strDuplicate & ".tif"
        End If

    End Function

    Private Sub sbSetPdfTifFileName(ByVal strLorralorFile As String)

        Dim strPath As String
        Dim strFile As String

        If IO.File.Exists(strLorralorFile) = False Then Exit Sub

        strPath = IO.Path.GetDirectoryName(strLorralorFile)
        strFile = IO.Path.GetFileNameWithoutExtension(strLorralorFile)
        Dim strPdfFile As String = "\" & strFile & ".pdf"
        Dim strTifFile As String = "\" & strFile & ".tif"

        If IO.File.Exists(strPath & strPdfFile) Then
            Me.txtPdfFile.Text = strPdfFile
        End If
        '
        If IO.File.Exists(strPath & strTifFile) Then
            Me.txtTif.Text = strTifFile
        End If

    End Sub

    Private Function fnCreateTableSQL() As String

        Dim strRet As String = ""

        Return strRet

    End Function

    ''' <summary>
    ''' Lets the user replace the PDF file through fnPutFileName, starting from the current text and
    ''' the base folder shown in lblBaseFolder. A non-empty result is passed through
    ''' fnGetFileNameWithoutBasePath with that folder before it is shown. An empty result keeps the
    ''' old text.
    ''' </summary>
    Private Sub cmdRef_Pdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRef_Pdf.Click

        Dim strBaseFolder As String = ""
        Dim strPathFileName As String = lblBaseFolder.Text
        Dim strBaseReadFile As String = txtPdfFile.Text
        Dim strWriteFile As String = ""

        On Error Resume Next

        strWriteFile = fnPutFileName(strBaseReadFile, mstrDefFolder, enmFileType.enmPdf, strPathFileName)
        '
        If strWriteFile <> "" Then
            strWriteFile = fnGetFileNameWithoutBasePath(strWriteFile, strPathFileName)
            Me.txtPdfFile.Text = strWriteFile
        End If

    End Sub

    ''' <summary>
    ''' Saves the header controls and every grid row as the template definition. The list record is
    ''' found or added by table name and saved first, then looked up again by code to get its
    ''' RepAtID. Only after that are the field records matched by name, updated or added, and saved.
    ''' A new data table is created after the fields are saved, while an existing table gets each
    ''' new field through AlterDataTable. On success the form closes with DialogResult OK.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click

        Dim intRow As Integer = 0
        Dim intRecIndex As Integer
        Dim intMaxCnt As Integer
        Dim blnCreate, blnFind As Boolean
        Dim lngRepNo As Long
        Dim rfd As DalvaTec.clsRepField
        Dim rit As DalvaTec.clsInfoTable
        Dim rfdNew As DalvaTec.clsRepField
        Dim rdoF As DalvaTec.clsRepList
        Dim rdo As DalvaTec.clsRepList = Nothing
        Dim lngRepAtID As Long = 0

        Dim intRowIndex As Integer = 0
        Dim lngCnt As Long
        Dim strFieldName As String
        Dim rdoT As DalvaTec.clsRepField
        Dim strRepID As String = ""
        Dim lngLinkNo As Long = 0, lngBuf2 As Long = 0
        Dim strLinkF As String = ""
        Dim strVals() As String = Nothing
        Dim strTableName As String

        Dim intTableAtNo As Integer = 0
        Dim objBufs() As String

        ' Errors are skipped rather than raised, and the Err checks at the exit label decide
        ' between the success and failure messages.
        On Error Resume Next

        objBufs = Nothing

        ' The table name shown is kept only when its database file exists. Otherwise a new name is
        ' generated below.
        strTableName = Trim(txtTableName.Text)

        ' Required values are the code, name, LORRALOR file, TIFF file, paper size and a paper
        ' type. The PDF file and table name are not required. The code is checked untrimmed, so a
        ' code made only of spaces passes.
        If txtRepCode.Text.Length = 0 _
        Or Trim(txtRepName.Text) = "" _
        Or Trim(txtLorralor.Text) = "" _
        Or Trim(txtTif.Text) = "" _
        Or Trim(cboSize.Text) = "" _
        Or Not optType1.Checked And Not optType2.Checked Then
            MsgBox("値が正しく設定されていません。", _
                   MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        strRepID = txtRepCode.Text

        strLinkF = cboLinkRec.Text

        ' Splits "12:C_12" into link number 12 and field name "C_12". Text with no colon after its
        ' first character is kept whole as the field name, with link number 0.
        If strLinkF.IndexOf(":") > 0 Then
            strVals = Split(strLinkF, ":")
            lngLinkNo = Val(strVals(0))
            strLinkF = strVals(1)
        End If
        Me.Cursor = Cursors.WaitCursor

        '新規テーブル作成？
        Dim strFName As String = gobjInfo.InfoStd.DBPath & "\" & strTableName & ".mdb"
        ' A template whose table has no .mdb file under DBPath is treated as new, and its table is
        ' created after the fields are saved.
        If IO.File.Exists(strFName) = False Then
            blnCreate = True
        Else
            blnCreate = False
        End If

        If blnCreate Then
            intTableAtNo = 0
            For Each rit In gobjRMData.InfoTables
                lngCnt = CheckSplitData(rit.TableName, 3, objBufs, "_")
                If intTableAtNo < Val(objBufs(2)) Then intTableAtNo = Val(objBufs(2))
            Next

            lngRepNo = gobjRMData.RepLists.GetMaxRepID()
            ' The new table is numbered one past the largest stored RepID. When no record already
            ' uses that table name, the record added below gets the same number. For a maximum of
            ' 7, the table is tbl_RepData_8 and the record key and RepAtID are both 8.
            intTableAtNo = lngRepNo + 1
            strTableName = "tbl_RepData_" & CStr(intTableAtNo)

            AddSysLog(0, enmSysLogType.enmInfo, "新規テーブルの生成[" & strTableName)

        End If


        lngRepNo = gobjRMData.RepLists.GetMaxRepID()

        ' A list record is added only when none uses this table name. The loop below then finds
        ' either the new record or the existing one by a case-insensitive name comparison.
        lngCnt = gobjRMData.RepLists.Find("", "", strTableName, "", "", "")
        If lngCnt = 0 Then
            lngRepNo = lngRepNo + 1
            rdoF = gobjRMData.RepLists.Add(CStr(lngRepNo))

            rdoF.RepTableName = strTableName
            rdoF.RepAtID = lngRepNo
        End If

        For Each rdoF In gobjRMData.RepLists
            If StrConv(rdoF.RepTableName, VbStrConv.Lowercase) = StrConv(strTableName, VbStrConv.Lowercase) Then
                With rdoF
                    lngRepAtID = .RepAtID

                    .ReportName = Trim(txtRepName.Text)
                    .RepCode = Trim(txtRepCode.Text)
                    ' RepID is set equal to the trimmed code, and the lookup after saving finds
                    ' the record by that value.
                    .RepID = .RepCode

                    .PaperSize = Val(cboSize.Text)
                    ' optType1 stores enmHol; otherwise enmVer is stored.
                    .PaperType = IIf(optType1.Checked = True, enmPaper.enmHol, enmPaper.enmVer)

                    .LORRALORFormatFileName = Trim(txtLorralor.Text)
                    .PDFFormatFileName = Trim(txtPdfFile.Text)
                    .TiffFormatFileName = Trim(txtTif.Text)

                    .XAxis = nudAxisX.Value
                    .YAxis = nudAxisY.Value

                    .LinkRecFIndexNo = lngLinkNo
                    .LinkRecNoFieldName = strLinkF

                End With
                rdo = rdoF
                Exit For
            End If
        Next
        ' A negative result from saving the list aborts before any field is written.
        lngCnt = gobjRMData.RepLists.Update("")
        If lngCnt < 0 Then GoTo cmdApply_Click_Exit

        ' Reloads by code to get the RepAtID. lngCnt keeps the number of records found and decides
        ' below whether the fields are saved.
        lngCnt = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")
        For Each rdoF In gobjRMData.RepLists
            If rdoF.RepID = strRepID Then
                lngRepAtID = rdoF.RepAtID
                Exit For
            End If
        Next

        ' RepAtID 0 means no saved record has this code, so no field can be tied to the template.
        If lngRepAtID = 0 Then
            MsgBox("テンプレート定義が正しく行えません。データを確認してください。", _
                   vbCritical + vbOKOnly, "テンプレート定義")
            AddSysLog(-1, enmSysLogType.enmInfo, "テンプレート定義が正しく行えません。データを確認してください。" & "[" & strRepID)
            Exit Sub
        End If

        Me.FpSpread1.SuspendLayout()
        If lngCnt > 0 Then
            ' Every grid row is first copied into a separate collection, so the matching below
            ' compares grid values with freshly reloaded stored records.
            Dim rfs As DalvaTec.clsRepFields = New DalvaTec.clsRepFields()

            '一旦 複製処理

            intMaxCnt = Me.FpSpread1.ActiveSheet.RowCount
            intRowIndex = 0
            For intRecIndex = 1 To intMaxCnt
                intRow = intRecIndex - 1
                strFieldName = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 1).Value))
                ' Keys are "1", "2" and so on in grid order, and FIndexNo becomes the 1-based row
                ' number. Moving rows with the context menu therefore renumbers fields.
                rfd = rfs.Add(CStr(rfs.Count + 1))

                rfd.FIndexNo = intRecIndex
                rfd.RepAtID = lngRepAtID
                rfd.FieldName = strFieldName
                ' intRowIndex counts the rows whose view check box is set, giving ViewField values
                ' 1, 2, 3 in grid order across all rows.
                sbSetFieldDataFromSpread(intRow, intRowIndex, rfd)
                ' Column 2's combo value replaces the type read from column 18 inside
                ' sbSetFieldDataFromSpread, so the visible type choice is what gets saved.
                rfd.DataType = Val(FpSpread1_Sheet1.GetValue(intRow, 2))

            Next
            intRowIndex = 0

            ' Clears the in-memory field collection and reloads only this template's fields before
            ' matching.
            gobjRMData.RepFields.DeleteAllCollection()
            lngCnt = gobjRMData.RepFields.Find("", CStr(lngRepAtID), "", "", "", False)
            For Each rfd In rfs
                intRow = rfd.FIndexNo - 1

                blnFind = False
                For Each rdoT In gobjRMData.RepFields
                    ' Matching is by RepAtID and field name, ignoring case. A field whose name was
                    ' changed in the grid is not found and is added as new.
                    If rdoT.RepAtID = lngRepAtID And StrConv(rdoT.FieldName, VbStrConv.Lowercase) = StrConv(rfd.FieldName, VbStrConv.Lowercase) Then
                        blnFind = True
                        lngBuf2 = rdoT.AtNo
                        sbSetReplistData(rfd, rdoT)

                        ' Only the field whose 1-based row equals the chosen link number gets
                        ' LinkRecNo. sbSetReplistData does not copy LinkRecNo, so it is set here.
                        If rfd.FIndexNo = lngLinkNo Then
                            rfd.LinkRecNo = lngLinkNo
                            rdoT.LinkRecNo = lngLinkNo
                        End If

                        Exit For
                    End If
                Next

                If blnFind = False Then
                    ' A new key is the count of the reloaded collection plus one.
                    rfdNew = gobjRMData.RepFields.Add(CStr(gobjRMData.RepFields.Count + 1))

                    sbSetReplistData(rfd, rfdNew)
                    rfdNew.RepAtID = lngRepAtID
                    rfdNew.FieldName = rfd.FieldName
                    rfdNew.DataType = rfd.DataType
                    rfdNew.FIndexNo = rfd.FIndexNo

                    If rfdNew.FIndexNo = lngLinkNo Then rfdNew.LinkRecNo = lngLinkNo
                    ' For an existing table, the column is added right away. A new table instead
                    ' gets all its columns at once from CreatRepDataTable below.
                    If blnCreate = False Then
                        lngCnt = gobjRMData.AlterDataTable(strTableName, rfd)
                    End If
                End If
            Next
            ' lngCnt now holds the save result, which the exit test treats as success only when it
            ' is positive.
            lngCnt = gobjRMData.RepFields.Update("")

            If blnCreate Then
                ' The fields are reloaded from storage so that the table is created from the saved
                ' definitions.
                lngCnt = gobjRMData.RepFields.Find("", CStr(lngRepAtID), "", "", "", False)
                lngCnt = gobjRMData.CreatRepDataTable(strTableName, gobjRMData.RepFields)
            End If
        End If
cmdApply_Click_Exit:
        Me.FpSpread1.ResumeLayout()
        Me.Cursor = Cursors.Default
        ' Success requires that no error was skipped and that lngCnt, the last result stored
        ' before the label, is positive.
        If Err.Number = 0 And lngCnt > 0 Then
            AddSysLog(Err.Number, enmSysLogType.enmInfo, "テンプレートデータ定義を登録しました。")
            MsgBox("テンプレートデータ定義を登録しました。", _
                             MsgBoxStyle.Information, Me.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            AddSysLog(Err.Number, enmSysLogType.enmInfo, Err.Description)
            ' The error number shown is Err.Number plus lngCnt, so Err.Number 0 with lngCnt -1
            ' shows -1.
            MsgBox("テンプレートデータ定義を登録出来ませんでした。" & vbCrLf & "Error No:(" & (Err.Number + lngCnt).ToString & "):" & Err.Description, _
                             MsgBoxStyle.Critical, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Copies the definition properties, including AtNo and the link table settings, from the first
    ''' field record to the second. LinkRecNo is not among them, so callers set it themselves.
    ''' </summary>
    Private Sub sbSetReplistData(ByRef objFromRF As DalvaTec.clsRepField, ByRef objToRF As DalvaTec.clsRepField)

        objToRF.AtNo = objFromRF.AtNo
        objToRF.RepAtID = objFromRF.RepAtID
        objToRF.FIndexNo = objFromRF.FIndexNo
        objToRF.FieldName = objFromRF.FieldName
        objToRF.DataType = objFromRF.DataType
        objToRF.ColNum = objFromRF.ColNum
        objToRF.ColHeader = objFromRF.ColHeader
        objToRF.FindKey = objFromRF.FindKey
        objToRF.LinkTableID = objFromRF.LinkTableID
        objToRF.LinkTable = objFromRF.LinkTable
        objToRF.LinkField = objFromRF.LinkField
        objToRF.LinkFieldNo = objFromRF.LinkFieldNo
        objToRF.LinkOrderNo = objFromRF.LinkOrderNo
        objToRF.Comments = objFromRF.Comments
        objToRF.Renewal = objFromRF.Renewal
        objToRF.ViewField = objFromRF.ViewField
        objToRF.SumData = objFromRF.SumData

        objToRF.X1 = objFromRF.X1
        objToRF.X2 = objFromRF.X2
        objToRF.Y1 = objFromRF.Y1
        objToRF.Y2 = objFromRF.Y2
        objToRF.ExcelRange = objFromRF.ExcelRange
        objToRF.PrintComment = objFromRF.PrintComment

        objToRF.ItemType = objFromRF.ItemType
        objToRF.ItemOption = objFromRF.ItemOption
        objToRF.ItemName = objFromRF.ItemName

    End Sub

    Private Function fnImageDataUpLoad(ByVal lngRepID As Long, ByVal objRepList As DalvaTec.clsRepList) As Long
        Dim lngRet As Long = 0
        Dim rdo As DalvaTec.clsRepListObject
        Dim rdoF As DalvaTec.clsRepListObject = Nothing
        Dim blnFind As Boolean = False
        Dim strFile As String = ""

        Try
            lngRet = gobjRMData.RepListObjects.Find("", CStr(lngRepID))
            For Each rdo In gobjRMData.RepListObjects
                If rdo.RepID = lngRepID Then
                    rdoF = rdo
                    blnFind = True
                    Exit For
                End If
            Next
            If blnFind = False Then
                rdoF = gobjRMData.RepListObjects.Add(CStr(gobjRMData.RepListObjects.Count + 1))
                rdoF.RepID = lngRepID
                lngRet = gobjRMData.RepListObjects.Update("")

            End If

            lngRet = gobjRMData.RepListObjects.Find(CStr(lngRepID), "")
            For Each rdo In gobjRMData.RepListObjects
                If rdo.RepID = lngRepID Then
                    rdoF = rdo
                    blnFind = True
                    Exit For
                End If
            Next

            strFile = gobjInfo.InfoWD.TargetFolder & objRepList.LORRALORFormatFileName
            rdoF.LORRALORFilePath = strFile
            If IO.File.Exists(strFile) Then
                rdoF.LORRALORFile = System.IO.File.ReadAllBytes(strFile)
            End If

            strFile = gobjInfo.InfoWD.TargetFolder & objRepList.PDFFormatFileName
            rdoF.PDFFilePath = strFile
            If IO.File.Exists(strFile) Then
                rdoF.PDFFile = System.IO.File.ReadAllBytes(strFile)
            End If

            strFile = gobjInfo.InfoWD.TargetFolder & objRepList.TiffFormatFileName
            rdoF.TiffFilePath = strFile
            If IO.File.Exists(strFile) Then
                rdoF.TiffFile = System.IO.File.ReadAllBytes(strFile)
            End If

            strFile = gobjInfo.InfoWD.TargetFolder & objRepList.ExcelPrintFormatFile
            rdoF.ExcelFilePath = strFile
            If IO.File.Exists(strFile) Then
                rdoF.ExcelFile = System.IO.File.ReadAllBytes(strFile)
            End If

            lngRet = gobjRMData.RepListObjects.Update("")


        Catch ex As Exception
            lngRet = -1
        End Try
        fnImageDataUpLoad = lngRet

    End Function

    ''' <summary>
    ''' Fills a field record from one grid row. intViewIndex is a running counter shared with the
    ''' caller, and each row with the view check set takes the next number. For example, with the
    ''' counter at 0, checked rows 10 and 12 get 1 and 2. The find key and sum flags become 1 or 0.
    ''' </summary>
    Private Sub sbSetFieldDataFromSpread(ByVal intRow As Integer, ByRef intViewIndex As Integer, ByRef objRepF As DalvaTec.clsRepField)
        Dim strBuf As String = ""
        Dim blnBuf As Boolean

        With objRepF
            .FIndexNo = intRow + 1
            .FieldName = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 1).Value))
            ' This type from column 2 is replaced by the code in column 18 further down.
            .DataType = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 2).Value)

            .ColNum = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 3).Value)
            .ColHeader = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 4).Value))
            ' Check box cells are read as Boolean, and an empty cell converts to False.
            blnBuf = Me.FpSpread1.ActiveSheet.GetValue(intRow, 5)

            .FindKey = IIf(blnBuf, 1, 0)
            blnBuf = Me.FpSpread1.ActiveSheet.GetValue(intRow, 6)
            If blnBuf = True Then
                intViewIndex = intViewIndex + 1
                .ViewField = intViewIndex
            Else
                .ViewField = 0
            End If

            blnBuf = Me.FpSpread1.ActiveSheet.GetValue(intRow, 7)
            If blnBuf Then
                .SumData = 1
            Else
                .SumData = 0
            End If

            .Comments = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 8).Value))

            .X1 = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 9).Value)
            .Y1 = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 10).Value)
            .X2 = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 11).Value)
            .Y2 = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 12).Value)

            .ExcelRange = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 13).Value))
            .PrintComment = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 14).Value))


            .ItemType = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 16).Value))
            .ItemOption = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 17).Value))

            ' An empty column 18 gives type 0.
            .DataType = Val(Me.FpSpread1.ActiveSheet.Cells(intRow, 18).Value)
            ' The ten fixed rows take ItemName from the header column. User rows take it from
            ' hidden column 15, which holds the LORRALOR item name.
            If intRow < mlngBASE_DATA_CNT Then
                .ItemName = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 4).Value))
            Else
                .ItemName = Trim(CStr(Me.FpSpread1.ActiveSheet.Cells(intRow, 15).Value))
            End If

        End With

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Flips the view check of each user row one by one instead of setting them all alike. 0
    ''' becomes 1, and any non-zero value, including True read as -1, becomes 0. Base rows are left
    ''' alone.
    ''' </summary>
    Private Sub cmdAllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllCheck.Click
        Dim intRow As Integer
        Dim intBuf As Integer
        On Error Resume Next

        For intRow = mlngBASE_DATA_CNT To Me.FpSpread1.ActiveSheet.RowCount - 1
            intBuf = Me.FpSpread1.ActiveSheet.Cells(intRow, 6).Value
            Me.FpSpread1.ActiveSheet.Cells(intRow, 6).Value = IIf(intBuf <> 0, 0, 1)
        Next

    End Sub

    ''' <summary>
    ''' Moves the active user row up one place. Row 10, the first user row, and the base rows do not
    ''' move, so no user row enters the fixed block. Row 11 moving up becomes row 10.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim intRow As Integer
        '
        On Error Resume Next

        intRow = FpSpread1.ActiveSheet.ActiveRow.Index

        If intRow <= mlngBASE_DATA_CNT Then
            Exit Sub
        End If

        FpSpread1.ActiveSheet.MoveRow(intRow, intRow - 1, True)

    End Sub

    ''' <summary>
    ''' Moves the active user row down one place. When the template is saved, a field's FIndexNo
    ''' comes from its grid row, not from column 0.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim intRow As Integer
        '
        On Error Resume Next

        intRow = FpSpread1.ActiveSheet.ActiveRow.Index

        ' The fixed rows 0 to 9 and the last row do not move down.
        If intRow < mlngBASE_DATA_CNT Or intRow = (FpSpread1.ActiveSheet.RowCount - 1) Then
            Exit Sub
        End If
        FpSpread1.ActiveSheet.MoveRow(intRow, intRow + 1, True)

    End Sub

    ''' <summary>
    ''' Reads the LORRALOR file's items into the grid. An item whose name matches column 1 (ignoring
    ''' case) reuses that row, and other items are appended as new rows.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim i As Integer
        Dim strBuf As String
        Dim lngDataLen As Long
        Dim objStream As System.IO.Stream = Nothing
        Dim objOpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()
        Dim strLorralorFile As String
        Dim intLorralorStartPoint As Integer
        Dim lngRet As Long
        Dim strMode, strFindKey, strViewField As String


        Dim strLorralorFullPath As String = ""
        Dim lngCnt As Long = 0
        Dim strMsg As String = ""
        Dim strBuf2 As String = ""

        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType

        Dim strPrintData As String
        Dim strValue As String
        Dim strFormat As String

        Dim ChkCnt As Integer
        Dim blnBuf As Boolean
        Dim strBuf3 As String = ""
        Dim blnFind As Boolean = True
        Dim strName As String = ""
        Dim strFile As String = ""
        Dim strPath As String = ""
        Dim strFName As String = ""

        Dim lngRepID As Long = 0
        Dim strPdfFile As String = ""
        Dim strTiffFile As String = ""

        ComboBoxCellType1 = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        TextCellType2 = New FarPoint.Win.Spread.CellType.TextCellType
        CheckBoxCellType4 = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        DateTimeCellType1 = New FarPoint.Win.Spread.CellType.DateTimeCellType
        NumberCellType3 = New FarPoint.Win.Spread.CellType.NumberCellType

        strLorralorFile = ""
        blnFind = True
        ChkCnt = 0
        strPrintData = ""

        strName = ""

        On Error Resume Next
        lngRepID = CLng(Val(txtRepID.Text))
        If lngRepID > 0 Then
            blnFind = False
        End If
        ' An existing relative path is tried first. blnBuf records whether that file was found, so
        ' its text is kept in txtLorralor.
        If txtLorralor.Text <> "" Then

            strLorralorFile = txtLorralor.Text
            ' txtLorralor holds a path starting with "\", relative to the base folder.
            strLorralorFullPath = mstrDefFolder & txtLorralor.Text

            If My.Computer.FileSystem.FileExists(strLorralorFullPath) Then
                strFile = My.Computer.FileSystem.GetName(strLorralorFullPath)
                strPath = My.Computer.FileSystem.GetFileInfo(strLorralorFullPath).Directory.FullName
                blnBuf = True
            End If
        End If

        ' The link combo is rebuilt from the loaded items. If the full path does not exist,
        ' fnUploadLorralorFile asks for a file and returns its copy in the base folder.
        cboLinkRec.Items.Clear()
        '
        lngRet = fnUploadLorralorFile(strLorralorFullPath, strPdfFile, strTiffFile, strMsg)

        ' A cancelled dialog leaves an empty path, which ends the load here.
        If IO.File.Exists(strLorralorFullPath) = False Then
            MsgBox("ファイルを参照できません。" & vbCrLf & strMsg & vbCrLf & strLorralorFullPath, MsgBoxStyle.Exclamation, "定義読込")
            Exit Sub
        End If

        ' strFName keeps the full path used for reading, even after strLorralorFullPath is turned
        ' into display text.
        strFName = strLorralorFullPath

        ' When txtLorralor's file was found, its relative text is kept; otherwise the chosen file's
        ' copy is shown without the base folder.
        strLorralorFullPath = IIf(blnBuf, strLorralorFile, strLorralorFullPath)

        intLorralorStartPoint = InStr(strLorralorFullPath, mstrDefFolder)
        intLorralorStartPoint = Len(mstrDefFolder) + 1

        ' Only a newly chosen file rewrites txtLorralor, cutting off the base folder and keeping
        ' the "\name" part.
        If blnBuf = False Then
            If intLorralorStartPoint > 0 Then
                Me.txtLorralor.Text = Mid(strLorralorFullPath, intLorralorStartPoint)
            Else
                Me.txtLorralor.Text = strLorralorFullPath
            End If
        End If

        If My.Computer.FileSystem.FileExists(strFName) = False Then

            strMsg = strLorralorFullPath & "無し"
            ' lngCnt -1 marks a missing file for the message at the exit label.
            lngCnt = -1
            GoTo cmdRef_Lorralor2_Click_Exit
        End If
        '
        Me.FpSpread1.SuspendLayout()

        Dim objReps As New TelroLin.clsLorralorDatas()
        ' Parses the LORRALOR file into objReps, and the items are then processed in collection
        ' order.
        lngRet = objReps.fnGetXmlLorralorFile(strFName, objReps)
        Dim lngAllCnt As Long = objReps.Count
        Dim NowCnt As Long = 0
        If lngAllCnt > 0 Then
            Dim objDataType As DalvaTec.modVeldeBexEnum.enmDBDataType
            Dim strTName As String
            ' The progress form counts items from 1 up to the item total.
            Dim frm As frmProgressTrance = New frmProgressTrance()

            frm.StartPosition = FormStartPosition.CenterScreen
            frm.MaxValue = lngAllCnt
            frm.DataCount = 0
            frm.Show()

            For Each rdo As TelroLin.clsLorralorData In objReps

                NowCnt += 1
                frm.DataCount = NowCnt

                strPrintData = ""
                strFormat = ""
                strValue = ""
                strMode = ""
                strFindKey = ""
                strViewField = ""
                strTName = rdo.ItemName

                ' Splits the item name into print text, find key, length and database type.
                ' objDataType decides whether the item value is kept as the print comment.
                strBuf = fnSplitDataField(strTName, strPrintData, strFormat, strValue, strMode, strFindKey, lngDataLen, objDataType)

                ' Matching uses the item name against the user rows' hidden column 15, which keeps
                ' it after column 1 is overwritten with "C_n" further down.
                blnBuf = False
                '
                For i = mlngBASE_DATA_CNT To FpSpread1.ActiveSheet.RowCount - 1
                    ChkCnt = i
                    strBuf3 = FpSpread1.ActiveSheet.Cells(ChkCnt, 15).Text
                    If StrConv(strTName, VbStrConv.Lowercase) = StrConv(strBuf3, VbStrConv.Lowercase) Then
                        blnBuf = True
                        Exit For
                    End If
                Next

                ' An unmatched item is appended after the last row, with column 0 set to its
                ' 1-based row number, so row index 14 shows 15.
                If blnBuf = False Then
                    FpSpread1.ActiveSheet.RowCount = FpSpread1.ActiveSheet.RowCount + 1
                    ChkCnt = FpSpread1.ActiveSheet.RowCount - 1
                    FpSpread1.ActiveSheet.Cells(ChkCnt, 0).Text = CStr(ChkCnt + 1)
                End If

                frm.Msg = "No=" & CStr(rdo.IndexNo) & ":名称=" & rdo.ItemName & ":データ種別=" & rdo.ItemType & "[" & rdo.ItemOption & "]"
                frm.Update()
                frm.Refresh()

                ' Column 1 briefly holds the print text but is overwritten with "C_n" below.
                FpSpread1.ActiveSheet.Cells(ChkCnt, 1).Text = strPrintData
                FpSpread1.ActiveSheet.Cells(ChkCnt, 2).Text = CStr(CInt(objDataType))
                ' The combo is reset with no selection, and the type is selected from rdo.DataType
                ' after the hidden columns are filled.
                lngRet = fnSetSpreadCellCombo(FpSpread1, mstrDataType, ChkCnt, 2, "")
                If lngDataLen > 0 Then
                    FpSpread1.ActiveSheet.Cells(ChkCnt, 3).Text = CStr(lngDataLen)
                End If
                FpSpread1.ActiveSheet.Cells(ChkCnt, 4).Text = strFindKey

                FpSpread1.ActiveSheet.Cells(ChkCnt, 9).Text = CStr(rdo.X1)
                FpSpread1.ActiveSheet.Cells(ChkCnt, 10).Text = CStr(rdo.Y1)
                FpSpread1.ActiveSheet.Cells(ChkCnt, 11).Text = CStr(rdo.X2)
                FpSpread1.ActiveSheet.Cells(ChkCnt, 12).Text = CStr(rdo.Y2)

                ' Only text-type items copy their item value into the print comment column.
                If objDataType = enmDBDataType.enmText Then

                    FpSpread1.ActiveSheet.Cells(ChkCnt, 14).Text = rdo.ItemValue
                End If
                FpSpread1.ActiveSheet.Cells(ChkCnt, 15).Text = rdo.ItemName
                '
                If gobjInfo.InfoStd.HeaderApply = 1 Then

                    ' With HeaderApply = 1, the header shows the LORRALOR item name instead of the find
                    ' key.
                    FpSpread1.ActiveSheet.Cells(ChkCnt, 4).Text = rdo.ItemName

                End If
                FpSpread1.ActiveSheet.Cells(ChkCnt, 16).Text = rdo.ItemType
                FpSpread1.ActiveSheet.Cells(ChkCnt, 17).Text = rdo.ItemOption

                FpSpread1.ActiveSheet.Cells(ChkCnt, 18).Text = CStr(CInt(rdo.DataType))

                ' Field names are set to "C_" plus the 1-based row number, so row 10 is "C_11". A
                ' field's name therefore depends on its row at load time.
                strName = "C_" & CStr(ChkCnt + 1)
                FpSpread1.ActiveSheet.Cells(ChkCnt, 1).Text = strName

                lngRet = fnFindSpreadCellCombo(FpSpread1, mstrDataType, ChkCnt, 2, CStr(CInt(rdo.DataType)))
                ' For these four types, a missing or non-positive length defaults to 50 for
                ' "selection" items (compared ignoring case) and to 255 otherwise. A positive
                ' length taken from the name is kept.
                Select Case rdo.DataType
                    Case enmDataType.DblByteText, enmDataType.File, enmDataType.Image, enmDataType.SquareText
                        If StrConv(rdo.ItemType, VbStrConv.Uppercase) = StrConv("selection", VbStrConv.Uppercase) Then

                            If Val(FpSpread1.ActiveSheet.GetValue(ChkCnt, 3)) <= 0 Then
                                FpSpread1.ActiveSheet.Cells(ChkCnt, 3).Text = CStr(50)

                            End If
                        Else
                            If Val(FpSpread1.ActiveSheet.GetValue(ChkCnt, 3)) <= 0 Then
                                FpSpread1.ActiveSheet.Cells(ChkCnt, 3).Text = CStr(255)
                            End If
                        End If
                End Select
                ' New and matched rows alike get both view and sum checked.
                FpSpread1.ActiveSheet.SetValue(ChkCnt, 6, True)
                FpSpread1.ActiveSheet.SetValue(ChkCnt, 7, True)
                ' Link combo entries use the same "row:C_n" form as stored fields, for example
                ' "11:C_11".
                cboLinkRec.Items.Add(CStr(ChkCnt + 1) & ":" & strName)
            Next
            ' The progress form is closed only after every item has been written to the grid.
            frm.Close()
            frm = Nothing
        End If

        ' The template name defaults to the LORRALOR file name without its extension.
        txtRepName.Text = System.IO.Path.GetFileNameWithoutExtension(strLorralorFullPath)
cmdRef_Lorralor2_Click_Exit:
        Me.FpSpread1.ResumeLayout()
        ' lngCnt is non-zero only when the LORRALOR file is missing. Any skipped runtime error is also
        ' reported here.
        If lngCnt <> 0 Or Err.Number <> 0 Then
            If Err.Number <> 0 Then strMsg = Err.Description
            MsgBox("定義読込に失敗しました。" & vbCrLf & strMsg, _
                             MsgBoxStyle.Exclamation, "定義読込")
        End If


    End Sub

    ''' <summary>
    ''' Makes sure the LORRALOR file and its PDF and TIFF files are in the base folder, and sets the PDF
    ''' and TIFF text boxes to "\name" paths. It returns 0, or -1 when the dialog is cancelled or an
    ''' exception occurs.
    ''' </summary>
    Private Function fnUploadLorralorFile(ByRef strLorralorFile As String, ByRef strPdfFile As String, ByRef strTiffFile As String, ByRef strMsg As String) As Long
        Dim lngRet As Long = 0
        '
        Dim strPath As String = ""
        Dim strFileHolder As String
        Dim objOpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()
        '
        Dim strBaseFolder As String = ""
        Dim strWriteFile As String

        Dim strLorralorPdfFile As String
        Dim strLorralorTifFile As String

        Dim strSourceFile As String = ""
        Dim strFindLorralorFile As String = ""

        Dim strFndLorralorPdf As String = ""
        Dim strFndLorralorTif As String = ""

        Dim strFileBase As String

        Try

            '基本フォルダ作成
            strBaseFolder = gobjInfo.AppDefaultPath & "\LORRALOR_Form"       '基本フォルダ

            ' Creates the base folder so the copies below have a destination.
            If IO.Directory.Exists(strBaseFolder) = False Then
                IO.Directory.CreateDirectory(strBaseFolder)
            End If
            '
            'ファイル読込
            If IO.File.Exists(strLorralorFile) = False Then
                '存在しない場合　=>参照にて読込
                With objOpenFileDialog1
                    .Filter = "LORRALOR files (*.LORRALOR)|*.LORRALOR"
                    .FilterIndex = 1
                    .RestoreDirectory = True
                    .InitialDirectory = strBaseFolder
                    'ファイルダイアログボックス表示
                    If .ShowDialog() = DialogResult.OK Then
                        strFileHolder = .FileName
                        '
                        strPath = IO.Path.GetDirectoryName(strFileHolder)
                        strWriteFile = IO.Path.GetFileName(strFileHolder)

                        strFindLorralorFile = strBaseFolder & "\" & strWriteFile
                        ' A file of the same name already in the base folder is kept, not
                        ' replaced, and the returned path points at that copy.
                        If IO.File.Exists(strFindLorralorFile) = False Then
                            IO.File.Copy(strFileHolder, strFindLorralorFile, True)
                        End If
                    Else
                        ' Cancel clears the path and returns -1 without touching the PDF or TIFF
                        ' boxes.
                        strLorralorFile = ""
                        lngRet = -1
                        GoTo fnUploadLorralorFile_Exit
                    End If
                End With
                ' From here on, strLorralorFile is the base folder copy, while strPath still
                ' points at the folder the file was chosen from.
                strLorralorFile = strFindLorralorFile

            Else
                '存在する場合
                ' PDF and TIFF files are looked for next to the LORRALOR file, in its own folder.
                strPath = IO.Path.GetDirectoryName(strLorralorFile)
            End If
            '
            strFileBase = IO.Path.GetFileNameWithoutExtension(strLorralorFile)
            '
            strLorralorPdfFile = "\" & strFileBase & ".pdf"
            ' For example, "sample.lorralor" gives "\sample.pdf" and "\sample.tif".
            strLorralorTifFile = "\" & strFileBase & ".tif"

            'PDFの場合
            If IO.File.Exists(strPath & strLorralorPdfFile) = False Then

                ' Without a same-named PDF next to the file, fnGetMasterFileName supplies a file
                ' name. An empty result leaves txtPdfFile as it was.
                strFndLorralorPdf = fnGetMasterFileName(strPath & strLorralorPdfFile, strBaseFolder, enmFileType.enmPdf, strPath)
                strLorralorPdfFile = IO.Path.GetFileName(strFndLorralorPdf)
                If strLorralorPdfFile.Length > 0 Then
                    If IO.File.Exists(strBaseFolder & "\" & strLorralorPdfFile) = False Then
                        ' The chosen file is copied from strPath, the LORRALOR file's folder, and
                        ' only when the base folder does not already have it.
                        IO.File.Copy(strPath & "\" & strLorralorPdfFile, strBaseFolder & "\" & strLorralorPdfFile, True)
                    End If
                    Me.txtPdfFile.Text = "\" & strLorralorPdfFile
                End If
            Else

                ' A same-named PDF is always copied over the base folder copy. strLorralorPdfFile
                ' already starts with "\".
                strSourceFile = strPath & strLorralorPdfFile
                strFindLorralorFile = strBaseFolder & strLorralorPdfFile
                IO.File.Copy(strSourceFile, strFindLorralorFile, True)
                Me.txtPdfFile.Text = strLorralorPdfFile
            End If
            'TIFFの場合
            If IO.File.Exists(strPath & strLorralorTifFile) = False Then
                ' TIFF files follow the same search and copy rule as the PDF.
                strFndLorralorTif = fnGetMasterFileName(strPath & strLorralorTifFile, strBaseFolder, enmFileType.enmTif, strPath)
                strLorralorTifFile = IO.Path.GetFileName(strFndLorralorTif)
                If strLorralorTifFile.Length > 0 Then
                    If IO.File.Exists(strBaseFolder & "\" & strLorralorTifFile) = False Then
                        IO.File.Copy(strPath & "\" & strLorralorTifFile, strBaseFolder & "\" & strLorralorTifFile, True)
                    End If
                    Me.txtTif.Text = "\" & strLorralorTifFile
                End If

            Else

                strSourceFile = strPath & strLorralorTifFile
                strFindLorralorFile = strBaseFolder & strLorralorTifFile
                IO.File.Copy(strSourceFile, strFindLorralorFile, True)
                Me.txtTif.Text = strLorralorTifFile
            End If
            '
            strPdfFile = txtPdfFile.Text
            strTiffFile = txtTif.Text
            Exit Try

        Catch ex As Exception
            ' Any IO error, such as a failed copy, returns -1, and the text boxes keep whatever
            ' had been set before it.
            lngRet = -1
        End Try

fnUploadLorralorFile_Exit:

        fnUploadLorralorFile = lngRet

    End Function

    ''' <summary>
    ''' Deletes the template on a double click, after a confirmation whose default button is No.
    ''' Field records are deleted before the list record, both by the text of txtRepID. An ID whose
    ''' numeric value is 0, such as empty text, does nothing.
    ''' </summary>
    Private Sub lblDelete_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDelete.MouseDoubleClick
        Dim lngRet As Long
        Dim strBuf As String = ""
        strBuf = txtRepID.Text
        If Val(strBuf) = 0 Then Exit Sub

        If MsgBox("テンプレート定義データを削除しますよろしいですか？", _
                  vbQuestion + vbYesNo + MsgBoxStyle.DefaultButton2, _
                  "データ削除") = MsgBoxResult.No Then Exit Sub

        lngRet = gobjRMData.RepFields.DeleteData(strBuf)
        lngRet = gobjRMData.RepLists.DeleteData(strBuf)

        MsgBox("テンプレート定義データを削除しました。", _
                         MsgBoxStyle.Critical, "データ削除")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Follows the same flow as cmdRef_Pdf_Click, for the TIFF file in txtTif.
    ''' </summary>
    Private Sub cmdRef_Tif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRef_Tif.Click
        Dim strBaseFolder As String = ""
        Dim strPathFileName As String = lblBaseFolder.Text
        Dim strBaseReadFile As String = txtTif.Text
        Dim strWriteFile As String = ""

        On Error Resume Next

        strWriteFile = fnPutFileName(strBaseReadFile, mstrDefFolder, enmFileType.enmTif, strPathFileName)
        '
        If strWriteFile <> "" Then
            strWriteFile = fnGetFileNameWithoutBasePath(strWriteFile, strPathFileName)
            Me.txtTif.Text = strWriteFile
        End If

    End Sub

    ''' <summary>
    ''' Flips the sum flag in column 7 of each user row, so 0 becomes 1 and any non-zero value
    ''' becomes 0.
    ''' </summary>
    Private Sub cmdAllOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllOutput.Click
        Dim intRow As Integer
        Dim intBuf As Integer
        On Error Resume Next

        For intRow = mlngBASE_DATA_CNT To Me.FpSpread1.ActiveSheet.RowCount - 1
            intBuf = Me.FpSpread1.ActiveSheet.Cells(intRow, 7).Value
            Me.FpSpread1.ActiveSheet.Cells(intRow, 7).Value = IIf(intBuf <> 0, 0, 1)
        Next

    End Sub

    ''' <summary>
    ''' Opens the PDF found at the base folder label followed by txtPdfFile, for example
    ''' "&lt;base&gt;\sample.pdf", using the ProcessStartInfo from fnShellOpenInfo. A missing file
    ''' does nothing.
    ''' </summary>
    Private Sub cmdViewPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewPDF.Click

        Dim strFile As String = Me.lblBaseFolder.Text & txtPdfFile.Text

        If strFile.Length = 0 Then Exit Sub

        If IO.File.Exists(strFile) = False Then Exit Sub
        Dim prcInfo As ProcessStartInfo = fnShellOpenInfo(strFile) 'プロセス情報
        Dim prcAcro As New Process()                'プロセス
        Dim listArg As New ArrayList()              '起動引数リスト

        Try
            With prcInfo
                .CreateNoWindow = False
                .WindowStyle = ProcessWindowStyle.Normal
            End With
            'PDFファイルアソシエートアプリケーションからPDF起動
            prcAcro.StartInfo = prcInfo
            ' Start returns False when no new process is started, and that case is reported as a
            ' failure.
            If prcAcro.Start() = False Then
                MessageBox.Show("起動に失敗しました。", "エラー", MessageBoxButtons.OK)
            End If
        Catch exInvOpe As InvalidOperationException
            MessageBox.Show(exInvOpe.Message, "エラー", MessageBoxButtons.OK)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Flips the find key flag in column 5 of each user row, so 0 becomes 1 and any non-zero value
    ''' becomes 0.
    ''' </summary>
    Private Sub cmdAllFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllFind.Click
        Dim intRow As Integer
        Dim intBuf As Integer
        On Error Resume Next

        For intRow = mlngBASE_DATA_CNT To Me.FpSpread1.ActiveSheet.RowCount - 1
            intBuf = Me.FpSpread1.ActiveSheet.Cells(intRow, 5).Value
            Me.FpSpread1.ActiveSheet.Cells(intRow, 5).Value = IIf(intBuf <> 0, 0, 1)
        Next
    End Sub

    ''' <summary>
    ''' Showing coordinate columns 9 to 12 also shows and enables the coordinate reload button, and
    ''' hiding them hides and disables it. This matches Load starting with the button disabled.
    ''' </summary>
    Private Sub chkShowAxis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAxis.CheckedChanged
        Try
            FpSpread1.ActiveSheet.Columns(9).Visible = chkShowAxis.Checked
            FpSpread1.ActiveSheet.Columns(10).Visible = chkShowAxis.Checked
            FpSpread1.ActiveSheet.Columns(11).Visible = chkShowAxis.Checked
            FpSpread1.ActiveSheet.Columns(12).Visible = chkShowAxis.Checked
            cmdReloadLORRALOR.Enabled = chkShowAxis.Checked
            cmdReloadLORRALOR.Visible = chkShowAxis.Checked

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only the coordinates and hidden item columns of user rows from the LORRALOR file.
    ''' Names, types, lengths and check boxes are left as they are.
    ''' </summary>
    Private Sub cmdReloadLORRALOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReloadLORRALOR.Click
        Dim i As Integer
        Dim strBuf As String
        Dim lngDataLen As Long
        Dim objStream As System.IO.Stream = Nothing
        Dim objOpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()
        Dim strLorralorFile As String
        Dim intLorralorStartPoint As Integer
        Dim lngRet As Long
        Dim strMode, strFindKey, strViewField As String


        Dim strLorralorFullPath As String = ""
        Dim lngCnt As Long = 0
        Dim strMsg As String = ""
        Dim strBuf2 As String = ""

        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType

        Dim strPrintData As String
        Dim strValue As String
        Dim strFormat As String

        Dim ChkCnt As Integer
        Dim blnBuf As Boolean
        Dim strBuf3 As String = ""
        Dim blnFind As Boolean = True
        Dim strName As String = ""
        Dim strFile As String = ""
        Dim strPath As String = ""
        Dim strFName As String = ""
        Dim lngRepID As Long = 0
        Dim strPdfFile As String = ""
        Dim strTiffFile As String = ""

        ComboBoxCellType1 = New FarPoint.Win.Spread.CellType.ComboBoxCellType
        TextCellType2 = New FarPoint.Win.Spread.CellType.TextCellType
        CheckBoxCellType4 = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        DateTimeCellType1 = New FarPoint.Win.Spread.CellType.DateTimeCellType
        NumberCellType3 = New FarPoint.Win.Spread.CellType.NumberCellType

        strLorralorFile = ""
        blnFind = True
        ChkCnt = 0
        strPrintData = ""
        strName = ""

        On Error Resume Next
        lngRepID = CLng(Val(txtRepID.Text))
        If lngRepID > 0 Then
            blnFind = False
        End If
        ' No file dialog is offered, so the LORRALOR file must already exist under the base folder.
        If txtLorralor.Text <> "" Then

            strLorralorFile = txtLorralor.Text
            strLorralorFullPath = mstrDefFolder & txtLorralor.Text

            If My.Computer.FileSystem.FileExists(strLorralorFullPath) Then
                strFile = My.Computer.FileSystem.GetName(strLorralorFullPath)
                strPath = My.Computer.FileSystem.GetFileInfo(strLorralorFullPath).Directory.FullName
                blnBuf = True
            End If
        End If

        strFName = strLorralorFullPath
        ' Any non-empty txtLorralor text becomes the name used in the message, so a missing file
        ' is reported by its relative path.
        strLorralorFullPath = IIf(strLorralorFile.Length > 0, strLorralorFile, strLorralorFullPath)

        intLorralorStartPoint = InStr(strLorralorFullPath, mstrDefFolder)
        intLorralorStartPoint = Len(mstrDefFolder) + 1

        ' A missing file sets lngCnt to -1 and goes straight to the failure message.
        If My.Computer.FileSystem.FileExists(strFName) = False Then

            strMsg = strLorralorFullPath & "無し"
            lngCnt = -1
            GoTo cmdReloadLORRALOR_Click2_Exit
        End If
        '
        Me.FpSpread1.SuspendLayout()

        Dim objReps As New TelroLin.clsLorralorDatas()
        lngRet = objReps.fnGetXmlLorralorFile(strFName, objReps)
        Dim lngAllCnt As Long = objReps.Count
        If lngAllCnt > 0 Then
            Dim objDataType As DalvaTec.modVeldeBexEnum.enmDBDataType
            Dim strTName As String


            For Each rdo As TelroLin.clsLorralorData In objReps


                strPrintData = ""
                strFormat = ""
                strValue = ""
                strMode = ""
                strFindKey = ""
                strViewField = ""
                strTName = rdo.ItemName

                strBuf = fnSplitDataField(strTName, strPrintData, strFormat, strValue, strMode, strFindKey, lngDataLen, objDataType)

                blnBuf = False
                '
                For i = mlngBASE_DATA_CNT To FpSpread1.ActiveSheet.RowCount - 1
                    ChkCnt = i
                    strBuf3 = FpSpread1.ActiveSheet.Cells(ChkCnt, 1).Text

                    ' Rows are matched by position, not by name. User row i takes the item whose
                    ' IndexNo is i - 9, so IndexNo 1 fills row 10 and IndexNo 3 fills row 12. Rows
                    ' moved or added since loading receive the item at their current position.
                    If i - 9 = rdo.IndexNo Then

                        ' Only the coordinates and the hidden type, option and data type code
                        ' change. The item name in column 15 stays as it was.
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 9).Text = CStr(rdo.X1)
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 10).Text = CStr(rdo.Y1)
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 11).Text = CStr(rdo.X2)
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 12).Text = CStr(rdo.Y2)
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 16).Text = rdo.ItemType
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 17).Text = rdo.ItemOption
                        FpSpread1.ActiveSheet.Cells(ChkCnt, 18).Text = CStr(CInt(rdo.DataType))
                        blnBuf = True
                        Exit For

                    End If

                Next

            Next
        End If

cmdReloadLORRALOR_Click2_Exit:
        Me.FpSpread1.ResumeLayout()
        ' lngCnt is set only for a missing file. Skipped runtime errors are reported with their
        ' description.
        If lngCnt <> 0 Or Err.Number <> 0 Then
            If Err.Number <> 0 Then strMsg = Err.Description
            MsgBox("定義読込に失敗しました。" & vbCrLf & strMsg, _
                             MsgBoxStyle.Exclamation, "定義読込")
        End If

    End Sub

    Private Sub lblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDelete.Click

    End Sub

    Private Sub lblLockReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLockReset.Click

    End Sub

    ''' <summary>
    ''' Reverses the column lock set by sbLoadReportList after a confirmation whose default button
    ''' is No. The number, name, type, length and header columns become editable again.
    ''' </summary>
    Private Sub lblLockReset_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLockReset.MouseDoubleClick
        If MsgBox("フィールド定義のロックを解除します。よろしいですか？", _
                  vbQuestion + vbYesNo + MsgBoxStyle.DefaultButton2, _
                  "ロック解除") = MsgBoxResult.No Then Exit Sub


        Dim objListItem As FarPoint.Win.Spread.Column
        If Me.FpSpread1.ActiveSheet.RowCount > 0 Then
            objListItem = Me.FpSpread1.ActiveSheet.Columns(0, 4)
            objListItem.Locked = False

        End If

    End Sub
End Class
