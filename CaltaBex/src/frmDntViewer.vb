' Loads a DNT data file into a DntData object, works out paper size and orientation flags from its
' header, and renders the page through an image collection into a bitmap that the picture box
' stretches to its own size. Every change of zoom ratio, origin offset or photo-frame option goes
' through sbRedraw, which resizes picDnt and asks the collection to redraw. Callers set
' DntFileName, and optionally TemplateFileName, DefX, DefY and photos, before the form loads,
' because Load reads them once. Saving redraws at 100 percent, writes a JPEG, then restores the
' shown ratio. Most methods continue past errors with On Error Resume Next and log Err.Description
' at the end.
Imports System.IO
Imports System.Drawing.Imaging

Public Class frmDntViewer
    Private mstrDntFile As String '書き込み対象ファイル
    Private mobjDnt As DntFileLib.DntData '読み込みデータ
    Private mpnPenColor As Drawing.Pen 'ペン色
    ''' <summary>
    ''' Set by sbSetPaper: True for a large page with rotation 0 or 2, or for a smaller page with
    ''' rotation 1 or 3.
    ''' </summary>
    Private mblnHol As Boolean = False
    ''' <summary>
    ''' True when the shorter page side in the header is 12000 or more.
    ''' </summary>
    Private mblnA4 As Boolean = False
    Private mintSleep As Integer = 0
    Private mlngCnt As Long = 0
    ''' <summary>
    ''' Created in New and cleared on closing; holds the photos, the background template and the
    ''' rendered bitmap that picDnt_Paint draws.
    ''' </summary>
    Private mvarImages As DntFileLib.clsImgDatas
    Private mstrTemplateFileName As String = ""
    Private mlngImgCnt As Long
    ''' <summary>
    ''' Origin offsets copied into mvarImages.DefX and DefY before each draw; the toolbar boxes edit
    ''' them.
    ''' </summary>
    Private mintDefX As Integer
    Private mintDefY As Integer
    Private mobjBmp As Bitmap
    Private mingDnt As Image
    ''' <summary>
    ''' Appends a photo entry whose key and IndexNo equal its 1-based position, so a third photo
    ''' gets 3. A missing file still adds an entry with its name but no image. It needs mvarImages
    ''' from New, so it works any time after construction.
    ''' </summary>
    Public Sub AddPhotoImage(strImageFileName As String)
        On Error Resume Next
        Dim objImg As DntFileLib.clsImgData

        objImg = mvarImages.Add(mvarImages.Count + 1)
        ' Count already includes the item just added, so this equals the Count + 1 passed to Add.
        objImg.key = mvarImages.Count
        objImg.IndexNo = mvarImages.Count

        objImg.ImageFileName = strImageFileName
        If System.IO.File.Exists(strImageFileName) Then
            objImg.ImageJpeg = Image.FromFile(strImageFileName)
        End If

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".AddPhotoImage[" & Err.Description & "]")
        End If
    End Sub
    ''' <summary>
    ''' Load copies this into the X toolbar box; later edits in that box overwrite it.
    ''' </summary>
    Public Property DefX() As Integer
        Get
            Return mintDefX
        End Get
        Set(value As Integer)
            mintDefX = value
        End Set
    End Property
    Public Property DefY() As Integer
        Get
            Return mintDefY
        End Get
        Set(value As Integer)
            mintDefY = value
        End Set
    End Property
    ''' <summary>
    ''' A line segment with its colour and size; only sbGetHiLight fills it.
    ''' </summary>
    Private Structure mtypAxis
        Dim X1 As Single '始点
        Dim Y1 As Single
        Dim X2 As Single '終端
        Dim Y2 As Single
        Dim lngColor As Color 'ラインカラー
        Dim dW As Single
        Dim dH As Single
    End Structure
    '
    Public WriteOnly Property DntFileName() As String
        Set(ByVal Value As String)
            ' Read only in Load, so it must be set before the form is shown.
            mstrDntFile = Value 'ファイルパス
        End Set
    End Property
    Public WriteOnly Property TemplateFileName() As String
        Set(ByVal Value As String)
            ' Used as the background only if the file exists when the form loads.
            mstrTemplateFileName = Value 'task.DNTテンプレートファイルパス
        End Set
    End Property
    Private Sub frmDntViewer_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Load and sbRedraw exit early once this is Nothing.
        mvarImages = Nothing
    End Sub
    ''' <summary>
    ''' The order matters: the file is loaded first so mobjDnt exists, then the fit ratio and origin
    ''' boxes are set, then the first draw runs.
    ''' </summary>
    Private Sub frmDntViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next
        Dim blnRtn As Boolean
        Dim intDispHight As Integer
        Dim lngRatio As Long = 100
        Dim sngRatio As Single
        blnRtn = fnLoadDntFile(mstrDntFile)

        On Error Resume Next
        If mvarImages Is Nothing Then Exit Sub
        mvarImages.PicWidth = 2
        mvarImages.PicHeight = 2

        intDispHight = Panel1.Height

        If mstrTemplateFileName.Length > 0 Then
            If System.IO.File.Exists(mstrTemplateFileName) Then
                mvarImages.BackGroundTifFile = mstrTemplateFileName
            End If
        End If
        ' Fits the page height to Panel1, e.g. a panel 600 high and DispHight 1200 give 0.5, shown
        ' as 50 percent.
        sngRatio = CSng(intDispHight / mobjDnt.DispHight)
        tlsXAxisDef.Text = CStr(mintDefX)
        tlsYAxisDef.Text = CStr(mintDefY)
        lngRatio = CLng(sngRatio * 100)
        tlsComboRatio.Text = CStr(lngRatio)
        sbRedraw(lngRatio)

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".FormLoad[" & Err.Description & "]")
        End If
    End Sub
    ''' <summary>
    ''' Stretches the bitmap built by fnDrawImage to picDnt's size, which sbRedraw set to page size
    ''' times ratio.
    ''' </summary>
    Private Sub picDnt_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDnt.Paint
        Dim intDispHight As Integer
        Dim intDispWidth As Integer
        Try
            intDispHight = picDnt.Height
            intDispWidth = picDnt.Width

            If (mvarImages.BmpObject Is Nothing) = False Then
                e.Graphics.DrawImage(mvarImages.BmpObject, 0, 0, intDispWidth, intDispHight)
            End If
            Exit Sub

        Catch excp As Exception
            gobjLogging.ErrLog(-1, "ERR", Me.Text + ".picDnt_Paint[" + excp.Message + "]")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new DntData on each call; a negative result from LoadDntDataFile returns False
    ''' before the paper flags are set.
    ''' </summary>
    Private Function fnLoadDntFile(ByVal strFileName As String) As Boolean

        On Error Resume Next

        Dim lngRtn As Long

        fnLoadDntFile = False
        mobjDnt = New DntFileLib.DntData
        lngRtn = mobjDnt.LoadDntDataFile(strFileName, False)
        If lngRtn < 0 Then Exit Function
        sbSetPaper(mobjDnt)
        fnLoadDntFile = True

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnLoadDntFile[" & Err.Description & "]")
        End If

    End Function
    ''' <summary>
    ''' Uses the shorter page side, e.g. W 12000 and H 17000 give 12000, so mblnA4 is True; rotation
    ''' 0 then gives mblnHol True and rotation 1 gives False. Smaller pages reverse this, and a
    ''' rotation outside 0 to 3 leaves mblnHol as it was.
    ''' </summary>
    Private Sub sbSetPaper(ByVal objDnt As DntFileLib.DntData)

        Dim lngTemp As Long = 0
        On Error Resume Next
        If objDnt Is Nothing Then Exit Sub

        If objDnt.DntHeaderData.PageH < objDnt.DntHeaderData.PageW Then
            lngTemp = objDnt.DntHeaderData.PageH
        Else
            lngTemp = objDnt.DntHeaderData.PageW
        End If

        If lngTemp < 12000 Then
            mblnA4 = False
        Else
            mblnA4 = True
        End If

        Select Case objDnt.DntHeaderData.Rotation
            Case 0, 2
                If mblnA4 = True Then
                    mblnHol = True
                    Exit Sub
                End If
                mblnHol = False
            Case 1, 3
                If mblnA4 = True Then
                    mblnHol = False
                    Exit Sub
                End If
                mblnHol = True '(200dpi 8.5" x11" ) / (300dpi 8.5"(4253) x 11"(6383))
        End Select
    End Sub
    ''' <summary>
    ''' Draws the outline, then fills single pixels at every second x step and every second y step,
    ''' a dot grid covering one pixel in four. For a 4 by 4 box at 0,0 the dots land at (1,1),
    ''' (1,3), (3,1) and (3,3). Dots whose 1 by 1 cell would pass the right or bottom edge are
    ''' skipped. The return value is never set, so it is 0.
    ''' </summary>
    Private Function fnDrawFillRectangle(ByRef grp As Drawing.Graphics, ByVal lngPen As Drawing.Pen, ByVal lngBrush As Drawing.Brush, ByVal sngErX As Single, ByVal sngErY As Single, ByVal sngErW As Single, ByVal sngErH As Single) As Long
        Dim x As Single
        Dim y As Single
        Dim intCntx As Integer
        Dim intCnty As Integer
        Dim sngDpiX As Single
        Dim sngDpiy As Single
        Dim intNo As Integer

        sngDpiX = 0
        sngDpiy = 0
        intNo = 2
        On Error Resume Next
        sngDpiX = grp.DpiX
        sngDpiy = grp.DpiY

        grp.DrawRectangle(lngPen, sngErX, sngErY, sngErW, sngErH) '枠で囲う

        For x = sngErX To sngErX + sngErW
            intCntx = intCntx + 1
            intCnty = 0
            intNo = 2
            If (intCntx Mod intNo) = 0 Then
                For y = sngErY To sngErY + sngErH
                    intCnty = intCnty + 1
                    If (intCnty Mod intNo) = 0 Then
                        If Not ((x + 1) > sngErX + sngErW Or (y + 1) > sngErY + sngErH) Then
                            grp.FillRectangle(lngBrush, x, y, 1, 1)
                        End If
                    End If
                Next
            End If

        Next

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".fnDrawFillRectangle[" & Err.Description & "]")
        End If

    End Function
    ''' <summary>
    ''' Only when blnPrt is True does it zero the segment and set white; otherwise the ByRef
    ''' structure comes back as passed.
    ''' </summary>
    Private Sub sbGetHiLight(ByVal intRow As Integer, ByRef udtAxis As mtypAxis, Optional ByVal blnPrt As Boolean = False)

        On Error Resume Next

        If blnPrt = True Then
            udtAxis.X1 = 0
            udtAxis.X2 = 0
            udtAxis.Y1 = 0
            udtAxis.Y2 = 0
            udtAxis.dH = 0
            udtAxis.dW = 0
            udtAxis.lngColor = Color.White
            Exit Sub
        End If

    End Sub
    Private Function fnGifEncorder() As Long

    End Function
    ''' <summary>
    ''' mvarImages is created here so AddPhotoImage can be called before the form is shown.
    ''' </summary>
    Public Sub New()
        On Error Resume Next
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mvarImages = New DntFileLib.clsImgDatas
    End Sub

    Private Sub tlsSaveImage_Click(sender As System.Object, e As System.EventArgs) Handles tlsSaveImage.Click
        sbSaveImage()
    End Sub
    ''' <summary>
    ''' Offers Desktop\yyyyMMdd_hhmm.jpg to fnPutFile; an empty result means the user cancelled. The
    ''' image is redrawn at 100 percent so the file is full size, and the shown ratio is restored
    ''' afterwards.
    ''' </summary>
    Private Sub sbSaveImage()
        On Error Resume Next
        Dim blnExist As Boolean
        Dim lngVal As Long
        Dim lngSaveVal As Long
        Dim strSaveFile As String

        strSaveFile = My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & Format(Now, "yyyyMMdd_hhmm") & ".jpg"
        strSaveFile = fnPutFile(strSaveFile, enmFileType.enmImg)
        If strSaveFile.Length = 0 Then Exit Sub

        If System.IO.File.Exists(strSaveFile) = True Then '既に存在する
            blnExist = True
        Else
            blnExist = False
        End If

        ' Kept so the view returns to the user's zoom after saving.
        lngVal = CLng(tlsComboRatio.Text)
        sbRedraw(100)
        lngSaveVal = mvarImages.fnSaveImage(strSaveFile, gobjInfo.InfoStd.JpegQuality, DntFileLib.modDntFileLib.enmImgFileType.enmJpg)

        ' fnSaveImage reports success with 1; any other value is shown as a failure.
        If lngSaveVal = 1 Then
            MsgBox("イメージをJPEGファイルに保存しました。" + vbCrLf + strSaveFile, MsgBoxStyle.Information, "JPEG保存")
        Else
            MsgBox("イメージのファイル保存に失敗しました。" + vbCrLf + strSaveFile, MsgBoxStyle.Critical, "JPEG保存")
        End If

        sbRedraw(lngVal)

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".sbSaveImage[" & Err.Description & "]")
        End If

    End Sub
    Private Sub tlsSendMail_Click(sender As System.Object, e As System.EventArgs) Handles tlsSendMail.Click

    End Sub
    ''' <summary>
    ''' Val turns non-numeric text into 0, which sbRedraw replaces with 100.
    ''' </summary>
    Private Sub tlsRedraw_Click(sender As System.Object, e As System.EventArgs) Handles tlsRedraw.Click
        On Error Resume Next
        Dim lngRatio As Long

        lngRatio = CLng(Val(tlsComboRatio.Text))

        mintDefX = CInt(Val(tlsXAxisDef.Text))
        mintDefY = CInt(Val(tlsYAxisDef.Text))

        sbRedraw(lngRatio)
    End Sub
    ''' <summary>
    ''' A ratio of zero or less becomes 100 and is written back to the box. Size example: DispHight
    ''' 1000 at ratio 50 gives a height of 500. The frame option comes from
    ''' mnuViewPhotoFram.Checked, not from blnPhotoFrm.
    ''' </summary>
    Private Sub sbRedraw(Optional ByVal lngRatio As Long = 100, Optional ByVal blnPhotoFrm As Boolean = False)
        On Error Resume Next

        '再表示
        Dim sngHeight As Integer
        Dim sngWidth As Integer

        If lngRatio <= 0 Then
            lngRatio = 100
            tlsComboRatio.Text = CStr(lngRatio)
        End If

        If mvarImages Is Nothing Then Exit Sub

        '実際の高さと幅
        sngHeight = CInt(mobjDnt.DispHight)
        sngWidth = CInt(mobjDnt.DispWidth)

        '原点設定
        mvarImages.DefX = mintDefX
        mvarImages.DefY = mintDefY

        '縦・横
        picDnt.Height = CInt(sngHeight * (lngRatio / 100))
        picDnt.Width = CInt(sngWidth * (lngRatio / 100))

        mvarImages.fnDrawImage(mobjDnt, CInt(lngRatio), mnuViewPhotoFram.Checked, False)

        ' Invalidate then Refresh so Paint runs at once with the new bitmap and size.
        picDnt.Invalidate()
        Me.Refresh()

        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", Me.Text & ".sbRedraw[" & Err.Description & "]")
        End If
    End Sub
    ''' <summary>
    ''' Non-numeric text becomes 0 through Val, and sbRedraw then falls back to 100.
    ''' </summary>
    Private Sub tlsComboRatio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsComboRatio.SelectedIndexChanged
        On Error Resume Next
        Dim lngRatio As Long
        lngRatio = CLng(Val(tlsComboRatio.Text))
        sbRedraw(lngRatio)
    End Sub
    Private Sub ToolStripComboBox1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripComboBox1.Click

    End Sub
    ''' <summary>
    ''' Clamps a non-positive ratio to 100 itself before redrawing.
    ''' </summary>
    Private Sub mnuViewRedraw_Click(sender As System.Object, e As System.EventArgs) Handles mnuViewRedraw.Click
        On Error Resume Next
        Dim lngRet As Long
        lngRet = CLng(Val(tlsComboRatio.Text))
        If lngRet <= 0 Then
            lngRet = 100
        End If
        sbRedraw(lngRet)
    End Sub
    Private Sub mnuFileGifExport_Click(sender As System.Object, e As System.EventArgs)

    End Sub
    Private Sub mnuFileSave_Click(sender As System.Object, e As System.EventArgs) Handles mnuFileSave.Click
        sbSaveImage()
    End Sub
    Private Sub mnuFileExit_Click(sender As System.Object, e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enter commits the X offset: non-numeric text is put back to the last good value, then the
    ''' page is redrawn. LostFocus does the same, so Enter followed by leaving the box redraws
    ''' twice.
    ''' </summary>
    Private Sub tlsXAxisDef_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tlsXAxisDef.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            If IsNumeric(tlsXAxisDef.Text) = False Then
                tlsXAxisDef.Text = CStr(mintDefX)
            End If
            mintDefX = CInt(Val(tlsXAxisDef.Text))
            Dim lngRatio As Long
            lngRatio = CLng(Val(tlsComboRatio.Text))
            sbRedraw(lngRatio)
        End If
    End Sub
    Private Sub tlsXAxisDef_LostFocus(sender As Object, e As System.EventArgs) Handles tlsXAxisDef.LostFocus
        On Error Resume Next

        If IsNumeric(tlsXAxisDef.Text) = False Then
            tlsXAxisDef.Text = CStr(mintDefX)
        End If
        mintDefX = CInt(Val(tlsXAxisDef.Text))
        Dim lngRatio As Long
        lngRatio = CLng(Val(tlsComboRatio.Text))
        sbRedraw(lngRatio)
    End Sub
    Private Sub tlsYAxisDef_Enter(sender As Object, e As System.EventArgs) Handles tlsYAxisDef.Enter

    End Sub
    ''' <summary>
    ''' Same commit rule as the X box, for the Y offset.
    ''' </summary>
    Private Sub tlsYAxisDef_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tlsYAxisDef.KeyDown
        Dim lngRatio As Long

        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            If IsNumeric(tlsYAxisDef.Text) = False Then
                tlsYAxisDef.Text = CStr(mintDefY)
            End If
            mintDefY = CInt(Val(tlsYAxisDef.Text))
            lngRatio = CLng(Val(tlsComboRatio.Text))
            sbRedraw(lngRatio)
        End If
    End Sub
    Private Sub tlsYAxisDef_LostFocus(sender As Object, e As System.EventArgs) Handles tlsYAxisDef.LostFocus
        Dim lngRatio As Long
        On Error Resume Next
        If IsNumeric(tlsYAxisDef.Text) = False Then
            tlsYAxisDef.Text = CStr(mintDefY)
        End If
        mintDefY = CInt(Val(tlsYAxisDef.Text))
        lngRatio = CLng(Val(tlsComboRatio.Text))
        sbRedraw(lngRatio)
    End Sub
    ''' <summary>
    ''' Flips the menu check first, because sbRedraw reads the frame option from the menu.
    ''' </summary>
    Private Sub mnuViewPhotoFram_Click(sender As System.Object, e As System.EventArgs) Handles mnuViewPhotoFram.Click
        On Error Resume Next
        Dim lngRatio As Long
        mnuViewPhotoFram.Checked = Not (mnuViewPhotoFram.Checked)
        lngRatio = CLng(Val(tlsComboRatio.Text))
        sbRedraw(lngRatio, mnuViewPhotoFram.Checked)
    End Sub
    Private Sub picDnt_Click(sender As Object, e As System.EventArgs) Handles picDnt.Click

    End Sub
    Private Sub tlsComboRatio_Click(sender As System.Object, e As System.EventArgs) Handles tlsComboRatio.Click

    End Sub
End Class
