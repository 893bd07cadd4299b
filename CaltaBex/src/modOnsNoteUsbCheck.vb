' Gathers DNT files from a scan folder, lists them in a ListView with page size and orientation,
' then identifies which registered template each file matches so that recognized rows can move to
' a second list. fnGetFileListData or fnGetFileListDataEx fills the list through
' fnCheckDntFileProperty. fnCheckListToReportInfo then reads each row's paper cell and path, calls
' fnCheckReportInfo, and hands recognized rows to sbListMove. The column order set by
' sbInitListFile is shared by every routine that reads or writes SubItems by index. Other helpers
' build output and collision-free child names, wrap the open and save dialogs, fill template combo
' boxes and import template packs, with state shared through gobjInfo, gobjRMData, gobjCallaVia
' and the abort flag.
Imports DalvaTec.modVeldeBexEnum
Imports DalvaTec
Imports TelroLin
Imports System.IO
Imports System.Collections.Generic
Imports Logging


Public Module modOnsNoteUsbCheck

    ''' <summary>
    ''' Read before each row in fnCheckListToReportInfo; when True that loop stops and returns -1.
    ''' Nothing in this module sets or clears it, so it keeps its value across calls.
    ''' </summary>
    Public gblnGetFileProcessAbort As Boolean

    ''' <summary>
    ''' The later members get explicit values that repeat the implicit ones, so enmMemo equals
    ''' enmBasic (0), enmFormDB equals enmMailInk (1) and enmClientServer equals enmCallaVia (2);
    ''' only enmAll (3) is distinct.
    ''' </summary>
    Public Enum enmProgramMode
        enmBasic
        enmMailInk
        enmCallaVia
        enmAll
        ' The product editions the splash names (frmMain shows 0 as MemoDB and 1 as FormDB).
        enmMemo = 0
        enmFormDB = 1
        enmClientServer = 2
    End Enum

    ''' <summary>
    ''' Chooses the dialog filter in fnGetFile and fnPutFile; enmTif and enmExcel have no Case in
    ''' either, so they leave the filter empty.
    ''' </summary>
    Public Enum enmFileType
        enmLog
        enmTxt
        enmDnt
        enmPdf
        enmLorralor
        enmImg
        enmExe
        enmMdb
        enmTif
        enmCsv
        enmExcel
        enmPACK
    End Enum

    Public Enum enmImgFileType
        enmJpg
        enmBmp
        enmGif
        enmTif
        enmPdf
        enmEtc
    End Enum

    ''' <summary>
    ''' enmA5 is 0 and enmA4 is 1; this digit is written as the first character inside the brackets
    ''' of the paper label, and enmNon (-1) marks no size.
    ''' </summary>
    Public Enum enmPaperSize
        enmNon = -1
        enmA5
        enmA4
    End Enum

    ''' <summary>
    ''' enmHol is 0 and enmVer is 1, written as the second digit inside the paper label brackets;
    ''' fnCheckDntFileProperty chooses between them from the page rotation.
    ''' </summary>
    Public Enum enmPaper As Integer
        enmNon = -1
        enmHol
        enmVer
    End Enum

    ''' <summary>
    ''' Builds an output name from the parts enabled in objInfoStd, joined by underscores in this
    ''' order: date, time, ID, then the configured base name or the source file's base name, then an
    ''' optional three-digit counter. The counter is the ByRef intNumber, incremented before use, so
    ''' its value carries over between calls. Returns only the name; strResFullName receives output
    ''' folder, optional date subfolder and name, always with .DNT. Example: date and time on, ID
    ''' off, source scan.dnt and intNumber 3 give yyyyMMdd_HHmmss_scan_004.DNT.
    ''' </summary>
    Public Function fnMakeFileName(objInfoStd As clsInfoStd, ByVal strOutputFilePath As String, ByVal dtmDate As Date, ByVal strID As String, ByRef intNumber As Integer, ByVal strBeforeFullFileName As String, ByRef strResFullName As String) As String

        Dim strBeforeFilePath As String = ""
        Dim strRes As String = ""
        Dim strBeforeFileName As String = ""
        Dim strBeforeFileBase As String = ""
        Dim strNewPath As String = ""

        'パスと名前を分割
        strBeforeFilePath = Path.GetDirectoryName(strBeforeFullFileName)
        strBeforeFileName = Path.GetFileName(strBeforeFullFileName)
        strBeforeFileBase = Path.GetFileNameWithoutExtension(strBeforeFullFileName)

        'ファイル名の作成

        With objInfoStd
            If .AddDate = 1 Then strRes = Format(dtmDate, "yyyyMMdd")
            If .AddTime = 1 Then strRes = strRes & IIf(strRes.Length = 0, "", "_") & Format(dtmDate, "HHmmss")
            If .AddID = 1 Then strRes = strRes & IIf(strRes.Length = 0, "", "_") & strID
            If .UseBaseFileName = 1 Then
                strRes = strRes & IIf(strRes.Length = 0, "", "_") & .BaseFileName
            Else
                strRes = strRes & IIf(strRes.Length = 0, "", "_") & strBeforeFileBase
            End If

            If .AddNumber = 1 Then
                intNumber = intNumber + 1
                strRes = strRes & "_" & Format(intNumber, "000")
            End If
            If Not .OverWriteMode = 0 Then
            End If

            ' The date subfolder only changes the returned full path; no folder is created here.
            If .MakeDateFolder = 1 Then
                strNewPath = "\" & Format(dtmDate, "yyyyMMdd")
            End If
        End With


        strRes = strRes & ".DNT"
        strResFullName = strOutputFilePath & strNewPath & "\" & strRes
        fnMakeFileName = strRes

    End Function

    ''' <summary>
    ''' Derives the next child name from the last underscore-separated part of a base name: a C
    ''' followed by digits is incremented, and otherwise _C001 is appended. Example: scan gives
    ''' scan_C001, and scan_C002 gives scan_C003.
    ''' </summary>
    Public Function fnMakeChildFile(ByVal strFileWithoutExt As String) As String

        Dim i As Integer
        Dim intLastNumber As Integer
        Dim intRunNumber As Integer
        Dim intTotalNumber As Integer
        Dim blnFirstTime As Boolean
        Dim msg As String
        Dim strRes As String
        Dim objList() As String = Nothing


        intLastNumber = 0
        intRunNumber = 0
        blnFirstTime = False
        strRes = ""

        ' Fills exactly ten trimmed slots and pads with empty strings, so any parts after the
        ' tenth are dropped.
        intTotalNumber = CheckSplitData(strFileWithoutExt, 10, objList, "_")

        ' The first empty slot marks the end of the name. When all ten slots are filled, no slot
        ' is empty, intLastNumber stays 0, and only the first part is kept.
        For i = 0 To UBound(objList)
            If objList(i) = "" Then
                intLastNumber = i - 1
                Exit For
            End If
        Next

        ' A name that starts with an underscore yields an empty first slot and intLastNumber -1;
        ' the result is then just C000, because intRunNumber stays 0.
        If intLastNumber >= 0 Then
            ' Mid from position 2 takes everything after the C. A bare C gives an empty string,
            ' which IsNumeric rejects, so it is treated as an ordinary part.
            If Left(objList(intLastNumber), 1) = "C" AndAlso IsNumeric(Mid(objList(intLastNumber), 2, objList(intLastNumber).Length - 1)) Then
                intRunNumber = CInt(Mid(objList(intLastNumber), 2, objList(intLastNumber).Length - 1))
                intRunNumber = intRunNumber + 1
                ' Drops the old counter part so the rebuilt name carries only the new one.
                intLastNumber = intLastNumber - 1
            Else
                intRunNumber = 1
                blnFirstTime = True
            End If
        End If

        For i = 0 To intLastNumber
            strRes = strRes & IIf(strRes.Length = 0, "", "_") & objList(i)
        Next
        strRes = strRes & IIf(strRes.Length = 0, "", "_") & "C" & Format(intRunNumber, "000")
        fnMakeChildFile = strRes

    End Function

    ''' <summary>
    ''' Scans a CRLF-separated listing for a line whose first token starts with D (either case) and
    ''' which contains strPath as an exact whole token; returns True at the first such line.
    ''' </summary>
    Public Function fnFfpDirCheck(ByVal strResponce As String, ByVal strPath As String) As Boolean

        Dim i As Integer
        Dim k As Integer
        Dim intDataCnt As Integer
        Dim intFindNumber As Integer
        Dim intListCount As Integer
        Dim blnFind As Boolean
        Dim msg As String
        Dim strArray() As String


        Dim objTemplateList() As String = Nothing
        Dim objList() As String = Nothing

        intFindNumber = 0
        intListCount = 0
        blnFind = False
        msg = ""
        strArray = Nothing
        fnFfpDirCheck = False

        objTemplateList = Split(strResponce, vbCrLf)

        For i = 0 To UBound(objTemplateList)
            If objTemplateList(i).Length > 0 Then
                'V3.0.38b
                intDataCnt = CheckSplitData(objTemplateList(i), 30, objList, Space(1))
                If StrConv(Left(objList(0), 1), VbStrConv.Uppercase) = "D" Then
                    For k = 0 To UBound(objList)
                        If objList(k) = strPath Then
                            blnFind = True
                            Exit For
                        End If
                    Next
                End If
                If blnFind Then Exit For
            End If
        Next
        fnFfpDirCheck = blnFind

    End Function

    ''' <summary>
    ''' Splits strData on strDelimiter and copies the pieces, trimmed, into a freshly sized
    ''' zero-based strRes of intDim slots. Missing pieces become empty strings, extra pieces are
    ''' discarded, and an intDim of zero or less is raised to one.
    ''' </summary>
    Private Function CheckSplitData(ByVal strData As String, ByVal intDim As Short, ByRef strRes() As String, Optional ByRef strDelimiter As String = ",") As Integer

        Dim i As Short
        Dim strArray() As String

        On Error Resume Next

        strArray = Split(strData, strDelimiter)

        If intDim <= 0 Then intDim = 1
        ReDim strRes(intDim - 1)

        For i = LBound(strRes) To UBound(strRes)
            If UBound(strArray) >= i Then
                strRes(i) = Trim(strArray(i))
            Else
                strRes(i) = ""
            End If
        Next

    End Function

    ''' <summary>
    ''' Finds a name that does not yet exist by replacing strFileName with successive child names
    ''' from fnMakeChildFile, recursing until File.Exists is False. Example: if out.DNT and
    ''' out_C001.DNT both exist, strFileName becomes out_C002.DNT. The new name always gets the .DNT
    ''' extension and a backslash separator, whatever the original extension was.
    ''' </summary>
    Public Function fnOverWriteFileCheck(ByRef strFileName As String) As Boolean

        'ファイルも名前のオーバーの場合に、ファイル名の末尾に連番文字を付ける
        'さらに、存在する場合は上記のでの連番を更新する
        Dim strBaseFile As String = ""
        Dim strMakeFile As String = ""
        Dim strBasePath As String = ""
        Dim strExt As String = ""

        If File.Exists(strFileName) Then
            strBaseFile = Path.GetFileNameWithoutExtension(strFileName)
            strBasePath = Path.GetDirectoryName(strFileName)

            strMakeFile = fnMakeChildFile(strBaseFile)
            strMakeFile = strBasePath & "\" & strMakeFile & ".DNT"

            If Not fnOverWriteFileCheck(strMakeFile) Then Exit Function
            strFileName = strMakeFile
            fnOverWriteFileCheck = True
            Exit Function
        End If
        fnOverWriteFileCheck = True
    End Function

    ''' <summary>
    ''' Shows an open-file dialog seeded from strBeforeFileName and returns the chosen path. It
    ''' returns an empty string when the input is empty, the dialog is cancelled, or an error occurs
    ''' under On Error Resume Next.
    ''' </summary>
    Public Function fnGetFile(ByVal strBeforeFileName As String, ByVal intFileType As enmFileType, Optional ByVal strTitle As String = "") As String

        Dim strPath As String = ""
        Dim strFileName As String = ""
        Dim strDir As String = ""
        Dim strFilter As String = ""
        Dim strFilterName As String = ""
        Dim strExt As String = ""

        Dim objFileDialog As New OpenFileDialog
        Dim msg As String = ""


        fnGetFile = ""
        On Error Resume Next

        strPath = strBeforeFileName

        If strPath.Length = 0 Then Exit Function
        strDir = Path.GetDirectoryName(strPath)
        ' GetDirectoryName returns Nothing for a root path, so the dialog then starts at C:\.
        If strDir Is Nothing Then strDir = "C:\"

        Select Case intFileType
            Case enmFileType.enmLog
                strFilter = "Log files (*.Log)|*.Log|All files (*.*)|*.*"
            Case enmFileType.enmCsv
                strFilter = "Csv files (*.Csv)|*.CSV|All files (*.*)|*.*"
            Case enmFileType.enmTxt
                strFilter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            Case enmFileType.enmDnt
                strFilter = "Dnt files (*.Dnt)|*.dnt|All files (*.*)|*.*"
            Case enmFileType.enmPdf
                strFilter = "テンプレート元 files (*.pdf)|*.pdf|All files (*.*)|*.*"
            Case enmFileType.enmLorralor
                strFilter = "テンプレート files (*.Lorralor)|*.Lorralor|All files (*.*)|*.*"
            Case enmFileType.enmExe
                strFilter = "変換エンジン files (*.Exe)|*.Exe|All files (*.*)|*.*"
            Case enmFileType.enmMdb
                strFilter = "Database files (*.mdb)|*.mdb|All files (*.*)|*.*"
            Case enmFileType.enmPACK
                strFilter = "テンプレートパック定義files (*.PAK)|*.PAK|All files (*.*)|*.*"
        End Select

        objFileDialog.Filter = strFilter
        ' Keeps the older dialog style instead of the upgraded one.
        objFileDialog.AutoUpgradeEnabled = False
        If strTitle.Length > 0 Then objFileDialog.Title = strTitle
        If Directory.Exists(strDir) Then objFileDialog.InitialDirectory = strDir
        strFileName = Path.GetFileName(strPath)
        If strFileName.Length > 0 Then objFileDialog.FileName = strPath
        ' FilterIndex is one-based, so this selects the first, type-specific filter rather than
        ' All files.
        objFileDialog.FilterIndex = 1

        'ファイル取得状態にセット
        If objFileDialog.ShowDialog() = DialogResult.OK Then
            fnGetFile = objFileDialog.FileName
        End If

    End Function

    ''' <summary>
    ''' Save-dialog counterpart of fnGetFile. Unlike it, an empty strBeforeFileName is not rejected
    ''' up front; enmImg offers four image filters, and enmPACK has no filter.
    ''' </summary>
    Public Function fnPutFile(ByVal strBeforeFileName As String, ByVal intFileType As enmFileType) As String

        Dim strPath As String = ""
        Dim strFileName As String = ""
        Dim msg As String = ""
        Dim strDir As String = ""
        Dim strFilter As String = ""
        Dim strFilterName As String = ""

        Dim objFileDialog As New SaveFileDialog
        Dim strExt As String = ""

        fnPutFile = ""
        On Error Resume Next


        strPath = strBeforeFileName
        strDir = Path.GetDirectoryName(strPath)
        If strDir Is Nothing Then strDir = "C:\"

        Select Case intFileType
            Case enmFileType.enmLog
                strFilter = "Log files (*.Log)|*.Log|All files (*.*)|*.*"
            Case enmFileType.enmTxt
                strFilter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            Case enmFileType.enmCsv
                strFilter = "Csv files (*.csv)|*.csv|All files (*.*)|*.*"
            Case enmFileType.enmDnt
                strFilter = "Dnt files (*.Dnt)|*.dnt|All files (*.*)|*.*"
            Case enmFileType.enmPdf
                strFilter = "テンプレート元 files (*.pdf)|*.pdf|All files (*.*)|*.*"
            Case enmFileType.enmLorralor
                strFilter = "テンプレート files (*.Lorralor)|*.Lorralor|All files (*.*)|*.*"
            Case enmFileType.enmExe
                strFilter = "変換エンジン files (*.Exe)|*.Exe|All files (*.*)|*.*"
            Case enmFileType.enmMdb
                strFilter = "Database files (*.mdb)|*.mdb|All files (*.*)|*.*"
            Case enmFileType.enmImg
                ' Only the chosen path is returned, not the filter index, so the image type is
                ' known only from the file's extension.
                strFilter = "JPEG files (*.Jpg)|*.jpg|Bitmap files (*.bmp)|*.bmp|GIF files (*.gif)|*.gif|Tiff files (*.tif)|*.tif|All files (*.*)|*.*"
        End Select

        objFileDialog.Filter = strFilter
        objFileDialog.AutoUpgradeEnabled = False

        If Directory.Exists(strDir) Then objFileDialog.InitialDirectory = strDir
        strFileName = Path.GetFileName(strPath)
        If strFileName.Length > 0 Then objFileDialog.FileName = strPath
        objFileDialog.FilterIndex = 1

        'ファイル取得状態にセット
        If objFileDialog.ShowDialog() = DialogResult.OK Then
            fnPutFile = objFileDialog.FileName
        End If

    End Function

    ''' <summary>
    ''' Defines the nine columns whose order fixes the SubItems indices used elsewhere: 0 number, 1
    ''' file name, 2 size in kB, 3 paper label, 4 template ID, 5 template name, 6 X, 7 Y, 8 full
    ''' path. Widths are fractions of the current control width; at 800, the number column is 40,
    ''' file name and path are 480 each, and the rest are 80.
    ''' </summary>
    Public Sub sbInitListFile(ByRef objLists As ListView, Optional ByRef blnCheck As Boolean = False)

        On Error Resume Next

        objLists.Columns.Clear()
        objLists.View = View.Details
        objLists.FullRowSelect = True
        objLists.GridLines = True
        ' Not under Mono: its ListView keeps the hot row's index after that row leaves the list, and
        ' the next mouse move then throws.
        objLists.HotTracking = Environment.OSVersion.Platform <> PlatformID.Unix
        objLists.HideSelection = False
        objLists.CheckBoxes = blnCheck
        Dim lngWidth As Long
        lngWidth = objLists.Width
        objLists.Columns.Add("index", "No", CInt(lngWidth * 1 / 20))
        objLists.Columns.Add("FileName", "File Name", CInt(lngWidth * 6 / 10))
        objLists.Columns.Add("FileSize", "Size(kByte)", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("PaperSize", "用紙", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("RepID", "テンプレートID", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("RepName", "テンプレート名", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("X", "X", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("Y", "Y", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("FullFileName", "File Path", CInt(lngWidth * 6 / 10))

    End Sub

    ''' <summary>
    ''' Loads a DNT header and classifies the page: a shorter side under 12000 is A5, otherwise A4,
    ''' and the rotation then picks the orientation. Rotations 0 and 2 give enmHol for A4 and enmVer
    ''' for A5, and 1 and 3 reverse that. Returns -1 when loading fails, leaving both ByRef values
    ''' as they were, otherwise 0. Example: PageW 8000, PageH 11000 and rotation 0 give A5 and
    ''' enmVer.
    ''' </summary>
    Public Function fnCheckDntFileProperty(ByVal strDntFile As String, ByRef lngPaperSize As enmPaperSize, ByRef lngPaperDirection As enmPaper) As Long

        Dim dtmBefore As Date
        Dim lngRet As Long
        Dim lngMinData As Long
        Dim objDntData As New DntFileLib.DntData

        dtmBefore = Now
        lngRet = objDntData.LoadDntDataFile(strDntFile, False)
        If lngRet < 0 Then
            Return -1
        Else
            If objDntData.DntHeaderData.PageH > objDntData.DntHeaderData.PageW Then
                lngMinData = objDntData.DntHeaderData.PageW
            Else
                lngMinData = objDntData.DntHeaderData.PageH
            End If
            If lngMinData < 12000 Then
                lngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA5
            Else
                lngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4
            End If
            ' A rotation outside 0 to 3 leaves lngPaperDirection unchanged.
            Select Case objDntData.DntHeaderData.Rotation
                Case 0, 2
                    If lngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4 Then
                        lngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmHol
                    Else
                        lngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmVer
                    End If
                Case 1, 3
                    If lngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4 Then
                        lngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmVer
                    Else
                        lngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmHol
                    End If
            End Select
        End If
        objDntData.ClearBuffer()
        objDntData = Nothing
        Return (0)

    End Function

    ''' <summary>
    ''' Reads size and direction back from a paper label written by the list routines. IndexOf is
    ''' zero-based and Mid is one-based, so IndexOf("[") + 2 points at the first digit after the
    ''' bracket. For a label with [ at index 3 and digits 10, Mid positions 5 and 6 give 1 (enmA4)
    ''' and 0 (enmHol). A label with no bracket, or with one only at the start, leaves both values
    ''' unchanged.
    ''' </summary>
    Public Sub fnCheckDntFilePaperProperty(ByVal strPaper As String, ByRef lngPaperSize As enmPaperSize, ByRef lngPaperDirection As enmPaper)

        On Error Resume Next

        Dim intPaperSize As Integer
        Dim intPaperDirection As Integer

        If strPaper.LastIndexOf("[") <= 0 Then Exit Sub
        intPaperSize = Val(Mid(strPaper, strPaper.IndexOf("[") + 2, 1))
        intPaperDirection = Val(Mid(strPaper, strPaper.IndexOf("[") + 3, 1))

        lngPaperSize = intPaperSize
        lngPaperDirection = intPaperDirection

    End Sub

    ''' <summary>
    ''' Lists the DNT files in strPath where they are, without moving them, and returns how many
    ''' were listed, or -1 on any exception such as a missing folder. Subfolders are searched when
    ''' SearchSubFloder is 1.
    ''' </summary>
    Public Function fnGetFileListDataEx(ByVal strPath As String, ByRef objLists As ListView, Optional ByRef blnCheckRep As Boolean = False) As Long

        Dim blnLoopPath As Boolean

        Dim lngCount As Long
        Dim lngFilesize As Long
        Dim lngRes As Long

        Dim objSearchOp As Microsoft.VisualBasic.FileIO.SearchOption
        Dim objPaperDirection As enmPaper
        Dim objListFileSize As Long
        Dim objPaperSize As enmPaperSize
        Dim objItem As ListViewItem
        Dim objFileListItem As IO.FileInfo

        Dim strCheck As String
        Dim strBuf As String
        Dim strdir As String
        Dim msg As String

        Dim strBeforeFileName As String

        lngCount = 0
        lngFilesize = 0
        lngRes = 0

        strCheck = ""
        msg = ""
        strBeforeFileName = ""

        Try

            If gobjInfo.InfoStd.SearchSubFloder = 1 Then
                objSearchOp = FileIO.SearchOption.SearchAllSubDirectories
            Else
                objSearchOp = FileIO.SearchOption.SearchTopLevelOnly
            End If


            strdir = strPath
            objLists.Items.Clear()

            ' The extension is upper-cased before comparing, so .dnt and .Dnt files match as well.
            For Each strBeforeFileName In My.Computer.FileSystem.GetFiles(strdir, objSearchOp, "*").Where(Function(f) UCase(Path.GetExtension(f)) = ".DNT")
                lngCount = lngCount + 1
                ' Count is read again after the Add, so the Text set below holds the same
                ' one-based row number.
                objItem = objLists.Items.Add(objLists.Items.Count + 1)

                objFileListItem = New IO.FileInfo(strBeforeFileName)
                objItem.Text = objLists.Items.Count

                strBuf = Path.GetFileName(strBeforeFileName)
                objItem.SubItems.Add(strBuf)

                ' Assigning the Double quotient to a Long rounds to the nearest whole kB, so 1536
                ' bytes shows as 2.
                lngFilesize = objFileListItem.Length / 1024
                objItem.SubItems.Add(lngFilesize)

                ' objPaperSize and objPaperDirection persist across iterations, so after a failed
                ' load they still hold the previous file's values. The label built from them is
                ' only used when lngRes is 0.
                lngRes = fnCheckDntFileProperty(strBeforeFileName, objPaperSize, objPaperDirection)

                'V3.04a変更
                strCheck = IIf(objPaperSize = enmPaperSize.enmA4, "A4", "A5") & IIf(objPaperDirection = enmPaper.enmHol, "横", "縦") & "[" & objPaperSize & objPaperDirection & "]"

                ' The label is the size name, an orientation character and the two enum digits in
                ' brackets; for example, A4 with enmHol carries [10], which
                ' fnCheckDntFilePaperProperty and fnCheckReportInfo parse back.
                If lngRes = 0 Then
                    objItem.SubItems.Add(strCheck)
                Else
                    objItem.SubItems.Add("")
                End If

                ' Both branches add the same four empty cells (template ID, name, X, Y) followed
                ' by the full path, which keeps the path at SubItems(8).
                If blnCheckRep Then
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add(strBeforeFileName)
                Else
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add(strBeforeFileName)

                End If

            Next

            objLists.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            fnGetFileListDataEx = lngCount

        Catch ex As Exception
            Return (-1)

        End Try

    End Function

    '考え方
    'Scan処理は２回
    'Scan1として、最初のフォルダを検索
    'Scan2としてBeforeTempフォルダ以下を検索

    Public Function fnGetFileListData(ByVal strPath As String, ByRef objLists As ListView, Optional ByRef blnCheckRep As Boolean = False) As Long

        Dim blnLoopPath As Boolean

        Dim lngCount As Long
        Dim lngFilesize As Long
        Dim lngRes As Long

        Dim objSearchOp As Microsoft.VisualBasic.FileIO.SearchOption
        Dim objPaperDirection As enmPaper
        Dim objListFileSize As Long
        Dim objPaperSize As enmPaperSize
        Dim objItem As ListViewItem
        Dim objFileListItem As IO.FileInfo

        Dim strBuf As String
        Dim strdir As String

        Dim strBeforeFileName As String

        Dim strCheck As String
        Dim strBeforeTempRoot As String
        Dim strCopyPath As String
        Dim strCopyToFolder As String
        Dim strNewFileName As String

        Dim strCopyDir As String
        Dim strTempVal As String

        lngCount = 0
        lngFilesize = 0
        lngRes = 0

        strBeforeFileName = ""

        strCheck = ""
        strBeforeTempRoot = ""
        strCopyPath = ""
        strCopyToFolder = ""
        strNewFileName = ""
        strCopyDir = ""
        strTempVal = ""

        ' Any exception in either scan, including a failed copy or move, returns -1; files already
        ' moved stay in the batch folder.
        Try

            '1.Scanパスからファイルを抽出してテンポラリーに移す
            '2.テンポラリーに集められたファイルをScanする

            '今回、objLists -- ListViewには操作中のファイルのみを入れる
            'objLog --ListViewは使用せず基本的な情報のみ使用

            strdir = strPath

            If gobjInfo.InfoStd.SearchSubFloder = 1 Then
                objSearchOp = FileIO.SearchOption.SearchAllSubDirectories
            Else
                objSearchOp = FileIO.SearchOption.SearchTopLevelOnly
            End If

            objLists.Items.Clear()

            ' Creates a fresh batch folder for this call; strBeforeTempRoot receives the
            ' BeforeTemp root itself through the ByRef argument.
            strCopyToFolder = fnGetCopyToFolderName(strBeforeTempRoot)

            lngCount = 0
            '戻り値は処理数
            For Each strBeforeFileName In My.Computer.FileSystem.GetFiles(strdir, objSearchOp, "*").Where(Function(f) UCase(Path.GetExtension(f)) = ".DNT")

                lngCount = lngCount + 1

                strTempVal = Path.GetFileName(strBeforeFileName)
                strNewFileName = strCopyToFolder & "\" & strTempVal

                ' DataCopy 1 copies and overwrites an existing target; otherwise files are moved,
                ' and a move onto an existing name throws. Files from different source subfolders
                ' share one flat target folder, so equal names collide.
                If gobjInfo.InfoStd.DataCopy = 1 Then
                    System.IO.File.Copy(strBeforeFileName, strNewFileName, True)
                Else
                    System.IO.File.Move(strBeforeFileName, strNewFileName)
                End If
            Next


            lngCount = 0
            ' The second scan covers the whole BeforeTemp root recursively, so files left by
            ' earlier batches are listed too. The returned count comes from this scan, not from
            ' the number of files just gathered.
            For Each strBeforeFileName In My.Computer.FileSystem.GetFiles(strBeforeTempRoot, FileIO.SearchOption.SearchAllSubDirectories, "*").Where(Function(f) UCase(Path.GetExtension(f)) = ".DNT")

                lngCount = lngCount + 1
                objItem = objLists.Items.Add(objLists.Items.Count + 1)

                objFileListItem = New IO.FileInfo(strBeforeFileName)
                objItem.Text = objLists.Items.Count

                strTempVal = Path.GetFileName(strBeforeFileName)
                objItem.SubItems.Add(strTempVal)

                lngFilesize = objFileListItem.Length / 1024
                objItem.SubItems.Add(lngFilesize)

                lngRes = fnCheckDntFileProperty(strBeforeFileName, objPaperSize, objPaperDirection)

                'V3.04a変更
                strCheck = IIf(objPaperSize = enmPaperSize.enmA4, "A4", "A5") & IIf(objPaperDirection = enmPaper.enmHol, "横", "縦") & "[" & objPaperSize & objPaperDirection & "]"

                If lngRes = 0 Then
                    objItem.SubItems.Add(strCheck)
                Else
                    objItem.SubItems.Add("")
                End If

                If blnCheckRep Then
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    ' SubItems(8) holds the file's BeforeTemp location, which
                    ' fnCheckListToReportInfo opens later.
                    objItem.SubItems.Add(strBeforeFileName)
                Else
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add("")
                    objItem.SubItems.Add(strBeforeFileName)
                End If

            Next

            ' With no rows there is no content to measure, so the headers set the widths.
            If objLists.Items.Count = 0 Then
                objLists.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Else
                objLists.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            End If

            fnGetFileListData = lngCount

        Catch ex As Exception
            Return (-1)

        End Try

    End Function

    ''' <summary>
    ''' Creates and returns a new folder named yyyyMMdd_N under AppDefaultPath\BeforeTemp and sets
    ''' strFolder to the BeforeTemp root. When the root is new, it creates yyyyMMdd_0 directly
    ''' because intNumber is still 0. Otherwise N starts at 1 and rises until the candidate is
    ''' absent from the subfolders found at any depth. If numbers up to 10001 all exist, the
    ''' existing yyyyMMdd_10001 path is returned without creating anything.
    ''' </summary>
    Private Function fnGetCopyToFolderName(ByRef strFolder As String) As String

        Dim strCandidate As String
        Dim blnFolder As Boolean
        Dim strPath As String
        Dim msg As String
        Dim strToday As String
        Dim intNumber As Integer
        Dim objSearchFolder As New ArrayList

        blnFolder = False
        strPath = gobjInfo.AppDefaultPath & "\BeforeTemp"
        strFolder = strPath
        '最初の取り込みに
        strToday = Format(Today, "yyyyMMdd")

        If Not Directory.Exists(strPath) Then
            Directory.CreateDirectory(strPath)
            strPath = strPath & "\" & strToday & "_" & intNumber
            Directory.CreateDirectory(strPath)
            Return strPath
        Else

            strToday = Format(Today, "yyyyMMdd")
            ' The subfolder list is taken once, before the loop. Candidates are compared as whole
            ' path strings, which works because both sides are built from the same root text.
            GetSubfolders(strPath, objSearchFolder)

            intNumber = 0
            Do
                intNumber = intNumber + 1
                strCandidate = strFolder & "\" & strToday & "_" & intNumber
                blnFolder = fnSearchFolder(objSearchFolder, strCandidate)
                If blnFolder = True Then
                    If intNumber > 10000 Then Exit Do
                Else
                    Directory.CreateDirectory(strCandidate)
                    Exit Do
                End If
            Loop
            strPath = strCandidate
            Return strPath
        End If

    End Function

    ''' <summary>
    ''' Plain string equality over the whole list; the loop keeps going after a match, which does
    ''' not change the result.
    ''' </summary>
    Private Function fnSearchFolder(ByVal strPaths As ArrayList, ByVal strTPath As String) As Boolean
        '****************************************************************************
        'Name       :fnSearchFolder
        'Function   :フォルダ一覧に指定パスがあるか確認
        'Param      :
        'Remark     :
        '****************************************************************************

        Dim strPath As String

        fnSearchFolder = False

        For Each strPath In strPaths
            If strPath = strTPath Then fnSearchFolder = True
        Next

    End Function

    ''' <summary>
    ''' Appends every directory below folderName, depth first, with each parent before its own
    ''' children; one shared list collects the results across the recursion.
    ''' </summary>
    Private Sub GetSubfolders(ByVal folderName As String, ByRef subFolders As ArrayList)

        Dim subfolder As String

        ' Get the subfolders of folderName.
        Dim objFolders() As String = Directory.GetDirectories(folderName)

        For Each subfolder In objFolders
            subFolders.Add(subfolder)
            GetSubfolders(subfolder, subFolders)
        Next

    End Sub

    ''' <summary>
    ''' Identifies the template of each checked row, or of every row when blnAll is True, writing
    ''' ID, name and X/Y into SubItems 4 to 7 and moving recognized rows to objTargetLists. Returns
    ''' 0 for an empty list, -1 when stopped by gblnGetFileProcessAbort, and otherwise the number of
    ''' rows left in objLists. Any error recorded under On Error Resume Next turns the result into
    ''' -2, overriding -1.
    ''' </summary>
    Public Function fnCheckListToReportInfo(ByRef objLists As ListView, ByRef objTargetLists As ListView, Optional ByRef blnAll As Boolean = False, Optional ByRef blnProgress As Boolean = False) As Long

        Dim objItem As ListViewItem

        Dim blnProgressLoop As Boolean

        Dim lngValue As Long
        Dim lngCount As Long
        Dim lngRes As Long

        Dim sngX As Single
        Dim sngY As Single

        Dim strDntFile As String
        Dim strPaper As String
        Dim strID As String
        Dim strRep As String
        Dim objProgress As frmProgressTrance = Nothing

        Dim msg As String

        msg = ""
        strID = ""
        strRep = ""
        strPaper = ""
        lngValue = 0

        On Error Resume Next

        fnCheckListToReportInfo = 0
        If objLists.Items.Count = 0 Then Exit Function
        lngCount = 0
        If blnProgress Then
            objProgress = New frmProgressTrance
            objProgress.MaxValue = objLists.Items.Count
            objProgress.Show()

        End If

        ' A copy of the rows: Mono's enumerator skips the row after one that moves out.
        For Each objItem In New ArrayList(objLists.Items)
            ' Lets queued window messages, such as repaints of the progress form, run between
            ' rows.
            Application.DoEvents()

            If gblnGetFileProcessAbort Then
                '強制ループ停止
                lngValue = -1
                Exit For
            End If

            If objItem.Checked Or blnAll Then
                ' SubItems(8) is the full path column written by the list routines.
                strDntFile = objItem.SubItems(8).Text
                lngCount = lngCount + 1
                If blnProgress Then
                    objProgress.DataCount = lngCount
                    objProgress.DntFileName = strDntFile
                    objProgress.BringToFront()
                    objProgress.Update()

                End If
                If File.Exists(strDntFile) Then
                    ' The paper label at SubItems(3) is empty when the DNT header could not be
                    ' read; such rows are passed over with no cell changes and no message.
                    strPaper = objItem.SubItems(3).Text
                    If strPaper.Length > 0 Then
                        lngRes = fnCheckReportInfo(strDntFile, strPaper, strID, strRep, sngX, sngY)
                        ' fnCheckReportInfo returns the axis check result, so only a positive
                        ' value counts as success.
                        If lngRes > 0 Then
                            If strID = "" Then
                                objItem.SubItems(4).Text = strID
                                objItem.SubItems(5).Text = strRep
                                objItem.SubItems(6).Text = Format(sngX, "0.0")
                                objItem.SubItems(7).Text = Format(sngY, "0.0")
                            Else
                                objItem.SubItems(4).Text = strID
                                objItem.SubItems(5).Text = strRep
                                objItem.SubItems(6).Text = Format(sngX, "0.0")
                                objItem.SubItems(7).Text = Format(sngY, "0.0")
                                'V3.0.41a
                                If strRep.Length > 0 Then
                                    ' Rows are moved only when they have a nonempty ID and a name
                                    ' free of [. Fallback names from fnCheckReportInfo that carry
                                    ' a bracketed note therefore stay in objLists.
                                    If strRep.IndexOf("[") = -1 Then
                                        sbListMove(objItem, objTargetLists)
                                    End If
                                End If
                            End If
                            If blnProgress Then
                                objProgress.Msg = strID & ":" & strRep
                                objProgress.Refresh()
                            End If
                        Else
                            If blnProgress Then
                                objProgress.Msg = ("テンプレート確認エラー！")
                                objProgress.Refresh()
                            End If
                        End If
                    Else
                        ' Reached when the file at SubItems(8) no longer exists; the row stays in
                        ' place with zeroed coordinates.
                        objItem.SubItems(4).Text = ""
                        objItem.SubItems(5).Text = "ファイルエラー"
                        objItem.SubItems(6).Text = "0.0"
                        objItem.SubItems(7).Text = "0.0"
                        If blnProgress Then
                            objProgress.Msg = "ファイルエラー!"
                            objProgress.Refresh()
                        End If
                    End If


                End If

            End If

        Next

        If objLists.Items.Count > 0 Then
            objLists.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        Else
            objLists.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        End If

        ' The normal result counts what remains in objLists after the moves, not how many rows
        ' were processed.
        If Not lngValue < 0 Then
            lngValue = objLists.Items.Count
        End If
        If blnProgress Then
            objProgress.Close()
            objProgress.Dispose()
            objProgress = Nothing
        End If

        If Err.Number <> 0 Then
            lngValue = -2
        End If
        Return lngValue
    End Function

    ''' <summary>
    ''' Copies a row into objToLists and removes it from its own list. SubItems(0) is the row text
    ''' itself, so the loop skips the first sub-item to avoid a duplicate column. The new item
    ''' starts with the target's next row number as its text, which is then replaced by the source
    ''' row's number.
    ''' </summary>
    Public Sub sbListMove(ByVal objFromList As ListViewItem, ByVal objToLists As ListView)

        Dim objItem As ListViewItem
        Dim objSubItem As ListViewItem.ListViewSubItem
        Dim intCount As Integer

        intCount = 0
        objItem = objToLists.Items.Add(objToLists.Items.Count + 1)

        objItem.Text = objFromList.Text

        For Each objSubItem In objFromList.SubItems
            intCount = intCount + 1
            If intCount > 1 Then
                objItem.SubItems.Add(objSubItem.Text)
            End If
        Next
        objFromList.Remove()
        objToLists.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

    End Sub

    ''' <summary>
    ''' Matches a DNT file to a registered template. The paper digits in strPaperInfo select paper
    ''' settings and an axis definition, CheckAxisRef measures an offset, ChecIDRef reads the ID at
    ''' the adjusted position, and the ID is then looked up in gobjRMData.RepLists. Returns
    ''' CheckAxisRef's result, 0 when [ is the first character, or -1 if any error occurred under On
    ''' Error Resume Next.
    ''' </summary>
    Public Function fnCheckReportInfo(ByVal strDntFileName As String, ByVal strPaperInfo As String, ByRef strRepID As String, ByRef strRepName As String, ByRef sngX As Single, ByRef sngY As Single) As Long

        Dim strAxisFile As String
        Dim strPath As String
        Dim strIDs() As String

        Dim lngRes As Long

        Dim k As Integer
        Dim intPosition As Integer
        Dim intDataSize As Integer

        Dim objPaper As enmPaper
        Dim objPaperSize As enmPaperSize
        Dim blnFind As Boolean
        Dim objRepList As clsRepList

        Dim objXmldata As clsXmlData

        Dim sngX1 As Single
        Dim sngY1 As Single
        Dim sngX2 As Single
        Dim sngY2 As Single

        Dim strFileName As String

        Dim strOneChar As String

        strAxisFile = ""
        sngX1 = 0
        sngY1 = 0
        objXmldata = Nothing
        strIDs = Nothing
        blnFind = False
        strPath = ""
        strOneChar = ""

        On Error Resume Next

        lngRes = 1
        intPosition = strPaperInfo.LastIndexOf("[")
        If intPosition = 0 Then
            lngRes = 0
            fnCheckReportInfo = lngRes
            Exit Function
        End If

        ' The two characters after the last [ are the size and direction digits, parsed the same
        ' way as in fnCheckDntFilePaperProperty.
        objPaperSize = Val(Mid(strPaperInfo, intPosition + 2, 1))
        objPaper = Val(Mid(strPaperInfo, intPosition + 3, 1))

        gobjCallaVia.sbNewSetPaperSetting(objPaperSize, objPaper)

        strPath = gobjInfo.AppDefaultPath & "\LORRALOR_Form"

        lngRes = gobjRMData.RepLists.Find("", "", "", "", "", "")

        '枠定義ファイルを取得
        strAxisFile = ""
        ' The first RepDatas entry with this paper size and direction supplies the axis file and
        ' the DefX/DefY offsets. With no match, the axis file stays empty and both offsets stay 0.
        For Each objXmldata In gobjCallaVia.RepDatas
            If objXmldata.PaperSize = objPaperSize And objXmldata.PapaerDirection = objPaper Then
                sngX1 = objXmldata.DefX
                sngY1 = objXmldata.DefY
                ' No separator is inserted, so the stored axis file name is appended directly
                ' after "LORRALOR_Axis".
                strAxisFile = gobjInfo.AppDefaultPath & "\LORRALOR_Axis" & objXmldata.RepAXisLorralorFileName
                Exit For
            End If
        Next

        gobjCallaVia.AxisFileName = strAxisFile
        lngRes = gobjCallaVia.CheckAxisRef(strDntFileName, strAxisFile, sngX1, sngY1, sngX, sngY)

        ' Both file names are logged on every call, whether or not an axis file was found.
        gobjLogging.ErrLog(0, "AXS", "AXIS:元ファイル" & strDntFileName, Nothing)
        gobjLogging.ErrLog(0, "AXS", "AXIS:Defファイル" & strAxisFile, Nothing)

        ' The measured offsets are scaled by 2.5, rounded, and added to the definition offsets;
        ' for example, a measured X of 4.3 becomes round(10.75) = 11, and with DefX 5 the result
        ' is 16.
        sngX2 = Math.Round(sngX * 2.5, 0)
        sngY2 = Math.Round(sngY * 2.5, 0)
        sngX = sngX2 + sngX1
        sngY = sngY2 + sngY1

        '次に用紙種別の認識
        strRepID = ""
        strRepID = gobjCallaVia.ChecIDRef(strDntFileName, strAxisFile, sngX, sngY)
        If strRepID.IndexOf(vbCrLf) > 0 Then
            strIDs = Split(strRepID, vbCrLf)
            strPath = ""
            For Each strOneChar In strIDs
                strPath = strPath & strOneChar
            Next
            strRepID = strPath
        End If

        '認識された１文字の用紙IDから目的の用紙種別への切り替え

        blnFind = False
        strRepName = ""
        ' IDs of three or more characters are compared by numeric value, so 007 matches a stored
        ' 7.
        If strRepID.Length >= 3 Then
            For Each objRepList In gobjRMData.RepLists
                If Val(objRepList.RepID) = Val(strRepID) Then
                    blnFind = True
                    strRepName = objRepList.ReportName
                    Exit For
                End If
            Next
            ' An unknown ID falls back to the first entry with RepCode below 20 and the same paper
            ' size and type. That entry's name is combined with the unread ID and a note, and
            ' strRepID becomes that entry's ID.
            If Not blnFind Then
                strRepName = "テンプレートID不明、Memoとして適用"
                For Each objRepList In gobjRMData.RepLists
                    If Val(objRepList.RepCode) < 20 And objRepList.PaperSize = objPaperSize And objRepList.PaperType = objPaper Then
                        blnFind = True
                        strRepName = objRepList.ReportName & "[" & strRepID & ")" & "[" & strRepName & "]"
                        strRepID = objRepList.RepID
                        Exit For
                    End If
                Next


            End If
        Else
            ' IDs shorter than three characters are treated as unread and take the same fallback
            ' entry. A bracketed note is appended whether or not an entry is found, so here
            ' strRepName always contains [.
            For Each objRepList In gobjRMData.RepLists
                If Val(objRepList.RepCode) < 20 And objRepList.PaperSize = objPaperSize And objRepList.PaperType = objPaper Then
                    blnFind = True
                    strRepName = objRepList.ReportName
                    strRepID = objRepList.RepID
                    Exit For
                End If
            Next

            If blnFind Then
                strRepName = strRepName & "[" & "テンプレートIDの認識ができません。メモを適用します。]"
            Else
                strRepName = strRepName & "[" & "テンプレートIDの認識ができません。]"
            End If

        End If



        fnCheckReportInfo = lngRes

        If Err.Number <> 0 Then
            fnCheckReportInfo = -1
        End If


    End Function

    ''' <summary>
    ''' Fills objCbo with a leading blank entry followed by RepID:ReportName for each template, or
    ''' only for those matching lngPaperSize and lngPaperDir when blnAll is False. FindDataToCombo
    ''' relies on this format. Returns the total template count, not the number of entries added.
    ''' </summary>
    Public Function fnSetRepDataToCombo(ByRef objCbo As ComboBox, ByVal objRepLists As clsRepLists, Optional ByVal blnAll As Boolean = True, Optional ByVal lngPaperSize As enmPaperSize = enmPaperSize.enmA4, Optional ByVal lngPaperDir As enmPaper = enmPaper.enmVer) As Long

        Dim objRepList As clsRepList
        Dim lngRes As Long

        On Error Resume Next
        ' Find is called with six empty strings before iterating, as fnCheckReportInfo also does
        ' before its lookups.
        lngRes = objRepLists.Find("", "", "", "", "", "")
        objCbo.Items.Clear()
        objCbo.Items.Add("")
        For Each objRepList In objRepLists
            If blnAll Or (Not blnAll And objRepList.PaperSize = lngPaperSize And objRepList.PaperType = lngPaperDir) Then
                objCbo.Items.Add(objRepList.RepID & ":" & objRepList.ReportName)
            End If

        Next
        fnSetRepDataToCombo = objRepLists.Count

    End Function

    ''' <summary>
    ''' Selects the combo entry whose text before the first colon equals strFindRepID, setting Text
    ''' rather than SelectedIndex; with no match, the selection is cleared. The blank entry and
    ''' entries that start with a colon never match, so an empty ID always clears the selection.
    ''' </summary>
    Public Sub FindDataToCombo(ByRef objCombo As ComboBox, ByRef strFindRepID As String)

        Dim blnFind As Boolean

        Dim i As Integer

        Dim objData As Object
        Dim strText As String
        Dim strRepID As String

        On Error Resume Next

        blnFind = False
        i = 0
        For Each objData In objCombo.Items
            strText = objData.ToString
            If (strText.Length > 0) Then
                If strText.IndexOf(":") > 0 Then
                    strRepID = Left(strText, strText.IndexOf(":"))

                    If strFindRepID = strRepID And strRepID.Length > 0 Then
                        objCombo.Text = strText
                        blnFind = True
                        Exit For
                    End If
                End If
                i = i + 1
            End If
        Next
        If Not blnFind Then
            objCombo.SelectedIndex = -1
        End If
        If Err.Number <> 0 Then

        End If
    End Sub

    ''' <summary>
    ''' Imports a template pack the user picks. After a title line, each line of the .PAK file is a
    ''' comma-separated row with the template ID in field 0, a table file in field 2 and a DNT file
    ''' in field 3. Each row whose two files both exist goes through InportTableFile into the
    ''' database at InfoStd.DBPath, and a system log entry is added. Returns 0 when the dialog is
    ''' cancelled and -1 on an exception, and the progress form is closed after the Try block.
    ''' </summary>
    Public Function fnAddPack() As Long

        Dim objProgres As frmProgressTrance
        Dim intFileHandle As Short
        Dim strPackData() As String = Nothing
        Dim strPath As String
        Dim strDntFileName As String
        Dim strTableFile As String
        Dim strDBPath As String
        Dim lngRes As Long
        Dim intCount As Integer
        Dim intLine As Integer
        Dim intRepCount As Integer
        Dim msg As String
        Dim objTempStrData() As String = Nothing
        Dim strID As String

        intRepCount = 0
        strID = ""


        fnAddPack = 0
        objProgres = New frmProgressTrance
        objProgres.Show()
        objProgres.Update()
        Try


            '支援者がその場でセットできるように、修正になることを考慮してセットアップとは別にメニューをセットする
            'データベースのコピー、上書きになるので他のフィールドは更新されない
            'テンプレート定義更新に合わせて登録したテンプレートはここで更新されることとなる
            strPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & "TemplatePack.PAK"
            strDntFileName = fnGetFile(strPath, enmFileType.enmPACK, "")
            If strDntFileName.Length = 0 Then Exit Try

            strPath = Path.GetDirectoryName(strDntFileName)

            ' Lines are stored from index 1, leaving index 0 unused, so intCount equals the index
            ' of the last line.
            intFileHandle = FreeFile()
            FileOpen(intFileHandle, strDntFileName, OpenMode.Input)
            intCount = 0
            Do Until EOF(intFileHandle)
                intCount = intCount + 1
                ReDim Preserve strPackData(intCount)
                strPackData(intCount) = LineInput(intFileHandle)
            Loop
            FileClose(intFileHandle)
            objProgres.MaxValue = intCount
            objProgres.DataCount = 0

            '先頭はタイトル
            strDBPath = gobjInfo.InfoStd.DBPath

            ' Starting at 2 skips the title line, so a file with only that line imports nothing.
            For intLine = 2 To intCount
                objTempStrData = Split(strPackData(intLine), ",")
                lngRes = modFileAccess.CheckSplitData(strPackData(intLine), 5, objTempStrData, ",")
                intRepCount = intRepCount + 1
                strID = Trim(objTempStrData(0))
                ' Field paths are appended straight to the pack's folder. GetDirectoryName returns
                ' that folder without a trailing separator except at a drive root, so the fields
                ' need their own leading backslash.
                strTableFile = strPath & objTempStrData(2)
                strDntFileName = strPath & objTempStrData(3)


                ' Rows whose table file or DNT file is missing are skipped silently.
                If File.Exists(strTableFile) And File.Exists(strDntFileName) Then

                    ' DataCount takes the line number, so it keeps pace with MaxValue even though
                    ' skipped rows never update it.
                    objProgres.DataCount = intLine
                    objProgres.Msg = "テンプレートテーブル定義作成中"
                    objProgres.DntFileName = "テンプレートID:" & strID & "...File名:" & strTableFile
                    objProgres.Update()

                    lngRes = gobjRMData.InportTableFile(strTableFile, strDntFileName, strDBPath, gobjRMData, gobjInfo.AppDefaultPath & "\LORRALOR_Form")
                    gobjRMData.SysLogs.AddLog(enmSysLogType.enmInportData, 0, "", "メモテンプレートデータベース生成")

                End If


            Next


        Catch ex As Exception
            lngRes = -1
        Finally
        End Try

        objProgres.Close()
        objProgres.Dispose()
        objProgres = Nothing
        Return lngRes

    End Function

End Module
