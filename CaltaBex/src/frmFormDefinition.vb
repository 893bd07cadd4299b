''' <summary>
''' Edits one template definition as a dialog: the caller sets the properties, shows the form, and
''' reads them back once DialogResult is OK. On load the stored fields fill the text boxes, option
''' buttons and spin boxes. OK validates the inputs and writes them back to those same fields, while
''' Cancel leaves the fields as they were. Both buttons hide the form rather than close it, so the
''' instance and its values stay readable after the dialog returns. The upload button copies a
''' chosen definition file and its matching PDF into the application's form folder, then points the
''' file box at the copy.
''' </summary>
Public Class frmFormDefinition

    Private mintIndexNo As Integer
    Private mstrRepID As String = ""         'オリジナル帳票ID
    Private mstrRepName As String = ""       'オリジナル帳票名
    Private mstrRepFileName As String = ""   'オリジナルシート定義ファイル
    Private mlngPaperSize As modOnsNoteUsbCheck.enmPaperSize    '用紙サイズ
    Private mlngPaperDirection As modOnsNoteUsbCheck.enmPaper   '用紙方向
    Private msngDefX As Single              '可変文字オフセット位置X
    Private msngDefY As Single              '可変文字オフセット位置Y
    Private mdtmRenewal As Date        '更新

    Public Property DefX() As Single                 '可変文字オフセット位置X
        Get
            Return msngDefX
        End Get
        Set(ByVal value As Single)
            msngDefX = value
        End Set
    End Property

    Public Property DefY() As Single                 '可変文字オフセット位置Y
        Get
            Return msngDefY
        End Get
        Set(ByVal value As Single)
            msngDefY = value
        End Set
    End Property

    Public Property IndexNo() As Integer                '帳票テンプレート文書ID（PK）
        Get
            Return mintIndexNo
        End Get
        Set(ByVal value As Integer)
            mintIndexNo = value
        End Set
    End Property

    Public Property RepID() As String                   'オリジナル帳票ID
        Get
            Return mstrRepID
        End Get
        Set(ByVal value As String)
            mstrRepID = value
        End Set
    End Property

    Public Property RepName() As String                 'オリジナル帳票名
        Get
            Return mstrRepName
        End Get
        Set(ByVal value As String)
            mstrRepName = value
        End Set
    End Property

    Public Property RepFileName() As String             'オリジナルシート定義ファイル
        Get
            Return mstrRepFileName
        End Get
        Set(ByVal value As String)
            mstrRepFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Long over an enum field. On load, any value other than enmA4 selects the A5
    ''' option, so OK can only hand back A4 or A5.
    ''' </summary>
    Public Property PaperSize() As Long                 '用紙サイズ
        Get
            Return mlngPaperSize
        End Get
        Set(ByVal value As Long)
            mlngPaperSize = value
        End Set
    End Property

    ''' <summary>
    ''' On load, any value other than enmHol selects the vertical option, and OK always stores one
    ''' of the two directions.
    ''' </summary>
    Public Property PaperDirection() As Long            '用紙方向
        Get
            Return mlngPaperDirection
        End Get
        Set(ByVal value As Long)
            mlngPaperDirection = value
        End Set
    End Property


    ''' <summary>
    ''' Fields are written as each check passes. A failure on the name or file check therefore
    ''' leaves RepID (and RepName) already updated, even though DialogResult is not set to OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If txtRepID.TextLength > 0 Then
            mstrRepID = txtRepID.Text
        Else
            MsgBox("テンプレートIDが入力されていません。", MsgBoxStyle.Exclamation, "テンプレート定義")
            Exit Sub
        End If
        If txtRepName.TextLength > 0 Then
            mstrRepName = txtRepName.Text
        Else
            MsgBox("テンプレート名が入力されていません。", MsgBoxStyle.Exclamation, "テンプレート定義")
            Exit Sub
        End If
        '
        If txtRepLorralorFile.TextLength > 0 Then
            mstrRepFileName = txtRepLorralorFile.Text
            If System.IO.File.Exists(mstrRepFileName) = False Then
                MsgBox("入力されたファイルが存在しません。", MsgBoxStyle.Exclamation, "テンプレート定義")
                Exit Sub
            End If
        Else
            mstrRepFileName = ""
        End If
        If optA4.Checked = True Then
            mlngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4
        Else
            mlngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA5
        End If
        If optHol.Checked = True Then
            mlngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmHol
        Else
            mlngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmVer
        End If
        ' The spin boxes return Decimal, which is narrowed to Single here, so the offsets stay
        ' within whatever range the controls allow.
        msngDefX = NumericUpDown1.Value()
        msngDefY = NumericUpDown2.Value()
        ' Setting DialogResult ends a modal ShowDialog, and Hide keeps the instance alive so the
        ' caller can still read the properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub frmFormDefinition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failing assignment below is skipped and the next line runs. For example, a stored
        ' offset outside a spin box's range leaves that control unchanged instead of aborting the
        ' load.
        On Error Resume Next

        ' An empty stored string leaves the control's existing text in place.
        If mstrRepID.Length > 0 Then txtRepID.Text = mstrRepID
        If mstrRepName.Length > 0 Then txtRepName.Text = mstrRepName
        If mstrRepFileName.Length > 0 Then txtRepLorralorFile.Text = mstrRepFileName
        If mlngPaperSize = modOnsNoteUsbCheck.enmPaperSize.enmA4 Then
            optA4.Checked = True
            optA5.Checked = False
        Else
            optA4.Checked = False
            optA5.Checked = True
        End If
        If mlngPaperDirection = modOnsNoteUsbCheck.enmPaper.enmHol Then
            optHol.Checked = True
            optVer.Checked = False
        Else
            optHol.Checked = False
            optVer.Checked = True
        End If
        NumericUpDown1.Value = msngDefX
        NumericUpDown2.Value = msngDefY

    End Sub

    Private Sub cmdUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpload.Click
        'HCCごとにPDFファイルを用意する。
        Dim obLorralor As New TelroLin.CallaViaLib
        Dim strFileName As String
        Dim strFilePath As String
        Dim strLorralorPath As String
        Dim strPdfPath As String
        Dim strDestPath As String

        On Error Resume Next
        'ローカルのhccファイル名からhccフォルダの検査する。
        strLorralorPath = fnGetFile("C:\", enmFileType.enmLorralor, "")
        If strLorralorPath.Length = 0 Then Exit Sub
        If System.IO.File.Exists(strLorralorPath) = False Then Exit Sub
        '
        strPdfPath = System.IO.Path.GetDirectoryName(strLorralorPath)
        strFileName = System.IO.Path.GetFileNameWithoutExtension(strLorralorPath)
        strPdfPath = strPdfPath & "\" & strFileName & ".pdf"
        If System.IO.File.Exists(strPdfPath) = False Then
            If MsgBox("テンプレート元PDFファイルが見つかりません。" & vbCrLf & "手動でPDFファイルを選択しますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "テンプレートアップロード") = MsgBoxResult.Yes Then
                ' Declining the prompt, or picking nothing, ends the upload before anything is
                ' copied.
                strPdfPath = fnGetFile(System.IO.Path.GetDirectoryName(strLorralorPath), enmFileType.enmPdf, "")
                If System.IO.File.Exists(strPdfPath) = False Then
                    MsgBox("テンプレート元PDFファイルが選択されませんでした。", MsgBoxStyle.Exclamation, "テンプレートアップロード")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
        ' Both copies take the definition file's base name. A manually chosen B.pdf is saved as
        ' A01.pdf next to A01.lorralor.
        strFilePath = gobjInfo.AppDefaultPath & obLorralor.LORRALOR_Form_FLDR
        If System.IO.Directory.Exists(strFilePath) = False Then System.IO.Directory.CreateDirectory(strFilePath)
        '
        strDestPath = strFilePath & "\" & strFileName & ".lorralor"
        ' Err is cleared before each copy so that Err.Number reflects only that copy. A failure is
        ' ignored when source and destination are the same path, compared case-insensitively,
        ' because the file is then already in the form folder.
        Err.Clear()
        System.IO.File.Copy(strLorralorPath, strDestPath, True)
        If Err.Number <> 0 And StrComp(strLorralorPath, strDestPath, CompareMethod.Text) <> 0 Then
            MsgBox("テンプレートファイルのコピーに失敗しました。", MsgBoxStyle.Exclamation, "テンプレートアップロード")
            Exit Sub
        End If
        ' The box is updated only after the definition copy succeeds, so a later OK stores the
        ' folder copy's path rather than the original.
        txtRepLorralorFile.Text = strDestPath
        '
        strDestPath = strFilePath & "\" & strFileName & ".pdf"
        Err.Clear()
        System.IO.File.Copy(strPdfPath, strDestPath, True)
        ' A failed PDF copy only warns, because the file box already points at the copied
        ' definition.
        If Err.Number <> 0 And StrComp(strPdfPath, strDestPath, CompareMethod.Text) <> 0 Then
            MsgBox("テンプレート元PDFファイルのコピーに失敗しました。", MsgBoxStyle.Exclamation, "テンプレートアップロード")
        End If
    End Sub

    Private Sub cmdRef_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
