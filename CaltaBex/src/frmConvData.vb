' Shows one stored report record in a FarPoint sheet beside its handwriting image, and lets the
' user edit, save, reconvert, export and print it. Load runs fnLoadDB, which fills rows 0 to 9
' with the record's fixed fields and rows 10 onward with its other fields, keeping each field's
' name in hidden column 1, its image rectangle in columns 2 to 5 and any image path in column 6;
' fnLoadImg then loads the handwriting file into mobjDntI and draws it through mvarImages. Sheet
' rows and image are linked through those rectangles: clicking either one selects the row and
' highlights its area via sbSrepadCellClick and sbRedraw. sbDataSave writes rows 10 onward back to
' the table and the drawing offsets to the upload log. RepID and DataAtNo must be set before the
' form loads.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Public Class frmConvData
    Dim mstrDntFile As String = ""
    Dim mstrCsvFile As String = ""
    Dim mstrImgFile As String = ""
    Dim mlngRatio As Long = 100
    Dim mlngDntUpID As Long
    ''' <summary>
    ''' Record number of the record shown. Load reads it, sbDataSave deletes the stored record by
    ''' it, and then it is replaced with the number of the rewritten record.
    ''' </summary>
    Dim mlngDataAtNo As Long
    ''' <summary>
    ''' Must be non-empty for sbDataSave to write anything; fnLoadDB overwrites it from the report
    ''' list entry whose report ID matches.
    ''' </summary>
    Dim mstrTableName As String '登録した帳票のテーブル名
    Dim mstrRepID As String ' 帳票ID
    ''' <summary>
    ''' Handwriting data filled by fnLoadDntFile. sbRedraw sizes the picture box from its display
    ''' height and width, and sbReExchange takes the source file name from it.
    ''' </summary>
    Dim mobjDntI As DntFileLib.DntData
    ''' <summary>
    ''' Renderer created once in New. It holds the drawn bitmap, the background TIFF, the drawing
    ''' offsets and the list of highlighted rectangles, and it is read by painting, printing, image
    ''' export and click mapping.
    ''' </summary>
    Dim mvarImages As DntFileLib.clsImgDatas
    ''' <summary>
    ''' Paper flags used by printing. fnLoadDB first sets them from the report list, then sbSetPaper
    ''' replaces them from the handwriting file header, because it runs later during Load.
    ''' </summary>
    Dim mblnA4 As Boolean
    Dim mblnHol As Boolean
    ''' <summary>
    ''' Drawing offsets applied to the handwriting image. They are loaded from the upload log,
    ''' edited through the two toolbar boxes, and saved back to the upload log by sbDataSave.
    ''' </summary>
    Dim mintDefX As Integer
    Dim mintDefY As Integer
    ''' <summary>
    ''' RepID and DataAtNo must be set before the form is shown, because the Load handler queries
    ''' the database with them.
    ''' </summary>
    Public WriteOnly Property RepID() As String
        Set(ByVal Value As String)
            mstrRepID = Value
        End Set
    End Property
    Public WriteOnly Property TableName() As String
        Set(ByVal Value As String)
            mstrTableName = Value
        End Set
    End Property

    Public Property DataAtNo() As Long
        Get
            DataAtNo = mlngDataAtNo
        End Get
        Set(ByVal Value As Long)
            mlngDataAtNo = Value
        End Set
    End Property
    ''' <summary>
    ''' The text is stored into a Long field, so under Option Strict Off it is converted to a number
    ''' on assignment.
    ''' </summary>
    Public WriteOnly Property DntUpID() As String
        Set(ByVal Value As String)
            mlngDntUpID = Value
        End Set
    End Property
    Public WriteOnly Property ImgFileName() As String
        Set(ByVal Value As String)
            mstrImgFile = Value
        End Set
    End Property
    Public WriteOnly Property CsvFileName() As String
        Set(ByVal Value As String)
            mstrCsvFile = Value
        End Set
    End Property
    Public WriteOnly Property DntFileName() As String
        Set(ByVal Value As String)
            mstrDntFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the sheet from a converter CSV file instead of the database. The values of each C1
    ''' entry become row header labels, and the C2 values fill column 0 row by row. Returns -1 when
    ''' the file does not exist and 1 otherwise, since errors inside are passed over by On Error
    ''' Resume Next.
    ''' </summary>
    Private Function fnLoadCsv(ByVal strFileName As String) As Long
        Dim lngCol As Integer
        Dim lngRow As Integer
        Dim lngReturn As Long
        Dim objC1Data As TelroLin.clsCsvData = Nothing
        Dim objC1Datas As TelroLin.clsCsvDatas = Nothing
        Dim objC2Datas As TelroLin.clsCsvDatas = Nothing
        Dim objData As TelroLin.clsDataValue = Nothing
        Dim objC1Data1 As TelroLin.clsCsvData = Nothing
        Dim objLorralor As New TelroLin.CallaViaLib
        On Error Resume Next
        FpSpread1_Sheet1.ColumnCount = 1
        If System.IO.File.Exists(strFileName) = False Then
            fnLoadCsv = -1
            Exit Function
        End If
        'C1+C2出力
        lngReturn = objLorralor.fnGetCsvFileData(strFileName, objC1Datas, objC2Datas)

        ' RowCount is reset for each C1 entry, so the sheet ends with as many rows as the last
        ' entry has values.
        For Each objC1Data In objC1Datas
            FpSpread1_Sheet1.RowCount = objC1Data.DataValues.Count
            lngCol = 0
            lngRow = 0
            For Each objData In objC1Data.DataValues
                lngRow = lngRow + 1
                FpSpread1_Sheet1.RowHeader.Rows(lngRow - 1).Label = objData.DataValue
            Next
        Next

        ' lngCol stays 1, so every C2 entry writes into column 0, and a later entry overwrites an
        ' earlier one row by row.
        For Each objC1Data1 In objC2Datas
            lngCol = 1
            lngRow = 0
            For Each objData In objC1Data1.DataValues
                lngRow = lngRow + 1
                FpSpread1_Sheet1.SetValue(lngRow - 1, lngCol - 1, objData.DataValue)
            Next
        Next

        fnLoadCsv = 1
    End Function
    ''' <summary>
    ''' Loads one stored record into the sheet and returns its handwriting file, the form TIFF path
    ''' and its upload log ID through the ByRef arguments. The report list entry with the matching
    ''' report ID supplies the table name, paper settings and form ID. The form's field definitions
    ''' are queried first, then the record. Returns 0 when the record query finds nothing, else 1.
    ''' </summary>
    Private Function fnLoadDB(ByVal lngAtNo As Long, ByVal strRepID As String, ByRef strDntFile As String, ByRef strTif As String, ByRef lngUploadID As Long) As Long
        Dim lngCol As Integer
        Dim lngRow As Integer = 0
        Dim lngList As Long = 0
        Dim lngRepAtID As Long
        Dim objRepD As DalvaTec.clsRepData
        Dim objRepF As DalvaTec.clsRepField
        Dim objDataV As DalvaTec.clsDataValue
        Dim strTableName As String = ""

        On Error Resume Next
        ' Find with empty criteria loads the whole report list so it can be searched below. If no
        ' entry matches, lngRepAtID stays 0 and strTableName stays empty.
        lngList = gobjRMData.RepLists.Find("", "", "", "", "", "")

        Dim objLst As DalvaTec.clsRepList
        For Each objLst In gobjRMData.RepLists
            If objLst.RepID = strRepID Then
                lngRepAtID = objLst.RepAtID
                strTableName = objLst.RepTableName
                mstrTableName = strTableName
                ' The form image path joins the application folder, a LORRALOR_Form prefix and the
                ' list's TIFF file name. fnLoadImg uses it as the background only if the file
                ' exists.
                strTif = gobjInfo.AppDefaultPath & "\LORRALOR_Form" & objLst.TiffFormatFileName
                mblnA4 = IIf(objLst.PaperSize = enmPaperSize.enmA4, True, False)
                mblnHol = IIf(objLst.PaperType = enmPaper.enmHol, True, False)
                Exit For
            End If
        Next
        ' Field definitions must be loaded before the record query, which receives them and is
        ' limited to the given record number.
        lngList = gobjRMData.RepFields.Find("", lngRepAtID, "", "", "", False)
        lngList = gobjRMData.RepDatas.Find(gobjRMData.RepFields, strTableName, lngAtNo, "", "", "", False, 100, "")
        If lngList <= 0 Then
            fnLoadDB = 0
            Exit Function
        End If
        ' Seven columns: 0 holds the value, 1 the field name, 2 to 5 the field's rectangle X1, Y1,
        ' X2, Y2, and 6 an image path. Columns 1 to 5 are hidden by zero width until
        ' mnuViewAxis_Click widens them.
        FpSpread1_Sheet1.ColumnCount = 7
        FpSpread1_Sheet1.Columns(1).Width = 0
        FpSpread1_Sheet1.Columns(2).Width = 0
        FpSpread1_Sheet1.Columns(3).Width = 0
        FpSpread1_Sheet1.Columns(4).Width = 0
        FpSpread1_Sheet1.Columns(5).Width = 0

        'フィールド設定
        FpSpread1_Sheet1.RowCount = gobjRMData.RepFields.Count
        ' fnSetSpreadFormat lays out the rows with header, name, cell type and rectangle; the
        ' values are written into them afterwards.
        lngList = fnSetSpreadFormat(gobjRMData.RepFields)
        lngRow = 1
        ' Only the first record is used (Exit For). Because lngRow is 1, the ten fixed fields AtNo
        ' to Renewal go to rows 0 to 9 of column 0, and the record's handwriting file and upload
        ' log ID are returned to the caller.
        For Each objRepD In gobjRMData.RepDatas
            'データのオブジェクト単位にデータを設定する
            '定型項目部は、オブジェクト単位には設定しない
            FpSpread1_Sheet1.SetValue(0, lngRow - 1, objRepD.AtNo)
            FpSpread1_Sheet1.SetValue(1, lngRow - 1, objRepD.EventTime)
            FpSpread1_Sheet1.SetValue(2, lngRow - 1, objRepD.AddTime)
            FpSpread1_Sheet1.SetValue(3, lngRow - 1, objRepD.UserID)
            FpSpread1_Sheet1.SetValue(4, lngRow - 1, objRepD.RepAtID)
            FpSpread1_Sheet1.SetValue(5, lngRow - 1, objRepD.RepID)
            FpSpread1_Sheet1.SetValue(6, lngRow - 1, objRepD.Sended)
            FpSpread1_Sheet1.SetValue(7, lngRow - 1, objRepD.DntFileName)
            FpSpread1_Sheet1.SetValue(8, lngRow - 1, objRepD.UploadLogID)
            FpSpread1_Sheet1.SetValue(9, lngRow - 1, objRepD.Renewal)
            strDntFile = objRepD.DntFileName
            lngUploadID = objRepD.UploadLogID
            ' Fields with FIndexNo above 10 are counted upward from 10, and that count is passed
            ' as the row argument of fnSetSpreadData with 0 as the column. The first such field
            ' therefore lands in row 10, the next in row 11, and so on; sbDataSave reads back from
            ' row 10.
            lngCol = 9
            For Each objRepF In gobjRMData.RepFields
                If objRepF.FIndexNo > 10 Then
                    lngCol = lngCol + 1
                    ' Values are matched to fields by name. A field with no matching value keeps
                    ' its row but gets no value.
                    For Each objDataV In objRepD.DataValues
                        If objRepF.FieldName = objDataV.FieldName Then
                            lngList = fnSetSpreadData(objRepF, objDataV.DataValue, lngCol, lngRow - 1)
                            Exit For
                        End If
                    Next
                End If
            Next objRepF
            Exit For
        Next objRepD
        Return 1
    End Function
    ''' <summary>
    ''' Prepares sheet rows from field definitions. A field gets a row when its ViewField is above
    ''' 0; when HeaderApply is 1, every field gets one. Rows follow collection order, and the number
    ''' of rows laid out is returned.
    ''' </summary>
    Private Function fnSetSpreadFormat(ByVal objRepFs As DalvaTec.clsRepFields) As Long
        Dim lngReturn As Long = 0
        Dim intIndex As Integer
        Dim lngRow As Integer = 0

        Dim objLst As System.Windows.Forms.ListView = Nothing
        Dim objRepF As DalvaTec.clsRepField
        Dim objSFT As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim objSTXT As New FarPoint.Win.Spread.CellType.TextCellType
        Dim objSCH As New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim objSDT As New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim objSNum As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim lngF As Integer = 0
        Dim objImgSheet As FarPoint.Win.Spread.SheetView = Nothing
        On Error Resume Next
        objImgSheet = FpSpread1_Sheet1
        lngRow = 0
        objImgSheet.RowCount = objRepFs.Count

        objSNum.DecimalPlaces = 0
        objSNum.ShowSeparator = False
        objSNum.MaximumValue = 30000000
        objSNum.FixedPoint = False
        For Each objRepF In objRepFs
            If objRepF.ViewField > 0 Or (gobjInfo.InfoStd.HeaderApply = 1) Then
                lngRow = lngRow + 1
                '  定型部の入力レイアウトを設定する
                objImgSheet.Cells(lngRow - 1, 0).CellType = objSTXT
                ' Fixed fields (FIndexNo up to 10) are read-only in the value column. Columns 1 to
                ' 4 are always locked.
                If objRepF.FIndexNo <= 10 Then
                    objImgSheet.Cells(lngRow - 1, 0).Locked = True
                Else
                    objImgSheet.Cells(lngRow - 1, 0).Locked = False
                End If
                objImgSheet.Cells(lngRow - 1, 1).Locked = True
                objImgSheet.Cells(lngRow - 1, 2).Locked = True
                objImgSheet.Cells(lngRow - 1, 3).Locked = True
                objImgSheet.Cells(lngRow - 1, 4).Locked = True
                objImgSheet.RowHeader.Rows(lngRow - 1).Label = objRepF.ColHeader
                objImgSheet.SetValue(lngRow - 1, 1, objRepF.FieldName)
                ' The value cell type follows the field's data type. Whole numbers get a new
                ' number cell with no decimals, no separator and a maximum of 30000000; doubles
                ' get two fixed decimals; yes/no gets a check box; dates get a user-defined date
                ' format; everything else is plain text.
                Select Case objRepF.DataType
                    Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeIntegerarraY, DalvaTec.modVeldeBexEnum.enmDBDataType.TypeLong, DalvaTec.modVeldeBexEnum.enmDBDataType.TypeUnSignLong
                        objSNum = New FarPoint.Win.Spread.CellType.NumberCellType
                        objSNum.DecimalPlaces = 0
                        objSNum.ShowSeparator = False
                        objSNum.MaximumValue = 30000000
                        objSNum.FixedPoint = False
                        objImgSheet.Cells(lngRow - 1, 0).CellType = objSNum
                    Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeDOUBLE
                        objSNum = New FarPoint.Win.Spread.CellType.NumberCellType
                        objSNum.DecimalPlaces = 2
                        objSNum.FixedPoint = True
                        objImgSheet.Cells(lngRow - 1, 0).CellType = objSNum

                    Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeYesNo
                        objImgSheet.Cells(lngRow - 1, 0).CellType = objSCH
                    Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeDate
                        objSDT.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                        objImgSheet.Cells(lngRow - 1, 0).CellType = objSDT
                    Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeString
                        objImgSheet.Cells(lngRow - 1, 0).CellType = objSTXT
                    Case Else
                        objImgSheet.Cells(lngRow - 1, 0).CellType = objSTXT
                End Select
                ' fnAxisDataCheck and sbSrepadCellClick read this rectangle in columns 2 to 5 to
                ' link the row to an area of the image.
                objImgSheet.SetValue(lngRow - 1, 2, objRepF.X1)
                objImgSheet.SetValue(lngRow - 1, 3, objRepF.Y1)
                objImgSheet.SetValue(lngRow - 1, 4, objRepF.X2)
                objImgSheet.SetValue(lngRow - 1, 5, objRepF.Y2)


            End If
        Next objRepF

        If Err.Number <> 0 Then
            Call gobjLogging.ErrLog(-1 * Err.Number, "FRM", "frm_Viewer.sbListFormatReportList:" & Err.Description)
        End If
        Return lngRow
    End Function
    ''' <summary>
    ''' Writes one value into a cell after converting it by the field's data type. Text is parsed
    ''' with Val, so a non-numeric number field becomes 0. A date that IsDate rejects leaves the
    ''' cell as it was, and yes/no is checked only for the value 1. Returns the row argument.
    ''' </summary>
    Private Function fnSetSpreadData(ByVal objRepF As DalvaTec.clsRepField, ByVal strDataValue As String, ByVal intRow As Integer, ByVal intCol As Integer) As Long
        Dim lngReturn As Long = 0
        Dim intIndex As Integer
        Dim lngRow As Integer = 0

        Dim objLst As System.Windows.Forms.ListView = Nothing
        Dim objSFT As New FarPoint.Win.Spread.CellType.ComboBoxCellType
        Dim objSTXT As New FarPoint.Win.Spread.CellType.TextCellType
        Dim objSCH As New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim objSDT As New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim objSNum As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim lngF As Integer = 0
        Dim objImgSheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim intHeightCell As Integer = 0
        Dim lngHeight As Long
        On Error Resume Next
        objImgSheet = FpSpread1_Sheet1

        Select Case objRepF.DataType
            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeIntegerarraY, DalvaTec.modVeldeBexEnum.enmDBDataType.TypeLong, DalvaTec.modVeldeBexEnum.enmDBDataType.TypeUnSignLong

                ' Val stops at the first character it cannot read, so text such as 12abc is stored
                ' as 12.
                objImgSheet.SetValue(intRow, intCol, Val(strDataValue))
                objSNum.DecimalPlaces = 0
                objSNum.DecimalSeparator = ""
                objImgSheet.Cells(intRow, intCol).CellType = objSNum

            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeDOUBLE
                Dim sngVal As Single
                sngVal = Val(strDataValue)
                objImgSheet.SetValue(intRow, intCol, sngVal)
            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeYesNo
                Dim blnVal As Boolean
                ' Only the value 1 checks the box; 0, 2 or empty text all leave it unchecked. This
                ' matches sbDataSave, which stores 1 or 0.
                blnVal = IIf(Val(strDataValue) = 1, True, False)
                objImgSheet.SetValue(intRow, intCol, blnVal)

            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeDate
                Dim dtTmp As Date
                If IsDate(strDataValue) Then
                    dtTmp = CDate(strDataValue)
                    objImgSheet.SetValue(intRow, intCol, dtTmp)
                End If
            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeString
                objSTXT.StringTrim = StringTrimming.EllipsisCharacter
                objSTXT.WordWrap = True
                objSTXT.Multiline = True
                objSTXT.ScrollBars = ScrollBars.Vertical
                objImgSheet.Cells(intRow, intCol).CellType = objSTXT
                objImgSheet.SetValue(intRow, intCol, strDataValue)
                ' Long text enlarges the row. Above 15 characters the height is multiplied by
                ' ((length \ 15) + 1) * 0.75: 40 characters give (2 + 1) * 0.75 = 2.25 times, and
                ' 16 characters give 1.5 times.
                intHeightCell = strDataValue.Length
                If intHeightCell > 15 Then
                    objImgSheet.Rows(intRow).Height = CSng((objImgSheet.Rows(intRow).Height * (((intHeightCell \ 15) + 1) * 0.75)))
                End If
            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeImageString
                ' Image fields show the picture in the cell and keep the file path six columns to
                ' the right, which is column 6 for the value column. sbDataSave, the CSV export
                ' and the double-click viewer read it there.
                lngHeight = fnShowImgToCell(intRow, intCol, objImgSheet, strDataValue)
                objImgSheet.Cells(intRow, intCol + 6).Value = strDataValue
            ' Unknown types are shown like text, including the same row growth.
            Case Else
                objSTXT.StringTrim = StringTrimming.EllipsisCharacter
                objSTXT.WordWrap = True
                objSTXT.Multiline = True
                objSTXT.ScrollBars = ScrollBars.Vertical
                objImgSheet.Cells(intRow, intCol).CellType = objSTXT
                objImgSheet.SetValue(intRow, intCol, strDataValue)
                intHeightCell = strDataValue.Length
                If intHeightCell > 15 Then
                    objImgSheet.Rows(intRow).Height = CSng((objImgSheet.Rows(intRow).Height * (((intHeightCell \ 15) + 1) * 0.75)))
                End If
        End Select

        If Err.Number <> 0 Then
            Call gobjLogging.ErrLog(-1 * Err.Number, "FRM", "frm_Viewer.sbListFormatReportList:" & Err.Description)
        End If
        Return intRow
    End Function

    ''' <summary>
    ''' Builds the view in order: the record into the sheet (fnLoadDB), then the drawing offsets
    ''' from the upload log, then the handwriting image. If no record is found, the user is told and
    ''' the form closes. Sheet layout is suspended while it is filled.
    ''' </summary>
    Private Sub frmConvData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lngReturn As Long
        Dim strDnt As String = ""
        Dim strTif As String = ""
        Dim lngID As Long
        On Error Resume Next
        Me.WindowState = FormWindowState.Maximized
        FpSpread1.SuspendLayout()
        lngReturn = fnLoadDB(mlngDataAtNo, mstrRepID, strDnt, strTif, lngID)
        If lngReturn <= 0 Then
            MsgBox("変換データが見つかりません。データを確認して下さい。", MsgBoxStyle.Critical, "データエラー")
            Me.Close()
            Exit Sub
        End If
        FpSpread1.ResumeLayout(True)
        ' The upload log found by the record's upload ID supplies the drawing offsets. Only the
        ' first entry is used, and if none is found the offsets stay 0.
        lngReturn = gobjRMData.RepUpLoads.Find(lngID, "", "", "", "", "", "", "", "")
        Dim objUpLoad As DalvaTec.clsRepUpLoad
        For Each objUpLoad In gobjRMData.RepUpLoads
            mintDefX = objUpLoad.XAxis
            mintDefY = objUpLoad.YAxis
            tlsXAxisDef.Text = mintDefX
            tlsYAxisDef.Text = mintDefY
            Exit For
        Next
        ' The offsets must be known before fnLoadImg runs, because it writes them into the toolbar
        ' boxes and draws with them.
        Call fnLoadImg(strDnt, strTif, mintDefX, mintDefY)
        ' A missing handwriting file is reported, but the form stays open so the stored values can
        ' still be edited.
        If System.IO.File.Exists(strDnt) Then
            ToolStripStatusLabel4.Text = "File//" & strDnt
        Else
            ToolStripStatusLabel4.Text = "File Not Found!//" & strDnt
            MsgBox("手書きデータファイルが見つかりません。" & vbCrLf & _
                            "手書きファイルが手動で移動もしくは削除されています。" & vbCrLf & _
                            "File... " & strDnt, MsgBoxStyle.Critical, "ファイルが見つかりません。")
        End If
        ToolStripStatusLabel4.ToolTipText = ToolStripStatusLabel4.Text
    End Sub

    ''' <summary>
    ''' Redraws the handwriting image at a zoom given in percent. A zero or negative zoom falls back
    ''' to 100 and is written back to the zoom box. The picture box is sized to the display size
    ''' times the zoom: a display width of 800 at 150 gives 1200. Offsets are copied into the
    ''' renderer before drawing, and blnPrt is passed on for print or export output.
    ''' </summary>
    Private Sub sbRedraw(Optional ByVal lngRatio As Long = 100, Optional ByVal blnPhotoFrm As Boolean = False, Optional ByVal blnPrt As Boolean = False)
        On Error Resume Next
        If lngRatio <= 0 Then
            lngRatio = 100
            tlsComboRatio.Text = lngRatio
        End If
        If mvarImages Is Nothing Then
            Exit Sub
        End If
        Dim lngHeight As Integer
        Dim lngWidth As Integer
        lngHeight = mobjDntI.DispHight
        lngWidth = mobjDntI.DispWidth
        mvarImages.DefX = mintDefX
        mvarImages.DefY = mintDefY
        PictureBox1.Height = lngHeight * (lngRatio / 100)
        PictureBox1.Width = lngWidth * (lngRatio / 100)

        mvarImages.fnDrawImage(mobjDntI, lngRatio, , blnPrt)

        ' Invalidate makes PictureBox1_Paint stretch the newly drawn bitmap to the new box size.
        PictureBox1.Invalidate()
        Refresh()

        If Err.Number <> 0 Then
            Call gobjLogging.ErrLog(-1, "ERR", Me.Text & ".sbRedraw[" & Err.Description & "]")
        End If

    End Sub

    ''' <summary>
    ''' A left click shows its position in the status bar and selects the field whose rectangle
    ''' contains it.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim lngX As Integer = 0
        Dim lngY As Integer = 0
        Dim lngRet As Long
        If e.Button = MouseButtons.Left Then
            lngX = e.X
            lngY = e.Y
            ToolStripStatusLabel5.Text = "X=" & lngX & "::Y=" & lngY
            lngRet = fnAxisDataCheck(lngX, lngY)
        End If
    End Sub
    ''' <summary>
    ''' Converts a click in the picture box to the field rectangle scale, one tenth of the bitmap
    ''' size, and activates the first sheet row whose rectangle in columns 2 to 5 contains the
    ''' point. A 2000-pixel-wide bitmap gives 200, so a click at x 300 in a 600-wide box maps to 300
    ''' / 600 * 200 = 100. Because the click is taken as a share of the box size, the zoom does not
    ''' matter. Returns 0.
    ''' </summary>
    Private Function fnAxisDataCheck(ByVal intX As Integer, ByVal intY As Integer) As Long
        Dim lngMaxWidth As Long = mvarImages.BmpObject.Size.Width / 10
        Dim lngMaxHight As Long = mvarImages.BmpObject.Size.Height / 10
        Dim lngDataWidth As Long
        Dim intX1P As Integer
        Dim intY1P As Integer
        Dim intX2P As Integer
        Dim intY2P As Integer

        Dim lngH As Long
        Dim lngI As Integer
        Dim lngReturn As Long = 0

        lngDataWidth = (intX / PictureBox1.Width) * lngMaxWidth
        lngH = (intY / PictureBox1.Height) * lngMaxHight

        For lngI = 0 To FpSpread1_Sheet1.RowCount - 1
            intX1P = Val(FpSpread1_Sheet1.GetValue(lngI, 2))
            intY1P = Val(FpSpread1_Sheet1.GetValue(lngI, 3))
            intX2P = Val(FpSpread1_Sheet1.GetValue(lngI, 4))
            intY2P = Val(FpSpread1_Sheet1.GetValue(lngI, 5))
            ' Bounds are inclusive on every side. A row whose rectangle columns are empty reads as
            ' 0 in all four and only matches a click at 0,0.
            If intX1P <= lngDataWidth And lngDataWidth <= intX2P And (intY1P <= lngH And lngH <= intY2P) Then
                FpSpread1_Sheet1.SetActiveCell(lngI, 0)
                Me.FpSpread1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Center, FarPoint.Win.Spread.HorizontalPosition.Center)
                sbSrepadCellClick(lngI, 1)
                Exit For
            End If
        Next

        Return lngReturn
    End Function

    ''' <summary>
    ''' Draws the renderer's bitmap stretched over the whole box, so the box size set in sbRedraw
    ''' decides the on-screen zoom. Errors are logged instead of being raised from the paint event.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBox1.Paint
        Dim lngHeight As Integer
        Dim lngWidth As Integer

        Try
            lngHeight = PictureBox1.Height
            lngWidth = PictureBox1.Width

            If Not mvarImages.BmpObject Is Nothing Then
                e.Graphics.DrawImage(mvarImages.BmpObject, 0, 0, lngWidth, lngHeight)
            End If

        Catch ex As Exception
            Call gobjLogging.ErrLog(-1, "ERR", Me.Text & ".picDnt_Paint[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' The result of sbDataSave decides the dialog result. When the form is shown with ShowDialog,
    ''' setting that result closes the form.
    ''' </summary>
    Private Sub mnuFileUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUpDate.Click
        '  データの更新処理を行う
        Dim blnRet As Boolean
        blnRet = sbDataSave()
        If blnRet = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub
    ''' <summary>
    ''' Writes the edited values back by writing the record again and then deleting the stored
    ''' one. Returns True only when the update reports 1.
    ''' </summary>
    Private Function sbDataSave() As Boolean
        On Error Resume Next
        Dim lngCol As Integer
        Dim lngRow As Integer
        Dim lngDataAtNo As Long
        Dim lngCount As Integer
        Dim lngI As Long
        Dim strFN As String = ""
        Dim objVal As Object
        Dim lngReturn As Long
        Dim objRepD As DalvaTec.clsRepData
        Dim objDataV As DalvaTec.clsDataValue = Nothing
        Dim strFieldName As String = ""
        Dim lngDntUpLog As Long
        Dim fltX As Single
        Dim fltY As Single
        Dim blnRet As Boolean
        ' Without a table name nothing can be written, so saving stops before any data is touched.
        If mstrTableName.Length = 0 Then
            MsgBox("登録NG！")
            Return False
        End If
        ' Reloads the stored record first. Its in-memory copy is what gets edited and written
        ' again; the stored record is deleted only once that write succeeded.
        lngReturn = gobjRMData.RepDatas.Find(gobjRMData.RepFields, mstrTableName, mlngDataAtNo, mstrRepID, "", "", False, 100, "")
        ' The offsets in the toolbar boxes are saved to the upload log along with the values, even
        ' if they were never applied by a redraw.
        fltX = Val(tlsXAxisDef.Text)
        fltY = Val(tlsYAxisDef.Text)

        '  ---変更部分をデータベースに書き込む-----
        For lngRow = 10 To FpSpread1_Sheet1.RowCount - 1
            ' Rows 10 onward hold the editable fields; rows 0 to 9 are the fixed fields from
            ' fnLoadDB. Each row's field name in column 1 is matched against the values of every
            ' loaded record.
            lngCount = lngCount + 1
            strFieldName = FpSpread1_Sheet1.GetValue(lngRow, 1)
            objVal = FpSpread1_Sheet1.GetValue(lngRow, 0)
            For Each objRepD In gobjRMData.RepDatas
                ' AtNo is zeroed on each loaded record before Update. mlngDataAtNo still holds the
                ' old number, which DeleteAtNo uses afterwards.
                objRepD.AtNo = 0
                ' The upload log ID of the last loaded record is kept for the offset update and
                ' for finding the new record number.
                lngDntUpLog = objRepD.UploadLogID
                For Each objDataV In objRepD.DataValues
                    If objDataV.FieldName = strFieldName Then
                        ' A date is written only when the cell text is a valid date; otherwise the
                        ' stored value stays. Numbers go through Val, so non-numeric text becomes
                        ' 0.
                        Select Case objDataV.DataType
                            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeDate
                                If IsDate(objVal) Then
                                    objDataV.DataValue = CStr(objVal)
                                End If
                            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeLong, DalvaTec.modVeldeBexEnum.enmDBDataType.TypeDOUBLE, DalvaTec.modVeldeBexEnum.enmDBDataType.TypeUnSignLong
                                objDataV.DataValue = Val(objVal)
                            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeYesNo
                                ' A checked box is stored as 1, as fnSetSpreadData reads it back.
                                objDataV.DataValue = IIf(CBool(objVal), 1, 0)
                            ' Image fields save the path held in column 6, not the bitmap shown in
                            ' column 0.
                            Case DalvaTec.modVeldeBexEnum.enmDBDataType.TypeImageString
                                strFN = FpSpread1_Sheet1.GetValue(lngRow, 6)
                                objDataV.DataValue = strFN
                            ' Text and other types have CR LF pairs removed by fnJoinText, so the
                            ' two lines ab and cd are saved as abcd.
                            Case Else
                                strFN = CStr(objVal)
                                objDataV.DataValue = fnJoinText(strFN)
                        End Select

                        Exit For
                    End If
                Next
                objRepD.RepID = mstrRepID
            Next
        Next

        '  登録処理の実行
        lngI = 0
        ' The delete runs only when Update returns 1, so a failed write leaves the stored record
        ' in place.
        lngI = gobjRMData.RepDatas.Update(gobjRMData.RepFields, mstrTableName, "")
        If lngI = 1 Then lngReturn = gobjRMData.RepDatas.DeleteAtNo(mlngDataAtNo, mstrTableName)
        ' Offsets are saved only when the loaded record had an upload log ID above 0.
        If lngDntUpLog > 0 Then
            lngReturn = fnUpdateUpLog(lngDntUpLog, fltX, fltY)
        End If
        Dim lngAtNo As Long = 0
        ' The rewritten record is found by its upload log ID, and mlngDataAtNo is pointed at it,
        ' so a second save deletes the right record.
        lngReturn = gobjRMData.RepDatas.FindFromUpLog(gobjRMData.RepFields, mstrTableName, lngDntUpLog, lngAtNo)
        If lngReturn = 1 Then
            mlngDataAtNo = lngAtNo
        End If
        ' The message and the returned value depend only on Update; the results of the delete, the
        ' log update and the lookup are not shown.
        If lngI = 1 Then
            MsgBox("データベースへ更新しました。", MsgBoxStyle.Information, "データ更新")
            blnRet = True
        Else
            MsgBox("データベースへ更新ができません。", MsgBoxStyle.Critical, "データ更新")
            blnRet = False
        End If
        Return blnRet
    End Function
    ''' <summary>
    ''' Loads the upload log by ID, sets X and Y on the entry whose AtNo equals that ID, and writes
    ''' it with Update when the search returned more than 0. Returns the Find result when nothing
    ''' was found, the Update result otherwise, and -1 on an exception.
    ''' </summary>
    Private Function fnUpdateUpLog(ByVal lngUplogID As Long, ByVal sngX As Single, ByVal sngY As Single) As Long
        Dim lngReturn As Long
        Try
            lngReturn = gobjRMData.RepUpLoads.Find(lngUplogID, "", "", "", "", "", "", "", "")
            For Each objLogs As DalvaTec.clsRepUpLoad In gobjRMData.RepUpLoads
                If objLogs.AtNo = lngUplogID Then
                    objLogs.XAxis = sngX
                    objLogs.YAxis = sngY
                    Exit For
                End If
            Next
            If lngReturn > 0 Then
                lngReturn = gobjRMData.RepUpLoads.Update(lngUplogID)
            End If
        Catch ex As Exception
            lngReturn = -1
        End Try
        Return lngReturn
    End Function
    ''' <summary>
    ''' Splits on CR LF and joins with nothing, so only CR LF pairs are removed; a lone CR or LF
    ''' stays. If conversion to String throws, the value is returned as it came in.
    ''' </summary>
    Private Function fnJoinText(ByVal strData As Object) As String

        Dim strValue As String = ""
        Dim aryText As String()
        Try
            aryText = Split(CType(strData, String), vbCrLf)
            strValue = Join(aryText, "")
        Catch ex As Exception
            strValue = strData
        End Try
        Return strValue
    End Function
    Private Function fnDrawSqure(ByVal sngX1 As Single, ByVal sngY1 As Single, ByVal sngX2 As Single, ByVal sngY2 As Single) As Long
        Dim lngReturn As Long
        Dim lngY As Integer = -1
        Dim lngX As Integer = -1
        Dim strX As String = ""
        Dim strY As String = ""
        Dim sngW As Single
        Dim sngH As Single

        On Error Resume Next
        sngW = sngX2 - sngX1
        sngH = sngY2 - sngY2

        Return lngReturn

    End Function

    Private Sub frmConvData_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub tlsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call sbDataSave()
    End Sub
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 変換データの表示を行う
    ''' </summary>
    Private Function fnLoadImg(ByVal strDntFile As String, ByVal strTiffFile As String, ByVal intDefX As Integer, ByVal intDefY As Integer) As Long
        On Error Resume Next
        ' fnLoadDntFile replaces mobjDntI with a new object before it checks the file, so mobjDntI
        ' is never Nothing below.
        Dim blnRet As Boolean = fnLoadDntFile(strDntFile)
        Dim lngReturn As Long
        Dim sngRatio As Single
        Dim sngPanelHeight As Single
        Dim lngRet As Long
        Dim lngZoom As Long = 100

        On Error Resume Next
        If mvarImages Is Nothing Then
            Exit Function
        End If
        mvarImages.PicWidth = 2
        mvarImages.PicHeight = 2
        sngPanelHeight = Panel1.Height
        mvarImages.SelectColor = gobjInfo.InfoStd.SelectColorArea
        ' The background TIFF is set only when a path was given and the file exists. Otherwise the
        ' renderer keeps whatever background it already had.
        If strTiffFile.Length > 0 Then
            If System.IO.File.Exists(strTiffFile) Then
                mvarImages.BackGroundTifFile = strTiffFile
            End If
        End If

        ' The first zoom fits the image height to Panel1: a panel 700 high and a display height of
        ' 1000 give 0.7, shown as 70 percent.
        sngRatio = sngPanelHeight / mobjDntI.DispHight
        tlsXAxisDef.Text = intDefX
        tlsYAxisDef.Text = intDefY
        lngZoom = CLng(sngRatio * 100)
        tlsComboRatio.Text = lngZoom

        sbRedraw(lngZoom)

        If Err.Number <> 0 Then
            Call gobjLogging.ErrLog(-1, "ERR", Me.Text & ".FormLoad[" & Err.Description & "]")
        End If
        Return lngReturn
    End Function
    ''' <summary>
    ''' 変換データの読み込みを行う
    ''' </summary>
    Private Function fnLoadDntFile(ByVal strFileName As String) As Boolean
        Dim blnReturn As Boolean = False
        Dim lngReturn As Long
        On Error Resume Next

        mobjDntI = New DntFileLib.DntData
        If System.IO.File.Exists(strFileName) = False Then
            Exit Function
        End If
        lngReturn = mobjDntI.LoadDntDataFile(strFileName, False)
        If lngReturn < 0 Then Exit Function
        Call sbSetPaper(mobjDntI)
        blnReturn = True

        If Err.Number <> 0 Then
            Call gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnLoadDntFile[" & Err.Description & "]")
        End If
        Return blnReturn
    End Function
    ''' <summary>
    ''' Classifies the page by its shorter side: below 12000, mblnA4 is False and sbPrinting uses
    ''' A5; otherwise the page is A4. The landscape flag then follows the rotation: for 0 or 2 it
    ''' equals mblnA4, and for 1 or 3 it is the opposite. Other rotation values leave mblnHol
    ''' unchanged. A shorter side of 14000 at rotation 1 gives A4 portrait.
    ''' </summary>
    Private Sub sbSetPaper(ByVal objDnt As DntFileLib.DntData)
        Dim lngSize As Long = 0
        On Error Resume Next
        If objDnt Is Nothing Then
            Exit Sub
        End If

        If objDnt.DntHeaderData.PageH < objDnt.DntHeaderData.PageW Then
            lngSize = objDnt.DntHeaderData.PageH
        Else
            lngSize = objDnt.DntHeaderData.PageW
        End If
        If lngSize < 12000 Then
            mblnA4 = False
        Else
            mblnA4 = True
        End If
        '方向の判定
        Select Case objDnt.DntHeaderData.Rotation
            Case 0, 2
                If mblnA4 = True Then
                    mblnHol = True
                Else
                    mblnHol = False
                End If
            Case 1, 3
                If mblnA4 = True Then
                    mblnHol = False
                Else
                    mblnHol = True
                End If

        End Select
    End Sub
    ''' <summary>
    ''' The renderer is created here, before Load, so sbRedraw and fnLoadImg find it already set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        mvarImages = New DntFileLib.clsImgDatas
    End Sub

    ''' <summary>
    ''' Non-numeric text is reverted to the last committed Y offset before it is read, so a typo
    ''' does not become 0.
    ''' </summary>
    Private Sub tlsYAxisDef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tlsYAxisDef.KeyDown
        On Error Resume Next
        Dim lngOut As Long
        Dim blnRet As Boolean
        Dim lngRatio As Long
        ' The offset is committed on Enter or when the box loses focus.
        If e.KeyValue = Keys.Enter Then
            If Not IsNumeric(tlsYAxisDef.Text) Then
                tlsYAxisDef.Text = mintDefY
            End If
            mintDefY = Val(tlsYAxisDef.Text)
            lngRatio = Val(tlsComboRatio.Text)
            sbRedraw(lngRatio)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box commits the offset the same way Enter does and redraws at the current zoom.
    ''' </summary>
    Private Sub tlsYAxisDef_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsYAxisDef.LostFocus
        On Error Resume Next
        Dim lngOut As Long
        Dim blnRet As Boolean
        Dim lngRatio As Long
        If Not IsNumeric(tlsYAxisDef.Text) Then
            tlsYAxisDef.Text = mintDefY
        End If
        mintDefY = Val(tlsYAxisDef.Text)
        lngRatio = Val(tlsComboRatio.Text)
        sbRedraw(lngRatio)
    End Sub

    Private Sub tlsXAxisDef_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsXAxisDef.Enter

    End Sub

    ''' <summary>
    ''' Leaving the X offset box commits it just as tlsXAxisDef_KeyDown does on Enter.
    ''' </summary>
    Private Sub tlsXAxisDef_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsXAxisDef.LostFocus
        On Error Resume Next
        Dim lngOut As Long
        Dim blnRet As Boolean
        Dim lngRatio As Long
        If Not IsNumeric(tlsXAxisDef.Text) Then
            tlsXAxisDef.Text = mintDefX
        End If
        mintDefX = Val(tlsXAxisDef.Text)
        lngRatio = Val(tlsComboRatio.Text)
        sbRedraw(lngRatio)
    End Sub

    Private Sub tlsComboRatio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsComboRatio.Click

    End Sub

    ''' <summary>
    ''' A zoom change redraws at the new percentage. Text that Val reads as 0 makes sbRedraw fall
    ''' back to 100.
    ''' </summary>
    Private Sub tlsComboRatio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsComboRatio.SelectedIndexChanged
        On Error Resume Next
        Dim lngRatio As Long
        lngRatio = Val(tlsComboRatio.Text)
        sbRedraw(lngRatio)
    End Sub

    ''' <summary>
    ''' Reads both offset boxes directly with Val, without the IsNumeric check used by the key and
    ''' focus handlers, so non-numeric text gives 0.
    ''' </summary>
    Private Sub tlsRedraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsRedraw.Click
        On Error Resume Next
        Dim lngRatio As Long
        lngRatio = Val(tlsComboRatio.Text)
        mintDefX = Val(tlsXAxisDef.Text)
        mintDefY = Val(tlsYAxisDef.Text)
        sbRedraw(lngRatio)
    End Sub

    ''' <summary>
    ''' Cell clicks and image clicks share sbSrepadCellClick, so both highlight the row and its area
    ''' on the image.
    ''' </summary>
    Private Sub FpSpread1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpSpread1.CellClick
        Call sbSrepadCellClick(e.Row, e.Column)

    End Sub
    ''' <summary>
    ''' Highlights one sheet row and its rectangle on the image. All earlier image selections are
    ''' cleared first, and every value cell's border is reset to thin black before the chosen cell
    ''' gets a 3-pixel red border. A row whose X1+X2 or Y1+Y2 is 0 gets no rectangle and no redraw.
    ''' </summary>
    Private Sub sbSrepadCellClick(ByVal intRow As Integer, ByVal intCol As Integer)
        Dim intX1 As Integer
        Dim intX2 As Integer
        Dim intY1 As Integer
        Dim intY2 As Integer
        Dim objBorder As FarPoint.Win.LineBorder
        Dim objBorder2 As FarPoint.Win.LineBorder
        Dim colSelect As System.Drawing.Color
        Dim lngRatio As Long
        Dim strName As String = ""
        Dim lngI As Integer
        On Error Resume Next
        mvarImages.LorralorDataSelects.DeleteAllCollection()
        ' A row past the end, such as one from a click below the last row, stops here after the
        ' selection list has been cleared.
        If intRow >= FpSpread1_Sheet1.RowCount Then
            Exit Sub
        End If
        colSelect = Color.Black
        objBorder = New FarPoint.Win.LineBorder(colSelect, 0)
        For lngI = 0 To FpSpread1_Sheet1.RowCount - 1
            FpSpread1.ActiveSheet.Cells(lngI, 0).Border = objBorder
        Next
        colSelect = Color.Red
        objBorder2 = New FarPoint.Win.LineBorder(colSelect, 3)

        FpSpread1.ActiveSheet.Cells(intRow, 0).Border = objBorder2

        intX1 = Val(FpSpread1_Sheet1.GetValue(intRow, 2))
        intY1 = Val(FpSpread1_Sheet1.GetValue(intRow, 3))
        intX2 = Val(FpSpread1_Sheet1.GetValue(intRow, 4))
        intY2 = Val(FpSpread1_Sheet1.GetValue(intRow, 5))
        strName = FpSpread1_Sheet1.RowHeader.Rows(intRow).Label

        If intX1 + intX2 = 0 Or intY1 + intY2 = 0 Then
            Exit Sub
        End If

        ' The selection is stored as left, top, width and height: X1 100, Y1 50, X2 300, Y2 80
        ' give width 200 and height 30. The units are those of columns 2 to 5, not screen pixels.
        With mvarImages.LorralorDataSelects.Add(mvarImages.LorralorDataSelects.Count + 1)
            .DLeft = intX1
            .DTop = intY1
            .DWidth = intX2 - intX1
            .DHight = intY2 - intY1
            .DataFlag = 1
        End With

        On Error Resume Next
        lngRatio = Val(tlsComboRatio.Text)

        ToolStripStatusLabel3.Text = "X1=" & intX1 & ":Y1=" & intY1 & ":X2=" & intX2 & ":Y2=" & intY2
        ToolStripStatusLabel2.Text = strName

        ' Redrawing at the current zoom makes the new selection visible.
        sbRedraw(lngRatio)

    End Sub

    ''' <summary>
    ''' Shows the hidden field name and rectangle columns at width 20 so the coordinates can be
    ''' checked.
    ''' </summary>
    Private Sub mnuViewAxis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FpSpread1_Sheet1.Columns(1).Width = 20
        FpSpread1_Sheet1.Columns(2).Width = 20
        FpSpread1_Sheet1.Columns(3).Width = 20
        FpSpread1_Sheet1.Columns(4).Width = 20
        FpSpread1_Sheet1.Columns(5).Width = 20
        FpSpread1_Sheet1.Columns(1).Visible = True
        FpSpread1_Sheet1.Columns(2).Visible = True
        FpSpread1_Sheet1.Columns(3).Visible = True
        FpSpread1_Sheet1.Columns(4).Visible = True
        FpSpread1_Sheet1.Columns(5).Visible = True
    End Sub

    ''' <summary>
    ''' Exports the rendered image to a file chosen through fnPutFile, proposing a time-stamped JPEG
    ''' in the application folder. An empty return from fnPutFile ends without saving. For saving,
    ''' the image is redrawn at 100 percent in print mode, then redrawn at the previous zoom.
    ''' </summary>
    Private Sub sbSaveImage()
        On Error Resume Next
        Dim blnIsExist As Boolean
        Dim lngR As Long
        Dim strReturn As String
        Dim strFileName As String
        Dim lngResult As Long
        Dim intImgFileTypeNo As DntFileLib.modDntFileLib.enmImgFileType
        ' デフォルトのフォルダ名
        strFileName = gobjInfo.AppDefaultPath & "\" & _
                Format(System.DateTime.Now, "yyyyMMdd_HHmm") & ".jpg"
        strReturn = fnPutFile(strFileName, enmFileType.enmImg)
        If strReturn.Length = 0 Then
            Exit Sub
        End If
        If System.IO.File.Exists(strReturn) Then
            blnIsExist = True
        Else
            blnIsExist = False
        End If

        lngR = CLng(tlsComboRatio.Text)
        sbRedraw(100, , True)
        ' The format follows the chosen extension, compared in lowercase; unknown extensions are
        ' saved as JPEG.
        strFileName = System.IO.Path.GetExtension(strReturn)

        intImgFileTypeNo = Nothing
        Select Case StrConv(strFileName, VbStrConv.Lowercase)
            Case ".jpg"
                intImgFileTypeNo = DntFileLib.modDntFileLib.enmImgFileType.enmJpg
            Case ".bmp"
                intImgFileTypeNo = DntFileLib.modDntFileLib.enmImgFileType.enmBmp
            Case ".gif"
                intImgFileTypeNo = DntFileLib.modDntFileLib.enmImgFileType.enmGif
            Case ".tif"
                intImgFileTypeNo = DntFileLib.modDntFileLib.enmImgFileType.enmTif
            Case Else
                intImgFileTypeNo = DntFileLib.modDntFileLib.enmImgFileType.enmJpg

        End Select
        ' JPEG quality comes from the settings, and fnSaveImage reports success with 1.
        lngResult = mvarImages.fnSaveImage(strReturn, gobjInfo.InfoStd.JpegQuality, intImgFileTypeNo)
        If lngResult = 1 Then
            MsgBox("イメージをJPEGファイルに保存しました。" & vbCrLf & strReturn, MsgBoxStyle.Information, "JPEG保存")
        Else
            MsgBox("イメージのファイル保存に失敗しました。" & vbCrLf & strReturn, MsgBoxStyle.Critical, "JPEG保存")
        End If
        '' 他の倍率の場合は元に戻す
        sbRedraw(lngR)

        If Err.Number <> 0 Then
            Call gobjLogging.ErrLog(-1, "ERR", Me.Text & ".sbSaveImage[" & Err.Description & "]")
        End If
    End Sub

    Private Sub mnuFileImageExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImageExport.Click
        Call sbSaveImage()
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button both export through fnSaveFileFPToCSV.
    ''' </summary>
    Private Sub mnuFileCsvExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCsvExport.Click
        Dim lngR As Long
        lngR = fnSaveFileFPToCSV(FpSpread1_Sheet1)
    End Sub

    Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click
        Call sbPrinting()
    End Sub

    ''' <summary>
    ''' This toolbar button saves the data just like mnuFileUpDate_Click, not the image, and sets
    ''' the dialog result the same way.
    ''' </summary>
    Private Sub tlsSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsSaveImage.Click
        Dim blnRet As Boolean
        blnRet = sbDataSave()

        If blnRet = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub

    Private Sub tlsCsvExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsCsvExport.Click
        Dim lngReturn As Long
        lngReturn = fnSaveFileFPToCSV(FpSpread1_Sheet1)
    End Sub
    ''' <summary>
    ''' Proposes a file named by the current minute in the CSV export folder, lets fnPutFile confirm
    ''' it, writes it with fnOutputSpreadToCsv and reports the outcome in a message box. An empty
    ''' sheet or a cancelled choice ends without a message. lngReturn is never assigned, so 0 is
    ''' returned.
    ''' </summary>
    Private Function fnSaveFileFPToCSV(ByVal objFpList As FarPoint.Win.Spread.SheetView) As Long
        Dim lngReturn As Long
        Dim lngFIndex As Long
        Dim strDateNow As String
        Dim strMsg As String = ""
        Dim strFileName As String = ""
        Dim strPath As String

        Try
            If objFpList.RowCount = 0 Then
                Exit Try
            End If
            strDateNow = Format(System.DateTime.Now, "yyyyMMddHHmm")

            strPath = gobjInfo.InfoStd.CSVExportFolder & "\" & strDateNow & ".csv"
            strFileName = fnPutFile(strPath, enmFileType.enmCsv)
            If strFileName.Length = 0 Then
                Exit Try
            End If
            lngFIndex = fnOutputSpreadToCsv(strFileName, objFpList, strMsg)
            If lngFIndex > 0 Then
                MsgBox("ファイルを出力しました。" & vbCrLf & strFileName, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Me.Text)
            Else
                MsgBox("ファイルを出力できませんでした。" & vbCrLf & strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            End If
        Catch ex As Exception
        End Try
        Return lngReturn
    End Function
    ''' <summary>
    ''' Writes the sheet as two Shift_JIS lines: first the row labels, then each row's value from
    ''' column 0, one field per row. An existing file is overwritten. Returns 1 on success, -1 on an
    ''' exception with its message in strMsg, and 0 when the sheet has no rows.
    ''' </summary>
    Private Function fnOutputSpreadToCsv(ByVal strFileName As String, ByRef objFpList As FarPoint.Win.Spread.SheetView, ByRef strMsg As String) As Long
        Dim i As Integer
        Dim lngCnt As Integer
        Dim strText As String = ""
        Dim objStreamWriter As System.IO.StreamWriter = Nothing
        Try
            lngCnt = objFpList.RowCount
            If lngCnt = 0 Then
                Return Nothing
            End If
            Dim strAryFields() As String
            objStreamWriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ReDim strAryFields(lngCnt)

            For i = 0 To objFpList.RowCount - 1
                strAryFields(i) = fnCsvField(objFpList.Rows(i).Label)
            Next
            strText = Join(strAryFields, ",")
            objStreamWriter.WriteLine(strText)
            strAryFields = Nothing
            ReDim strAryFields(lngCnt)
            For i = 0 To objFpList.RowCount - 1
                Try
                    ' Image cells hold a bitmap, so their file path from column 6 is exported
                    ' instead. If one cell fails, that field stays empty and the export continues.
                    If Convert.ToString(objFpList.GetCellType(i, 0)) = "ImageCellType" Then
                        strAryFields(i) = fnCsvField(objFpList.GetValue(i, 6))
                    Else
                        strAryFields(i) = fnCsvField(objFpList.GetValue(i, 0))
                    End If

                Catch ex As Exception
                End Try
            Next
            strText = Join(strAryFields, ",")
            objStreamWriter.WriteLine(strText)
            objStreamWriter.Close()

            Return 1
        Catch ex As Exception
            strMsg = ex.Message
            If objStreamWriter IsNot Nothing Then objStreamWriter.Close()
            Return -1
        End Try
    End Function

    Private Sub tlsExchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsExchange.Click
        Call sbReExchange()
    End Sub
    ''' <summary>
    ''' Runs the handwriting conversion again on the loaded handwriting file with the current
    ''' offsets and puts the new values into the sheet, showing a progress window meanwhile. The
    ''' user must confirm first, and the conversion library must be installed. The form file and
    ''' table come from the report list entry with this form's report ID.
    ''' </summary>
    Private Sub sbReExchange()
        Dim objF As New frmProgressTrance
        Dim lngRow As Integer
        Dim lngCol As Integer
        Dim lngReturn As Long
        Dim lngRepAtID As Long = 0
        Dim lngDtail As Long
        Dim lngFindPointer As Long
        Dim lngRet As Long
        Dim objRepD As DalvaTec.clsRepData
        Dim objField As DalvaTec.clsRepField
        Dim objDataV As DalvaTec.clsDataValue
        Dim sngX As Single = 0
        Dim sngY As Single = 0
        Dim blnIsExecute As Boolean = False
        Dim strDntFile As String = ""
        Dim strCsvFile As String = ""
        Dim strFormFile As String = ""
        Dim strFormat As String = ""
        Dim strTableName As String = ""
        Dim strRepID As String
        Dim strTempFolder As String = ""
        Dim strMsg As String = ""
        Dim lngLogID As Long = 0
        On Error Resume Next
        If MsgBox("手書きデータを元に再変換を行います。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "再変換") = MsgBoxResult.No Then
            Exit Sub
        End If
        ' The conversion library is created once and kept in the shared global, so later calls
        ' skip the install check.
        If gobjCallaVia Is Nothing Then
            gobjCallaVia = New TelroLin.CallaViaLib
            If gobjCallaVia.CallaViaInst = False Then

                MsgBox("文字変換モジュールがインストールされていません。", MsgBoxStyle.Critical, "変換")

                Exit Sub
            End If
        End If
        '  変換処理の実行
        strRepID = mstrRepID
        sngX = Val(tlsXAxisDef.Text)
        sngY = Val(tlsYAxisDef.Text)
        lngFindPointer = gobjRMData.RepLists.Find("", "", "", "", "", "")
        For Each objLst As DalvaTec.clsRepList In gobjRMData.RepLists
            If objLst.RepID = strRepID Then
                strFormat = objLst.LORRALORFormatFileName
                lngRepAtID = objLst.RepAtID
                strTableName = objLst.RepTableName
                blnIsExecute = True
                Exit For
            End If
        Next

        strCsvFile = ""

        For lngRow = 0 To Me.FpSpread1_Sheet1.RowCount - 1
            strCsvFile = FpSpread1_Sheet1.GetValue(lngRow, 1)
            If StrConv(strCsvFile, VbStrConv.Uppercase) = StrConv("UploadLogID", VbStrConv.Uppercase) Then
                lngLogID = Val(FpSpread1_Sheet1.GetValue(lngRow, 0))
                Exit For
            End If
        Next
        ' The Temp folder is created when missing, and the old ReExchange.CSV is deleted so that
        ' only the new output can be imported.
        strTempFolder = gobjInfo.AppDefaultPath & "\Temp"
        If System.IO.Directory.Exists(strTempFolder) = False Then
            System.IO.Directory.CreateDirectory(strTempFolder)
        End If

        ' The source is the file loaded into mobjDntI; if it no longer exists, nothing happens.
        strDntFile = mobjDntI.DntFileName
        If System.IO.File.Exists(strDntFile) = False Then
            Exit Sub
        End If
        strCsvFile = strTempFolder & "\ReExchange.CSV"
        strFormFile = gobjInfo.AppDefaultPath & "\LORRALOR_Form" & strFormat
        If System.IO.File.Exists(strCsvFile) Then
            System.IO.File.Delete(strCsvFile)
        End If
        objF.Show()

        objF.DntFileName = strDntFile
        objF.Msg = "変換処理の実行..."
        objF.DataCount = 0
        objF.Refresh()
        Me.Refresh()
        ' ExchangeDnt writes the CSV from the handwriting file and the form file using the
        ' offsets. Its returned text is passed to GetFileInport as the message argument.
        strMsg = gobjCallaVia.ExchangeDnt(strDntFile, strCsvFile, strFormFile, sngX, sngY)

        ' The form's field definitions are reloaded before GetFileInport reads the converted data
        ' into RepDatas.
        lngReturn = gobjRMData.RepFields.Find("", lngRepAtID, "", "", "", False)
        lngReturn = gobjRMData.RepDatas.GetFileInport(gobjRMData.RepFields, strTableName, lngRepAtID, strRepID, strMsg, gobjRMData.SysLogs, lngRet, strDntFile, lngDtail, True)

        ' Only the first imported record is shown. Field rows are filled from row 10 just as in
        ' fnLoadDB, while rows 0 to 9 keep the stored record's fixed values.
        lngRow = 1
        For Each objRepD In gobjRMData.RepDatas
            lngDtail = 9
            For Each objField In gobjRMData.RepFields
                If objField.FIndexNo > 10 Then
                    lngDtail = lngDtail + 1
                    For Each objDataV In objRepD.DataValues
                        If objField.FieldName = objDataV.FieldName Then
                            lngReturn = fnSetSpreadData(objField, objDataV.DataValue, lngDtail, lngRow - 1)
                            Exit For
                        End If
                    Next
                End If
            Next objField
            Exit For
        Next objRepD
        objF.Close()
        objF.Dispose()
    End Sub
    Private Sub tlsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsPrint.Click
        Call sbPrinting()
    End Sub
    ''' <summary>
    ''' Prints the image on A4 or A5 according to mblnA4, in landscape when mblnHol is set. Nothing
    ''' is printed unless the printer chosen in the dialog offers that paper kind. After printing,
    ''' the image is redrawn at the zoom shown, because PrintDocument1_PrintPage redraws it at 100
    ''' percent for print.
    ''' </summary>
    Private Sub sbPrinting()
        Dim blnIsExist As Boolean = False
        On Error Resume Next
        Dim intHt As Integer
        Dim intWD As Integer
        Dim lngRatio As Long
        Dim objPr As DialogResult
        Dim objPrinterSettings As System.Drawing.Printing.PrinterSettings
        Dim objPaperSize As System.Drawing.Printing.PaperSize
        Dim objPaperType As System.Drawing.Printing.PaperKind
        If mblnA4 Then
            objPaperType = PaperKind.A4
        Else
            objPaperType = PaperKind.A5
        End If
        lngRatio = Val(tlsComboRatio.Text)
        '印刷倍率の採用

        PrintDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        objPr = PrintDialog1.ShowDialog

        If objPr = Windows.Forms.DialogResult.OK Then

            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            objPrinterSettings = PrintDocument1.PrinterSettings
            ' The paper size must be one the chosen printer lists; its Kind is compared with A4 or
            ' A5.
            For Each objPaperSize In objPrinterSettings.PaperSizes
                If objPaperSize.Kind = objPaperType Then
                    intHt = objPaperSize.Height
                    intWD = objPaperSize.Width
                    If mblnHol Then
                        PrintDocument1.DefaultPageSettings.Landscape = True

                    Else
                        PrintDocument1.DefaultPageSettings.Landscape = False
                    End If
                    PrintDocument1.DefaultPageSettings.PaperSize = objPaperSize
                    blnIsExist = True
                    Exit For
                End If
            Next

            If blnIsExist Then
                PrintDocument1.Print()
                Call sbRedraw(lngRatio)
            End If
        End If
    End Sub

    Private Sub mnuReExchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReExchange.Click
        Call sbReExchange()
    End Sub

    Private Sub mnuFileExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExport.Click

    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Works like the toolbar redraw button: both offsets and the zoom are read from the boxes
    ''' before redrawing.
    ''' </summary>
    Private Sub mnuViewRedraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewRedraw.Click
        On Error Resume Next
        Dim lngRatio As Long
        lngRatio = Val(tlsComboRatio.Text)
        mintDefX = Val(tlsXAxisDef.Text)
        mintDefY = Val(tlsYAxisDef.Text)
        sbRedraw(lngRatio)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub tlsXAxisDef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsXAxisDef.Click

    End Sub

    Private Sub tlsXAxisDef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tlsXAxisDef.KeyDown
        On Error Resume Next
        Dim lngOut As Long
        Dim blnRet As Boolean
        Dim lngRatio As Long
        If e.KeyValue = Keys.Enter Then
            If Not IsNumeric(tlsXAxisDef.Text) Then
                tlsXAxisDef.Text = mintDefX
            End If
            mintDefX = Val(tlsXAxisDef.Text)
            lngRatio = Val(tlsComboRatio.Text)
            sbRedraw(lngRatio)
        End If
    End Sub

    Private Sub tlsYAxisDef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsYAxisDef.Click

    End Sub

    ''' <summary>
    ''' Draws the bitmap, redrawn at 100 percent in print mode, stretched over the whole paper from
    ''' the top-left corner. Paper sizes are in hundredths of an inch. In landscape the sides are
    ''' swapped when height exceeds width, so A4 at 827 by 1169 becomes 1169 wide and 827 high.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim lngH As Integer
        Dim lngW As Integer
        Dim objBR As Rectangle
        If mvarImages.BmpObject Is Nothing Then
            Exit Sub
        End If
        sbRedraw(100, , True)
        lngH = PrintDocument1.DefaultPageSettings.PaperSize.Height
        lngW = PrintDocument1.DefaultPageSettings.PaperSize.Width
        If Me.mblnHol Then
            If lngH > lngW Then
                lngW = PrintDocument1.DefaultPageSettings.PaperSize.Height
                lngH = PrintDocument1.DefaultPageSettings.PaperSize.Width
            End If
        Else
            lngH = PrintDocument1.DefaultPageSettings.PaperSize.Height
            lngW = PrintDocument1.DefaultPageSettings.PaperSize.Width
        End If

        objBR = New Rectangle(0, 0, lngW, lngH)
        e.Graphics.DrawImage(mvarImages.BmpObject, objBR)

    End Sub
    ''' <summary>
    ''' Shows an image file stretched inside a cell and makes the row as high as the column is wide.
    ''' The path is written to the cell first. A missing file shows a message and returns 0 without
    ''' changing the cell. Errors are passed over, and the result is 0.
    ''' </summary>
    Private Function fnShowImgToCell(ByVal intRow As Integer, ByVal intCol As Integer, ByVal objList As FarPoint.Win.Spread.SheetView, ByVal strFilePath As String) As Long
        Dim lngRet As Long = 0
        Dim objImg As FarPoint.Win.Spread.CellType.ImageCellType
        objImg = New FarPoint.Win.Spread.CellType.ImageCellType

        Try
            Dim objImgFile As System.IO.Stream

            If System.IO.File.Exists(strFilePath) = False Then
                MsgBox("イメージデータファイルが見つかりません。" & vbCrLf & _
                                "イメージデータファイルが手動で移動もしくは削除されています。" & vbCrLf & _
                                "File... " & strFilePath, MsgBoxStyle.Critical, "ファイルが見つかりません。")
                Return Nothing
            End If
            objList.SetValue(intRow, intCol, strFilePath)
            Dim lngH As Long
            objImg.Style = FarPoint.Win.RenderStyle.Stretch
            objImgFile = System.IO.File.Open(strFilePath, IO.FileMode.Open)
            objList.Cells(intRow, intCol).CellType = objImg
            ' Image.FromStream needs its stream for as long as the image lives; copying the image
            ' into a new Bitmap lets the file be closed right after.
            objList.Cells(intRow, intCol).Value = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(objImgFile))
            lngH = objList.Columns(intCol).Width
            objList.SetRowHeight(intRow, lngH)
            objImgFile.Close()
        Catch ex As Exception

        End Try

        Return lngRet
    End Function
    ''' <summary>
    ''' Double-clicking a row opens the image file whose path is six columns to the right in the
    ''' viewer dialog. Rows with no path, or whose file is missing, do nothing.
    ''' </summary>
    Private Sub FpSpread1_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles FpSpread1.CellDoubleClick
        Dim blnIsUnLock As Boolean = False
        Dim objCellType As FarPoint.Win.Spread.StyleInfo = New FarPoint.Win.Spread.StyleInfo
        Dim lngRow As Integer
        Dim lngCol As Integer
        Dim strImgFile As String = ""
        Try
            lngRow = e.Row
            lngCol = e.Column
            strImgFile = FpSpread1.ActiveSheet.GetValue(lngRow, lngCol + 6)
            If strImgFile Is Nothing Then
                Exit Sub
            End If
            If strImgFile.Length = 0 Then
                Exit Sub
            End If
            If System.IO.File.Exists(strImgFile) Then
                Dim objImgFrm As New frmImageView
                objImgFrm.ImgFileName = strImgFile
                If objImgFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                End If
                objImgFrm.Close()
                objImgFrm = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
