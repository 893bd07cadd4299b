' Fills and reads WinForms combo boxes and list views, converts color and comma-separated strings,
' and opens folder and file pickers. Every combo lookup matches an item by Val of its text, so
' items built as "number:label" (SetComboRef, sbInitComboLogType, fnArrayDataType) can be found
' again by their number. List views are reset by sbSetListBase through sbInitListColumns.
' sbInitListRepData must build the columns before sbILoadListRepData fills the rows, because both
' walk clsRepFields in the same order with the same visibility test. Many routines run under On
' Error Resume Next, so a failing step leaves its outputs partly set instead of raising.
Option Strict Off
Option Explicit On
Imports Logging
Imports System.Exception
Imports DalvaTec
Module modDispCtrl


    ''' <summary>
    ''' Joins elements 1 through UBound with tabs and skips element 0. For {"x","a","b","c"}, j is
    ''' 3, the loop adds "a" &amp; Tab &amp; "b" &amp; Tab, and the last line appends "c". When
    ''' UBound is 1 the loop does not run, and only element 1 is returned.
    ''' </summary>
    Public Function SetHolidayComboList(ByRef strHolidayList() As String) As String
        Dim i As Short
        Dim j As Short
        Dim strBuf As String

        strBuf = ""
        On Error Resume Next

        ' Under Resume Next, a failing UBound or index leaves strBuf as far as it was built, which
        ' is returned.
        j = UBound(strHolidayList)
        For i = 1 To j - 1
            strBuf = strBuf & strHolidayList(i) & vbTab
        Next i
        strBuf = strBuf & strHolidayList(j)

        SetHolidayComboList = strBuf
    End Function

    ''' <summary>
    ''' Selects each item in turn and compares Val of the shown text with lngIndex. Val reads only
    ''' the leading number, so "12:Name" matches 12, and a blank item reads as 0. Each selection
    ''' change raises the combo's SelectedIndexChanged. On a match that item stays selected;
    ''' otherwise the selection is cleared to -1.
    ''' </summary>
    Public Sub FindDataToCombo(ByRef objCombo As System.Windows.Forms.ComboBox, ByRef lngIndex As Integer)
        Dim i As Short
        Dim IndexFind As Boolean 'INDEX重複フラグ
        '------------------------------------------------------------------------------
        '機能：IndexNoよりComboの選択位置を決定する
        '------------------------------------------------------------------------------
        On Error Resume Next


        IndexFind = False
        For i = 0 To objCombo.Items.Count - 1
            objCombo.SelectedIndex = i
            If Val(objCombo.Text) = lngIndex Then
                IndexFind = True
                Exit For
            End If
        Next i

        If IndexFind = False Then
            objCombo.SelectedIndex = -1
        End If

        ' Err still holds any error raised inside the loop; it is logged with its number negated.
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-(Err.Number), "MOD", "modMain:FindDataToCombo Method" & Err.Description, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Runs the same search as FindDataToCombo, but on a miss it falls back to item 0 instead of no
    ''' selection. It then disables the combo when lngRunMode is 0 and enables it for any other
    ''' value.
    ''' </summary>
    Public Sub FindDataToComboGroup(ByRef objCombo As System.Windows.Forms.ComboBox, ByRef lngIndex As Integer, ByRef lngRunMode As Integer)
        Dim i As Short
        Dim IndexFind As Boolean 'INDEX重複フラグ
        '------------------------------------------------------------------------------
        '機能：IndexNoよりComboの選択位置を決定する
        '------------------------------------------------------------------------------
        On Error Resume Next
        IndexFind = False
        For i = 0 To objCombo.Items.Count - 1
            objCombo.SelectedIndex = i
            If Val(objCombo.Text) = lngIndex Then
                IndexFind = True
                Exit For
            End If
        Next i

        If IndexFind = False Then
            objCombo.SelectedIndex = 0
        End If
        If lngRunMode = 0 Then
            objCombo.Enabled = False
        Else
            objCombo.Enabled = True
        End If
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-(Err.Number), "MOD", "modMain:FindDataToCombo Method" & Err.Description, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' The bounds of strData drive the loop, and only indices that strBuff also has are copied,
    ''' trimmed. For example, with strBuff indexed 0–2 and strData 0–4, elements 0–2 are filled and
    ''' 3–4 keep their earlier values.
    ''' </summary>
    Public Sub InportDataDimCheck(ByRef strBuff() As String, ByRef strData() As String)
        Dim i As Short
        On Error Resume Next

        For i = LBound(strData) To UBound(strData)
            If UBound(strBuff) >= i Then
                strData(i) = Trim(strBuff(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list as a blank, then intYear, intYear-1, intYear-2 and intYear-3 as numbers,
    ''' newest first, and selects the blank.
    ''' </summary>
    Public Sub SetComboYear(ByRef objCombo As System.Windows.Forms.ComboBox, Optional ByVal intYear As Integer = 0)
        Dim i As Short
        '------------------------------------------------------------------------------
        '機能：Comboに年を設定するメソッド
        '------------------------------------------------------------------------------
        On Error Resume Next


        '年の入力が0の場合は今年を使用する
        If intYear = 0 Then
            ' intYear is ByVal here, so the caller's value is not changed.
            intYear = Year(Now)
        End If

        '年用リストボックスの設定
        objCombo.Items.Clear()

        'プロパティ使用時(ＶＢの場合)
        objCombo.Items.Add("")
        For i = 0 To 3
            objCombo.Items.Add(intYear - i)
        Next
        objCombo.SelectedIndex = 0
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：リストボックスに区分IDをセットするサブルーチン
    '
    '引数：objRefs:            区分コレクション
    '      objCombo:           リストボックスオブジェクト
    '
    '戻値：無し
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SetComboRef(ByRef objRefs As clsRefs, ByRef objCombo As System.Windows.Forms.ComboBox)
        Dim IndexNo As Long
        Dim objRef As clsRef
        '区分マスターの初期化
        On Error Resume Next
        IndexNo = objRefs.Find("", "")

        '区分用リストボックスの設定
        objCombo.Items.Clear()

        'プロパティ使用時(ＶＢの場合)
        objCombo.Items.Add("")

        For Each objRef In objRefs
            objCombo.Items.Add(objRef.indexNo & ":" & objRef.ReferString)
        Next
        objCombo.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Adds a blank first item, then one item per user. blnUIDOnly chooses between the bare UserID
    ''' and "UserID:UserName"; both start with the ID, so the Val-based lookups read the same
    ''' leading part. Nothing is left selected.
    ''' </summary>
    Public Sub SetComboUserID(ByRef objUsers As clsUsers, ByRef lngUsersCnt As Integer, ByRef objCombo As System.Windows.Forms.ComboBox, ByRef blnUIDOnly As Boolean)
        Dim objUser As clsUser
        Dim strBuf As String

        On Error Resume Next

        '実施予定者用リストボックスの設定
        objCombo.Items.Clear()
        'プロパティ使用時(ＶＢの場合)
        objCombo.Items.Add("")
        For Each objUser In objUsers
            If blnUIDOnly Then
                strBuf = objUser.UserID
            Else
                strBuf = objUser.UserID & ":" & objUser.UserName
            End If
            objCombo.Items.Add(strBuf)
        Next
        objCombo.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Returns the index of the first item whose Val equals lngNoID, or -1. After Exit For, i still
    ''' holds the matching index. There is no error handler here, so errors reach the caller. On a
    ''' miss the last item stays selected, because the loop changes the selection as it goes.
    ''' </summary>
    Public Function GetComboList(ByRef objCombo As System.Windows.Forms.ComboBox, ByRef lngNoID As Integer) As Integer
        Dim i As Short
        Dim IndexFind As Boolean 'INDEX重複フラグ

        IndexFind = False

        For i = 0 To objCombo.Items.Count - 1
            objCombo.SelectedIndex = i
            If Val(objCombo.Text) = lngNoID Then
                IndexFind = True
                Exit For
            End If
        Next i

        If IndexFind Then
            GetComboList = i
        Else
            GetComboList = -1
        End If

    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：年用リストボックスに年を設定するサブルーチン
    '
    '引数：cboTmp：            リストボックスオブジェクト
    '      intYear:            年
    '
    '戻値：無し
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SetYearCombo(ByRef cboTmp As System.Windows.Forms.ComboBox, Optional ByRef intYear As Short = 0)
        Dim i As Short

        '年の入力が0の場合は今年を使用する
        If intYear = 0 Then
            intYear = Year(Now)
        End If

        '年用リストボックスの設定
        cboTmp.Items.Clear()
        For i = 1 To 4
            ' At i = 4 the offset is 0, so the last item is intYear itself.
            cboTmp.Items.Add(CStr(intYear - (4 - i)))
        Next i

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：月用リストボックスに月を設定するサブルーチン
    '
    '引数：cboTmp：            リストボックスオブジェクト
    '
    '戻値：無し
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SetMonthCombo(ByRef cboTmp As System.Windows.Forms.ComboBox)
        Dim i As Short

        '月用リストボックスの設定
        cboTmp.Items.Clear()
        For i = 1 To 12
            ' Items are the strings "1" to "12" with no blank, so index + 1 equals the month.
            cboTmp.Items.Add(CStr(i))
        Next i

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：コンマ文字のデータを配列に設定するサブルーチン
    '
    '引数：strData:              セットする文字列
    '      intData:              セットする変数(参照渡し)
    '
    '戻値：セットしたデータの最大添字
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function SetAryToTM(ByVal strData As String, ByRef intData() As Short) As Short
        Dim strWork() As String
        Dim ubData As Short
        Dim i As Short
        'データ初期化
        On Error Resume Next
        ' Erasing first means the empty-string case returns with intData set to Nothing. That case
        ' returns 0, the same value as a one-element list.
        Erase intData
        If strData = "" Then
            SetAryToTM = 0
            Exit Function
        End If

        strWork = Split(strData, ",")
        '要素数設定
        ubData = UBound(strWork)
        ReDim Preserve intData(ubData)
        '値の設定
        For i = 0 To ubData
            ' Val reads only a leading number, so "7a" gives 7. A value too large for Short fails
            ' to convert, and under Resume Next that element stays 0.
            intData(i) = Val(strWork(i))
        Next i

        SetAryToTM = ubData
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：色設定データ（16進数）をデータに変換するサブルーチン
    '
    '引数：
    '      strR:              赤データ
    '      strG:              緑データ
    '      strB:               青データ
    '
    '戻値：色データ
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function ChangeColorHextoDEG(ByRef strR As String, ByRef strG As String, ByRef strB As String) As Integer
        Dim intR As Short
        Dim intG As Short
        Dim intB As Short

        On Error Resume Next
        intR = CShort("&H" & strR)
        intG = CShort("&H" & strG)
        intB = CShort("&H" & strB)

        ChangeColorHextoDEG = RGB(intR, intG, intB)
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：色設定データ（10進数）を16進数データに変換するサブルーチン
    '
    '引数：lngColor:           色データ
    '      strR:              赤データ
    '      strG:              緑データ
    '      strB:              青データ
    '
    '戻値：無し
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub ChangeColorDEGtoHex(ByRef lngColor As Integer, ByRef strR As String, ByRef strG As String, ByRef strB As String)
        Dim strClr As String

        On Error Resume Next

        ' Padding to six digits keeps short values aligned, and taking the right six digits keeps
        ' only the low 24 bits of wider values.
        strClr = Right("000000" & Hex(lngColor), 6)
        strR = Mid(strClr, 5, 2)
        strG = Mid(strClr, 3, 2)
        strB = Mid(strClr, 1, 2)

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：フォルダ選択ダイアログでフォルダ名称を取得する関数
    '
    '引数：strBaseFolder:       基準フォルダ名称
    '      strFolderName:       フォルダ名称
    '      objFolder:           フォルダ選択ダイアログ
    '      strFullName:         (参)フルパス
    '戻値：基準フォルダ以下のフォルダ名称
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function fnGetFolderName(ByVal strBaseFolder As String, ByRef strFolderName As String, ByRef objFolder As System.Windows.Forms.FolderBrowserDialog, Optional ByRef strFullName As String = "") As String
        Dim intPos As Integer
        Dim strWork As String
        Dim strWork2 As String
        Dim strDir As String

        strWork = ""
        strWork2 = ""
        strDir = ""

        On Error Resume Next
        intPos = Len(strBaseFolder) + 1
        strFullName = strBaseFolder & strFolderName
        strDir = strFolderName
        If System.IO.Directory.Exists(strFullName) Then
            objFolder.SelectedPath = strFullName
        Else
            If System.IO.Directory.Exists(strBaseFolder) Then
                objFolder.SelectedPath = strBaseFolder
            Else
                objFolder.RootFolder = System.Environment.SpecialFolder.Desktop
            End If
        End If
        If objFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            strFullName = objFolder.SelectedPath
            ' The cut is made purely by character count; the selected path is not checked to lie
            ' under the base.
            strWork2 = Mid(strFullName, intPos)
        End If
        fnGetFolderName = strWork2
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：ファイル選択ダイアログでファイル名称を取得し、フォルダ名称を
    '       コールされたモジュールに渡す関数
    '
    '引数：strBeforeFileName:    変更前ファイル名称
    '      strBaseFolder:          基準フォルダ名称
    '      vntFileType:          ファイル用途対象
    '      strFolder:            (参)フォルダ名称
    '
    '戻値：選択したファイル名称
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function fnPutFileName(ByVal strBeforeFileName As String, ByVal strBaseFolder As String, ByVal vntFileType As modOnsNoteUsbCheck.enmFileType, Optional ByRef strFolder As String = "") As String
        Dim intPos As Integer
        Dim FileDlgOpen As New System.Windows.Forms.OpenFileDialog
        Dim vntFileFolder As Object
        Dim RtnCode As Long

        fnPutFileName = ""

        RtnCode = 0

        On Error Resume Next
        If Trim(strFolder) = "" Then
            strFolder = "C:\"
        Else
            If System.IO.Directory.Exists(strFolder) = False Then
                strFolder = strBaseFolder
                If System.IO.Directory.Exists(strFolder) = False Then
                    strFolder = "C:\"
                End If
            End If
        End If
        FileDlgOpen.InitialDirectory = strFolder

        ' Each file type maps to a single filter entry. Unlisted types fall back to CSV.
        Select Case vntFileType
            Case modOnsNoteUsbCheck.enmFileType.enmCsv
                FileDlgOpen.Filter = "CSV files (*.CSV)|*.CSV"
            Case modOnsNoteUsbCheck.enmFileType.enmLorralor
                FileDlgOpen.Filter = "TechNote LORRALOR files (*.LORRALOR)|*.Lorralor"
            Case modOnsNoteUsbCheck.enmFileType.enmDnt
                FileDlgOpen.Filter = "TechNote DNT files (*.DNT)|*.DNT"
            Case modOnsNoteUsbCheck.enmFileType.enmPdf
                FileDlgOpen.Filter = "TechNote PDF files (*.PDF)|*.PDF"
            Case modOnsNoteUsbCheck.enmFileType.enmTif
                FileDlgOpen.Filter = "Report Format Tif files (*.Tif*)|*.Tif*"
            Case modOnsNoteUsbCheck.enmFileType.enmExe
                ' This filter matches only a file named CallaVia.Exe, not any executable.
                FileDlgOpen.Filter = "Lorralor Conv Exe files (*.Exe)|CallaVia.Exe"
            Case modOnsNoteUsbCheck.enmFileType.enmExcel
                FileDlgOpen.Filter = "顧客提出用テンプレート files (*.xls)|*.xls"
            Case Else
                FileDlgOpen.Filter = "CSV files (*.CSV)|*.CSV"
        End Select

        ' FilterIndex is 1-based, and each filter string here holds just one entry.
        FileDlgOpen.FilterIndex = 1
        ' RestoreDirectory makes the dialog put the process's current directory back after it
        ' closes.
        FileDlgOpen.RestoreDirectory = True

        If FileDlgOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            fnPutFileName = FileDlgOpen.FileName
            strFolder = System.IO.Path.GetDirectoryName(fnPutFileName)
            If InStr(fnPutFileName, strBaseFolder) > 0 And intPos > 0 Then
                fnPutFileName = Mid(fnPutFileName, intPos)
            End If
        End If


    End Function


    ''' <summary>
    ''' Offers the same file-type filters as fnPutFileName, but uses strFolder as the start folder
    ''' with no existence fallback. It returns the full chosen path, or "" on cancel, and on OK
    ''' writes the chosen directory back to strFolder.
    ''' </summary>
    Public Function fnGetMasterFileName(ByVal strBeforeFileName As String, ByVal strBaseFolder As String, ByVal vntFileType As modOnsNoteUsbCheck.enmFileType, Optional ByRef strFolder As String = "") As String
        Dim intPos As Integer
        Dim FileDlgOpen As New System.Windows.Forms.OpenFileDialog
        Dim vntFileFolder As Object
        Dim RtnCode As Long

        fnGetMasterFileName = ""
        RtnCode = 0

        On Error Resume Next
        intPos = Len(strBaseFolder) + 1
        FileDlgOpen.InitialDirectory = strFolder

        Select Case vntFileType
            Case modOnsNoteUsbCheck.enmFileType.enmCsv
                FileDlgOpen.Filter = "CSV files (*.CSV)|*.CSV"
            Case modOnsNoteUsbCheck.enmFileType.enmLorralor
                FileDlgOpen.Filter = "TechNote LORRALOR files (*.LORRALOR)|*.Lorralor"
            Case modOnsNoteUsbCheck.enmFileType.enmDnt
                FileDlgOpen.Filter = "TechNote DNT files (*.DNT)|*.DNT"
            Case modOnsNoteUsbCheck.enmFileType.enmPdf
                FileDlgOpen.Filter = "TechNote PDF files (*.PDF)|*.PDF"
            Case modOnsNoteUsbCheck.enmFileType.enmTif
                FileDlgOpen.Filter = "Report Format Tif files (*.Tif*)|*.Tif*"
            Case modOnsNoteUsbCheck.enmFileType.enmExe
                FileDlgOpen.Filter = "Lorralor Conv Exe files (*.Exe)|CallaVia.Exe"
            Case modOnsNoteUsbCheck.enmFileType.enmExcel
                FileDlgOpen.Filter = "顧客提出用テンプレート files (*.xls)|*.xls"
            Case Else
                FileDlgOpen.Filter = "CSV files (*.CSV)|*.CSV"
        End Select

        FileDlgOpen.FilterIndex = 1
        FileDlgOpen.RestoreDirectory = True

        If FileDlgOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            fnGetMasterFileName = FileDlgOpen.FileName
            strFolder = System.IO.Path.GetDirectoryName(fnGetMasterFileName)
        End If

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '機能：リストビューの初期化を行うサブルーチン
    '
    '引数：objList:              リストビューオブジェクト
    '
    '戻値：無し
    '
    '備考：無し
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub sbSetListBase(ByRef objList As Object)
        objList.View = System.Windows.Forms.View.Details
        objList.FullRowSelect = True
        objList.GridLines = True
        ' Not under Mono: its ListView keeps the hot row's index after that row leaves the list, and
        ' the next mouse move then throws.
        objList.HotTracking = Environment.OSVersion.Platform <> PlatformID.Unix
        ' With HideSelection off, the selected rows stay highlighted when the list loses focus.
        objList.HideSelection = False
        objList.Columns.Clear()
        ' ListView.Clear removes both items and columns, so the list comes back completely empty.
        objList.Clear()

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'データ管理画面（frmDntManager, frmDataAttendToCsv）の一覧・コンボの初期化
    '  blnCheck : 一覧にチェックボックスを付ける / コンボは先頭の実項目を選択する
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub sbInitListColumns(ByRef objList As ListView, ByVal blnCheck As Boolean, ByVal ParamArray strHeaders() As String)
        sbSetListBase(objList)
        objList.CheckBoxes = blnCheck
        For Each strHeader As String In strHeaders
            objList.Columns.Add(strHeader, strHeader, -2)
        Next
    End Sub

    Public Sub sbInitListData(ByRef objList As ListView, ByVal blnCheck As Boolean)
        ' 列はテンプレートの選択後に sbInitListRepData が作る
        sbInitListColumns(objList, blnCheck)
    End Sub

    ''' <summary>
    ''' Column order follows the argument order, so any code that fills these rows must add subitems
    ''' in the same order.
    ''' </summary>
    Public Sub sbInitresultListUser(ByRef objList As ListView, ByVal blnCheck As Boolean)
        sbInitListColumns(objList, blnCheck, "ユーザID", "社員番号", "ユーザ名", "カナ", "部署", "更新日時")
    End Sub

    Public Sub sbInitresultListLog(ByRef objList As ListView, ByVal blnCheck As Boolean)
        sbInitListColumns(objList, blnCheck, "日時", "エラーNo", "種別", "内容")
    End Sub

    Public Sub sbInitresultListTemplate(ByRef objList As ListView, ByVal blnCheck As Boolean)
        sbInitListColumns(objList, blnCheck, "テンプレートID", "テンプレート名")
    End Sub

    Public Sub sbInitCsvList(ByRef objList As ListView, ByVal blnCheck As Boolean)
        sbInitListColumns(objList, blnCheck, "ID", "コード", "タイトル", "ファイル名", "更新日時")
    End Sub

    Public Sub sbInitListUplog(ByRef objList As ListView, ByVal blnCheck As Boolean)
        sbInitListColumns(objList, blnCheck, "登録日時", "ユーザID", "ユーザ名", "テンプレートID", "テンプレート名", _
                          "ファイル名", "用紙", "X", "Y", "Dntファイル", "更新日時")
    End Sub

    Public Sub sbInitComboLogType(ByRef objCombo As ComboBox, ByVal blnCheck As Boolean)
        ' 項目は "番号:種別名"（Val で番号を読む）。空欄は全種別
        objCombo.Items.Clear()
        objCombo.Items.AddRange(New String() {"", "0:正常", "100:システム", "130:DB", "160:A/C", "190:Form", _
                                              "200:ユーザ", "300:Shop", "400:認証", "500:WatchDoc", "600:同期"})
        ' blnCheck selects "0:正常" (index 1) instead of the blank entry.
        objCombo.SelectedIndex = If(blnCheck, 1, 0)
    End Sub

    Public Sub sbInitComboUserDescription(ByRef objCombo As ComboBox, ByVal blnCheck As Boolean)
        ' 登録済みユーザの部署の一覧。空欄は全部署
        objCombo.Items.Clear()
        objCombo.Items.Add("")
        ' Find("Department") is called on the collection before it is enumerated, and only
        ' non-blank DistinctData values become items.
        gobjRMData.UserDescriptions.Find("Department")
        For Each objDesc As clsUserDescription In gobjRMData.UserDescriptions
            If objDesc.DistinctData <> "" Then objCombo.Items.Add(objDesc.DistinctData)
        Next
        ' The first real item is chosen only when blnCheck is set and such an item exists;
        ' otherwise the blank one is chosen.
        objCombo.SelectedIndex = If(blnCheck And objCombo.Items.Count > 1, 1, 0)
    End Sub

    ''' <summary>
    ''' One column per field with ViewField >= 1 (every field when blnNoView), in RepFields order;
    ''' the column sort and fnGetUpLogColumn count the visible fields in this same order.
    ''' </summary>
    Public Sub sbInitListRepData(ByRef objList As ListView, ByVal objRepFields As clsRepFields, ByVal blnNoView As Boolean)
        ' Called with no headers, this clears the list and turns checkboxes off, leaving the field
        ' columns as the only columns.
        sbInitListColumns(objList, False)
        For Each objRepField As clsRepField In objRepFields
            If blnNoView Or objRepField.ViewField >= 1 Then
                ' The key is always FieldName. The header shows ColHeader, or falls back to
                ' FieldName when ColHeader is blank.
                objList.Columns.Add(objRepField.FieldName, If(objRepField.ColHeader <> "", objRepField.ColHeader, objRepField.FieldName), -2)
            End If
        Next
    End Sub

    ''' <summary>
    ''' One row per record with the values of the columns of sbInitListRepData (Text is the first,
    ''' normally AtNo). With objListRecs, each record's AtNo also goes into the page-group row of
    ''' its group number (the field marked LinkRecNo), in column 1 + intPageNo.
    ''' </summary>
    Public Sub sbILoadListRepData(ByRef objList As ListView, ByVal objRepFields As clsRepFields, ByVal objRepToCsvs As clsRepToCsvDatas, _
                                  ByVal objRepDatas As clsRepDatas, ByVal lngCsvAtID As Long, ByVal blnNoView As Boolean, _
                                  ByRef objListRecs As ListView, ByVal intPageNo As Integer, ByVal strOption As String)
        Dim objItem As ListViewItem
        Dim objRecItem As ListViewItem
        Dim strGroup As String

        ' Only this list is cleared. objListRecs keeps its rows, so rows for other page numbers
        ' build up across calls.
        objList.Items.Clear()
        For Each objRepData As clsRepData In objRepDatas
            objItem = Nothing
            strGroup = ""
            For Each objRepField As clsRepField In objRepFields
                ' The group is read from every LinkRecNo field, visible or not. When several
                ' fields are marked, the last one in field order wins.
                If objRepField.LinkRecNo <> 0 Then strGroup = fnGetRepDataValue(objRepData, objRepField.FieldName)
                If blnNoView Or objRepField.ViewField >= 1 Then
                    If objItem Is Nothing Then
                        ' The first visible field becomes the row's Text, and the rest become
                        ' subitems. If no field is visible, no row is added for the record.
                        objItem = objList.Items.Add(fnGetRepDataValue(objRepData, objRepField.FieldName))
                    Else
                        objItem.SubItems.Add(fnGetRepDataValue(objRepData, objRepField.FieldName))
                    End If
                End If
            Next
            If Not objListRecs Is Nothing And intPageNo > 0 And strGroup <> "" Then
                objRecItem = Nothing
                ' Looks up the group in column 1 of the rows. The scan goes through the whole
                ' list, so the last matching row is used.
                For Each objFind As ListViewItem In objListRecs.Items
                    If objFind.SubItems(1).Text = strGroup Then objRecItem = objFind
                Next
                If objRecItem Is Nothing Then
                    ' A new group row gets its 1-based position as Text and the group in column 1.
                    objRecItem = objListRecs.Items.Add(CStr(objListRecs.Items.Count + 1))
                    objRecItem.SubItems.Add(strGroup)
                End If
                ' Pads the row with blanks up to the column count, so the page column can be
                ' written.
                Do While objRecItem.SubItems.Count < objListRecs.Columns.Count
                    objRecItem.SubItems.Add("")
                Loop
                ' The page column is 1 + intPageNo. For intPageNo 2 that is column 3, which is
                ' written only when objListRecs has at least 4 columns; otherwise the AtNo is
                ' silently dropped.
                If 1 + intPageNo < objRecItem.SubItems.Count Then objRecItem.SubItems(1 + intPageNo).Text = CStr(objRepData.AtNo)
            End If
        Next
    End Sub

    ' 定型項目（FIndexNo 1-10）はレコードのメンバー、それ以外は DataValues から
    Private Function fnGetRepDataValue(ByVal objRepData As clsRepData, ByVal strFieldName As String) As String
        ' Fixed names match case-insensitively through UCase, while DataValues names must match
        ' exactly. Dates use one fixed pattern, so every date column reads alike.
        Select Case UCase(strFieldName)
            Case "ATNO" : Return CStr(objRepData.AtNo)
            Case "EVENTTIME" : Return Format(objRepData.EventTime, "yyyy/MM/dd HH:mm:ss")
            Case "ADDTIME" : Return Format(objRepData.AddTime, "yyyy/MM/dd HH:mm:ss")
            Case "USERID" : Return objRepData.UserID
            Case "REPATID" : Return CStr(objRepData.RepAtID)
            Case "REPID" : Return objRepData.RepID
            Case "SENDED" : Return CStr(objRepData.Sended)
            Case "DNTFILENAME" : Return objRepData.DntFileName
            Case "UPLOADLOGID" : Return CStr(objRepData.UploadLogID)
            Case "RENEWAL" : Return Format(objRepData.Renewal, "yyyy/MM/dd HH:mm:ss")
        End Select
        ' The first DataValue with a matching name wins. An unknown name returns "".
        For Each objValue As clsDataValue In objRepData.DataValues
            If objValue.FieldName = strFieldName Then Return objValue.DataValue
        Next
        Return ""
    End Function

    ''' <summary>Sorts the list by one column, ascending or descending.</summary>
    Public Sub sbSortListView(ByRef objList As ListView, ByVal intColumn As Integer, ByVal blnAscending As Boolean)
        ' Column and Order are set before the comparer is attached, so the sort uses them from its
        ' first comparison.
        Dim objSorter As New ListViewItemComparer
        objSorter.Column = intColumn
        objSorter.Order = If(blnAscending, SortOrder.Ascending, SortOrder.Descending)
        objList.ListViewItemSorter = objSorter
        objList.Sort()
    End Sub

    ''' <summary>
    ''' Items "code:label" of the data-type combos; the codes are DalvaTec's enmDBDataType.
    ''' </summary>
    Public Function fnArrayDataType() As String()
        ' The blank first item stands for no type. Each code is the leading number of its item, so
        ' FindDataToCombo and GetComboList can locate it through Val.
        Return New String() {"", "0:(A)オートNo", "1:(N)数", "2:(G)実数", "3:(D)日付/時刻型", "4:(T)文字型", _
                             "5:(C)Yes/No型", "6:(I)画像", "7:長文字型", "8:日付数値型", "9:半角文字型"}
    End Function
End Module
