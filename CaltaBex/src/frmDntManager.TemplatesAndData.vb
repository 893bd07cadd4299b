' Manages the template tab and the converted-data tab of this form. Templates are read from
' gobjRMData.RepLists into a list view and two combos. Selecting a template shows its details and
' its TIFF image, and templates are added, edited or deleted through frmTableSet. Converted data
' rows are deleted or opened in frmConvData. mimgTiff and mlngTiffRatio are shared by the TIFF
' loader, the ratio combo and the Paint handler, so the image and the picture box size stay in
' step. Each Find call fills a collection that the following For Each walks, so the loops only see
' what the latest Find loaded.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports DalvaTec.modVeldeBexEnum

Partial Public Class frmDntManager
    Inherits System.Windows.Forms.Form

#Region "メンバ変数"
#End Region

#Region "イベントプロシージャ"
    '''<summary>
    '''帳票表示
    '''</summary>
    Private Function fnShowDntView(ByVal lngUpID As Long) As Long
        ' Shows the image and optional DNT file of one upload record in frmConvData. Returns -1
        ' when no upload record matches lngUpID, otherwise 0.
        Dim objUpLog As DalvaTec.clsRepUpLoad
        Dim lngRC As Long

        Dim strCsvFile As String = ""
        Dim strDnt As String
        Dim strDntFile As String = ""
        Dim strDntName As String = ""
        Dim strImgFile As String = ""
        Dim strImgName As String = ""
        Dim blnFoundDnt As Boolean = False
        Dim strRepBasePath As String
        Dim strImgPath As String
        Dim strDntPath As String

        '基準パスの取得
        strRepBasePath = gobjInfo.InfoWD.TargetFolder
        ' The Dnt and Img folders are fixed subfolders of the working target folder, and file
        ' names are joined to them with a backslash.
        strDntPath = strRepBasePath & "\Dnt"
        strImgPath = strRepBasePath & "\Img"

        Try
            ' Find loads RepUpLoads for this upload ID. The loop below then picks the record from
            ' that loaded collection.
            lngRC = gobjRMData.RepUpLoads.Find(lngUpID, "", "", "", "", "", "", "", "")
            For Each objUpLog In gobjRMData.RepUpLoads
                ' Only the first record whose AtNo equals lngUpID is used.
                If objUpLog.AtNo = lngUpID Then
                    strImgName = objUpLog.ImgFileName
                    strDntName = objUpLog.DntFileName
                    blnFoundDnt = True
                    Exit For
                End If
            Next
            ' A return of -1 means no upload record was found. Otherwise the return stays 0,
            ' including when an exception is caught below.
            If blnFoundDnt = False Then
                fnShowDntView = -1
                Exit Function
            End If

            strDnt = strDntPath & "\" & strDntName
            strImgFile = strImgPath & "\" & strImgName

            ' A DNT path reaches the viewer only when the TranceDnt option is checked and the file
            ' exists; otherwise the viewer gets an empty string. The image path is passed whether
            ' or not the image file exists.
            If gobjInfo.InfoStd.TranceDnt = CheckState.Checked Then
                strDntFile = strDnt
                If System.IO.File.Exists(strDntFile) = False Then
                    strDntFile = ""
                End If
            Else
                strDntFile = ""
            End If

            Dim frmView As New frmConvData
            frmView.CsvFileName = ""
            frmView.DntFileName = strDntFile
            frmView.ImgFileName = strImgFile
            ' The record shown is the one imported with this upload, in its template's table.
            lngRC = gobjRMData.RepLists.Find("", objUpLog.RepID, "", "", "", "")
            For Each objRep As DalvaTec.clsRepList In gobjRMData.RepLists
                ' For each template with this RepID, its field definitions are loaded by RepAtID
                ' first, and FindFromUpLog is then given those fields, the template's table, the
                ' upload ID and the viewer's DataAtNo. If several templates match, the last one's
                ' lookup runs last.
                lngRC = gobjRMData.RepFields.Find("", CStr(objRep.RepAtID), "", "", "", False)
                lngRC = gobjRMData.RepDatas.FindFromUpLog(gobjRMData.RepFields, objRep.RepTableName, lngUpID, frmView.DataAtNo)
            Next
            frmView.RepID = objUpLog.RepID

            ' The viewer is modal, so it is disposed only after the user closes it.
            frmView.ShowDialog()
            frmView.Dispose()

        Catch objEx As Exception
            'システムエラー
            MsgBox(objEx.Message, MsgBoxStyle.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Loads a TIFF into mimgTiff, resizes picTemplate to the image size scaled by the ratio
    ''' percent, and returns the file size in KB. A ratio of 0 becomes 100 and is written back to
    ''' the caller's ByRef variable, so mlngTiffRatio gets 100 on first use. A load error is
    ''' swallowed and returns 0.
    ''' </summary>
    Private Function sbLoadTiffImg(ByVal strTiffFile As String, ByRef lngTiffRatio As Long) As Long
        Dim lngTiffX As Long
        Dim lngTiffY As Long
        Dim lngTiffLen As Long = 0

        If System.IO.File.Exists(strTiffFile) = True Then
            Try
                If lngTiffRatio = 0 Then
                    lngTiffRatio = 100
                End If
                ' On Windows DirectorySeparatorChar is a backslash, so this replace leaves the
                ' path unchanged there.
                mimgTiff = Image.FromFile(strTiffFile.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
                Dim objFI As New System.IO.FileInfo(strTiffFile)
                Dim lngLen As Long = objFI.Length
                ' The division gives a Double, which is rounded into a Long under Option Strict
                ' Off, so 1536 bytes gives 2 and 1000 bytes gives 1.
                lngTiffLen = lngLen / 1024

                lngTiffX = mimgTiff.Width
                lngTiffY = mimgTiff.Height
                ' Example: a 2000 x 3000 image at ratio 50 makes the box 1000 x 1500.
                picTemplate.Width = lngTiffX * lngTiffRatio / 100
                picTemplate.Height = lngTiffY * lngTiffRatio / 100
            Catch ex As Exception
            End Try
        Else
            ' Clearing the image makes the Paint and ratio handlers return early, so a missing
            ' file shows a blank box.
            mimgTiff = Nothing
        End If

        sbLoadTiffImg = lngTiffLen

    End Function

    ''' <summary>
    ''' Loads a JPEG into mimgJpg and returns its size in KB, rounded as in the TIFF loader. It
    ''' defaults the ratio to 100 like the TIFF loader but sizes no control. A missing file leaves
    ''' mimgJpg as it was.
    ''' </summary>
    Private Function sbLoadJpgImg(ByVal strJpgFile As String, ByRef lngJpgRatio As Long) As Long
        Dim lngJpgLen As Long = 0

        If System.IO.File.Exists(strJpgFile) = True Then
            Try
                If lngJpgRatio = 0 Then
                    lngJpgRatio = 100
                End If
                mimgJpg = Image.FromFile(strJpgFile)
                Dim objFI As New System.IO.FileInfo(strJpgFile)
                Dim lngLen As Long = objFI.Length
                lngJpgLen = lngLen / 1024

            Catch ex As Exception
            End Try
        End If

        sbLoadJpgImg = lngJpgLen

    End Function

#Region "ToolBarイベントプロシージャ"

    ''' <summary>
    ''' The return code of the add routine is not checked; the routine reloads the template list
    ''' itself.
    ''' </summary>
    Private Sub tlsTemplateAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsTemplateAdd.Click

        Dim lngRC As Long

        '追加
        lngRC = fnAddTemplateInfo()

    End Sub
    Private Sub tlsTemplateUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsTemplateUpDate.Click

        '更新
        Dim lngRC As Long

        ' Opens the focused template in the editor; the list is reloaded inside the called
        ' routine.
        lngRC = fnUpdateTemplateInfo()


    End Sub
    Private Sub tlsTemplateDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsTemplateDelete.Click
        '削除
        Dim lngRC As Long

        lngRC = fnDeleteTemplateInfo()

    End Sub

#End Region

#Region "リストビュー、表示倍率コンボ、ピクチャボックスイベントプロシージャー"
    Private Sub lstTemplate_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim lngRC As Long

        ' Runs the same edit path as the Update toolbar button.
        lngRC = fnUpdateTemplateInfo()


    End Sub

    Private Sub tlsTemplateViewRatio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsTemplateViewRatio.Click

    End Sub

    ''' <summary>
    ''' Val reads the leading number of the combo text, so "75%" gives 75 and non-numeric text gives
    ''' 0. The ratio is stored even with no image loaded, and the next TIFF load uses it. A stored 0
    ''' is turned back into 100 by the loader.
    ''' </summary>
    Private Sub tlsTemplateViewRatio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsTemplateViewRatio.SelectedIndexChanged
        On Error Resume Next

        '倍率変更
        mlngTiffRatio = VB.Val(tlsTemplateViewRatio.Text)

        '読込が無ければ抜ける
        If mimgTiff Is Nothing Then Exit Sub

        ' Same scaling as in the TIFF loader. The Refresh below triggers Paint, which redraws the
        ' image at the new size.
        picTemplate.Width = mimgTiff.Width * mlngTiffRatio / 100
        picTemplate.Height = mimgTiff.Height * mlngTiffRatio / 100

        Refresh()

    End Sub

#End Region
    '''<summary>
    '''テンプレートリスト表示
    '''</summary>
    Private Function fnFindTemplateList() As Long
        ' Reloads every template, since all filters passed to Find are empty, into the list and
        ' both combos. Returns 1, or -1 on exception. Index 0 of each combo is the prompt text.
        ' Every later item is "RepID:ReportName", and the data delete routine splits that format
        ' on the colon.
        Dim objList As DalvaTec.clsRepList
        Dim lngRC As Long
        Dim lst As ListViewItem
        Dim strMsg As String = "テンプレートを選択して下さい。"

        Try
            lngRC = gobjRMData.RepLists.Find("", "", "", "", "", "")

            lstTemplate.Items.Clear()
            cboDataTemplate.Items.Clear()
            cboUpLogTemplate.Items.Clear()

            cboDataTemplate.Items.Add(strMsg)
            cboUpLogTemplate.Items.Add(strMsg)

            For Each objList In gobjRMData.RepLists

                ' The item first gets a running number as text, which the next line replaces with
                ' RepID. The first column therefore holds the ID that the other routines read
                ' through FocusedItem.Text.
                lst = lstTemplate.Items.Add(CStr(lstTemplate.Items.Count + 1))
                lst.Text = objList.RepID
                lst.SubItems.Add(objList.ReportName)

                cboDataTemplate.Items.Add(objList.RepID & ":" & objList.ReportName)
                cboUpLogTemplate.Items.Add(objList.RepID & ":" & objList.ReportName)

            Next
            ' Each reload resets both combos to the prompt, so a template chosen earlier has to be
            ' chosen again.
            cboDataTemplate.SelectedIndex = 0
            cboUpLogTemplate.SelectedIndex = 0

            fnFindTemplateList = 1
        Catch objException As Exception
            fnFindTemplateList = -1
        End Try
    End Function

    ''' <summary>
    ''' Opens frmTableSet for the focused template's RepID and reloads the list whatever the dialog
    ''' returns. Returns 1 after the reload, -1 on exception, and the default 0 when nothing is
    ''' focused.
    ''' </summary>
    Private Function fnUpdateTemplateInfo() As Long
        Dim strRepID As String
        Dim frmTemp As frmTableSet
        Dim lngRC As Long

        Try

            If lstTemplate.Items.Count = 0 Then Exit Function
            If lstTemplate.FocusedItem Is Nothing Then Exit Function

            strRepID = lstTemplate.FocusedItem.Text

            frmTemp = New frmTableSet
            frmTemp.ReportID = strRepID
            If frmTemp.ShowDialog() = DialogResult.OK Then
            End If
            frmTemp.Dispose()

            lngRC = fnFindTemplateList()

            fnUpdateTemplateInfo = 1

        Catch ex As Exception
            fnUpdateTemplateInfo = -1
        End Try

    End Function

    ''' <summary>
    ''' Deletes the focused template's list entry and its field definitions after confirmation.
    ''' RepAtID and the table name are taken from RepLists as last loaded; if no entry matches, AtNo
    ''' stays 0 and the table name stays empty. Returns 0 when the user declines or nothing is
    ''' focused, -1 on exception, and 1 otherwise.
    ''' </summary>
    Private Function fnDeleteTemplateInfo() As Long
        Dim objList As DalvaTec.clsRepList
        Dim lngRC As Long
        Dim lngAtNo As Long = 0
        Dim lngCount As Long
        Dim strID As String
        Dim strName As String
        Dim strTableName As String = ""

        lngCount = 0

        Try
            If lstTemplate.Items.Count = 0 Then Exit Function
            If lstTemplate.FocusedItem Is Nothing Then Exit Function
            strID = lstTemplate.FocusedItem.Text
            strName = lstTemplate.FocusedItem.SubItems(1).Text

            '選択されたＩＤのＡｔＮｏと帳票名称取得
            For Each objList In gobjRMData.RepLists
                If objList.RepID = strID Then
                    lngAtNo = objList.RepAtID
                    strTableName = objList.RepTableName
                    Exit For
                End If
            Next

            '指定されたテーブル内の全データ件数取得
            lngCount = gobjRMData.RepDatas.FindCount(strTableName, "", "", "", "", "")

            If MsgBox(strID & ":" & strName & "を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                If lngCount > 0 Then
                    ' A No on this second warning leaves through Exit Function with the default
                    ' return of 0.
                    If MsgBox("削除対象のテンプレートには既に変換データが" & lngCount & "件存在します。" & vbCrLf & _
                    "テンプレートを削除すると変換データの検索・表示等が行えなくなります。" & vbCrLf & _
                    "それでも削除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
                lngRC = gobjRMData.RepLists.DeleteData(strID)
                ' Only this field deletion's return code, not the list deletion's, decides which
                ' branch runs below.
                lngRC = gobjRMData.RepFields.DeleteData(CStr(lngAtNo))
                If lngRC >= 1 Then
                    AddSysLog(0, enmSysLogType.Commit, Me.Text & ".fnDeleteTemplateInfo.テンプレート削除" & strID)
                    lngRC = fnFindTemplateList()
                    MsgBox("削除しました。", MsgBoxStyle.Information, "テンプレート削除")
                    lstTemplate.FocusedItem.Remove()
                Else
                    ' The return code is negated before it is passed to the log.
                    AddSysLog(-lngRC, enmSysLogType.Commit, Me.Text & ".fnDeleteTemplateInfo.テンプレート削除" & strID)
                    MsgBox("削除に失敗しました。", MsgBoxStyle.Critical, "テンプレート削除")
                End If
            Else
                fnDeleteTemplateInfo = 0
                Exit Function
            End If

            fnDeleteTemplateInfo = 1

        Catch ex As Exception
            fnDeleteTemplateInfo = -1
        End Try

    End Function

    ''' <summary>
    ''' Opens frmTableSet with an empty ReportID and then reloads the template list, whatever the
    ''' dialog result. No return value is set, so it returns 0.
    ''' </summary>
    Private Function fnAddTemplateInfo() As Long
        Dim frmTemp As frmTableSet
        Dim lngRC As Long
        Dim lngIdx As Long = 0

        On Error Resume Next

        frmTemp = New frmTableSet
        frmTemp.ReportID = ""
        If frmTemp.ShowDialog() = DialogResult.OK Then
        End If
        frmTemp.Close()
        frmTemp.Dispose()

        lngRC = fnFindTemplateList()

    End Function

    ''' <summary>
    ''' Shows the clicked template's details and its TIFF image. Only the first record returned by
    ''' the RepID lookup is used. Any exception, for example an axis value outside the NumericUpDown
    ''' range, is swallowed and leaves the remaining fields as they were.
    ''' </summary>
    Private Sub lstTemplate_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTemplate.MouseClick
        Dim lngRC As Long
        Dim objRepList As DalvaTec.clsRepList
        Dim strRepID As String = ""
        Dim strImgFile As String
        Dim blnFindDnt As Boolean

        Try
            If lstTemplate.Items.Count = 0 Then Exit Sub
            If lstTemplate.FocusedItem Is Nothing Then Exit Sub

            'ベースフォルダの表示
            strRepID = gobjInfo.AppDefaultPath & "\LORRALOR_Form"
            ' The label text is later used as the image folder prefix, so it must hold the base
            ' path itself.
            lblBaseFolder.Text = strRepID
            ToolTip1.SetToolTip(lblBaseFolder, strRepID)

            '選択されたＩＤを検索
            strRepID = lstTemplate.FocusedItem.Text
            lngRC = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")

            For Each objRepList In gobjRMData.RepLists
                lblRepID.Text = objRepList.RepID
                lblRepCode.Text = objRepList.RepCode
                lblAtNo.Text = CStr(objRepList.RepAtID)
                lblRepName.Text = objRepList.ReportName
                lblTableName.Text = objRepList.RepTableName

                lblLorralorFile.Text = objRepList.LORRALORFormatFileName
                lblPdf.Text = objRepList.PDFFormatFileName

                nudAxisX.Value = objRepList.XAxis
                nudAxisY.Value = objRepList.YAxis

                ' Selects the combo entry that matches the paper size.
                modDispCtrl.FindDataToCombo(cboSize, objRepList.PaperSize)


                ' enmHol selects the first option button; every other paper type selects the
                ' second.
                If objRepList.PaperType = enmPaper.enmHol Then
                    optType1.Checked = True
                    optType2.Checked = False
                Else
                    optType1.Checked = False
                    optType2.Checked = True
                End If

                'フォームタブ図面読込
                strImgFile = lblBaseFolder.Text & objRepList.TiffFormatFileName
                ' mlngTiffRatio is passed ByRef, so a ratio of 0 becomes 100 here.
                lngRC = sbLoadTiffImg(strImgFile, mlngTiffRatio)

                Refresh()
                Exit For

            Next

        Catch objEx As Exception
            'システムエラー
        End Try


    End Sub

    Private Sub lstTemplate_MouseDoubleClick1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTemplate.MouseDoubleClick


    End Sub

    Private Sub lstTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplate.SelectedIndexChanged

    End Sub
#End Region

#Region "メニュー・ツールバー変更"
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'メニュー・ツールボタン表示切り替え
        sbChangeToolBar()

    End Sub

    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        'メニュー・ツールボタン表示切り替え
        sbChangeToolBar()
    End Sub

    Private Sub TabControl3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl3.SelectedIndexChanged
        'メニュー・ツールボタン表示切り替え
        sbChangeToolBar()

    End Sub

    Private Sub TabControl4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'メニュー・ツールボタン表示切り替え
        sbChangeToolBar()

    End Sub

    ''' <summary>
    ''' Hides all six toolstrips and moves each one to 0,0, so whichever strip is made visible sits
    ''' in the same place. It then shows the one strip that matches the selected tabs. On
    ''' TabControl1 index 1, sub-tab 0 reloads the template list and sub-tab 2 reloads the CSV list
    ''' every time they are selected. TabControl2's index is never examined.
    ''' </summary>
    Private Sub sbChangeToolBar()
        Dim lngCount As Long = 0

        On Error Resume Next

        'ツールボタン、メニュー非表示
        tlsLog.Visible = False

        tlsMasterUser.Visible = False

        tlsTemplate.Visible = False

        tlsData.Visible = False

        tlsCsv.Visible = False

        tlsCsvData.Visible = False

        tlsLog.Top = 0
        tlsLog.Left = 0

        tlsMasterUser.Top = 0
        tlsMasterUser.Left = 0

        tlsTemplate.Top = 0
        tlsTemplate.Left = 0

        tlsData.Top = 0
        tlsData.Left = 0

        tlsCsv.Top = 0
        tlsCsv.Left = 0

        tlsCsvData.Top = 0
        tlsCsvData.Left = 0

        '表示するツールボタンだけ表示にする
        Select Case TabControl1.SelectedIndex
            Case 0
                tlsData.Visible = True

            Case 1
                Select Case TabControl3.SelectedIndex

                    Case 0
                        tlsTemplate.Visible = True
                        sbSetListSorter(False, True, False, False, False, False)
                        lngCount = fnFindTemplateList()

                    Case 1
                        tlsMasterUser.Visible = True

                    Case 2
                        tlsCsv.Visible = True
                        sbSetListSorter(False, False, False, True, False, False)
                        lngCount = fnFindCsvList()

                End Select

            Case 2
                tlsLog.Visible = True

            Case 3
                tlsCsvData.Visible = True

        End Select

    End Sub
#End Region
    ''' <summary>
    ''' Draws the loaded TIFF at the current ratio. Example: 1200 x 800 at 75 draws 900 x 600 from
    ''' the top-left corner. With no image loaded, nothing is drawn.
    ''' </summary>
    Private Sub picTemplate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picTemplate.Paint

        Dim lngDX As Integer
        Dim lngDy As Integer

        On Error Resume Next

        '読込が無ければ抜ける
        If mimgTiff Is Nothing Then Exit Sub

        lngDX = mimgTiff.Width * mlngTiffRatio / 100
        lngDy = mimgTiff.Height * mlngTiffRatio / 100

        e.Graphics.DrawImage(mimgTiff, 0, 0, lngDX, lngDy)


    End Sub

    ''' <summary>
    ''' Uses the same search routine as the Find button, but with a different second argument and
    ''' without changing the list sorter.
    ''' </summary>
    Private Sub tlsDataFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsDataFind.Click
        Dim lngRC As Long
        lstData.Items.Clear()
        lngRC = fnFindRepData(False, False)
        lstData.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
    End Sub
    Private Sub tlsDataUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsDataUpDate.Click
        'ダブルクリックと同じ処理

        sbLoadDnt()

    End Sub
    ''' <summary>
    ''' Deletes the focused converted-data row from its template's table. The AtNo comes from the
    ''' first column, and the template ID is the text before ":" in the data combo. If the prompt
    ''' item is selected, it has no colon, so the whole prompt becomes the ID, matches no template,
    ''' and the method ends at the table check.
    ''' </summary>
    Private Sub tlsDataDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsDataDelete.Click

        '削除
        Dim lngAtNo As Long
        Dim lngRC As Long = 0
        Dim objRepList As DalvaTec.clsRepList
        Dim strTableName As String = ""
        Dim strData As String = ""
        Dim arrParam() As String = Nothing
        Dim strID As String
        Dim strTempID As String = ""

        If lstData.Items.Count = 0 Then Exit Sub
        If lstData.FocusedItem Is Nothing Then Exit Sub

        lngAtNo = VB.Val(lstData.FocusedItem.Text)
        strTempID = cboDataTemplate.Text
        If strTempID.Length = 0 Then Exit Sub
        arrParam = Split(strTempID, ":")
        strTempID = arrParam(0)

        strData = lstData.FocusedItem.SubItems(1).Text

        '削除メッセージ(QUESTION)
        If MsgBox("変換データ[" & lngAtNo & "]  : 【" & strData & "】を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If

        'テーブル名検索
        For Each objRepList In gobjRMData.RepLists
            If objRepList.RepID = strTempID Then
                strTableName = objRepList.RepTableName
                Exit For
            End If
        Next
        ' An ID with no matching template ends here with no message or log.
        If strTableName.Length = 0 Then Exit Sub

        lngRC = gobjRMData.RepDatas.DeleteAtNo(lngAtNo, strTableName)

        ' Only a return of exactly 1 counts as success. Both outcomes are logged with the AtNo and
        ' the table name.
        If lngRC = 1 Then
            gobjRMData.SysLogs.AddLog(enmSysLogType.acs_Delete, 0, "", "変換データ削除:AtNo=" & lngAtNo & "::テーブル名=" & strTableName)
            MsgBox("変換データ[" & lngAtNo & "]  : 【" & strData & "】を削除しました。", MsgBoxStyle.Information, Me.Text)

            lstData.FocusedItem.Remove()
        Else
            gobjRMData.SysLogs.AddLog(enmSysLogType.acs_Delete, 0, "", "変換データ削除失敗:AtNo=" & lngAtNo & "::テーブル名=" & strTableName)
            MsgBox("変換データ[" & lngAtNo & "]  : 【" & strData & "】を削除できませんでした。", MsgBoxStyle.Exclamation, Me.Text)
        End If

    End Sub
    ''' <summary>
    ''' Clears and refills the data list, sizes the columns to their headers, and sets the list
    ''' sorter for the data list.
    ''' </summary>
    Private Sub cmdFindData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindData.Click
        Dim lngRC As Long
        lstData.Items.Clear()
        lngRC = fnFindRepData(False, True)
        lstData.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        sbSetListSorter(True, False, False, False, False, False)
    End Sub

    Private Sub lstData_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstData.MouseClick
        Dim lngRC As Long
        Dim strData As String = ""
        Dim lngAtNo As Long = 0
        Dim lngUpID As Long = 0
        Dim strFileName2 As String = ""
        Dim strDate As String = ""
        Dim strTempName As String = ""
        Dim strCsvFile As String = ""
        Dim strDntFile As String = ""
        Dim strWDROOT As String = ""
        Dim objRepUp As DalvaTec.clsRepUpLoad
        Dim arrParam() As String
    End Sub

    Private Sub lstData_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstData.MouseDoubleClick

        sbLoadDnt()


    End Sub
    ''' <summary>
    ''' Opens the focused data row in frmConvData by template ID and AtNo. If the dialog returns OK,
    ''' the data list is searched again.
    ''' </summary>
    Private Sub sbLoadDnt()
        Dim lngAtNo As Long = 0
        Dim lngRC As Long = 0
        Dim lngUpAtNo As Long
        Dim lngNoIdx As Long
        Dim objRepUp As DalvaTec.clsRepUpLoad
        Dim strImgFile As String = ""
        Dim strDntFile As String = ""
        Dim strWDROOT As String = ""
        Dim strTempID As String = ""
        Dim strRepID As String = ""
        Dim strCsvFolder As String
        Dim strDntFolder As String
        Dim strImgFolder As String

        Try
            If lstData.Items.Count = 0 Then Exit Sub
            If lstData.FocusedItem Is Nothing Then Exit Sub

            'ディレクトリ取得
            strWDROOT = gobjInfo.InfoWD.TargetFolder

            'アットナンバー取得
            lngAtNo = VB.Val(lstData.FocusedItem.Text)

            'ログＩＤ取得
            lngNoIdx = fnGetUpLogColumn(strTempID)
            If strTempID.Length = 0 Then Exit Sub
            If strTempID = "" Then Exit Sub

            If lngNoIdx <= 0 Then Exit Sub
            If lstData.FocusedItem.SubItems.Count < lngNoIdx Then Exit Sub

            'テンプレートＩＤからＡｔＮｏに変換
            lngUpAtNo = VB.Val(lstData.FocusedItem.SubItems(CInt(lngNoIdx)).Text)
            lngRC = gobjRMData.RepUpLoads.Find(lngUpAtNo, "", "", "", "", "", "", "", "")

            'ログ検索
            For Each objRepUp In gobjRMData.RepUpLoads
                If objRepUp.AtNo = lngUpAtNo Then
                    'Dnt検索、ファイルパス決定
                    strImgFile = objRepUp.ImgFileName
                    Exit For
                End If
            Next

        Catch objEx As Exception
            'システムエラー
        End Try

        ' Exceptions caught in the block above do not stop execution, so the form is still hidden
        ' and the viewer opened with the values gathered so far.
        Me.Hide()

        Try
            Dim frmView As New frmConvData
            frmView.RepID = strTempID
            frmView.DataAtNo = lngAtNo
            ' The data list is refreshed only when the viewer closes with OK.
            If frmView.ShowDialog() = DialogResult.OK Then
                lstData.Items.Clear()
                lngRC = fnFindRepData(False, True)
                lstData.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            End If
            frmView.Dispose()

        Catch objEx As Exception
            'システムエラー
            MsgBox(objEx.Message, MsgBoxStyle.Exclamation)
        End Try


        ' Runs after the viewer's Try block, so the form reappears even when the viewer throws.
        Me.Show()

    End Sub

    Private Sub lstData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstData.SelectedIndexChanged

    End Sub

    '''<summary>
    '''帳票表示
    '''</summary>
    Private Function fnLoadRepDataToForm() As Long

    End Function

End Class
