Imports System.IO
Imports System.Collections.Generic

''' <summary>
''' CallaVia.exe（文字変換モジュール）との連携と、用紙ごとの基準（Axis）設定
''' </summary>
''' <remarks>
''' 変換は CallaVia.exe を別プロセスで起動して行う:
''' CallaVia.exe -silent テンプレート(.Lorralor) ペンデータ(.dnt) 出力(.csv) -X補正 -Y補正（mm）。
''' 基準設定は CaltaBex の既定フォルダ（マイドキュメント\Tegakitous\DB）の RepCnf.xml。
''' </remarks>
Public Class CallaViaLib

    ''' <summary>ペン座標1ドットの長さ（mm、2000dpi）</summary>
    Private Const DOT_MM As Single = 25.4F / 2000.0F
    ''' <summary>基準項目の外でも、その項目のストロークとして数える距離（mm）</summary>
    Private Const AXIS_SEARCH_MM As Single = 10.0F
    ''' <summary>CheckAxisRef の補正値の単位（mm）。呼び出し元は 2.5 倍して mm にする。</summary>
    Private Const AXIS_UNIT_MM As Single = 2.5F

    ''' <summary>
    ''' Both the saved settings file read in the constructor and the default target of SaveXml are
    ''' built from this folder with a "\" separator.
    ''' </summary>
    Private mstrAppDefaultPath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Tegakitous\DB"
    Private mstrCallaViaExeFile As String
    ''' <summary>
    ''' Replaced wholesale by the RepDatas setter, after which SaveXml writes the new object.
    ''' </summary>
    Private mobjRepDatas As New clsXmlDatas
    Private mstrAxisFileName As String = ""

    ''' <summary>
    ''' CallaVia.exe の既定の場所を決め、基準設定を読み込む。
    ''' </summary>
    Public Sub New()
        ' このライブラリは CaltaBex.exe と同じフォルダに置かれる。
        mstrCallaViaExeFile = Path.Combine(Path.GetDirectoryName(New Uri(GetType(CallaViaLib).Assembly.CodeBase).LocalPath), "CallaVia.exe")
        ' まだ保存されていなければ、インストールされた既定の基準設定（LORRALOR_Axis\RepCnf.xml）を読む。
        If mobjRepDatas.LoadXml(mstrAppDefaultPath & "\RepCnf.xml") < 0 Then
            ' The fallback's own result is ignored, so construction goes on whichever of the two
            ' files loads.
            mobjRepDatas.LoadXml(Path.Combine(Path.GetDirectoryName(mstrCallaViaExeFile), "LORRALOR_Axis", "RepCnf.xml"))
        End If
    End Sub

    ''' <summary>CallaVia.exe のパス（既定はこのプログラムと同じフォルダ）</summary>
    Public Property CallaViaExeFile() As String
        Get
            Return mstrCallaViaExeFile
        End Get
        Set(ByVal Value As String)
            mstrCallaViaExeFile = Value
        End Set
    End Property

    ''' <summary>CallaVia.exe があるとき True</summary>
    Public ReadOnly Property CallaViaInst() As Boolean
        Get
            ' Checked on every read, so a path changed through CallaViaExeFile is seen at once.
            Return File.Exists(mstrCallaViaExeFile)
        End Get
    End Property

    ''' <summary>用紙ごとの基準設定（RepCnf.xml）</summary>
    Public Property RepDatas() As clsXmlDatas
        Get
            Return mobjRepDatas
        End Get
        Set(ByVal Value As clsXmlDatas)
            mobjRepDatas = Value
        End Set
    End Property

    ''' <summary>テンプレート定義フォルダ（既定フォルダからの相対）</summary>
    Public ReadOnly Property LORRALOR_Form_FLDR() As String
        Get
            ' Starts with a backslash so it can be appended straight to a folder path.
            Return "\LORRALOR_Form"
        End Get
    End Property

    ''' <summary>用紙認識に使う基準定義ファイル</summary>
    Public Property AxisFileName() As String
        Get
            Return mstrAxisFileName
        End Get
        Set(ByVal Value As String)
            mstrAxisFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' CallaVia.exe でペンデータをテンプレートに沿って CSV に変換する。終わるまで待つ。
    ''' </summary>
    ''' <returns>書き出した CSV のパス。失敗したときは "-1"（Val が -1）。</returns>
    Public Function ExchangeDnt(ByVal strDntFile As String, ByVal strCsvFile As String, ByVal strLorralorFile As String, ByVal sngX As Single, ByVal sngY As Single) As String
        ' The executable path is captured here, when the call starts.
        Dim objStart As New ProcessStartInfo(mstrCallaViaExeFile)

        Try
            ' The converter takes template, pen data and output in that order, unlike this
            ' method's parameters; e.g. sngX 1.5 and sngY -2 end the line with "-X1.5 -Y-2".
            objStart.Arguments = "-silent " & fnArg(strLorralorFile) & " " & fnArg(strDntFile) & " " & fnArg(strCsvFile) & " -X" & sngX.ToString() & " -Y" & sngY.ToString()
            ' Shell execution is off so the executable starts directly with the given arguments,
            ' and no console window is shown.
            objStart.UseShellExecute = False
            objStart.CreateNoWindow = True
            Using objProcess As Process = Process.Start(objStart)
                ' Blocks with no time limit until the converter exits; a non-zero exit code is
                ' logged with the full argument line and the method falls through to "-1".
                objProcess.WaitForExit()
                If objProcess.ExitCode = 0 Then Return strCsvFile
                gobjLogging.ErrLog(objProcess.ExitCode, "EXC", "CallaViaLib.ExchangeDnt " & objStart.Arguments, Nothing)
            End Using
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", "CallaViaLib.ExchangeDnt[" & ex.Message & "]", Nothing)
        End Try
        ' Callers test Val(result) = -1, as ChecIDRef does, so this string marks failure instead
        ' of a path.
        Return "-1"
    End Function

    ''' <summary>
    ''' CallaVia.exe に渡すパス。引用符で囲み、"\" をこのシステムの区切りにする。
    ''' Linux では "\" を読み替えるのは Mono の MONO_IOMAP だけで、CallaVia は "/" をひとつしか含まない引数をオプションとみなす。
    ''' </summary>
    Private Function fnArg(ByVal strPath As String) As String
        ' Example: on a system whose separator is "/", C:\x\a.dnt is passed as "C:/x/a.dnt",
        ' quotes included, so paths with spaces stay one argument.
        Return """" & strPath.Replace("\"c, Path.DirectorySeparatorChar) & """"
    End Function

    ''' <summary>
    ''' 基準設定を書き込む。"" は既定フォルダの RepCnf.xml。
    ''' </summary>
    Public Function SaveXml(Optional ByVal strFileName As String = "") As Boolean
        If strFileName.Length = 0 Then
            strFileName = mstrAppDefaultPath & "\RepCnf.xml"
        End If
        Return mobjRepDatas.SaveXml(strFileName)
    End Function

    ''' <summary>
    ''' この用紙サイズと向きの基準設定がなければ、新しく加える（基準定義ファイルなし、補正 0）。
    ''' オプション画面はこの行を編集する。
    ''' </summary>
    Public Sub sbNewSetPaperSetting(ByVal lngPaperSize As Long, ByVal lngPaperDirection As Long)
        Dim objData As clsXmlData

        ' A row matches only when both size and direction match; the first match ends the method,
        ' so an existing row is never changed.
        For Each objData In mobjRepDatas
            If objData.PaperSize = lngPaperSize And objData.PapaerDirection = lngPaperDirection Then Exit Sub
        Next
        ' The key is the count plus one as text; with 3 rows the new key is "4", and IndexNo, set
        ' after Add, is also 4.
        objData = mobjRepDatas.Add(CStr(mobjRepDatas.Count + 1))
        objData.IndexNo = mobjRepDatas.Count
        objData.PaperSize = lngPaperSize
        objData.PapaerDirection = lngPaperDirection
        ' The digits are joined before Val, so size 1 and direction 0 give RepType 10.
        objData.RepType = Val(lngPaperSize & lngPaperDirection)
        objData.RepAXisLorralorFileName = ""
        objData.Renewal = Format(Now, "yyyy/MM/dd")
    End Sub

    ''' <summary>
    ''' ページのずれを、基準定義ファイルの項目とその近くに書かれたストロークから測る。
    ''' ストロークは sngDefX, sngDefY（mm）だけ動かしてから各項目に割り当て、項目ごとに
    ''' ストロークの外接矩形の中心と項目範囲の中心の差をとって平均する。
    ''' </summary>
    ''' <param name="sngX">ずれを打ち消す補正（2.5mm 単位。呼び出し元が 2.5 倍して既定値に足す）</param>
    ''' <returns>1: 測れた（近くにストロークがなければ補正 0）、-1: 基準定義ファイルかペンデータが読めない</returns>
    Public Function CheckAxisRef(ByVal strDntFile As String, ByVal strAxisFile As String, ByVal sngDefX As Single, ByVal sngDefY As Single, ByRef sngX As Single, ByRef sngY As Single) As Long
        Dim objItems As New clsLorralorDatas
        Dim objDnt As New DntFileLib.DntData
        Dim objStroke As New List(Of DntFileLib.clsDntDataItem)
        Dim sngBox(,) As Single
        Dim intFound() As Integer
        Dim sngDx As Single, sngDy As Single
        Dim intItems As Integer

        ' Cleared first, so every -1 return, and a page with no strokes near any item, leaves both
        ' at 0.
        sngX = 0
        sngY = 0
        Try
            If Not File.Exists(strAxisFile) Then Return -1
            objItems.fnGetXmlLorralorFile(strAxisFile, objItems)
            ' OrElse loads the pen file only when the axis file produced items.
            If objItems.Count = 0 OrElse objDnt.LoadDntDataFile(strDntFile, False) < 0 Then Return -1
            ' Row indexes follow item IndexNo; columns 0 to 3 hold left, top, right and bottom in
            ' mm, and intFound counts strokes per row.
            ReDim sngBox(objItems.Count, 3)
            ReDim intFound(objItems.Count)
            ' 区切り（PenColor 0）までを1本のストロークとして項目に割り当てる。最後のストロークも区切りで終える。
            objDnt.DntDataItems.Add(New DntFileLib.clsDntDataItem)
            For Each objPoint As DntFileLib.clsDntDataItem In objDnt.DntDataItems
                ' Consecutive separators leave the list empty and are skipped, so no empty stroke
                ' reaches sbAddStroke.
                If objPoint.PenColor <> 0 Then
                    objStroke.Add(objPoint)
                ElseIf objStroke.Count > 0 Then
                    sbAddStroke(objStroke, objItems, sngDefX, sngDefY, sngBox, intFound)
                    ' sbAddStroke keeps only the bounds, so the list can be reused for the next
                    ' stroke.
                    objStroke.Clear()
                End If
            Next
            For Each objItem As clsLorralorData In objItems
                ' Items with no stroke nearby are left out of the average.
                If intFound(objItem.IndexNo) > 0 Then
                    intItems += 1
                    ' Box center minus item center; example: a box from 48 to 62 on an item from
                    ' 40 to 60 gives (48 + 62 - 40 - 60) / 2 = 5 mm to the right.
                    sngDx += (sngBox(objItem.IndexNo, 0) + sngBox(objItem.IndexNo, 2) - objItem.X1 - objItem.X2) / 2
                    sngDy += (sngBox(objItem.IndexNo, 1) + sngBox(objItem.IndexNo, 3) - objItem.Y1 - objItem.Y2) / 2
                End If
            Next
            If intItems > 0 Then
                ' Negated to cancel the shift and divided by 2.5: an average of 5 mm gives sngX
                ' -2, which the caller turns back into -5 mm.
                sngX = -sngDx / intItems / AXIS_UNIT_MM
                sngY = -sngDy / intItems / AXIS_UNIT_MM
            End If
            ' Returns 1 even when no item had a stroke, with both offsets left at 0.
            Return 1
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", "CallaViaLib.CheckAxisRef[" & ex.Message & "]", Nothing)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' 1本のストロークを、中心がいちばん近い項目（範囲から AXIS_SEARCH_MM 以内）に加え、その項目の外接矩形（mm）を広げる。
    ''' </summary>
    Private Sub sbAddStroke(ByVal objStroke As List(Of DntFileLib.clsDntDataItem), ByVal objItems As clsLorralorDatas, ByVal sngDefX As Single, ByVal sngDefY As Single, ByVal sngBox(,) As Single, ByVal intFound() As Integer)
        ' Dots become mm at 25.4 / 2000 each, then the default shift is added: PenX 4000 is 50.8
        ' mm, plus sngDefX 1 gives 51.8.
        Dim sngL As Single = objStroke.Min(Function(p) p.PenX) * DOT_MM + sngDefX
        Dim sngT As Single = objStroke.Min(Function(p) p.PenY) * DOT_MM + sngDefY
        Dim sngR As Single = objStroke.Max(Function(p) p.PenX) * DOT_MM + sngDefX
        Dim sngB As Single = objStroke.Max(Function(p) p.PenY) * DOT_MM + sngDefY
        Dim sngCx As Single = (sngL + sngR) / 2, sngCy As Single = (sngT + sngB) / 2
        Dim sngBest As Single = Single.MaxValue
        Dim sngDist As Single
        Dim lngIdx As Long = -1

        For Each objItem As clsLorralorData In objItems
            ' The center must lie in the item rectangle widened by 10 mm on each side; Min and Max
            ' allow either corner order.
            If sngCx >= Math.Min(objItem.X1, objItem.X2) - AXIS_SEARCH_MM And sngCx <= Math.Max(objItem.X1, objItem.X2) + AXIS_SEARCH_MM And
               sngCy >= Math.Min(objItem.Y1, objItem.Y2) - AXIS_SEARCH_MM And sngCy <= Math.Max(objItem.Y1, objItem.Y2) + AXIS_SEARCH_MM Then
                ' Squared distance to the item center is enough for comparing; strict < keeps the
                ' earliest item in collection order on a tie.
                sngDist = (sngCx - (objItem.X1 + objItem.X2) / 2) ^ 2 + (sngCy - (objItem.Y1 + objItem.Y2) / 2) ^ 2
                If sngDist < sngBest Then
                    sngBest = sngDist
                    lngIdx = objItem.IndexNo
                End If
            End If
        Next
        ' A stroke near no item is dropped and does not affect the result.
        If lngIdx < 0 Then Exit Sub
        ' The first stroke sets the item's box; later strokes only widen it.
        If intFound(lngIdx) = 0 Then
            sngBox(lngIdx, 0) = sngL : sngBox(lngIdx, 1) = sngT : sngBox(lngIdx, 2) = sngR : sngBox(lngIdx, 3) = sngB
        Else
            sngBox(lngIdx, 0) = Math.Min(sngBox(lngIdx, 0), sngL) : sngBox(lngIdx, 1) = Math.Min(sngBox(lngIdx, 1), sngT)
            sngBox(lngIdx, 2) = Math.Max(sngBox(lngIdx, 2), sngR) : sngBox(lngIdx, 3) = Math.Max(sngBox(lngIdx, 3), sngB)
        End If
        intFound(lngIdx) += 1
    End Sub

    ''' <summary>
    ''' ページに書かれたテンプレートIDを、基準定義ファイルをテンプレートとして CallaVia で読む。
    ''' </summary>
    ''' <returns>基準定義ファイルの項目の順に、読めた値を改行（vbCrLf）でつないだもの。読めないときは ""。</returns>
    Public Function ChecIDRef(ByVal strDntFile As String, ByVal strAxisFile As String, ByVal sngX As Single, ByVal sngY As Single) As String
        ' A new GUID per call keeps concurrent calls from sharing an output file.
        Dim strCsvFile As String = Path.Combine(Path.GetTempPath(), "CallaViaID" & Guid.NewGuid().ToString("N") & ".csv")
        Dim objItems As New clsLorralorDatas
        Dim objHeaders As clsCsvDatas = Nothing
        Dim objRows As clsCsvDatas = Nothing
        Dim strIDs As New List(Of String)

        Try
            ' The axis file serves as the template, and sngX, sngY are passed to the converter
            ' unchanged.
            If Val(ExchangeDnt(strDntFile, strCsvFile, strAxisFile, sngX, sngY)) = -1 Then Return ""
            If fnGetCsvFileData(strCsvFile, objHeaders, objRows) < 2 Then Return ""
            objItems.fnGetXmlLorralorFile(strAxisFile, objItems)
            ' 見出しが項目名の列だけを読む（ファイル名・日時の列は除く）
            For Each objItem As clsLorralorData In objItems
                ' Only header row 1 and data row 1 are read; the outer loop over items makes the
                ' result follow the axis file's item order.
                For Each objHeader As clsDataValue In objHeaders(1).DataValues
                    ' Columns are matched by header name; empty cells are skipped, and a name
                    ' matching several headers adds each non-empty value.
                    If objHeader.DataValue = objItem.ItemName AndAlso objRows(1).DataValues(objHeader.IndexNo).DataValue <> "" Then
                        strIDs.Add(objRows(1).DataValues(objHeader.IndexNo).DataValue)
                    End If
                Next
            Next
            ' With no values found the join gives "".
            Return String.Join(vbCrLf, strIDs)
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", "CallaViaLib.ChecIDRef[" & ex.Message & "]", Nothing)
            Return ""
        Finally
            ' Runs after the return value is computed, so the temporary CSV is removed on success,
            ' failure and exception alike.
            If File.Exists(strCsvFile) Then File.Delete(strCsvFile)
        End Try
    End Function

    ''' <summary>
    ''' CSV ファイルを読む（clsCsvDatas.GetCsvFileData と同じ）。
    ''' </summary>
    Public Function fnGetCsvFileData(ByVal strFileName As String, ByRef objCsvHeaders As clsCsvDatas, ByRef objCsvDatas As clsCsvDatas) As Long
        ' A new reader per call, so no state carries between calls.
        Return New clsCsvDatas().GetCsvFileData(strFileName, objCsvHeaders, objCsvDatas)
    End Function

    ''' <summary>
    ''' 変換結果の CSV を読み、そこに書かれた画像ファイル（手書き項目の画像）を集める。
    ''' </summary>
    ''' <param name="strPageDir">最初の画像ファイルのフォルダ</param>
    ''' <param name="objImgDatas">データ行ごとの画像ファイル（BeforeFilePathName、DataHeader は列の見出し）</param>
    ''' <param name="objCsvDatas">CSV のデータ行</param>
    ''' <returns>最初の画像ファイルのパス。ないときは ""。</returns>
    Public Function fnLoadCsvDataImgFile(ByVal strCsvFile As String, ByRef strPageDir As String, ByRef objImgDatas As clsCsvDatas, ByRef objCsvDatas As clsCsvDatas) As String
        Dim objHeaders As clsCsvDatas = Nothing
        Dim strImgFile As String = ""

        ' Replaced before reading, so an early "" return leaves an empty collection and strPageDir
        ' unchanged.
        objImgDatas = New clsCsvDatas
        If fnGetCsvFileData(strCsvFile, objHeaders, objCsvDatas) < 2 Then Return ""
        For Each objRow As clsCsvData In objCsvDatas
            ' Each data row gets an image row with the same key, even if it holds no image.
            Dim objImgRow As clsCsvData = objImgDatas.Add(objRow.Key)
            For Each objValue As clsDataValue In objRow.DataValues
                ' The extension is lowercased before the lookup, so "a.JPG" counts, but only when
                ' the file exists.
                If Array.IndexOf({".bmp", ".jpg", ".gif", ".png", ".tif", ".tiff"}, Path.GetExtension(objValue.DataValue).ToLower()) >= 0 AndAlso File.Exists(objValue.DataValue) Then
                    With objImgRow.DataValues.Add()
                        .BeforeFilePathName = objValue.DataValue
                        ' The header comes from header row 1 at the same column index as the
                        ' value.
                        .DataHeader = objHeaders(1).DataValues(objValue.IndexNo).DataValue
                    End With
                    ' Keeps the first image in row and column order across the whole file.
                    If strImgFile = "" Then strImgFile = objValue.DataValue
                End If
            Next
        Next
        ' strPageDir changes only when an image was found.
        If strImgFile <> "" Then strPageDir = Path.GetDirectoryName(strImgFile)
        Return strImgFile
    End Function

End Class
