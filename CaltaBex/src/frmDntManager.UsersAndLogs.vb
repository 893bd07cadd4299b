' Sets up the document manager form at startup, and runs its user-master maintenance and its log
' searches. Each search passes filter values from the form's controls to a Find method on a
' collection in gobjRMData. It then enumerates that same collection to refill a ListView, so Find
' must run before the loop. User add, edit and delete all go through modal frmUserInfo dialogs or
' a confirmation box, and then rebuild lstUser. Upload-log and system-log searches share lstLog:
' each one reinitialises the columns before filling rows. sbSetListSorter rebuilds the comparer
' fields whenever a list needs sorting again.
Option Explicit On

Imports DalvaTec
Imports DntFileLib
Imports Microsoft.VisualBasic.FileIO.FileSystem


Partial Public Class frmDntManager
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

#Region " フォームイベント "
    '***************************************************************************'
    Private Sub frmDntManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing step is skipped and the next one still runs, so a control that errors during
        ' setup leaves the form partly configured without a message.
        On Error Resume Next

        Dim lret As Long
        Call sbInitListData(lstData, False)
        Call sbInitresultListUser(lstUser, False)
        Call sbInitresultListLog(lstLog, False)
        Call sbInitresultListTemplate(lstTemplate, False)
        Call sbInitComboLogType(cboSysLogType, False)
        Call sbInitComboUserDescription(cboUserDepartment, False)
        Call sbInitCsvList(lstCsv, False)
        ' The template list is loaded here at startup, while the user and log lists stay empty
        ' until their find buttons are used.
        lret = fnFindTemplateList()
        Call sbChangeToolBar()

        ' Installs a fresh comparer on all six lists, so each one starts sorted by its first
        ' column.
        Call sbSetListSorter(True, True, True, True, True, True)
        ' Both image ratios start at 100, while the two view-ratio boxes show 50.
        mlngTiffRatio = 100
        mlngJpgRatio = 100
        tlsTemplateViewRatio.Text = CStr(50)
        tlsDataViewRatio.Text = CStr(50)
        Me.WindowState = FormWindowState.Maximized
        ' Panel1 is sized from the space left in TableLayoutPanel2 below GroupBox2, minus a
        ' 20-pixel margin. picDntView is then made 20 pixels smaller than the panel in both
        ' directions, and the order matters because it reads Panel1's new height.
        Panel1.Height = TableLayoutPanel2.Height - GroupBox2.Height - 20
        picDntView.Height = Panel1.Height - 20
        picDntView.Width = Panel1.Width - 20
        ' Removes the fourth tab by index, so any code that picks tabs by index sees the later
        ' tabs shifted down by one. If there are fewer than four tabs, the error is swallowed.
        TabControl1.TabPages.RemoveAt(3)
        tlsLabel1.Visible = False
        tlsLabel2.Visible = False
        tlsLabel3.Visible = False
        tlsLabel4.Visible = False
        tlsLabel5.Visible = False
        tlsLabel6.Visible = False
        ' When ProgramMode is zero or negative, template add, delete and import are disabled; any
        ' larger value leaves them as the designer set them.
        If gobjInfo.InfoStd.ProgramMode <= 0 Then
            tlsTemplateAdd.Enabled = False
            tlsTemplateDelete.Enabled = False
            tlsToolsRepInport.Enabled = False
        End If
    End Sub
    '***************************************************************************'
#End Region

#Region " ソート追加処理 "
    '***************************************************************************'
    Private Sub sbSetListSorter(ByVal blnList1 As Boolean, ByVal blnList2 As Boolean, ByVal blnList3 As Boolean, _
                                ByVal blnList4 As Boolean, ByVal blnList5 As Boolean, ByVal blnList6 As Boolean)
        ' Each true flag swaps one list's comparer for a new instance: 1 is lstData, 2
        ' lstTemplate, 3 lstUser, 4 lstCsv, 5 lstLog and 6 lstCsvData. In every case the first
        ' column compares as text and the second as an integer. Assigning ListViewItemSorter makes
        ' the ListView sort itself again straight away.
        On Error Resume Next
        If blnList1 = True Then
            mobjlistViewItemSorter1 = New ListViewItemComparer()
            mobjlistViewItemSorter1.ColumnModes = New ListViewItemComparer.ComparerMode() _
                                                  {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer}
            lstData.ListViewItemSorter = mobjlistViewItemSorter1
        End If
        If blnList2 = True Then
            mobjlistViewItemSorter2 = New ListViewItemComparer()
            mobjlistViewItemSorter2.ColumnModes = New ListViewItemComparer.ComparerMode() _
                                                  {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer}
            lstTemplate.ListViewItemSorter = mobjlistViewItemSorter2
        End If
        If blnList3 = True Then
            mobjlistViewItemSorter3 = New ListViewItemComparer()
            mobjlistViewItemSorter3.ColumnModes = New ListViewItemComparer.ComparerMode() _
                                                 {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer}
            lstUser.ListViewItemSorter = mobjlistViewItemSorter3
        End If
        If blnList4 = True Then
            mobjlistViewItemSorter4 = New ListViewItemComparer()
            mobjlistViewItemSorter4.ColumnModes = New ListViewItemComparer.ComparerMode() _
                                       {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer}
            lstCsv.ListViewItemSorter = mobjlistViewItemSorter4
        End If
        If blnList5 = True Then
            mobjlistViewItemSorter5 = New ListViewItemComparer()
            mobjlistViewItemSorter5.ColumnModes = New ListViewItemComparer.ComparerMode() _
                                                  {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer}
            lstLog.ListViewItemSorter = mobjlistViewItemSorter5
        End If
        If blnList6 = True Then
            mobjlistViewItemSorter6 = New ListViewItemComparer()
            mobjlistViewItemSorter6.ColumnModes = New ListViewItemComparer.ComparerMode() _
                                                  {ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.Integer}
            lstCsvData.ListViewItemSorter = mobjlistViewItemSorter6
        End If
    End Sub
    '***************************************************************************'
#End Region

#Region " Master イベント  マスタメンテ処理 "
    '***************************************************************************'
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click
        ' The options dialog is modal and is disposed as soon as it closes, whatever its result.
        Dim frmOption As New frmOption

        frmOption.ShowDialog()
        frmOption.Dispose()

    End Sub

    Private Sub tlsMasterUserAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsMasterUserAdd.Click
        Dim frmUserInfo As New frmUserInfo
        On Error Resume Next

        ' A blank UserID is passed to the dialog, where the edit path passes the focused row's ID
        ' instead.
        frmUserInfo.UserID = ""
        ' The department combo is rebuilt only when the dialog returns OK. lstUser is not searched
        ' again here.
        If frmUserInfo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' 追加/更新した場合はコンボボックスを再設定する
            Call sbInitComboUserDescription(cboUserDepartment, False)
        End If
        frmUserInfo.Dispose()
    End Sub

    Private Sub tlsMasterUserFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsMasterUserFind.Click
        Dim lret As Long

        lret = fnFindUserList()
    End Sub

    Private Sub tlsMasterUserUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsMasterUserUpDate.Click
        Dim lret As Long

        lret = fnUpdateUserInfo()
    End Sub
    Private Sub tlsMasterUserDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsMasterUserDelete.Click
        Dim lret As Long

        lret = fnDeleteUserInfo()
    End Sub
    Private Sub cmdUserFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUserFind.Click
        Dim lret As Long

        lret = fnFindUserList()
    End Sub
    ''' <summary>
    ''' Returns 1 after filling the list and -1 on any exception. The value returned by Users.Find
    ''' is not checked; the list simply shows whatever the collection holds after the call.
    ''' </summary>
    Private Function fnFindUserList() As Long
        ' ---------------------------------------------------
        ' 機　能　：　ユーザー情報を検索し、リストに表示する
        ' 返る値　：　-1=Error /1=正常終了
        ' ---------------------------------------------------
        Dim objInfo As clsUser
        Dim lstData1 As ListViewItem
        Dim strUserID As String
        Dim strUserName As String
        Dim strDepartment As String = ""
        Dim lngret As Long

        Try
            '----------------------------------------------------------------------
            'データの検索 
            '----------------------------------------------------------------------
            strUserID = txtMasterUserID.Text
            strUserName = txtMasterUserName.Text
            strDepartment = Me.cboUserDepartment.Text

            ' Filters by the user ID box, the name box and the department combo. The last three
            ' arguments are fixed for this screen.
            lngret = gobjRMData.Users.Find(strUserID, strUserName, strDepartment, "", "", False)

            '----------------------------------------------------------------------
            '検出データをリストに表示する
            '----------------------------------------------------------------------
            Me.lstUser.Items.Clear()
            For Each objInfo In gobjRMData.Users
                ' The row is added with a running number as its text, but that text is replaced at
                ' once by the UserID. Column 0 therefore holds the ID that the edit and delete
                ' handlers read back.
                lstData1 = lstUser.Items.Add(CStr(Me.lstUser.Items.Count + 1))
                lstData1.Text = objInfo.UserID
                ' The subitems give the columns EmployNo, UserName, Kana, Department and Renewal,
                ' in that order; the delete handler depends on UserName staying at SubItems(2).
                lstData1.SubItems.Add(objInfo.EmployNo)
                lstData1.SubItems.Add(objInfo.UserName)
                lstData1.SubItems.Add(objInfo.Kana)
                lstData1.SubItems.Add(objInfo.Department)
                lstData1.SubItems.Add(CStr(objInfo.Renewal))
            Next
            ' Reinstalls lstUser's comparer so the new rows are sorted.
            sbSetListSorter(False, False, True, False, False, False)
            '----------------------------------------------------------------------
            '結果を返す 
            '----------------------------------------------------------------------
            fnFindUserList = 1

        Catch ex As Exception
            fnFindUserList = -1
        End Try
    End Function
    Private Function fnUpdateUserInfo() As Long
        '----------------------------------------------------------------------
        '　機能　：　ユーザー情報を変更する処理　
        '　戻値　：　-1=Error/0=処理無し/1=正常終了
        '----------------------------------------------------------------------
        Dim cFrmSyuUserInfo As frmUserInfo
        Dim lngCount As Long
        Dim strUserID As String

        Try
            ' With an empty list or no focused row, the function exits early and returns 0, the
            ' Long default, and no dialog opens.
            If lstUser.Items.Count = 0 Then
                Exit Function
            End If
            If lstUser.FocusedItem Is Nothing Then
                Exit Function
            End If

            ' The focused row is used rather than the selection, so a double click or toolbar
            ' click acts on the row that last had focus.
            strUserID = lstUser.FocusedItem.Text
            cFrmSyuUserInfo = New frmUserInfo
            cFrmSyuUserInfo.UserID = strUserID

            ' On OK, the user list is searched again with the current filter boxes, and the
            ' department combo is rebuilt in case the department changed.
            If cFrmSyuUserInfo.ShowDialog = Windows.Forms.DialogResult.OK Then
                lngCount = fnFindUserList()
                Call sbInitComboUserDescription(cboUserDepartment, False)
            End If
            cFrmSyuUserInfo.Dispose()

            fnUpdateUserInfo = 1
        Catch ex As Exception
            fnUpdateUserInfo = -1
        End Try
    End Function
    Private Function fnDeleteUserInfo() As Long
        '----------------------------------------------------------------------
        '　機能　：　ユーザー情報を削除する　
        '　戻値　：　-1=Error/0=処理無し/1=正常終了
        '----------------------------------------------------------------------
        Dim lngret As Long
        Dim strUserID As String
        Dim strUserName As String

        Try
            If lstUser.Items.Count = 0 Then
                Exit Function
            End If
            If lstUser.FocusedItem Is Nothing Then
                Exit Function
            End If
            strUserID = lstUser.FocusedItem.Text
            ' SubItems(0) is the row text (UserID) and SubItems(1) is EmployNo, so index 2 is the
            ' user name shown in the prompt and the log.
            strUserName = lstUser.FocusedItem.SubItems(2).Text

            ' Answering No returns 0. Answering Yes returns 1 once Delete has been called.
            If MsgBox(strUserID & ":" & strUserName & "を削除します。よろしいですか？", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                '----------------------------------------------------------------------
                'データの削除
                '----------------------------------------------------------------------
                lngret = gobjRMData.Users.Delete(strUserID)

                ' Refreshing the list, showing the message and writing the UserDelete system log
                ' entry happen only when Delete returns 1.
                If lngret = 1 Then
                    lngret = fnFindUserList()
                    MsgBox("削除しました。", MsgBoxStyle.Information, "ユーザ削除")
                    ' 削除ログの追加
                    gobjRMData.SysLogs.AddLog(modVeldeBexEnum.enmSysLogType.UserDelete, 0, "", _
                                                 "User削除:UserID=" & strUserID & "::User名=" & strUserName)
                End If
            Else
                fnDeleteUserInfo = 0
                Exit Function
            End If
            fnDeleteUserInfo = 1
        Catch ex As Exception
            fnDeleteUserInfo = -1
        End Try
    End Function
    Private Sub lstUser_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstUser.MouseDoubleClick
        Dim lngret As Long

        lngret = fnUpdateUserInfo()
    End Sub
    Private Sub lstUser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUser.SelectedIndexChanged

    End Sub
#End Region

#Region " Master イベント　ログの処理 "
    '***************************************************************************'
    Private Sub cmdLogFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpLogFind.Click
        sbLogFind()
    End Sub

    Private Sub tlsLogFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsLogFind.Click
        sbLogFind()
    End Sub

    Private Sub lstLog_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLog.MouseDoubleClick
        On Error Resume Next

        ' Only the upload-log tab (index 0) reacts to a double click. On the system-log tab
        ' nothing happens.
        Select Case TabControl2.SelectedIndex
            Case 0
                Dim lngDntId As Long
                Dim lret As Long
                If lstLog.Items.Count = 0 Then
                    Exit Sub
                End If
                If lstLog.FocusedItem Is Nothing Then
                    Exit Sub
                End If
                ' The Tag holds the upload record's AtNo, set by fnUpLogFind. Val turns it into
                ' the number that fnShowDntView opens.
                lngDntId = Val(lstLog.FocusedItem.Tag)

                lret = fnShowDntView(lngDntId)

            Case 1
        End Select

    End Sub
    '***************************************************************************'
    Private Sub sbLogFind()
        On Error Resume Next

        ' lstLog's comparer is rebuilt before either search, so the new rows are sorted whichever
        ' tab is active.
        Call sbSetListSorter(False, False, False, False, True, False)
        Dim lret As Long
        ' The selected tab of TabControl2 decides which log is searched; any other index does
        ' nothing.
        Select Case TabControl2.SelectedIndex
            Case 0
                lret = fnUpLogFind()
            Case 1
                lret = fnSysLogFind()
        End Select
    End Sub
    ''' <summary>
    ''' Returns the number of records Find left in SysLogs, or -1 on an exception.
    ''' </summary>
    Private Function fnSysLogFind() As Long
        Dim lngCount As Long
        Dim lngret As Long
        Dim objInfo As clsSysLog
        Dim lstData1 As ListViewItem
        Dim strType As String
        Dim strLogStartDate As String = ""
        Dim strLogEndDate As String = ""
        Dim strYear As String = ""
        Dim strMonth As String = ""
        Dim strDay As String = ""
        Dim dtLogStart As Date

        Try
            '----------------------------------------------------------------------
            '　作業種別の入力値を取得 
            '----------------------------------------------------------------------
            strType = Val(cboSysLogType.Text)
            If Val(strType) = 0 Then
                strType = ""
            End If
            '日付をSQL SERVERの条件にあった文字に設定する。
            dtLogStart = dtpSysLogStart.Value
            ' The end date is moved forward one day by DateSerial, which rolls over month and year
            ' ends: the 31st of a month becomes the 1st of the next. The end bound therefore
            ' covers the whole of the end-picker's day.
            strLogStartDate = Format(dtLogStart, "yyyy/MM/dd")
            strLogEndDate = Format(DateSerial(dtpSysLogEnd.Value.Year, dtpSysLogEnd.Value.Month, _
                            dtpSysLogEnd.Value.Day + 1), "yyyy/MM/dd")
            '日付が同じ場合
            If strLogStartDate = strLogEndDate Then
                strYear = dtLogStart.Year
                strMonth = dtLogStart.Month
                strDay = dtLogStart.Day
                strLogStartDate = ""
                strLogEndDate = ""
            End If

            '----------------------------------------------------------------------
            'データの検索 
            '----------------------------------------------------------------------
            lngret = gobjRMData.SysLogs.Find("", "", strType, "", "", _
                                               strYear, strMonth, strDay, strLogStartDate, strLogEndDate, "")

            ' The count is taken before the list is filled, and it is what the function returns.
            lngCount = gobjRMData.SysLogs.Count

            ' lstLog is shared with the upload-log search, which uses different columns, so the
            ' system-log columns are rebuilt before any rows are added.
            sbInitresultListLog(lstLog, False)
            lstLog.Items.Clear()

            For Each objInfo In gobjRMData.SysLogs
                lstData1 = lstLog.Items.Add(CStr(lstLog.Items.Count + 1))
                ' Columns are event time, error number, "eventtype:TypeName" and comments. The
                ' running number given to Add is replaced by the formatted time.
                lstData1.Text = Format(objInfo.eventtime, "yyyy/MM/dd HH:mm:ss")
                lstData1.SubItems.Add(CStr(objInfo.ErrorNo))
                lstData1.SubItems.Add(CStr(objInfo.eventtype) & ":" & objInfo.TypeName)
                lstData1.SubItems.Add(objInfo.Comments)
            Next
            ' Columns are sized to their headers, not to their contents.
            lstLog.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            fnSysLogFind = lngCount
        Catch ex As Exception
            fnSysLogFind = -1

        End Try
    End Function
    ''' <summary>
    ''' Unlike the system-log search, each row here stores its AtNo in Tag, so a double click can
    ''' open the uploaded file's view.
    ''' </summary>
    Private Function fnUpLogFind() As Long
        ' ---------------------------------------------------
        ' 機　能　：　アップロードログを検索し、リストに表示する
        ' 返る値　：　-1=Error /0=データ無し/1以上=該当数
        ' ---------------------------------------------------
        Dim lngCount As Long
        Dim lngret As Long
        Dim objInfo As clsRepUpLoad
        Dim lstData1 As ListViewItem

        Dim strLogStartDate As String = ""
        Dim strLogEndDate As String = ""
        Dim strUserID As String = ""

        Dim strYear As String = ""
        Dim strMonth As String = ""
        Dim strDay As String = ""
        Dim strpapersizeDir As String

        Dim dtLogStart As Date
        Dim strRepID As String = ""
        Dim strTypeName As String
        Dim strTemplateName As String
        Dim intPos As Integer

        Try
            strUserID = Me.txtUpLogUserID.Text

            ' Same Val rule as the system-log type: a zero or non-numeric entry blanks the type
            ' filter.
            strTypeName = Val(Me.cboUpLogType.Text)
            If Val(strTypeName) = 0 Then
                strTypeName = ""
            End If
            If cboUpLogTemplate.Text.Length > 0 Then
                ' The template combo text is split at its first colon: "T01:Invoice" gives intPos
                ' 3, Left takes "T01" as the RepID, and Mid from position 5 takes "Invoice".
                ' Without a colon, no template filter is set.
                intPos = Me.cboUpLogTemplate.Text.IndexOf(":")
                If intPos <> -1 Then
                    strRepID = Strings.Left(cboUpLogTemplate.Text, intPos)
                    strTemplateName = Mid(cboUpLogTemplate.Text, intPos + 2)
                Else
                    strRepID = ""
                    strTemplateName = ""
                End If
            Else
                strRepID = ""
            End If
            '日付をSQL SERVERの条件にあった文字に設定する。
            dtLogStart = Me.dtpUpLogStart.Value

            ' Same date handling as fnSysLogFind: the end bound is one day past the end picker,
            ' and the year/month/day form is used only when the start picker is one day after the
            ' end picker.
            strLogStartDate = Format(dtLogStart, "yyyy/MM/dd")
            strLogEndDate = Format(DateSerial(dtpUpLogEnd.Value.Year, dtpUpLogEnd.Value.Month, _
                            dtpUpLogEnd.Value.Day + 1), "yyyy/MM/dd")
            '日付が同じ場合
            If strLogStartDate = strLogEndDate Then
                strYear = dtLogStart.Year
                strMonth = dtLogStart.Month
                strDay = dtLogStart.Day
                strLogStartDate = ""
                strLogEndDate = ""
            End If

            '----------------------------------------------------------------------
            'データの検索 
            '----------------------------------------------------------------------
            lngret = gobjRMData.RepUpLoads.Find("", strRepID, strYear, strMonth, strDay, _
                strLogStartDate, strLogEndDate, strTypeName, strUserID)

            lngCount = gobjRMData.RepUpLoads.Count

            ' Rebuilds lstLog with the upload-log columns, replacing any system-log columns left
            ' from the other tab.
            sbInitListUplog(lstLog, False)
            lstLog.Items.Clear()

            For Each objInfo In gobjRMData.RepUpLoads
                strTemplateName = ""
                ' The template-name column shows only the file name part of DntFileName; the full
                ' path goes in a later column.
                strTemplateName = System.IO.Path.GetFileName(objInfo.DntFileName)
                strpapersizeDir = ""
                ' PaperSize 0 maps to A5 and 1 to A4; PaperDir 0 appends 横 and 1 appends 縦. Any
                ' other value adds nothing, but the raw codes are still shown in brackets: size 1
                ' and direction 1 display as "A4縦[11]".
                Select Case objInfo.PaperSize
                    Case 0
                        strpapersizeDir = "A5"
                    Case 1
                        strpapersizeDir = "A4"
                End Select
                Select Case objInfo.PaperDir
                    Case 0
                        strpapersizeDir = strpapersizeDir & "横"
                    Case 1
                        strpapersizeDir = strpapersizeDir & "縦"
                End Select

                lstData1 = lstLog.Items.Add(CStr(lstLog.Items.Count + 1))
                lstData1.Text = Format(objInfo.UpLoadDate, "yyyy/MM/dd HH:mm:ss")
                lstData1.Tag = objInfo.AtNo
                lstData1.SubItems.Add(objInfo.userid)
                lstData1.SubItems.Add(objInfo.username)
                lstData1.SubItems.Add(objInfo.RepID)
                lstData1.SubItems.Add(objInfo.RepName)
                lstData1.SubItems.Add(strTemplateName)
                lstData1.SubItems.Add(strpapersizeDir & "[" & CStr(objInfo.PaperSize) & CStr(objInfo.PaperDir) & "]")
                ' Both axis values are shown with one decimal place.
                lstData1.SubItems.Add(Format(objInfo.XAxis, "0.0"))
                lstData1.SubItems.Add(Format(objInfo.YAxis, "0.0"))
                lstData1.SubItems.Add(objInfo.DntFileName)
                lstData1.SubItems.Add(Format(objInfo.Renewal, "yyyy/MM/dd HH:mm:ss"))

            Next

            lstLog.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            fnUpLogFind = lngCount

        Catch ex As Exception
            fnUpLogFind = -1
        End Try
    End Function
    ''' <summary>
    ''' Searches system logs directly, without checking the active tab and without rebuilding
    ''' lstLog's comparer as sbLogFind does.
    ''' </summary>
    Private Sub cmdSysLogFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSysLogFind.Click
        Dim lret As Long
        lret = fnSysLogFind()
    End Sub
    '***************************************************************************'
#End Region

End Class
