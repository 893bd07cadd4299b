' Drives the main window of a pen-data importer. It gathers .dnt files from a folder into lstFile,
' lets the user give each row a template ID and offsets, and moves ready rows to lstTargetFile. It
' then turns those rows into CSV and JPEG output and loads the CSV into the database. Rows keep
' their data in fixed sub-item slots: 3 the paper text, 4 the template ID, 5 the template name or
' check text, 6 and 7 the X and Y offsets, 8 the full .dnt path. Every method that reads or writes
' rows relies on that layout. Loading runs fnLoadDntFile and then sbCheckListToReportInfo, while
' conversion runs fnExchange, which settles the user record before sbExchangeDntFileToTrance walks
' lstTargetFile; shared state lives in gobjInfo, gobjRMData, gobjCallaVia and
' gblnGetFileProcessAbort.
Imports System.IO
Imports System.Threading
Imports DalvaTec
Imports DalvaTec.modVeldeBexEnum

Public Class frmMain

    '----------------------------------------------------
    'ｱｲｺﾝ化時のﾒﾆｭｰ及びアイコン
    '----------------------------------------------------
    Private micoNotify As System.Drawing.Icon


    ''' <summary>
    ''' Comparer for lstFile, created in frmMain_Load. lstFile_ColumnClick only changes its Column
    ''' and Mode, so it must exist before the first header click.
    ''' </summary>
    Private mobjlistViewItemSorter1 As ListViewItemComparer
    Private mobjlistViewItemSorter2 As ListViewItemComparer
    ''' <summary>
    ''' Comparer for lstTranceResult, also created in frmMain_Load. Its click handler changes only
    ''' the column.
    ''' </summary>
    Private mobjlistViewItemSorter3 As ListViewItemComparer


    Private mblnErrorExit As Boolean = False

    Private mblnShutDown As Boolean = False
    Private mstrFilePath As String = ""

    ''' <summary>
    ''' Folder of the last load, set by fnLoadDntFile and sbLoadDntFileFromUSB. sbReload opens its
    ''' folder dialog there.
    ''' </summary>
    Private mstrDrivePath As String = ""

    Private mblnShowManagerNow As Boolean = False
    ''' <summary>
    ''' True only while frmDntManager is open as a dialog from the menu or toolbar. The main form is
    ''' hidden for that time.
    ''' </summary>
    Public Property ShowManagerNow() As Boolean
        Get
            ShowManagerNow = mblnShowManagerNow
        End Get
        Set(ByVal Value As Boolean)
            mblnShowManagerNow = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain accessor for mstrFilePath. That field is separate from mstrDrivePath, which is the one
    ''' the loading methods set.
    ''' </summary>
    Public Property UsbFilePath() As String
        Get
            UsbFilePath = mstrFilePath
        End Get
        Set(ByVal Value As String)
            mstrFilePath = Value
        End Set
    End Property


    ''' <summary>
    ''' Empties only the source list. Rows already in lstTargetFile stay, and the button states are
    ''' recomputed from the new counts.
    ''' </summary>
    Public Sub sbUSBDeviceFree()
        lstFile.Items.Clear()
        sbChangeButtonEnable()
    End Sub

    '----------------------------------------------------
    ' 処理概要：USBからデータを読込A
    '----------------------------------------------------
    Public Sub sbLoadDntFileFromUSB(ByVal strFilePath As Object)
        ' strFilePath arrives as Object and becomes a String through fnLoadDntFile's parameter,
        ' and it is also kept as mstrDrivePath.
        Dim intCnt As Long = 0
        Dim blnAuto As Boolean = False
        ' Conversion is automatic only when gobjInfo exists and AutoExcange is 1. Otherwise
        ' fnLoadDntFile asks its usual question, and nothing is converted here.
        If Not gobjInfo Is Nothing Then
            If gobjInfo.InfoStd.AutoExcange = 1 Then
                blnAuto = True
            End If
        End If
        ' Every control is off during the load. Turning them all back on at the end and then
        ' calling sbChangeButtonEnable narrows them again to what the list counts allow.
        sbNowTranceButtonEnable(False)
        ' intCnt is the number of files listed. It is 0 when the user declines the template check
        ' and -2 when the load throws. Only a positive count, with a row left in either list,
        ' brings the window forward.
        intCnt = fnLoadDntFile(strFilePath, blnAuto)

        mstrDrivePath = strFilePath

        ' Recognition moves the recognised rows to lstTargetFile, so rows in either list count.
        If lstFile.Items.Count + lstTargetFile.Items.Count > 0 And intCnt > 0 Then
            ' The form may be hidden after minimizing. Making it visible and normal before
            ' Activate brings it to the front for the new files.
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
            Me.Activate()
            If blnAuto Then
                Dim objList As ListViewItem
                Dim strRepID As String = ""
                Dim strCheckMessage As String = ""
                ' From here on, an error on one row is skipped and the loop goes on with the next
                ' row.
                On Error Resume Next
                ' A copy of the rows: Mono's enumerator skips the row after one that moves out.
                For Each objList In New ArrayList(lstFile.Items)
                    strRepID = objList.SubItems(4).Text
                    strCheckMessage = objList.SubItems(5).Text
                    ' A row moves only if it has a template ID and its column 5 text holds no "[".
                    ' For example, ID "12" named "Form A" moves, while ID "12" with bracketed
                    ' check text stays for the user to look at.
                    If strRepID.Length > 0 Then
                        If strCheckMessage.IndexOf("[") = -1 Then
                            sbListMove(objList, lstTargetFile)
                        End If
                    End If
                Next
                ' Conversion runs only if some row reached lstTargetFile, counting rows recognised
                ' by the check. It uses the user ID and name as they stand in the combo and text
                ' box.
                If lstTargetFile.Items.Count > 0 Then
                    intCnt = fnExchange()
                End If
            End If
        End If
        ' Re-enabling turns every control on, so sbChangeButtonEnable must follow to switch off
        ' what the counts do not allow.
        sbNowTranceButtonEnable(True)
        sbChangeButtonEnable()
    End Sub

    '----------------------------------------------------
    ' 処理概要：手書きファイル（.dnt）をListViewに取込
    '----------------------------------------------------
    Private Function fnGetFileList(ByRef strFilePath As String) As Long
        ' Errors are skipped. The count returned by fnGetFileListData is both the result and the
        ' status text, for example "Count=5".
        On Error Resume Next
        ' An empty folder path returns 0 without touching the list.
        If strFilePath = "" Then
            fnGetFileList = 0
            Exit Function
        End If
        fnGetFileList = fnGetFileListData(strFilePath, lstFile, False)
        sbChangeButtonEnable()
        tssLabel1.Text = "Count=" & fnGetFileList
    End Function

    '----------------------------------------------------
    ' 処理概要：フォームの画面を乗せ換え（クローズ）
    '----------------------------------------------------
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored, so closing always reaches frmTaskMain.sbFormDeath, the same call
        ' made when the form is minimized.
        On Error Resume Next
        frmTaskMain.sbFormDeath()

    End Sub

    '----------------------------------------------------
    ' 処理概要：フォームの画面を乗せ換え（ロード）
    '----------------------------------------------------
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strMsg As String = ""
        Dim intError As Long

        Dim objSplash As New frmSplashScreen

        ' Each failing step of the load is skipped. Resume Next does not clear Err, so the last
        ' error is still there for the check at the end.
        On Error Resume Next

        ' Discards unsaved in-memory setting changes and re-reads the stored values before the
        ' lists are built.
        My.Settings.Reload()

        'ListViewの初期化（取込リスト）
        sbInitListFile(lstFile, True)
        ' Both pen-file lists get their columns from sbInitListFile, with a different flag for
        ' each. The results list has its own layout.
        sbInitListFile(lstTargetFile, False)
        sbInitresultListFile(lstTranceResult)

        ' The comparer is given a ColumnModes array of String then Integer. lstFile_ColumnClick
        ' later picks the column and mode per click.
        mobjlistViewItemSorter1 = New ListViewItemComparer _
                      With _
                      {.ColumnModes = New _
                          ListViewItemComparer.ComparerMode() _
                          {ListViewItemComparer.ComparerMode.String, _
                           ListViewItemComparer.ComparerMode.Integer}}

        Me.lstFile.ListViewItemSorter = mobjlistViewItemSorter1

        mobjlistViewItemSorter3 = New ListViewItemComparer _
           With _
           {.ColumnModes = New _
               ListViewItemComparer.ComparerMode() _
               {ListViewItemComparer.ComparerMode.String, _
                ListViewItemComparer.ComparerMode.Integer}}

        Me.lstTranceResult.ListViewItemSorter = mobjlistViewItemSorter3


        Dim lngUserID As Long
        Dim objUser As clsUser
        Dim lngCount As Long

        ' Find with blank criteria loads the user collection before it is enumerated. The combo
        ' starts with an empty entry, meaning no user, followed by each UserID.
        lngUserID = gobjRMData.Users.Find("", "", "", "", "", False)
        cboUserID.Items.Clear()
        cboUserID.Items.Add("")
        For Each objUser In gobjRMData.Users
            cboUserID.Items.Add(objUser.UserID)
        Next



        ' With RunNG set, loading from a folder is switched off here and sbChangeButtonEnable
        ' keeps conversion off too.
        If gobjInfo.RunNG Then
            MsgBox("使用期間を過ぎました。", MsgBoxStyle.Critical, "使用期間切れ")
            cmdReload.Enabled = False
            mnuFileReload.Enabled = False
            tlsShowFolder.Enabled = False
        Else

            ' Only ProgramMode 0 and 1 set the title. Any other value leaves the caption from the
            ' designer.
            Select Case gobjInfo.InfoStd.ProgramMode
                Case 0
                    Me.Text = "Tegakitous.MemoDB"
                Case 1
                    Me.Text = "Tegakitous.FormDB"
            End Select

            Select Case gobjInfo.InfoStd.DemoMode
                Case Is < 0
                    ' A negative DemoMode appends the days left, which is 90 minus the whole days
                    ' since InstallDate. For example, an install 30 days back shows 60.
                    Me.Text = Me.Text & "(試用版 残" & CStr(90 - DateDiff(DateInterval.Day, gobjInfo.InfoStd.InstallDate, Now)) & "日)"

            End Select
        End If


        Me.Top = 0
        Me.Left = 0

        ' Err.Number is non-zero if any step above failed. Only that last error's description is
        ' written to the log.
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".FormLoad" & "[" & Err.Description & "]", Nothing)
        End If
    End Sub

    '----------------------------------------------------
    ' 処理概要：フォームの画面を乗せ換え（リサイズ）
    '----------------------------------------------------
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        ' Minimizing hides the window entirely and calls frmTaskMain.sbFormDeath, as closing the
        ' form does.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Visible = False
            frmTaskMain.sbFormDeath()
        ElseIf Me.IsHandleCreated AndAlso Not Me.Visible Then
            ' Under Mono, showing the hidden minimized form minimizes it again, and the restore that
            ' follows (frmTaskMain.sbShowMain, sbLoadDntFileFromUSB) brings the window back while the
            ' form stays hidden, its menu and toolbar dead: the restored form is shown again.
            Me.Visible = True
        End If
    End Sub

    '----------------------------------------------------
    ' 処理概要：ローカルフォルダへコピー
    '----------------------------------------------------
    Private Function fnGetRenameFile(ByVal objList As ListViewItem, ByVal strOutputFilePath As String, ByVal strID As String, ByVal intNum As Integer) As String
        ' Copies the row's .dnt file (sub-item 8) to the name fnMakeFileName chooses under
        ' strOutputFilePath. After a confirmed copy it deletes the original and removes the row.
        ' It returns the copy's path, or an empty string when the source file is missing.
        Dim blnError As Boolean = False

        Dim objFile As IO.FileInfo
        Dim strFile As String = ""
        Dim strWriteFile As String = ""
        Dim strNewFileName As String = ""
        Dim strRenameFileName As String = ""

        ' blnError starts True and turns False only after the copy is found on disk. The Finally
        ' block therefore deletes the source only when the copy exists.
        blnError = True
        Try
            strFile = objList.SubItems(8).Text

            objFile = My.Computer.FileSystem.GetFileInfo(strFile)

            ' fnMakeFileName also fills strRenameFileName through its last argument, and the copy
            ' goes to that name.
            strNewFileName = strOutputFilePath & "\" & fnMakeFileName(gobjInfo.InfoStd, strOutputFilePath, System.DateTime.Now, strID, intNum, strFile, strRenameFileName)
            strWriteFile = strRenameFileName

            If IO.File.Exists(strFile) Then
                ' The copy counts as failed if the target is missing. (The overload with the shell's
                ' copy dialog finds no directory under Mono.)
                My.Computer.FileSystem.CopyFile(strFile, strWriteFile)
                If My.Computer.FileSystem.FileExists(strWriteFile) Then
                    blnError = False
                End If
            Else
                blnError = True
                strWriteFile = ""
            End If

            ' Repaints the form so status changes show during the long loop in
            ' sbExchangeDntFileToTrance.
            Me.Update()


        Catch ex As Exception
            ' The exception is logged under the name sbGetFile. The row and its file stay in place
            ' because blnError is still True.
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".sbGetFile" & "[" & ex.Message & "]", Nothing)
        Finally
            If Not blnError Then
                ' A row whose copy succeeded leaves lstTargetFile here, before conversion starts.
                ' From then on only the temp copy holds its pen data.
                objList.Remove()
                If strFile.Length > 0 Then
                    If System.IO.File.Exists(strFile) Then
                        My.Computer.FileSystem.DeleteFile(strFile)
                    End If
                End If
            End If
        End Try
        fnGetRenameFile = strWriteFile
    End Function

    '----------------------------------------------------
    ' 処理概要：ファイルリストの取得
    '----------------------------------------------------
    Private Function GetFilesMostDeep(ByVal stRootPath As String, _
                         ByVal stPattern As String) As String()

        ' Collects every file matching stPattern in stRootPath and, by recursion, in all its
        ' subfolders. A folder's own files come before those of its subfolders.
        Dim scFiles As New Specialized.StringCollection
        Dim stFile As String
        Dim staRtn() As String
        Dim stDir As String
        Dim staRtnL() As String

        On Error Resume Next
        'カレントディレクトリのみに「pattern」と一致するファイル
        For Each stFile In IO.Directory.GetFiles(stRootPath, stPattern)
            scFiles.Add(stFile)
        Next

        'サブディレクトリ内も探す
        For Each stDir In IO.Directory.GetDirectories(stRootPath)
            '再帰呼び出し
            staRtnL = GetFilesMostDeep(stDir, stPattern)
            ' A subfolder's result is added only when one came back.
            If staRtnL IsNot Nothing Then
                scFiles.AddRange(staRtnL)
            End If
        Next

        ' For no files, ReDim with upper bound -1 makes a zero-length array rather than Nothing,
        ' so callers can always loop over the result.
        ReDim staRtn(scFiles.Count - 1)
        scFiles.CopyTo(staRtn, 0)

        Return staRtn

    End Function

    '----------------------------------------------------
    ' 処理概要：ファイルリストの取込処理（再読込）
    '----------------------------------------------------
    Private Sub cmdReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReload.Click
        sbReload()
    End Sub

    Private Sub sbReload()
        ' Asks for a folder, starting at the last one loaded, and on OK loads it with the
        ' interactive question. Cancel loads nothing but still refreshes the buttons.
        Dim strFolder As String = ""

        Try
            strFolder = mstrDrivePath

            ' The user picks an existing folder; creating a new one is not offered.
            FolderBrowserDialog1.ShowNewFolderButton = False
            FolderBrowserDialog1.SelectedPath = strFolder

            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFolder = FolderBrowserDialog1.SelectedPath

                Call fnLoadDntFile(strFolder, False)
            End If

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".sbReload" & "[" & ex.Message & "]", Nothing)
        End Try

        Call sbChangeButtonEnable()
    End Sub

    '----------------------------------------------------
    ' 処理概要：手書きファイル（.dnt）の取込処理
    '----------------------------------------------------
    Private Function fnLoadDntFile(ByVal strFolder As String, Optional ByVal blnAuto As Boolean = False) As Long
        ' Returns the number of files put into lstFile, or -2 if anything throws. mstrDrivePath is
        ' updated even when the folder gave no files.
        Dim objCursor As Cursor
        Dim lngFileList As Long = 0

        Try
            lngFileList = fnGetFileList(strFolder)

            mstrDrivePath = strFolder

            Call sbChangeButtonEnable()

            ' If the user answers No, Exit Function returns before the result is assigned. The
            ' caller then sees 0 even though files were listed, and no template check runs.
            If Not blnAuto Then
                If lstFile.Items.Count > 0 Then
                    If MsgBox("ファイルを取得しました。" & vbCrLf & _
                              "引き続きテンプレートIDの確認処理を行いますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
            End If

            ' The template check runs in auto mode without asking, and also when the list came
            ' back empty. It returns at once in that case.
            Call sbCheckListToReportInfo()

        Catch ex As Exception
            lngFileList = -2
        Finally
        End Try
        fnLoadDntFile = lngFileList
    End Function

    '----------------------------------------------------
    ' 処理概要：手書きファイルのテンプレートID等確認処理
    '----------------------------------------------------
    Private Sub sbCheckListToReportInfo()
        ' Runs the check directly on the calling thread, not through the worker-thread variants
        ' below.
        sbCheckListToReportInfoThread()
    End Sub
    Private Sub sbThreadTest()
        ' Starts sbCheckListToReportInfoThreads on a new thread and waits for it to finish before
        ' returning.
        Dim objTh As Thread = New Thread(New ThreadStart(AddressOf sbCheckListToReportInfoThreads))
        objTh.Start()
        objTh.Join()

    End Sub
    Private Sub sbCheckListToReportInfoThreads()
        Dim intI As Integer

        ' The worker passes sbCheckListToReportInfoThread to Invoke because list views may only be
        ' touched from the thread that created them.
        Dim strName As String = System.Threading.Thread.CurrentThread.Name

        ' デリゲートの作成 
        Dim tmp As New WriteLineDelegate(AddressOf sbCheckListToReportInfoThread)
        ' UIスレッドで実行する 
        intI = Me.Invoke(tmp, New Object())

    End Sub
    ''' <summary>
    ''' Parameterless delegate type used to hand sbCheckListToReportInfoThread to Invoke.
    ''' </summary>
    Public Delegate Sub WriteLineDelegate()

    Private Sub sbCheckListToReportInfoThread()

        ' The lock on the form keeps template checks from running at the same time. Exit Sub
        ' inside the block still releases it.
        SyncLock Me

            Dim lngCNO As Long

            Try
                ' With nothing to check, the abort flag is left untouched.
                If lstFile.Items.Count = 0 Then Exit Sub
                ' The abort flag is cleared before and after the check, so a stop requested during
                ' it does not carry over into a later conversion.
                gblnGetFileProcessAbort = False

                ' Works on both lists at once. If it throws, the exception is swallowed and the
                ' button states are not recomputed on that path.
                lngCNO = fnCheckListToReportInfo(lstFile, _
                                  lstTargetFile, _
                                  True, _
                                  True)
                gblnGetFileProcessAbort = False
                sbChangeButtonEnable()
            Catch ex As Exception

            End Try


        End SyncLock

    End Sub


    '----------------------------------------------------
    ' 処理概要：処理結果リストの初期化
    '----------------------------------------------------
    Public Sub sbInitresultListFile(ByRef objLists As ListView)

        On Error Resume Next

        ' Rebuilds the nine result columns in this order: No, conversion mark, transfer mark, file
        ' name, paper, template ID, template name, upload log ID and data ID.
        ' fnExchangeResultReport fills them in this order, and the data ID is appended later.
        objLists.Columns.Clear()
        objLists.View = View.Details
        objLists.FullRowSelect = True
        objLists.GridLines = True
        ' Not under Mono: its ListView keeps the hot row's index after that row leaves the list, and
        ' the next mouse move then throws.
        objLists.HotTracking = Environment.OSVersion.Platform <> PlatformID.Unix
        objLists.HideSelection = False
        objLists.CheckBoxes = False

        ' Widths are fractions of the list's current width. At 800 pixels the columns get 40, 80,
        ' 80, 480, 80, 80, 160, 160 and 160, which is 1.65 times the width in all, so the list
        ' scrolls sideways.
        Dim sngWidth As Long
        sngWidth = objLists.Width
        objLists.Columns.Add("index", "No", CInt(sngWidth * 1 / 20))
        objLists.Columns.Add("ResCsv", "変換結果", CInt(sngWidth * 1 / 10))
        objLists.Columns.Add("ResImg", "転送結果", CInt(sngWidth * 1 / 10))
        objLists.Columns.Add("FileName", "File Name", CInt(sngWidth * 6 / 10))
        objLists.Columns.Add("PaperSize", "用紙", CInt(sngWidth * 1 / 10))
        objLists.Columns.Add("RepID", "ID", CInt(sngWidth * 1 / 10))
        objLists.Columns.Add("RepName", "テンプレート名", CInt(sngWidth * 2 / 10))
        objLists.Columns.Add("LogID", "LogID", CInt(sngWidth * 2 / 10))
        objLists.Columns.Add("DtAtNo", "DataID", CInt(sngWidth * 2 / 10))


    End Sub


    '----------------------------------------------------
    ' 処理概要：テンプレートID手動設定処理
    '----------------------------------------------------
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Sets one template and offset for all checked rows. The first checked row seeds the
        ' dialog, and on OK every checked row gets the chosen ID, name and offsets, is unchecked
        ' and moves to lstTargetFile.
        Dim objFrm As New frmAttendRep
        Dim objPaper As enmPaper
        Dim objPaperSize As enmPaperSize
        Dim objList As ListViewItem

        Dim strMessage As String = ""
        On Error Resume Next

        ' Nothing happens when no row is checked.
        If lstFile.CheckedItems.Count = 0 Then Exit Sub

        For Each objList In lstFile.Items
            If objList.Checked Then
                objFrm.RepID = Trim(objList.SubItems(4).Text)
                ' Offsets go through Val and then CInt, which rounds half to even. For example,
                ' "12.5" becomes 12 and is written back as "12.0".
                objFrm.XDefAxis = CInt(Val(objList.SubItems(6).Text))
                objFrm.YDefAxis = CInt(Val(objList.SubItems(7).Text))

                strMessage = objList.SubItems(3).Text

                ' Paper size and direction are the two characters after the last "[" in column 3.
                ' LastIndexOf is zero-based and Mid one-based, so for "page[32]" the index is 4,
                ' Mid reads positions 6 and 7, and the result is size 3 and direction 2.
                objPaperSize = CInt(Val(Mid(strMessage, strMessage.LastIndexOf("[") + 2, 1)))
                objPaper = CInt(Val(Mid(strMessage, strMessage.LastIndexOf("[") + 3, 1)))

                objFrm.PaperDirection = objPaper
                objFrm.PaperSize = objPaperSize

                ' Only the first checked row seeds the dialog, even when several rows differ.
                Exit For
            End If
        Next

        If objFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The rows are copied first because each confirmed row moves to another list during
            ' the loop.
            For Each objList In New ArrayList(lstFile.Items)
                If objList.Checked Then
                    objList.SubItems(4).Text = objFrm.RepID
                    objList.SubItems(5).Text = objFrm.RepName
                    objList.SubItems(6).Text = Format(objFrm.XDefAxis, "0.0")
                    objList.SubItems(7).Text = Format(objFrm.YDefAxis, "0.0")

                    objList.Checked = False

                    sbListMove(objList, lstTargetFile)
                End If
            Next
            ' Column widths are refitted to the contents of the remaining rows.
            lstFile.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            objFrm.Close()

        End If
        objFrm.Dispose()

        Call sbChangeButtonEnable()
    End Sub


    '----------------------------------------------------
    ' 処理概要：ListView（lstFile）のカラムクリック時の処理
    '----------------------------------------------------
    Private Sub lstFile_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstFile.ColumnClick
        On Error Resume Next
        ' Each click sorts by the clicked column: numerically for columns 0, 2, 6 and 7, which
        ' include the X and Y offsets, and as text otherwise. Clicking again sorts the same way;
        ' there is no direction toggle here.
        mobjlistViewItemSorter1.Column = e.Column
        Select Case e.Column
            Case 0, 2, 6, 7
                mobjlistViewItemSorter1.Mode = ListViewItemComparer.ComparerMode.Integer
            Case Else
                mobjlistViewItemSorter1.Mode = ListViewItemComparer.ComparerMode.String
        End Select
        Me.lstFile.Sort()
    End Sub
    Private Sub lstFile_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFile.MouseDoubleClick
        sbShowDntViewer(lstFile)
    End Sub

    Private Sub sbShowDntViewer(ByVal objLists As ListView)
        ' Opens the focused row's .dnt file in the viewer over its template's TIFF. The offsets
        ' the user leaves in the viewer are written back into columns 6 and 7.
        Dim intOrgX As Integer
        Dim intOrgY As Integer
        Dim strDntFile As String
        Dim strRepID As String
        Dim lngCount As Long
        Dim objRepList As clsRepList

        Dim strTiffFile As String = ""
        ' With no focused row, each read fails and is skipped. strDntFile stays Nothing, and
        ' sbLoadDntView returns at once because File.Exists is False.
        On Error Resume Next
        strDntFile = objLists.FocusedItem.SubItems(8).Text
        strRepID = objLists.FocusedItem.SubItems(4).Text

        ' Offsets are rounded to whole numbers by CInt. For example, "3.4" is written back as
        ' "3.0" even when the viewer is closed unchanged or not opened at all.
        intOrgX = CInt(Val(objLists.FocusedItem.SubItems(6).Text))
        intOrgY = CInt(Val(objLists.FocusedItem.SubItems(7).Text))

        If strRepID.Length > 0 Then

            ' Find narrows gobjRMData.RepLists before the loop scans it for the exact RepID. An ID
            ' that matches no template opens with no background.
            lngCount = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")

            For Each objRepList In gobjRMData.RepLists
                If objRepList.RepID = strRepID Then
                    ' TiffFormatFileName is appended straight to "\LORRALOR_Form", so it has to start
                    ' with its own separator. A missing TIFF leaves the path empty, and the viewer
                    ' gets no background.
                    strTiffFile = gobjInfo.AppDefaultPath & "\LORRALOR_Form" & objRepList.TiffFormatFileName
                    If Not File.Exists(strTiffFile) Then
                        strTiffFile = ""
                    End If
                    Exit For
                End If
            Next
        End If
        sbLoadDntView(strDntFile, strTiffFile, intOrgX, intOrgY)

        objLists.FocusedItem.SubItems(6).Text = Format(intOrgX, "0.0")
        objLists.FocusedItem.SubItems(7).Text = Format(intOrgY, "0.0")

    End Sub


    Private Sub sbLoadDntView(ByVal strFileName As String, ByVal strTiff As String, ByRef intX As Integer, ByRef intY As Integer)
        ' Shows frmDntViewer modally and copies its DefX and DefY back through the ByRef
        ' arguments. A missing .dnt file returns before the dialog and leaves both offsets as they
        ' were passed.
        Dim objFrm As New frmDntViewer

        On Error Resume Next
        If Not File.Exists(strFileName) Then
            Exit Sub
        End If
        objFrm.TemplateFileName = strTiff
        objFrm.DntFileName = strFileName
        objFrm.DefX = intX
        objFrm.DefY = intY


        objFrm.ShowDialog()
        intX = objFrm.DefX
        intY = objFrm.DefY
        objFrm.Close()
        objFrm.Dispose()
        objFrm = Nothing


    End Sub


    '----------------------------------------------------
    ' 処理概要：変換button処理
    '----------------------------------------------------

    Private Sub cmdExchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExchange.Click
        Dim intCnt As Long = 0

        ' Controls are off during the run so the lists cannot change under the loop, which calls
        ' DoEvents. The final sbChangeButtonEnable sets them from the remaining counts.
        On Error Resume Next
        sbNowTranceButtonEnable(False)
        intCnt = fnExchange()
        sbNowTranceButtonEnable(True)
        sbChangeButtonEnable()
    End Sub


    Private Function fnExchange() As Long
        ' Settles the user for this run, then converts lstTargetFile with
        ' sbExchangeDntFileToTrance. An empty user ID skips all user checks, and a non-numeric one
        ' stops with -1 before converting. The return value is whatever the last user query or
        ' update gave.
        Dim strSelectUserID As String

        Dim strSelectUserName As String
        Dim strCheckUserName As String = ""

        Dim blnFind As Boolean
        Dim objUser As clsUser

        On Error Resume Next


        ' Both values are taken as typed, so the combo may hold an ID that is not in its item
        ' list.
        strSelectUserID = Me.cboUserID.Text
        strSelectUserName = Me.txtUserName.Text

        If strSelectUserID.Length > 0 Then

            If Not IsNumeric(strSelectUserID) Then
                MsgBox("ユーザIDが正しくありません。", MsgBoxStyle.Critical, "ユーザID")
                fnExchange = -1
                Exit Function
            End If


            ' Find loads the matching users. The loop then confirms the exact UserID and takes its
            ' stored name.
            fnExchange = gobjRMData.Users.Find(strSelectUserID, "", "", "", "", False)
            For Each objUser In gobjRMData.Users
                If objUser.UserID = strSelectUserID Then
                    strCheckUserName = objUser.UserName
                    blnFind = True
                    Exit For
                End If
            Next

            If blnFind Then
                'UserIDが既にDBにある場合
                If strCheckUserName <> strSelectUserName And strSelectUserName.Length > 0 Then
                    If MsgBox("登録されているユーザ名と入力されたユーザ名が異なります。" & vbCrLf & _
                               "入力されたユーザ名をデータベースに更新しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ユーザID") = MsgBoxResult.Yes Then
                        blnFind = False
                        For Each objUser In gobjRMData.Users
                            If objUser.UserID = strSelectUserID Then
                                objUser.UserName = strSelectUserName
                                blnFind = True
                                Exit For
                            End If
                        Next
                        If blnFind Then
                            ' Update saves the changed name, and its result becomes this
                            ' function's return value.
                            fnExchange = gobjRMData.Users.Update("")
                        End If
                    Else
                        strSelectUserName = strCheckUserName
                    End If
                End If
            Else
                'UserIDが既にDBにない場合

                If MsgBox("入力されたユーザID、ユーザ名がデータベースに存在しません。" & vbCrLf & _
                          "入力されたユーザ名をデータベースに追加しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ユーザID") = MsgBoxResult.Yes Then


                    ' The new user's key is the collection's current count plus one. Update then
                    ' writes the record.
                    objUser = gobjRMData.Users.Add(gobjRMData.Users.Count + 1)
                    objUser.UserID = strSelectUserID
                    objUser.UserName = strSelectUserName
                    fnExchange = gobjRMData.Users.Update("")

                End If
            End If
        End If
        Call Refresh()

        ' The user ID and name are recorded on every upload made in this run.
        Call sbExchangeDntFileToTrance(strSelectUserID, strSelectUserName)

        sbChangeButtonEnable()
    End Function

    '----------------------------------------------------
    ' 処理概要：JpgとCsvファイルへ変換処理
    '----------------------------------------------------
    Private Sub sbExchangeDntFileToTrance(ByVal strUserID As String, ByVal strUserName As String)
        ' Converts each lstTargetFile row that has a template ID. It copies the .dnt to the temp
        ' folder, turns it into a CSV with gobjCallaVia and moves the pen file to its backup
        ' place. It then draws a JPEG over the template TIFF, moves the CSV and JPEG together,
        ' records the upload and loads the CSV into the template's table. A row counts in the
        ' final tally only when both the conversion and the move of the CSV and JPEG succeed.
        Dim objCursor As Cursor
        Dim lngFileList As Long = 0
        Dim strFolder As String = ""
        Dim objList As ListViewItem
        Dim aryFiles As String()

        Dim strFile As String = ""

        Dim lngCnt As Long

        Dim objFrm As New frmProgressTrance

        Dim strDntFileName As String = ""
        Dim strLorralorFormFileName As String = ""
        Dim strRepName As String = ""
        Dim strLorralorFile As String = ""
        Dim lngRepAtid As Long
        Dim sngYaxis As Single
        Dim sngxaxis As Single
        Dim strOutputPath As String = ""
        Dim strOldFileMove As String = ""

        Dim blnFind As Boolean
        Dim objRep As clsRepList

        Dim sngX As Single
        Dim sngY As Single

        Dim sngDx As Single
        Dim sngDy As Single

        Dim strMoveFile As String = ""

        Dim strCsvFile As String = ""
        Dim strTableName As String = ""

        Dim strResFile As String = ""
        Dim strResCsvFile As String = ""

        Dim strResImgFile As String = ""

        Dim lngList As Long
        Dim lngUpLoadID As Long

        Dim strDntFile As String
        Dim strJpgFile As String = ""


        Dim strTargetImgFile As String = ""

        Dim blnResult As Boolean = False
        Dim blnTrance As Boolean = False
        Dim lngResultID As Long = 0

        Dim strOldFileBackup As String = ""

        Dim strFileName As String = ""

        Dim lngDataCnt As Long = 0
        Dim blnCsvDataUpLoadResult As Boolean

        Dim lngPaperSize As enmPaperSize
        Dim lngPaperDirection As enmPaper

        Dim strTiffFileName As String = ""

        Dim strLorralorImg As String = ""

        Dim strResCsv As String = ""

        Dim strUpLoadFileName As String = ""

        Dim strRepID As String = ""
        Dim objRepFile As clsRepField

        Dim lngDataID As Long
        Dim lngRet As Long

        Dim lngExecCount As Long
        Dim objResult As Windows.Forms.ListViewItem

        Dim strCheckFile As String = ""
        Dim strTempFolder As String = ""

        Dim strFormFolder As String = ""
        Dim strSearchDntFile As String


        Try
            ' The abort flag is reset at the start. A handler run during the DoEvents call in the
            ' loop can set it to stop before the next row.
            gblnGetFileProcessAbort = False


            If lstTargetFile.Items.Count = 0 Then Exit Sub

            ' TempFolder holds the working copies, and TargetFolder is the root of all output.
            strTempFolder = gobjInfo.InfoStd.TempFolder
            strOutputPath = gobjInfo.InfoWD.TargetFolder


            If Not Directory.Exists(strOutputPath) Then
                Directory.CreateDirectory(strOutputPath)
            End If

            ' Each run writes into a subfolder named from the current date, hour and minute, so
            ' runs within the same minute share it.
            strOutputPath = strOutputPath & "\" & Format(System.DateTime.Now, "yyyyMMdd_hhmm")
            If Not Directory.Exists(strOutputPath) Then
                Directory.CreateDirectory(strOutputPath)
            End If


            ' Leftover .dnt files at the top of the temp folder are deleted first, so only the
            ' copies made in this run are there. The extension test ignores case.
            If My.Computer.FileSystem.DirectoryExists(strTempFolder) Then
                For Each strSearchDntFile In My.Computer.FileSystem.GetFiles(strTempFolder, FileIO.SearchOption.SearchTopLevelOnly, "*").Where(Function(f) UCase(Path.GetExtension(f)) = ".DNT")
                    My.Computer.FileSystem.DeleteFile(strSearchDntFile)
                Next
            End If

            strFormFolder = gobjInfo.AppDefaultPath & "\LORRALOR_Form"


            ' Every .jpg at the top level of LORRALOR_Form is deleted on each run, so that folder must
            ' not hold JPEGs meant to stay.
            For Each strSearchDntFile In My.Computer.FileSystem.GetFiles(strFormFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                My.Computer.FileSystem.DeleteFile(strSearchDntFile)
            Next


            ' This new instance is the one shown during the loop and closed in Finally.
            objFrm = New frmProgressTrance
            ' The results list shows only this run's rows.
            lstTranceResult.Items.Clear()

            If gobjInfo.InfoStd.AutoMode = 1 Then
                ' The progress maximum is the whole row count, including rows without a template
                ' ID that will be skipped.
                ToolStripProgressBar1.Maximum = lstTargetFile.Items.Count
                ToolStripProgressBar1.Value = 0
                objFrm.MaxValue = lstTargetFile.Items.Count
            Else

                If lstTargetFile.Items.Count = 0 Then Exit Try
                ToolStripProgressBar1.Maximum = lstTargetFile.Items.Count
                ToolStripProgressBar1.Value = 0
                objFrm.MaxValue = lstTargetFile.Items.Count
            End If


            ' The converter is created once and kept in gobjCallaVia. When CallaViaInst is False,
            ' the run ends before any row is processed.
            If gobjCallaVia Is Nothing Then
                gobjCallaVia = New TelroLin.CallaViaLib
                If Not gobjCallaVia.CallaViaInst Then
                    MsgBox("文字変換モジュールがインストールされていません。", MsgBoxStyle.Critical, "変換")
                    Exit Try
                End If
            End If


            strTempFolder = gobjInfo.InfoStd.TempFolder

            lngCnt = 0
            ' The progress window is shown modeless so the loop keeps running while it updates.
            objFrm.Show()
            Call Refresh()
            lngCnt = 0

            ' A copy of the rows: each converted row leaves the list, and Mono's enumerator would skip the next.
            For Each objList In New ArrayList(lstTargetFile.Items)
                ' Per-row state is reset so values from the previous row cannot leak into this
                ' one's report.
                lngResultID = -1
                strTableName = ""
                strTargetImgFile = ""

                System.Windows.Forms.Application.DoEvents()
                If gblnGetFileProcessAbort Then
                    Exit For
                End If

                ' Values are read before fnGetRenameFile removes the row from the list. The
                ' removed item keeps its sub-items, so later reads of objList still work.
                strRepID = objList.SubItems(4).Text
                ' Offsets are read with Val only, so "12.5" stays 12.5 here, unlike the rounded
                ' values used by the dialogs.
                sngxaxis = Val(objList.SubItems(6).Text)
                sngYaxis = Val(objList.SubItems(7).Text)
                strRepName = objList.SubItems(5).Text   'Template Name

                strMoveFile = objList.SubItems(3).Text      'FileName
                ' fnCheckDntFilePaperProperty fills the paper size and direction from column 3
                ' through its ByRef arguments, for the upload record.
                fnCheckDntFilePaperProperty(strMoveFile, lngPaperSize, lngPaperDirection)


                ' A row without a template ID is skipped and stays in lstTargetFile. The progress
                ' count grows only for rows that are handled.
                If strRepID <> "" Then

                    lngCnt = lngCnt + 1
                    ToolStripProgressBar1.Value = lngCnt

                    strDntFileName = objList.SubItems(8).Text
                    gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DB登録DNT=" & strDntFileName)

                    Try

                        objFrm.DntFileName = strDntFileName
                        objFrm.Msg = "ファイルのリネーム..."
                        objFrm.DataCount = lngCnt
                        objFrm.Refresh()
                        Call Refresh()

                        ' From here on, strDntFileName is the temp copy named by fnMakeFileName
                        ' with the user ID. An empty result means the source file was gone.
                        strResFile = fnGetRenameFile(objList, strTempFolder, strUserID, 0)


                        ToolStripStatusLabel1.Text = System.IO.Path.GetFileName(strResFile)

                        strDntFileName = strResFile

                        Me.Update()

                        blnFind = False
                        ' Find with blank criteria loads every template. The loop picks the one
                        ' with this row's ID and takes its LORRALOR form file, offsets, table
                        ' name, database ID and TIFF path.
                        lngRet = gobjRMData.RepLists.Find("", "", "", "", "", "")
                        For Each objRep In gobjRMData.RepLists
                            If objRep.RepID = strRepID Then
                                strLorralorFormFileName = objRep.LORRALORFormatFileName
                                sngDx = objRep.XAxis
                                sngDy = objRep.YAxis
                                lngRepAtid = objRep.RepAtID

                                strTableName = objRep.RepTableName

                                strTargetImgFile = gobjInfo.AppDefaultPath & "\LORRALOR_Form" & objRep.TiffFormatFileName
                                blnFind = True
                                Exit For
                            End If
                        Next

                        ' With no matching template, the row gets no result line and no
                        ' conversion. Its temp copy stays in the temp folder until the next run
                        ' clears it.
                        If blnFind Then
                            blnResult = False
                            blnTrance = False
                            ' A row that fails below keeps its own pen file and no image.
                            strOldFileBackup = strDntFileName
                            strJpgFile = ""

                            ' The CSV takes the temp copy's base name and goes to the temp folder. Its
                            ' extension is spelled as fnCopyCsvAndImageFileToServer moves it, so that the
                            ' moved file is found again below.
                            strCsvFile = strTempFolder & "\" & System.IO.Path.GetFileNameWithoutExtension(strDntFileName) & ".csv"


                            strLorralorFile = gobjInfo.AppDefaultPath & "\LORRALOR_Form" & strLorralorFormFileName

                            ' A Backup subfolder is created beside the temp copy if it is missing.
                            strOldFileMove = System.IO.Path.GetDirectoryName(strDntFileName) & "\Backup"
                            If Not Directory.Exists(strOldFileMove) Then
                                Directory.CreateDirectory(strOldFileMove)
                            End If
                            '転送モード
                            objFrm.DntFileName = strDntFileName
                            objFrm.Msg = "変換処理の実行..."
                            objFrm.DataCount = lngCnt
                            objFrm.Refresh()
                            Call Refresh()


                            gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DB登録DNT=" & strDntFileName)
                            gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DB登録CS=" & strCsvFile)
                            gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DB登録HCC=" & strLorralorFile)

                            ' ExchangeDnt gets the temp copy, the intended CSV path, the form file
                            ' and this row's offsets. Its return value is taken as the CSV
                            ' actually written.
                            strResCsvFile = gobjCallaVia.ExchangeDnt(strDntFileName, strCsvFile, strLorralorFile, sngxaxis, sngYaxis)


                            gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "Exchange =→" & strResCsvFile)


                            gobjLogging.ErrLog(1, "EXC", "元ファイル:" & strDntFileName, Nothing)
                            gobjLogging.ErrLog(2, "EXC", "テンプレートファイル:" & strLorralorFile, Nothing)
                            gobjLogging.ErrLog(3, "EXC", "出力ファイル:" & strResCsvFile, Nothing)


                            ' Success needs a non-empty result whose Val is not -1. A path such as
                            ' "C:\t\a.csv" has Val 0 and passes, while "-1" fails.
                            If strResCsvFile.Length > 0 And Val(strResCsvFile) <> -1 Then
                                strOldFileBackup = Path.GetFileName(strDntFileName)

                                ' With TranceDnt 1 and RunMode 0, the pen file goes to
                                ' TargetFolder\Dnt; otherwise it goes into this run's timestamped
                                ' folder. Move takes it out of the temp folder.
                                If gobjInfo.InfoStd.TranceDnt = 1 And gobjInfo.InfoWD.RunMode = 0 Then
                                    strOldFileBackup = gobjInfo.InfoWD.TargetFolder & "\Dnt\" & strOldFileBackup
                                    If Not Directory.Exists(gobjInfo.InfoWD.TargetFolder & "\Dnt") Then
                                        Directory.CreateDirectory(gobjInfo.InfoWD.TargetFolder & "\Dnt")
                                    End If
                                Else
                                    strOldFileBackup = strOutputPath & "\" & strOldFileBackup
                                End If

                                System.IO.File.Move(strDntFileName, strOldFileBackup)
                                gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DNT Backup =" & strDntFileName & "[→]" & strOldFileBackup)

                                Dim dntFileLib1 As New DntFileLib.DntData

                                ' The image is drawn from the moved file, so the move must come
                                ' first.
                                lngRet = dntFileLib1.LoadDntDataFile(strOldFileBackup, False)

                                Dim objImage As New DntFileLib.clsImgDatas
                                objImage.BackGroundTifFile = strTargetImgFile
                                objImage.DefX = sngxaxis
                                objImage.DefY = sngYaxis
                                objImage.fnDrawImage(dntFileLib1, 100, False, False)
                                ' The JPEG is named after the temp copy's base name and saved in
                                ' the run folder. fnCopyCsvAndImageFileToServer then uses that
                                ' folder as its destination.
                                strJpgFile = strOutputPath & "\" & Path.GetFileNameWithoutExtension(strDntFileName) & ".jpg"
                                lngRet = objImage.fnSaveImage(strJpgFile, 60, DntFileLib.modDntFileLib.enmImgFileType.enmJpg)
                                dntFileLib1.ClearBuffer()
                                dntFileLib1 = Nothing
                                objImage = Nothing


                                gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "JPEG Backup =" & strJpgFile)
                                ' blnResult is set once the image step finishes without an
                                ' exception.
                                blnResult = True

                                If blnResult Then
                                    gobjLogging.ErrLog(5, "EXC", "元ファイル:" & strResCsvFile, Nothing)

                                    ' strFolder is still empty here, so no subfolder is added. A
                                    ' return of 0 means the moves threw nothing.
                                    lngRet = fnCopyCsvAndImageFileToServer(gobjInfo, _
                                                                             strResCsvFile, _
                                                                             strJpgFile, _
                                                                             strFolder, _
                                                                             0, _
                                                                             "")
                                    If lngRet = 0 Then
                                        blnTrance = True
                                    End If

                                End If

                            End If

                            ' Each result path is kept only if that file exists now, so the report
                            ' and upload records show empty names for files that were never made.
                            strCheckFile = strOutputPath & "\" & Path.GetFileName(strResCsvFile)
                            If System.IO.File.Exists(strCheckFile) Then
                                strResCsv = strCheckFile
                            Else
                                strResCsv = ""
                            End If
                            strCheckFile = strOldFileBackup
                            If System.IO.File.Exists(strCheckFile) Then
                                strResFile = strCheckFile
                            Else
                                strResFile = ""
                            End If
                            strCheckFile = strJpgFile
                            If System.IO.File.Exists(strCheckFile) Then
                                strResImgFile = strCheckFile
                            Else
                                strResImgFile = ""
                            End If

                            ' The result row and the upload record are written for every row with
                            ' a template, whether it failed or not. The returned number links the
                            ' CSV rows loaded below to that record.
                            lngResultID = fnExchangeResultReport(objList, _
                                                                 lstTranceResult, _
                                                                 blnResult, _
                                                                 blnTrance, _
                                                                 strUserID, _
                                                                 strUserName, _
                                                                 strRepID, _
                                                                 strRepName, _
                                                                 lngPaperSize, _
                                                                 lngPaperDirection, _
                                                                 strResCsv, _
                                                                 strOldFileBackup, _
                                                                 strResImgFile, _
                                                                 sngxaxis, _
                                                                 sngYaxis, _
                                                                 lngRepAtid)
                            If blnResult Then
                                objFrm.DntFileName = strDntFileName
                                objFrm.Msg = "変換結果をデータベースに登録中..."
                                objFrm.DataCount = lngCnt
                                objFrm.Refresh()
                                Call Refresh()

                                ' The CSV is loaded into the template's table under the upload
                                ' record's number. lngDataCnt is the count from GetFileInport, and
                                ' lngDataID receives the new data number.
                                lngDataCnt = fnUpLoadCsvDataToDB(lngRepAtid, _
                                                                 strTableName, _
                                                                 strResCsv, _
                                                                 lngResultID, _
                                                                 strOldFileBackup, _
                                                                 strRepID, _
                                                                 lngDataID)

                                Try
                                    For Each objResult In lstTranceResult.Items


                                        ' The data number is appended as column 8 to the result
                                        ' row whose log ID equals lngResultID.
                                        If Val(objResult.SubItems(7).Text) = lngResultID Then
                                            objResult.SubItems.Add(lngDataID)
                                            Exit For
                                        End If
                                    Next
                                    For Each objResult In lstTranceResult.Items
                                        ' The result row is matched to the source row by its first
                                        ' column. Column 2 shows ○ only when the load reported
                                        ' more than zero rows.
                                        If Val(objResult.Text) = Val(objList.Text) Then
                                            objResult.SubItems(2).Text = IIf(lngDataCnt > 0, "○", "×")
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception

                                End Try

                                strUpLoadFileName = Path.GetFileName(strOldFileBackup)
                                gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DB登録:テンプレートID..." & strRepID & ":ファイル名..." & strUpLoadFileName)

                            End If
                            ' Only fully successful rows count toward the final message and have
                            ' their temp copy and CSV path deleted. The backup .dnt and the JPEG
                            ' stay.
                            If blnResult And blnTrance Then
                                lngList = lngList + 1
                                objList.Remove()
                                System.IO.File.Delete(strDntFileName)
                                System.IO.File.Delete(strResCsvFile)

                            End If

                        End If

                    Catch ex As Exception
                        ' A failure in one row is logged twice, by file name and by full path, and
                        ' the loop continues with the next row.
                        strUpLoadFileName = Path.GetFileName(strDntFileName)
                        gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, -1, "", "DB登録NG:[" & ex.Message & "]:" & strUpLoadFileName)
                        gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, -1, "", "DB登録NG:[" & ex.Message & "]:" & strDntFileName)
                    End Try

                End If

            Next


        Catch ex As Exception
            ' An error outside the per-row block ends the run. Finally still closes the progress
            ' window.
            gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", ex.Message)
        Finally
            objFrm.Close()
            objFrm = Nothing
        End Try

        ' The tally counts only rows that were converted and moved. The database load does not
        ' affect it.
        Call MsgBox(CStr(lngList) & "件のデータを変換しました。", MsgBoxStyle.Information, "データ転送")

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".cmdExchange_Click" & "[" & Err.Description & "]", Nothing)
        End If
    End Sub

    '----------------------------------------------------
    ' 処理概要：データベースへのCsvデータ登録処理
    '----------------------------------------------------
    Private Function fnUpLoadCsvDataToDB(ByVal lngRepAtID As String, _
                                         ByVal strTableName As String, _
                                         ByVal strCsvFile As String, _
                                         ByVal lngUpID As Long, _
                                         ByVal strDntFileName As String, _
                                         ByVal strRepID As String, _
                                         ByRef lngResDataAtNo As Long) As Long
        ' Loads the template's field list first, because GetFileInport receives the RepFields
        ' collection. Returns GetFileInport's result, or -1 on an exception. lngResDataAtNo is
        ' filled by GetFileInport.
        Dim lngResult As Long
        Try

            lngResult = gobjRMData.RepFields.Find("", lngRepAtID, "", "", "", False)
            lngResult = gobjRMData.RepDatas.GetFileInport(gobjRMData.RepFields, strTableName, lngRepAtID, strRepID, strCsvFile, gobjRMData.SysLogs, lngUpID, strDntFileName, lngResDataAtNo, False)

        Catch ex As Exception
            lngResult = -1
        End Try
        fnUpLoadCsvDataToDB = lngResult
    End Function


    '----------------------------------------------------
    ' 処理概要：ローカルフォルダへコピー
    '----------------------------------------------------
    Private Function fnCopyCsvAndImageFileToServer(ByVal objInfo As clsInfo, _
                                                 ByVal strCsvFile As String, _
                                                 ByVal strImgFile As String, _
                                                 ByVal strSubFolder As String, _
                                                 ByVal lngDeleteMode As Long, _
                                                 Optional ByRef strResponce As String = "") As Long
        ' Moves the CSV and its JPEG into the JPEG's folder under one base name. If name.csv is
        ' taken there, fnCheckOverWriteOutputFile picks name_1.csv and changes strNewFileName, so
        ' the JPEG becomes name_1.jpg. Returns 0, the Long default, unless something throws, and
        ' then -1.
        Dim lngResult As Long
        Dim strWriteFile As String = ""
        Dim strNewFileName As String = ""
        Dim strWriteFolder As String = ""

        Dim strOutputFolder As String = ""

        '出力先フォルダ作成処理
        Try
            If objInfo.InfoStd.MakeDateFolder = 1 Then
                strWriteFolder = strSubFolder
                If strWriteFolder.Length > 0 Then
                    If Strings.Left(strWriteFolder, 1) <> "\" Then
                        strWriteFolder = "\" & strWriteFolder
                    End If
                End If
            Else
                strWriteFolder = ""
            End If

            ' The destination is the folder the JPEG already lies in. When the JPEG is missing,
            ' strOutputFolder stays empty and CreateDirectory("") throws ArgumentException. The
            ' function then returns -1 with nothing moved.
            If System.IO.File.Exists(strImgFile) Then
                strOutputFolder = Path.GetDirectoryName(strImgFile)
            End If

            If Not Directory.Exists(strOutputFolder) Then
                Directory.CreateDirectory(strOutputFolder)
            End If
            'ローカル出力フォルダへコピー()
            strNewFileName = Path.GetFileNameWithoutExtension(strCsvFile)

            ' A missing CSV is skipped without error, and the JPEG still takes the CSV's base
            ' name.
            If System.IO.File.Exists(strCsvFile) Then
                strWriteFile = fnCheckOverWriteOutputFile(strOutputFolder, strNewFileName, ".csv", "")
                System.IO.File.Move(strCsvFile, strWriteFile)
            End If

            If System.IO.File.Exists(strImgFile) Then
                strWriteFile = strOutputFolder & "\" & strNewFileName & ".jpg"
                System.IO.File.Move(strImgFile, strWriteFile)
            End If

        Catch ex As Exception
            lngResult = -1
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnCopyCsvAndImageFileToServer" & "[" & ex.Message & "]", Nothing)
        End Try

        fnCopyCsvAndImageFileToServer = lngResult

    End Function

    '----------------------------------------------------
    ' 処理概要：ローカルフォルダへコピー
    '----------------------------------------------------
    Private Function fnCopyDntFileToServer(ByVal objInfo As clsInfo, _
                                                    ByVal strDntFile As String, _
                                                   ByVal strSubFolder As String, _
                                                   ByVal lngDeleteMode As Long, _
                                                   Optional ByRef strResponce As String = "") As Long
        ' Moves a file into TargetFolder, plus a subfolder when MakeDateFolder is 1, so "sub"
        ' gives TargetFolder\sub. A taken name gets a numeric suffix. Returns 0, or -1 when
        ' something throws.
        Dim lngResult As Long
        Dim strOutputFolder As String = ""
        Dim strWriteFile As String = ""
        Dim strNewFileName As String = ""
        Dim strWriteFolder As String = ""


        '出力先フォルダ作成処理
        Try
            If objInfo.InfoStd.MakeDateFolder = 1 Then
                strWriteFolder = strSubFolder
                ' Only a non-empty subfolder gets the leading backslash, so an empty one leaves
                ' TargetFolder itself as the destination.
                If strWriteFolder.Length > 0 Then
                    If Strings.Left(strWriteFolder, 1) <> "\" Then
                        strWriteFolder = "\" & strWriteFolder
                    End If
                End If
            Else
                strWriteFolder = ""
            End If

            'ローカル出力フォルダへコピー()
            strOutputFolder = objInfo.InfoWD.TargetFolder & strWriteFolder
            If Not Directory.Exists(strOutputFolder) Then
                Directory.CreateDirectory(strOutputFolder)
            End If

            strNewFileName = Path.GetFileNameWithoutExtension(strDntFile)

            If System.IO.File.Exists(strDntFile) Then
                strWriteFile = fnCheckOverWriteOutputFile(strOutputFolder, strNewFileName, ".csv", "")
                System.IO.File.Move(strDntFile, strWriteFile)
            End If

        Catch ex As Exception
            lngResult = -1
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnCopyDntFileToServer" & "[" & ex.Message & "]", Nothing)
        End Try

        fnCopyDntFileToServer = lngResult

    End Function


    '----------------------------------------------------
    ' 処理概要：同名ファイルが存在する場合末尾に加算値をつけて返す
    '----------------------------------------------------
    Private Function fnCheckOverWriteOutputFile(ByVal strOutputPath As String, ByRef strFile As String, ByVal strExt As String, Optional ByRef strNum As String = "") As String
        ' Finds a free name by recursion. With strNum empty it tries folder\a.csv; if that is
        ' taken it calls itself with "0" and tries a_1.csv, then "1" and a_2.csv, and so on.
        ' strFile is overwritten with the base name finally chosen, for example "a_1", and callers
        ' reuse it for companion files.
        Dim strWriteFile As String = ""
        Dim strWriteNum As String = ""
        Dim strNewFile As String = ""
        On Error Resume Next
        If strNum.Length > 0 Then
            ' Val turns the previous number into the next suffix, so a non-numeric strNum counts
            ' as 0 and gives 1.
            strWriteNum = Val(strNum) + 1
        End If
        strWriteFile = strOutputPath & "\" & strFile & IIf(strWriteNum.Length > 0, "_" & strWriteNum, "") & strExt

        If File.Exists(strWriteFile) Then
            If strWriteNum.Length = 0 Then
                strWriteNum = 0
            End If
            strWriteFile = fnCheckOverWriteOutputFile(strOutputPath, strFile, strExt, strWriteNum)
        End If

        strNewFile = System.IO.Path.GetFileNameWithoutExtension(strWriteFile)

        ' The outer call sets strFile again from the path the inner call returned, so the caller
        ' sees the final base name.
        strFile = strNewFile
        fnCheckOverWriteOutputFile = strWriteFile
    End Function


    '----------------------------------------------------
    ' 処理概要：処理結果のListリストへの編集メインルーチン
    '----------------------------------------------------
    Private Function fnExchangeResultReport(ByRef objList As ListViewItem, _
                                            ByRef objResultLists As ListView, _
                                            ByVal blnResult As Boolean, _
                                            ByVal blnTrance As Boolean, _
                                            ByVal strUserID As String, _
                                            ByVal strUserName As String, _
                                            ByVal strRepID As String, _
                                            ByVal strRepName As String, _
                                            ByVal intPaperSize As enmPaperSize, _
                                            ByVal intPaperDir As enmPaper, _
                                            ByVal strCsvFileName As String, _
                                            ByVal strDntFileName As String, _
                                            ByVal strImgFileName As String, _
                                            ByVal sngX As Single, _
                                            ByVal sngY As Single, _
                                            ByVal lngRepAtID As Long) As Long
        ' Adds one row to the results list from the source row and the run's outcome. It then
        ' writes one upload record to the database and returns its number, read back as the
        ' highest ID after the update. That number becomes column 7 and links the loaded CSV data.
        On Error Resume Next
        Dim lngAtNo As Long
        Dim objNewList As ListViewItem
        Dim objUpLoad As clsRepUpLoad
        Dim objUser As clsUser

        ' The item is created with a running number, but its text is replaced by the source row's
        ' first column.
        objNewList = objResultLists.Items.Add(objResultLists.Items.Count + 1)
        objNewList.Text = objList.Text
        objNewList.SubItems.Add(IIf(blnResult, "○", "×"))        ' 成功
        objNewList.SubItems.Add(IIf(blnTrance, "○", "×"))        '変換済み
        objNewList.SubItems.Add(objList.SubItems(1).Text)        'File
        objNewList.SubItems.Add(objList.SubItems(3).Text)        '用紙
        objNewList.SubItems.Add(objList.SubItems(4).Text)        'RepID
        objNewList.SubItems.Add(objList.SubItems(5).Text)        'Templatename

        ' The in-memory collection is emptied so it holds only the new record when Update is
        ' called.
        gobjRMData.RepUpLoads.DeleteAllCollection()

        objUpLoad = gobjRMData.RepUpLoads.Add(gobjRMData.RepUpLoads.Count + 1)
        objUpLoad.Key = gobjRMData.RepUpLoads.Count
        objUpLoad.AddedResult = 1
        objUpLoad.AtNo = 0
        objUpLoad.Comments = ""
        objUpLoad.CSVFileName = strCsvFileName
        objUpLoad.DntFileName = strDntFileName
        objUpLoad.ImgFileName = strImgFileName
        objUpLoad.LogAtNo = 0
        objUpLoad.LogUserID = strUserID

        ' With an ID but no name, the stored name for that ID is looked up. An unknown ID leaves
        ' the name empty.
        If strUserName.Length = 0 And strUserID.Length > 0 Then
            lngAtNo = gobjRMData.Users.Find(strUserID, "", "", "", "", False)
            For Each objUser In gobjRMData.Users
                If objUser.UserID = strUserID Then
                    strUserName = objUser.UserName
                    Exit For
                End If
            Next
        End If
        objUpLoad.LogUserName = strUserName
        objUpLoad.RepID = strRepID
        objUpLoad.XAxis = sngX
        objUpLoad.YAxis = sngY
        objUpLoad.UpLoadDate = System.DateTime.Now
        objUpLoad.userid = strUserID
        objUpLoad.username = strUserName
        objUpLoad.RepAtID = lngRepAtID
        objUpLoad.RepName = strRepName
        objUpLoad.PaperSize = intPaperSize
        objUpLoad.PaperDir = intPaperDir
        lngAtNo = gobjRMData.RepUpLoads.Update("")
        ' The highest ID after the update is taken as this record's number.
        lngAtNo = gobjRMData.RepUpLoads.GetMaxRepID()
        objNewList.SubItems.Add(lngAtNo)

        fnExchangeResultReport = lngAtNo


    End Function


    Private Sub sbCopyList(ByRef objList As ListViewItem, ByRef objResultLists As ListView, ByVal strDntFile As String)
        ' Appends a row to objResultLists built from the source row's columns 2 to 7, two empty
        ' columns and the file path. The path and file name are blank when the file no longer
        ' exists.
        On Error Resume Next
        Dim objNewList As ListViewItem
        Dim strFileName As String = ""

        If System.IO.File.Exists(strDntFile) Then
            strFileName = System.IO.Path.GetFileName(strDntFile)
        Else
            strDntFile = ""
        End If

        objNewList = objResultLists.Items.Add(objResultLists.Items.Count + 1)
        ' The text becomes the list's new count, for example 3 when two rows were already there.
        objNewList.Text = objResultLists.Items.Count
        objNewList.SubItems.Add(strFileName)
        objNewList.SubItems.Add(objList.SubItems(2).Text)
        objNewList.SubItems.Add(objList.SubItems(3).Text)
        objNewList.SubItems.Add(objList.SubItems(4).Text)
        objNewList.SubItems.Add(objList.SubItems(5).Text)
        objNewList.SubItems.Add(objList.SubItems(6).Text)
        objNewList.SubItems.Add(objList.SubItems(7).Text)

        objNewList.SubItems.Add("")
        objNewList.SubItems.Add("")

        objNewList.SubItems.Add(strDntFile)

    End Sub


    Private Function fnExchangeDntFile(ByVal strDntFileName As String, ByVal strLorralorFileName As String, ByVal strOutputPath As String, ByVal sngDx As Single, ByVal sngDy As Single, ByRef strResCsvFile As String) As Boolean
        ' Converts one .dnt into outputfolder\base.CSV through gobjCallaVia and hands back the
        ' converter's result path. True means only that the call did not throw, whatever path came
        ' back.
        Dim blnResult As Boolean = False
        Dim strOutputFile As String = ""
        Try
            strResCsvFile = ""
            strOutputFile = strOutputPath & "\" & Path.GetFileNameWithoutExtension(strDntFileName) & ".CSV"
            strResCsvFile = gobjCallaVia.ExchangeDnt(strDntFileName, strOutputFile, strLorralorFileName, sngDx, sngDy)

            blnResult = True

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnExchangeDntFile" & "[" & ex.Message & "]", Nothing)
        End Try

        fnExchangeDntFile = blnResult

    End Function


    Private Function fnMoveImageFile(ByVal strResCsvFile As String, _
                                     ByVal strResImg As String) As Boolean

        ' Asks the converter for the image file that belongs to a CSV and moves it to strResImg.
        ' Returns True only when the file is there afterwards; an empty CSV path returns False at
        ' once.
        Dim strResFile As String = ""
        Dim blnResult As Boolean = False
        Dim strPageDir As String = ""

        Dim objCsv As TelroLin.clsCsvDatas = Nothing
        Dim objImg As TelroLin.clsCsvDatas = Nothing
        Try

            If strResCsvFile.Length > 0 Then
                strResFile = gobjCallaVia.fnLoadCsvDataImgFile(strResCsvFile, strPageDir, objImg, objCsv)
                System.IO.File.Move(strResFile, strResImg)
                If System.IO.File.Exists(strResImg) Then
                    blnResult = True
                End If
            End If

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnMoveImageFile" & "[" & ex.Message & "]", Nothing)
        End Try

        fnMoveImageFile = blnResult

    End Function


    '----------------------------------------------------
    ' 処理概要：全てを選択
    '----------------------------------------------------
    Private Sub mnuEditAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditAll.Click
        ' Check marks apply to lstFile only; Button1, cmdSelect and cmnuDeleteCheckedRow act on
        ' them.
        On Error Resume Next
        Dim objList As ListViewItem
        For Each objList In lstFile.Items
            objList.Checked = True
        Next
    End Sub

    '----------------------------------------------------
    ' 処理概要：チェックの解除
    '----------------------------------------------------
    Private Sub mnuEditReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditReset.Click
        ' Clears every check mark in lstFile, so the next bulk action touches no row.
        On Error Resume Next
        Dim objList As ListViewItem
        For Each objList In lstFile.Items
            objList.Checked = False
        Next
    End Sub

    Private Sub cmnuChangeSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuChangeSelect.Click
        Dim objList As ListViewItem
        Dim lngTab As Long

        On Error Resume Next
        ' Tabs are counted from 1 here. Only the first tab toggles the checks of the selected
        ' lstFile rows; the other tabs do nothing.
        lngTab = TabControl1.SelectedIndex + 1

        Select Case lngTab
            Case 1

                For Each objList In lstFile.SelectedItems
                    objList.Checked = Not objList.Checked
                Next
            Case 2
            Case 3
        End Select

    End Sub

    '----------------------------------------------------
    ' 処理概要：チェックを切り替える
    '----------------------------------------------------
    Private Sub mnuEditChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditChange.Click
        ' Inverts each row's check, so 2 checked rows out of 5 become the other 3.
        On Error Resume Next
        Dim objList As ListViewItem
        For Each objList In lstFile.Items
            objList.Checked = Not objList.Checked
        Next
    End Sub

    '----------------------------------------------------
    ' 処理概要：メニューバー 終了処理
    '----------------------------------------------------
    Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click

        ' After Yes, frmTaskMain.sbEndExit runs first, and Environment.Exit then ends the process
        ' at once with code 0.
        On Error Resume Next
        Dim result As System.Windows.Forms.DialogResult
        result = MessageBox.Show("Tegakitous.DBを終了します。よろしいですか？", _
                    "Tegakitous.DB", _
                    MessageBoxButtons.YesNo, _
                     MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            frmTaskMain.sbEndExit()
            System.Environment.Exit(0)
        End If
    End Sub

    '----------------------------------------------------
    ' 処理概要：メニューバー データ変換処理
    '----------------------------------------------------
    Private Sub mnuFileDataTrance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileDataTrance.Click
        ' Unlike cmdExchange, this leaves the controls enabled during the run.
        Dim intCnt As Long
        intCnt = fnExchange()
        sbChangeButtonEnable()
    End Sub

    '----------------------------------------------------
    ' 処理概要：メニューバー 再読込処理
    '----------------------------------------------------
    Private Sub mnuFileReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileReload.Click
        sbReload()
    End Sub


    '----------------------------------------------------
    ' 処理概要：ListView（lstTranceResult）のカラムクリック時の処理
    '----------------------------------------------------

    Private Sub lstTranceResult_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstTranceResult.ColumnClick
        On Error Resume Next
        ' Only the sort column changes; the mode stays as the comparer was created.
        mobjlistViewItemSorter3.Column = e.Column
        Me.lstTranceResult.Sort()
    End Sub


    Private Sub mnuToolsOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsOption.Click
        ' This form does nothing further on OK or Cancel.
        Dim objFrm As New frmOption
        If objFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then


        End If
        objFrm.Dispose()

    End Sub


    '----------------------------------------------------
    ' 処理概要：登録データ管理メニュー処理
    '----------------------------------------------------
    Private Sub mnuViewManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewManager.Click
        ' The main form is hidden while the manager dialog runs, and ShowManagerNow is True for
        ' that time. Afterwards the form comes back in normal state.
        Dim objFrm As New frmDntManager
        Me.Hide()
        mblnShowManagerNow = True
        objFrm.ShowDialog()
        objFrm.Dispose()
        Me.Show()
        mblnShowManagerNow = False
        Me.WindowState = FormWindowState.Normal
    End Sub


    '----------------------------------------------------
    ' 処理概要：登録ユーザID変更処理
    '----------------------------------------------------
    Private Sub cboUserID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUserID.SelectedIndexChanged
        Dim objUser As clsUser
        Dim lngResult As Long
        ' Only numeric IDs are looked up, so the blank first entry leaves the name box as it is. A
        ' match fills the name from the database.
        Dim strUserID As String = cboUserID.Text
        If Not IsNumeric(strUserID) Then Exit Sub
        lngResult = gobjRMData.Users.Find(strUserID, "", "", "", "", False)

        For Each objUser In gobjRMData.Users
            If objUser.UserID = strUserID Then
                txtUserName.Text = objUser.UserName
                Exit Sub
            End If
        Next
    End Sub


    Private Sub lstFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFile.SelectedIndexChanged

    End Sub

    Private Sub cmdAttendTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttendTemplate.Click
        ' After confirmation, the template check runs on all lstFile rows.
        If MsgBox("テンプレート検索します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "テンプレート検索") <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        sbCheckListToReportInfo()
    End Sub

    Private Sub cmnuAttendReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAttendReport.Click
        Dim objFrm As frmAttendRep


        ' Only the focused row is changed and unchecked. Unlike Button1, it stays in lstFile, and
        ' cmdSelect or cmnSelectData moves it later.
        On Error Resume Next
        If lstFile.FocusedItem Is Nothing Then Exit Sub


        objFrm = New frmAttendRep

        objFrm.RepID = Trim(lstFile.FocusedItem.SubItems(4).Text)
        objFrm.XDefAxis = CInt(Val(lstFile.FocusedItem.SubItems(6).Text))
        objFrm.YDefAxis = CInt(Val(lstFile.FocusedItem.SubItems(7).Text))


        If objFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            lstFile.FocusedItem.SubItems(4).Text = objFrm.RepID
            lstFile.FocusedItem.SubItems(5).Text = objFrm.RepName
            lstFile.FocusedItem.SubItems(6).Text = Format(objFrm.XDefAxis, "0.0")
            lstFile.FocusedItem.SubItems(7).Text = Format(objFrm.YDefAxis, "0.0")

            lstFile.FocusedItem.Checked = False

        End If
        objFrm.Close()
        objFrm.Dispose()


        objFrm = Nothing

        Call sbChangeButtonEnable()

    End Sub

    Private Sub cmnuDelFileList_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDelFileList.Click
        Dim strFilePath As String = ""
        ' The file is deleted only if it still exists, and the row goes with it. A row whose file
        ' is already gone stays in the list.
        On Error Resume Next
        If lstFile.FocusedItem Is Nothing Then Exit Sub

        strFilePath = lstFile.FocusedItem.SubItems(8).Text
        If System.IO.File.Exists(strFilePath) Then
            If MsgBox("ファイルを削除します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ファイル削除") = MsgBoxResult.Yes Then
                System.IO.File.Delete(strFilePath)
                lstFile.FocusedItem.Remove()
                gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "テンポラリファイル削除:" & strFilePath)
            End If
        End If

        Call sbChangeButtonEnable()
    End Sub

    Private Sub cmnuDeleteCheckedRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDeleteCheckedRow.Click
        Dim objList As ListViewItem
        Dim strFilePath As String = ""
        ' Each checked row with an existing file loses both file and row. Rows whose files are
        ' missing stay checked in the list.
        On Error Resume Next
        If lstFile.CheckedItems.Count = 0 Then Exit Sub


        If MsgBox("選択行のファイルを削除します一括削除します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ファイル削除") = MsgBoxResult.No Then
            Exit Sub
        End If

        For Each objList In lstFile.CheckedItems
            strFilePath = objList.SubItems(8).Text
            If System.IO.File.Exists(strFilePath) Then
                System.IO.File.Delete(strFilePath)
                gobjRMData.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "テンポラリファイル削除:" & strFilePath)
                objList.Remove()
            End If
        Next

        Call sbChangeButtonEnable()
    End Sub

    '----------------------------------------------------
    ' 処理概要：ボタンのEndable切り替え
    '----------------------------------------------------
    Public Sub sbChangeButtonEnable()
        ' Source-list actions need a row in lstFile. Conversion needs a row in lstTargetFile and
        ' RunNG False. The status text shows both counts, for example "Count=4//対象=2".
        On Error Resume Next
        Dim blnSource As Boolean
        Dim blnTarget As Boolean
        If lstFile.Items.Count > 0 Then
            blnSource = True
        Else
            blnSource = False
        End If
        If lstTargetFile.Items.Count > 0 Then
            blnTarget = True
        Else
            blnTarget = False
        End If
        tssLabel1.Text = "Count=" & lstFile.Items.Count & "//対象=" & lstTargetFile.Items.Count

        cmnuDel.Enabled = blnSource
        cmnuChangeSelect.Enabled = blnSource
        cmdAttendTemplate.Enabled = blnSource
        cmnuAttendReport.Enabled = blnSource
        Button1.Enabled = blnSource
        tlsAttendTemplate.Enabled = blnSource

        If gobjInfo.RunNG Then
            cmdExchange.Enabled = False
            tlsMasterUserUpDate.Enabled = False
        Else
            cmdExchange.Enabled = blnTarget
            tlsMasterUserUpDate.Enabled = blnTarget
        End If

        cmdSelect.Enabled = blnSource
        Button2.Enabled = blnTarget
        cmnuSelectReset.Enabled = blnTarget
    End Sub

    Public Sub sbNowTranceButtonEnable(ByVal blnTrance As Boolean)
        ' True turns on every control, including ones the list counts would keep off, so callers
        ' follow with sbChangeButtonEnable.
        On Error Resume Next
        '設定済みリスト操作系ボタンを書変換中無効にする
        cmnuDel.Enabled = blnTrance
        cmnuChangeSelect.Enabled = blnTrance
        cmdAttendTemplate.Enabled = blnTrance
        cmnuAttendReport.Enabled = blnTrance
        Button1.Enabled = blnTrance
        tlsAttendTemplate.Enabled = blnTrance

        cmdExchange.Enabled = blnTrance
        tlsMasterUserUpDate.Enabled = blnTrance

        cmdSelect.Enabled = blnTrance
        Button2.Enabled = blnTrance
        cmnuSelectReset.Enabled = blnTrance

        cboUserID.Enabled = blnTrance
        txtUserName.Enabled = blnTrance

        ' The lists are disabled as well, so no row can be moved or edited while the conversion
        ' loop runs DoEvents.
        lstFile.Enabled = blnTrance
        lstTranceResult.Enabled = blnTrance
        lstTargetFile.Enabled = blnTrance

    End Sub

    '----------------------------------------------------
    ' 処理概要：ヘルプメニューにバージョン情報（処理）
    '----------------------------------------------------
    Private Sub mnuVer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVer.Click
        ' Opens the splash form with ViewMode 1 as a modal dialog.
        Dim objFrm As New frmSplashScreen
        objFrm.ViewMode = 1
        objFrm.ShowDialog()
        objFrm.Dispose()
    End Sub

    Private Sub tlsViewManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsViewManager.Click
        ' Same as mnuViewManager_Click, except that the flag is cleared before the form is shown
        ' again.
        Dim objFrm As New frmDntManager
        Me.Hide()
        mblnShowManagerNow = True
        objFrm.ShowDialog()
        objFrm.Dispose()
        mblnShowManagerNow = False
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub tlsShowFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsShowFolder.Click
        sbReload()
    End Sub


    Private Sub tlsAttendTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsAttendTemplate.Click
        If MsgBox("テンプレート検索します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "テンプレート検索") <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        sbCheckListToReportInfo()
    End Sub

    Private Sub tlsMasterUserUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsMasterUserUpDate.Click
        Dim intCnt As Long
        On Error Resume Next
        intCnt = fnExchange()
        sbChangeButtonEnable()
    End Sub

    Private Sub tlsShowMix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsShowMix.Click
        ' The main form is hidden while frmDataAttendToCsv is open.
        Dim objFrm As New frmDataAttendToCsv
        Me.Hide()
        objFrm.ShowDialog()
        objFrm.Dispose()
        Me.Show()
    End Sub


    Private Sub ToolStripContainer1_ContentPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripContainer1.ContentPanel.Load

    End Sub


    Private Sub mnuViewMix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewMix.Click
        Dim objFrm As New frmDataAttendToCsv
        Me.Hide()
        objFrm.ShowDialog()
        objFrm.Dispose()
        Me.Show()
    End Sub

    Private Sub cmnuDataMix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Unlike the menu and toolbar versions, this keeps the main form visible.
        Dim objFrm As New frmDataAttendToCsv

        objFrm.ShowDialog()
        objFrm.Dispose()
    End Sub

    Private Sub mnuHelpDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpDoc.Click

        ' The PDF is looked for in the application's own folder. If it is not there, the menu does
        ' nothing.
        Dim strHelpFile As String = My.Application.Info.DirectoryPath & "\Tegakitous_DB.pdf"
        If strHelpFile.Length = 0 Then Exit Sub

        If Not System.IO.File.Exists(strHelpFile) Then
            Exit Sub
        End If
        ' 起動するファイルのパスを指定する 
        Dim psi As System.Diagnostics.ProcessStartInfo = fnShellOpenInfo(strHelpFile) ' プロセス実行のための情報 
        Dim ps As New System.Diagnostics.Process() ' プロセス実行 
        Dim al As New ArrayList
        Try
            With psi
                .CreateNoWindow = False

                ' ウィンドウを表示する 
                .WindowStyle = ProcessWindowStyle.Normal
            End With

            ps.StartInfo = psi
            ' The PDF opens through its file association. Start returns False when no new process
            ' was started, and throws when there is no viewer to start.
            If Not ps.Start() Then
                MessageBox.Show("起動に失敗しました。", "エラー", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK)
        End Try

    End Sub

    Private Sub lstTranceResult_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTranceResult.MouseDoubleClick
        sbLoadDnt()

    End Sub

    Private Sub sbLoadDnt()
        ' Opens frmConvData for the focused result row's template ID (column 5) and data number
        ' (column 8), with the main form hidden meanwhile. On OK, the returned data number is
        ' written back to column 8.
        Dim strOldFileBackup As String = ""

        Dim lngCnt As Long
        Dim lngUpLogCol As Long
        Dim lngUpLoadAtNo As Long
        Dim objUpLoad As clsRepUpLoad
        Dim strFilePath As String = ""
        Dim strBackupDntFile As String
        Dim strJpgFile As String = ""
        Dim lngDataAtNo As Long

        lngCnt = 0
        lngUpLoadAtNo = 0

        Dim strTargetFolder As String = ""
        Dim strDntFileName As String = ""
        Dim strImgFileName As String = ""
        Dim strRepID As String = ""

        Try

            ' Any failure in this lookup part is swallowed, and the editor below still opens with
            ' the values read so far.
            If lstTranceResult.Items.Count = 0 Then Exit Sub
            If lstTranceResult.FocusedItem Is Nothing Then Exit Sub


            strTargetFolder = gobjInfo.InfoWD.TargetFolder

            ' Columns 7 and 8 hold the upload log ID and data ID added by the conversion run. Val
            ' turns a blank cell into 0.
            lngUpLoadAtNo = CLng(Val(lstTranceResult.FocusedItem.SubItems(7).Text))
            strRepID = lstTranceResult.FocusedItem.SubItems(5).Text
            lngDataAtNo = CLng(Val(lstTranceResult.FocusedItem.SubItems(8).Text))

            lngUpLogCol = fnGetUpLogColumn(strRepID)

            lngCnt = gobjRMData.RepUpLoads.Find(lngUpLoadAtNo, "", "", "", "", "", "", "", "")
            For Each objUpLoad In gobjRMData.RepUpLoads
                If objUpLoad.AtNo = lngUpLoadAtNo Then
                    strImgFileName = objUpLoad.ImgFileName
                    strFilePath = strImgFileName
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        Try

            Dim objFrm As New frmConvData
            objFrm.RepID = strRepID
            objFrm.DataAtNo = lngDataAtNo


            Me.Hide()
            If objFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim lngReturn As Long
                lngReturn = objFrm.DataAtNo

                lstTranceResult.FocusedItem.SubItems(8).Text = lngReturn


            End If

            Me.Show()

            objFrm.Close()
            objFrm.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    Private Function fnGetUpLogColumn(ByRef strRepID As String) As Long
        ' Counts the template's visible fields (ViewField > 0) up to the one named UploadLogID,
        ' compared without regard to case, and returns its zero-based position among them. For
        ' example, visible fields A, B and UploadLogID give 2. Without that field, the count of
        ' all visible fields comes back. If Find leaves several templates, their counts add up.
        Dim lngFind As Long
        Dim objField As clsRepField
        Dim objRepList As clsRepList
        Dim strExts As String = ""
        Dim strInput As String = "UploadLogID"
        fnGetUpLogColumn = 0
        On Error Resume Next
        lngFind = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")
        For Each objRepList In gobjRMData.RepLists
            lngFind = gobjRMData.RepFields.Find("", objRepList.RepAtID, "", "", "", False)

            For Each objField In gobjRMData.RepFields
                If objField.ViewField > 0 Then
                    fnGetUpLogColumn = fnGetUpLogColumn + 1
                    If StrConv(objField.FieldName, VbStrConv.Uppercase) = StrConv(strInput, VbStrConv.Uppercase) Then
                        fnGetUpLogColumn = fnGetUpLogColumn - 1
                        Exit For
                    End If

                End If
            Next
        Next
    End Function

    Private Sub lstTranceResult_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTranceResult.SelectedIndexChanged

    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        ' Moves the checked rows that already have a template ID to lstTargetFile. Checked rows
        ' without one stay.
        Dim objList As ListViewItem
        Dim strRepID As String = ""
        On Error Resume Next

        For Each objList In lstFile.CheckedItems
            strRepID = objList.SubItems(4).Text
            If strRepID.Length > 0 Then
                sbListMove(objList, lstTargetFile)
            End If
        Next
        Call sbChangeButtonEnable()
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Moves every selected target row back to lstFile.
        Dim objItem As ListViewItem
        For Each objItem In lstTargetFile.SelectedItems
            sbListMove(objItem, lstFile)

        Next
        Call sbChangeButtonEnable()
    End Sub

    Private Sub cmnuSelectReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSelectReset.Click
        On Error Resume Next
        ' Only the focused target row goes back.
        If lstTargetFile.FocusedItem Is Nothing Then Exit Sub
        If lstTargetFile.Items.Count = 0 Then Exit Sub
        sbListMove(lstTargetFile.FocusedItem, lstFile)
        Call sbChangeButtonEnable()
    End Sub

    Private Sub cmnSelectData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnSelectData.Click
        Dim strRepID As String = ""
        ' The focused row moves only if it has a template ID, so rows with no template are kept
        ' out of lstTargetFile.
        If lstFile.Items.Count = 0 Then Exit Sub
        If lstFile.FocusedItem Is Nothing Then Exit Sub

        strRepID = lstFile.FocusedItem.SubItems(4).Text
        If strRepID.Length = 0 Then Exit Sub

        sbListMove(lstFile.FocusedItem, lstTargetFile)
        Call sbChangeButtonEnable()
    End Sub


    Private Sub lstTargetFile_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTargetFile.MouseDoubleClick

        sbShowDntViewer(lstTargetFile)
    End Sub

    Private Sub lstTargetFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTargetFile.SelectedIndexChanged

    End Sub
End Class
