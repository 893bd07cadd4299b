''' <summary>
''' Lists every CSV file under the configured target folder and its subfolders in a details-view
''' grid, and opens the focused one in a conversion dialog. Load builds the columns through
''' sbInitListFile, then fills one row per file. sbLoadDnt relies on that column order when it reads
''' the CSV and image paths back by sub-item index. Double-clicking the list and the File Load menu
''' both run sbLoadDnt. It also looks for a matching .dnt file in a Dnt subfolder and passes it only
''' when the TranceDnt setting is 1.
''' </summary>
Public Class frmConvList

#Region "メンバー変数"
    Private mstrCsvFileName As String
#End Region

#Region "loadイベント"
    'ロード
    Private Sub frmConvList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim stFileName As String
        Dim intCnt As Integer
        Dim lngSize As Long
        Dim objFInfo As System.IO.FileInfo
        Dim objItem As System.Windows.Forms.ListViewItem
        Dim wfolder As String
        Dim strCsvFile As String
        Dim DirFiles As String
        Dim strImgFile As String
        Dim objFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        DirFiles = ""
        intCnt = 0

        ' Under On Error Resume Next, a failure on any single file in the loop below is skipped
        ' without notice; only the GetFiles call is checked explicitly through Err.
        On Error Resume Next

        Call sbInitListFile(lstView)

        lstView.Items.Clear()


        wfolder = gobjInfo.InfoWD.TargetFolder

        ' Clearing here makes Err.Number reflect only GetFiles, not anything raised during the
        ' column setup above.
        Err.Clear()
        objFiles = My.Computer.FileSystem.GetFiles( _
                wfolder, _
               Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, _
                "*.CSV")
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        For Each strCsvFile In objFiles

            intCnt = intCnt + 1

            objItem = lstView.Items.Add(CStr(lstView.Items.Count + 1))
            objItem.Text = CStr(intCnt)
            objFInfo = New System.IO.FileInfo(strCsvFile)
            stFileName = System.IO.Path.GetFileName(strCsvFile)

            objItem.SubItems.Add(stFileName)
            ' Size is bytes divided by 1024, rounded by CLng to the nearest even number on a tie:
            ' 1536 bytes gives 1.5, which becomes 2, and 2560 bytes gives 2.5, which also becomes
            ' 2.
            lngSize = CLng(objFInfo.Length / 1024)
            objItem.SubItems.Add(CStr(lngSize))
            ' The paper size, template ID and template name columns are left blank here.
            objItem.SubItems.Add("")
            objItem.SubItems.Add("")
            objItem.SubItems.Add("")
            objItem.SubItems.Add(strCsvFile)
            ' The image path is built beside the CSV with the same base name, so a\x.CSV maps to
            ' a\x.jpg whether or not that file exists.
            strImgFile = System.IO.Path.GetDirectoryName(strCsvFile) _
                & "\" & System.IO.Path.GetFileNameWithoutExtension(strCsvFile) & ".jpg"
            objItem.SubItems.Add(strImgFile)

        Next strCsvFile

    End Sub
#End Region

#Region "mSusbs"
    Public Sub sbInitListFile(ByRef objLists As System.Windows.Forms.ListView, _
        Optional ByRef blnCheck As Boolean = False)


        On Error Resume Next

        objLists.Columns.Clear()
        'ListViewのビューを詳細表示に設定する
        objLists.View = System.Windows.Forms.View.Details
        '項目を行全体で選択する
        objLists.FullRowSelect = True
        'リストの 項目間に罫線を表示
        objLists.GridLines = True
        'ListView 項目 をアクティブにした場合下線を表示する
        objLists.HotTracking = True
        '選択されていないときに項目を表示する
        objLists.HideSelection = False

        'CheckBox='True'にすると、'先頭にチェックボックスを表示する
        objLists.CheckBoxes = blnCheck


        'ListViewのヘッダーを設定する
        Dim lngWidth As Long

        lngWidth = objLists.Width


        ' Widths are fractions of the list's current width. At 800 pixels, No gets 40, File Name,
        ' File Path and Image File Path get 480 each, and the other three get 80 each, 1800 in
        ' total.
        objLists.Columns.Add("index", "No", CInt(lngWidth * 1 / 20))
        objLists.Columns.Add("FileName", "File Name", CInt(lngWidth * 6 / 10))
        objLists.Columns.Add("FileSize", "Size(kByte)", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("PaperSize", "用紙", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("RepID", "テンプレートID", CInt(lngWidth * 1 / 10))
        objLists.Columns.Add("RepName", "テンプレート名", CInt(lngWidth * 1 / 10))

        ' These two columns become sub-items 6 and 7, the indexes sbLoadDnt reads, so reordering
        ' the columns here means changing those indexes too.
        objLists.Columns.Add("FullFileName", "File Path", CInt(lngWidth * 6 / 10))
        objLists.Columns.Add("FullImgFileName", "Image File Path", CInt(lngWidth * 6 / 10))

    End Sub

#End Region

#Region "lstView_MouseDoubleClick"
    'リストビューをダブルクリック
    Private Sub lstView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstView.MouseDoubleClick
        Call sbLoadDnt()
    End Sub

    'ファイルをロードする
    Private Sub sbLoadDnt()
        Dim strCsvFile As String
        Dim stDntFile As String
        Dim strDntPath As String
        Dim strImgFile As String

        Dim strFileName As String = ""
        Dim wfolder As String
        Dim objFormJpg As frmConvData = Nothing

        wfolder = gobjInfo.InfoWD.TargetFolder

        strDntPath = wfolder & "\" & "Dnt"

        ' Any exception ends the load with a message.
        Try
            If lstView.Items.Count = 0 Then
                Exit Sub
            End If
            If lstView.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            strFileName = lstView.FocusedItem.Text

            ' The focused item, not the first selected one, supplies the paths. SubItems(0) is the
            ' row number, so indexes 6 and 7 are the CSV and image path columns.
            strCsvFile = lstView.FocusedItem.SubItems.Item(6).Text

            strImgFile = lstView.FocusedItem.SubItems.Item(7).Text

            stDntFile = strDntPath & "\" & System.IO.Path.GetFileNameWithoutExtension(strCsvFile) & ".dnt"

            ' A .dnt name is passed only when TranceDnt is 1 and the file exists in the Dnt
            ' subfolder; otherwise the dialog receives an empty string.
            If gobjInfo.InfoStd.TranceDnt = 1 Then
                If System.IO.File.Exists(stDntFile) = False Then
                    stDntFile = ""
                End If
            Else
                stDntFile = ""
            End If 'InfoStd.TranceDnt = 1

            ' The dialog is shown modally, so this method waits until it closes. Finally disposes
            ' it even if setup or display throws.
            objFormJpg = New frmConvData
            objFormJpg.CsvFileName = strCsvFile
            objFormJpg.DntFileName = stDntFile
            objFormJpg.ImgFileName = strImgFile
            objFormJpg.ShowDialog()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            If objFormJpg IsNot Nothing Then
                objFormJpg.Dispose()
            End If
        End Try

    End Sub

#End Region

    Private Sub lstView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstView.SelectedIndexChanged


    End Sub

    Private Sub mnuFileLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileLoad.Click
        Call sbLoadDnt()
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        'フォームを閉じる
        Me.Close()
    End Sub

    Public Property Csvfile() As String
        Get
            Csvfile = mstrCsvFileName
        End Get
        Set(ByVal Value As String)
            mstrCsvFileName = Value
        End Set
    End Property

End Class
