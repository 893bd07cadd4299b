' Renders one card bitmap and keeps the collection of clsImgData photos drawn onto it. fnDrawImage
' builds a new BmpObject sized to the DntData display size and paints it in layers: first the
' background TIFF (or white), then the photos, then the selected data areas from
' LorralorDataSelects, then the pen strokes. fnDrawJpeg and fnCalcDrawArea lay out the photos in a
' grid and store each photo's target rectangle on the clsImgData. The caller sets
' BackGroundTifFile, DefX, DefY and the selections, and adds photos before calling fnDrawImage.
' After that call, the result can be read from BmpObject or written with fnSaveImage.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Logging


Public Class clsImgDatas
    Implements IEnumerable


    ''' <summary>
    ''' Holds the clsImgData photos added by Add. Items are keyed when Add gets a non-empty key and
    ''' unkeyed otherwise. fnDrawJpeg lays them out in enumeration order, so that order decides each
    ''' photo's grid cell.
    ''' </summary>
    Private mCol As Collection
    Private mblnPrt As Boolean = False


    ''' <summary>
    ''' Loaded by BackGroundTifFile or assigned directly. When it is Nothing, fnDrawImage fills the
    ''' card white instead.
    ''' </summary>
    Private mobjBackGroundTif As System.Drawing.Image
    ''' <summary>
    ''' Replaced by a new bitmap on every fnDrawImage call, so a reference taken before that call no
    ''' longer points at the current drawing.
    ''' </summary>
    Private mobjBmpObject As System.Drawing.Bitmap
    Private mintPicWidth As Integer
    Private mintPicHeight As Integer
    ''' <summary>
    ''' Offset in card units. fnDrawImage multiplies it by 10 for the photo positions and passes it
    ''' unscaled to fnDrawDntBmp, which multiplies it by 10 itself.
    ''' </summary>
    Private mintDefX As Integer
    Private mintDefY As Integer
    Private mintPicRatio As Integer
    Private mstrBackGroundTifFile As String
    ''' <summary>
    ''' Size of the photo area that fnDrawImage computes and passes to fnDrawJpeg as the base width
    ''' and height.
    ''' </summary>
    Private mintJpegDrawWidth As Integer
    Private mintJpegDrawHight As Integer

    ''' <summary>
    ''' Data areas to highlight. Only entries whose DataFlag is 1 are painted, by fnDrawDntBmp.
    ''' </summary>
    Private mvarLorralorDataSelects As clsDataValues
    ''' <summary>
    ''' Fill colour of the highlights. fnDrawDntBmp draws it at alpha 128, so the layers below stay
    ''' visible through it.
    ''' </summary>
    Private mclrSelColor As System.Drawing.Color = Drawing.Color.Yellow

#Region "プロパティ"

    Public Property LorralorDataSelects() As clsDataValues
        Get
            LorralorDataSelects = mvarLorralorDataSelects
        End Get
        Set(ByVal Value As clsDataValues)
            ' Errors in the assignment are ignored, so the old value stays if it fails.
            On Error Resume Next
            mvarLorralorDataSelects = Value
        End Set
    End Property

    Public Property SelectColor() As System.Drawing.Color
        Get
            SelectColor = mclrSelColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Errors in the assignment are ignored, so the old value stays if it fails.
            On Error Resume Next
            mclrSelColor = Value
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 背景透過TIFFファイル
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BackGroundTifFile() As String
        Get
            BackGroundTifFile = mstrBackGroundTifFile
        End Get
        Set(ByVal Value As String)
            ' The path is always stored, but the image is loaded only if the file exists. A load
            ' failure is ignored and keeps the previous image. Image.FromFile keeps the file open
            ' while the image is alive. GDI+ gets the path with the system's separator, as Mono
            ' does not map "\" for it.
            On Error Resume Next
            mstrBackGroundTifFile = Value
            If System.IO.File.Exists(Value) Then
                mobjBackGroundTif = Drawing.Image.FromFile(Value.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
            End If
        End Set
    End Property
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 背景透過TIFFファイル
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BackGroundTif() As System.Drawing.Image
        Get
            BackGroundTif = mobjBackGroundTif
        End Get
        Set(ByVal Value As System.Drawing.Image)
            ' Setting this directly skips the file check and leaves BackGroundTifFile unchanged.
            mobjBackGroundTif = Value
        End Set
    End Property
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Jpeg、Tiffを書き込んだBitmap
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BmpObject() As System.Drawing.Bitmap
        Get
            BmpObject = mobjBmpObject
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            mobjBmpObject = Value
        End Set
    End Property


    Public Property JpegDrawHight() As Integer
        Get
            JpegDrawHight = mintJpegDrawHight
        End Get
        Set(ByVal Value As Integer)
            mintJpegDrawHight = Value
        End Set
    End Property

    Public Property JpegDrawWidth() As Integer
        Get
            JpegDrawWidth = mintJpegDrawWidth
        End Get
        Set(ByVal Value As Integer)
            mintJpegDrawWidth = Value
        End Set
    End Property

    Public Property DefX() As Integer
        Get
            DefX = mintDefX
        End Get
        Set(ByVal Value As Integer)
            mintDefX = Value
        End Set
    End Property

    Public Property DefY() As Integer
        Get
            DefY = mintDefY
        End Get
        Set(ByVal Value As Integer)
            mintDefY = Value
        End Set
    End Property

    Public Property PicWidth() As Integer
        Get
            PicWidth = mintPicWidth
        End Get
        Set(ByVal Value As Integer)
            mintPicWidth = Value
        End Set
    End Property

    Public Property PicHeight() As Integer
        Get
            PicHeight = mintPicHeight
        End Get
        Set(ByVal Value As Integer)
            mintPicHeight = Value
        End Set
    End Property

    Public Property PicRatio() As Integer
        Get
            PicRatio = mintPicRatio
        End Get
        Set(ByVal Value As Integer)
            mintPicRatio = Value
        End Set
    End Property

#End Region


#Region "フォーム上のデータを用紙上のデータに変換する。"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' フォーム上のデータを用紙上のデータに変換する。
    ''' </summary>
    ''' <param name="objDnt"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub sbChangeScaleMode(ByVal objDnt As DntData, Optional ByVal lngRatio As Long = 100)
        Const HOLIZONTAL_PAPER_W As Integer = 297
        Const HOLIZONTAL_PAPER_H As Integer = 210
        Const VERTICAL_PAPER_W As Integer = HOLIZONTAL_PAPER_H
        Const VERTICAL_PAPER_H As Integer = HOLIZONTAL_PAPER_W / 2
        Dim PapW As Long = 0, PapH As Long = 0
        Dim sngScaleRatio As Single = 1

        On Error Resume Next
        If lngRatio = 0 Then lngRatio = 100
        If lngRatio = 100 Then lngRatio = 98
        sngScaleRatio = lngRatio / 100

        If objDnt Is Nothing Then Exit Sub

        If objDnt.DntDataItems.Count = 0 Then
            Exit Sub
        End If
        ' PaperSize picks the constant pair, and PaperDirection then decides whether the first
        ' constant of the pair becomes the width or the height.
        If objDnt.PaperSize Then
            PapW = HOLIZONTAL_PAPER_W
            PapH = HOLIZONTAL_PAPER_H
        Else
            PapW = VERTICAL_PAPER_W
            PapH = VERTICAL_PAPER_H
        End If

        If objDnt.PaperDirection Then
            mintPicWidth = PapW * sngScaleRatio
            mintPicHeight = PapH * sngScaleRatio
        Else
            mintPicWidth = PapH * sngScaleRatio
            mintPicHeight = PapW * sngScaleRatio
        End If
        ' With On Error Resume Next, any failure above only shows up here, and the method still
        ' returns normally.
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.sbChangeScaleMode[" & Err.Description & "]", Nothing)
        End If
    End Sub

#End Region

#Region "写真枠の描画"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Jpeg書き込み
    ''' </summary>
    ''' <param name="g"></param>
    ''' <param name="intPaperDir"></param>
    ''' <param name="intBaseWidth"></param>
    ''' <param name="intBaseHeight"></param>
    ''' <param name="intDefX"></param>
    ''' <param name="intDefY"></param>
    ''' <param name="blnPhotoFrm"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 　intBaseWidth
    ''' 　intBaseHeight
    ''' 　intDefX
    ''' 　intDefY
    ''' 　intPaperDir
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Function fnDrawJpeg(ByVal g As System.Drawing.Graphics, ByVal intPaperDir As enmPaper, ByVal intBaseWidth As Integer, ByVal intBaseHeight As Integer, ByVal intDefX As Integer, ByVal intDefY As Integer, ByVal blnPhotoFrm As Boolean) As Long
        Dim intCount As Integer = 0
        On Error Resume Next
        Dim intLength As Integer
        Dim intLengthX As Integer
        Dim intLengthY As Integer
        Dim intLeftMargin As Integer = 100
        Dim intDrawWidth As Integer
        Dim intDrawHight As Integer
        Dim intTopMargin As Integer = 100
        Dim intDrawAreaTop As Integer
        Dim intDrawAreaLeft As Integer
        Dim intDrawAreaWdith As Integer
        Dim intDrawAreaHight As Integer
        Dim sngDrawRatio As Single
        Dim objImg As clsImgData
        Dim lngRtn As Long
        ' Example: a base of 1000 × 700 gives a drawable area of 800 × 500, starting at (100,
        ' 100).
        intDrawWidth = intBaseWidth - intLeftMargin * 2
        intDrawHight = intBaseHeight - intTopMargin * 2

        ' With no photos, nothing is drawn, not even the frames, and the stored rectangles stay
        ' unchanged.
        If mCol.Count = 0 Then Exit Function

        sngDrawRatio = ((intDrawHight - intTopMargin * 2) / (intDrawWidth - intLeftMargin * 2))
        intLength = mCol.Count
        ' Grid size. Vertical paper uses 2 columns and ceil(n / 2) rows, so 5 photos give 2 × 3.
        ' Other paper uses 2 rows and ceil(n / 2) columns. Two photos therefore go side by side on
        ' vertical paper and stacked on horizontal paper.
        If intLength = 1 Then
            intLengthX = 1
            intLengthY = 1
        ElseIf intPaperDir = enmPaper.enmVer Then
            intLengthX = 2
            If (intLength Mod 2) = 0 Then
                intLengthY = intLength \ 2
            Else
                intLengthY = (intLength \ 2) + 1
            End If
        Else
            intLengthY = 2
            If (intLength Mod 2) = 0 Then
                intLengthX = intLength \ 2
            Else
                intLengthX = (intLength \ 2) + 1
            End If
        End If


        Select Case intLength
            Case 1
                For Each objImg In mCol
                    lngRtn = fnCalcDrawArea(objImg, sngDrawRatio, intDrawHight, intDrawWidth, intTopMargin, intLeftMargin)
                Next
                Call sbDrawPhotoFrm(1, g, intTopMargin, intLeftMargin, intDrawWidth, intDrawHight, blnPhotoFrm)
            ' Three photos. On vertical paper the first takes the whole left half and the other
            ' two stack in the right column. On horizontal paper the first takes the top half and
            ' the other two share the lower row.
            Case 3
                intCount = 0
                ' Example for vertical paper with a 1000 × 700 base (area 800 × 500, grid 2 × 2).
                ' Photo 1 gets left 100, top 100, 400 × 500. Photo 2 gets (800 − 200) / 2 = 300
                ' wide and (500 − 200) / 2 = 150 high, at left 200 + 300 = 500, top 100. Photo 3
                ' is at the same left, with top 100 + 150 + 100 = 350.
                If intPaperDir = enmPaper.enmVer Then
                    For Each objImg In mCol
                        intCount = intCount + 1
                        If intCount = 1 Then
                            intDrawAreaHight = intDrawHight
                            intDrawAreaWdith = intDrawWidth / 2
                            intDrawAreaLeft = intLeftMargin + intDrawAreaWdith * (intCount - 1)
                            intDrawAreaTop = intTopMargin
                            sngDrawRatio = ((intDrawAreaHight - intTopMargin * 2) / ((intDrawWidth - intLeftMargin * 2) / 2))
                        Else
                            intDrawAreaHight = (intDrawHight - intTopMargin * 2) / intLengthY
                            intDrawAreaWdith = (intDrawWidth - intLeftMargin * 2) / intLengthX
                            intDrawAreaLeft = intLeftMargin * 2 + intDrawAreaWdith
                            intDrawAreaTop = intTopMargin + intDrawAreaHight * (intCount - 2) + intTopMargin * (intCount - 2)
                            sngDrawRatio = ((intDrawAreaHight - intTopMargin * 2) / ((intDrawWidth - intLeftMargin * 2) / 2))
                        End If
                        lngRtn = fnCalcDrawArea(objImg, sngDrawRatio, intDrawAreaHight, intDrawAreaWdith, intDrawAreaTop, intDrawAreaLeft)
                        Call sbDrawPhotoFrm(intCount, g, intDrawAreaTop, intDrawAreaLeft, intDrawAreaWdith, intDrawAreaHight, blnPhotoFrm)
                    Next
                Else
                    ' Same base on horizontal paper. Photo 1 gets left 100, top 100, 700 × 250.
                    ' Photo 2 gets left (100 + 300) × 0 + 100 = 100, top 100 + 150 = 250, 300 ×
                    ' 150. Photo 3 moves one column to left 500.
                    For Each objImg In mCol
                        intCount = intCount + 1
                        If intCount = 1 Then
                            intDrawAreaHight = intDrawHight / 2
                            intDrawAreaLeft = intLeftMargin
                            intDrawAreaWdith = intDrawWidth - intDrawAreaLeft
                            intDrawAreaTop = intTopMargin
                            sngDrawRatio = ((intDrawAreaHight - intTopMargin * 2) / ((intDrawWidth - intLeftMargin * 2) / 2))
                        Else
                            intDrawAreaHight = (intDrawHight - intTopMargin * 2) / intLengthY
                            intDrawAreaWdith = (intDrawWidth - intLeftMargin * 2) / intLengthX
                            intDrawAreaLeft = (intLeftMargin + intDrawAreaWdith) * ((intCount - 1) \ 2) + intLeftMargin
                            intDrawAreaTop = intTopMargin + intDrawAreaHight
                            sngDrawRatio = ((intDrawAreaHight - intTopMargin * 2) / ((intDrawWidth - intLeftMargin * 2) / 2))
                        End If
                        lngRtn = fnCalcDrawArea(objImg, sngDrawRatio, intDrawAreaHight, intDrawAreaWdith, intDrawAreaTop, intDrawAreaLeft)
                        Call sbDrawPhotoFrm(intCount, g, intDrawAreaTop, intDrawAreaLeft, intDrawAreaWdith, intDrawAreaHight, blnPhotoFrm)
                    Next
                End If

            ' Every cell has the same size: the area divided by the grid, minus one margin.
            ' Example: 4 photos on vertical paper with an 800 × 500 area give cells of 800 / 2 −
            ' 100 = 300 by 500 / 2 − 100 = 150. Odd photos go in the left column at 100, even
            ' photos at 200 + 300 = 500. Rows start at 100 + 250 × ((n − 1) \ 2), so photos 3 and
            ' 4 are at top 350.
            Case Else
                intCount = 0
                intDrawAreaHight = (intDrawHight / intLengthY) - intTopMargin
                intDrawAreaWdith = (intDrawWidth / intLengthX) - intLeftMargin
                For Each objImg In mCol
                    intCount = intCount + 1
                    If intPaperDir = enmPaper.enmVer Then
                        If (intCount Mod 2) <> 0 Then
                            intDrawAreaLeft = intLeftMargin
                        Else
                            intDrawAreaLeft = intLeftMargin * 2 + intDrawAreaWdith
                        End If
                        intDrawAreaTop = intTopMargin + (intDrawHight / intLengthY) * ((intCount - 1) \ 2)
                    Else
                        If (intCount Mod 2) <> 0 Then
                            intDrawAreaTop = intTopMargin
                        Else
                            intDrawAreaTop = intTopMargin * 2 + intDrawAreaHight
                        End If
                        intDrawAreaLeft = (intLeftMargin + intDrawAreaWdith) * ((intCount - 1) \ 2) + intLeftMargin
                    End If
                    sngDrawRatio = ((intDrawAreaHight - intTopMargin * 2) / 2) / ((intDrawWidth - intLeftMargin * 2) / 2)
                    lngRtn = fnCalcDrawArea(objImg, sngDrawRatio, intDrawAreaHight, intDrawAreaWdith, intDrawAreaTop, intDrawAreaLeft)
                    Call sbDrawPhotoFrm(intCount, g, intDrawAreaTop, intDrawAreaLeft, intDrawAreaWdith, intDrawAreaHight, blnPhotoFrm)
                Next
        End Select

        ' Photos are drawn only after every rectangle has been computed and every frame drawn.
        ' Each uses its stored rectangle plus the caller's offset, so the frames themselves are
        ' not shifted by intDefX and intDefY.
        For Each objImg In mCol
            g.DrawImage(objImg.ImageJpeg, objImg.DLeft + intDefX, objImg.DTop + intDefY, objImg.DWidth, objImg.DHeight)
        Next
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.fnDrawJpeg[" & Err.Description & "]", Nothing)
        End If
    End Function


    ''' <summary>
    ''' Outlines one layout cell when blnPhotoFrm is True, so the grid can be seen. The colour
    ''' cycles with the photo number: 1 red, 2 blue, 3 green, 4 yellow, then red again for 5.
    ''' </summary>
    Private Sub sbDrawPhotoFrm(ByVal intCnt As Integer, ByRef g As System.Drawing.Graphics, ByVal intTop As Integer, ByVal intLeft As Integer, ByVal intWidth As Integer, ByVal intHight As Integer, ByVal blnPhotoFrm As Boolean)
        If blnPhotoFrm = False Then Exit Sub
        Select Case intCnt Mod 4
            Case 0
                g.DrawRectangle(System.Drawing.Pens.Yellow, intLeft, intTop, intWidth, intHight)
            Case 1
                g.DrawRectangle(System.Drawing.Pens.Red, intLeft, intTop, intWidth, intHight)
            Case 2
                g.DrawRectangle(System.Drawing.Pens.Blue, intLeft, intTop, intWidth, intHight)
            Case 3
                g.DrawRectangle(System.Drawing.Pens.Green, intLeft, intTop, intWidth, intHight)
            Case 4
                g.DrawRectangle(System.Drawing.Pens.HotPink, intLeft, intTop, intWidth, intHight)
        End Select
    End Sub


    ''' <summary>
    ''' Fits a photo into a cell while keeping its aspect ratio, then centres it. A cell taller than
    ''' it is wide takes the cell width and scales the height. Any other cell takes the cell height
    ''' and scales the width. Example: a 300 × 150 cell and a 640 × 480 photo give 150 × 640 / 480 =
    ''' 200 wide by 150 high. That is DTop = top + 75 − 75 = top and DLeft = left + 150 − 100 = left
    ''' + 50. The results are written back into objImg for fnDrawJpeg's final drawing pass.
    ''' </summary>
    Private Function fnCalcDrawArea(ByRef objImg As clsImgData, ByVal sngDrawRatio As Single, ByVal intPicH As Integer, ByVal intPicW As Integer, ByVal intPicTop As Integer, ByVal intPicLeft As Integer) As Long
        Dim intDrawHight As Integer, intDrawWidth As Integer
        Dim lngImgWidth As Integer, lngImgHight As Integer
        On Error Resume Next

        lngImgWidth = objImg.ImageJpeg.Width
        lngImgHight = objImg.ImageJpeg.Height
        If lngImgHight - lngImgWidth > 0 Then
            If intPicH - intPicW > 0 Then
                intDrawWidth = intPicW
                intDrawHight = (intPicW * lngImgHight) / lngImgWidth
            Else
                intDrawWidth = (intPicH * lngImgWidth) / lngImgHight
                intDrawHight = intPicH
            End If
        Else
            If intPicH - intPicW > 0 Then
                intDrawWidth = intPicW
                intDrawHight = (intPicW * lngImgHight) / lngImgWidth
            Else
                intDrawWidth = (intPicH * lngImgWidth) / lngImgHight
                intDrawHight = intPicH
            End If
        End If


        objImg.DHeight = intDrawHight
        objImg.DWidth = intDrawWidth
        ' Integer halves are computed in floating point and rounded when stored, so an odd
        ' difference can shift the photo by one unit.
        objImg.DTop = (intPicTop + (intPicH / 2) - (intDrawHight / 2))
        objImg.DLeft = (intPicLeft + (intPicW / 2) - (intDrawWidth / 2))
        If Err.Number <> 0 Then
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.fnCalcDrawArea[" & Err.Description & "]", Nothing)
        End If
    End Function

#End Region

    ''' <summary>
    ''' Builds a fresh BmpObject at the card's display size and draws its layers in order:
    ''' background, photos, selection highlights, strokes. intRatio sets the stroke width: below 50
    ''' gives 4, 50 to 99 gives 2, and anything else gives 1. blnPhotoFrm outlines the photo cells.
    ''' blnPrt suppresses the selection highlights. Any exception is logged and swallowed, leaving
    ''' whatever BmpObject holds at that point.
    ''' </summary>
    Public Sub fnDrawImage(ByVal objDnt As DntData, ByVal intRatio As Integer, Optional ByVal blnPhotoFrm As Boolean = False, Optional ByVal blnPrt As Boolean = False)
        Dim intImgBaseLeft As Integer
        Dim intImgBaseTop As Integer
        Dim blnJpegDraw As Boolean = False
        Dim intCardWidth As Integer
        Dim intCardHight As Integer
        Dim intCurX As Single = 0
        Dim intCurY As Single = 0
        Dim lngRtn As Long
        Dim intPenWidth As Integer
        Dim pPn As System.Drawing.Pen
        Dim g As System.Drawing.Graphics
        Try
            Select Case intRatio
                Case Is < 50
                    intPenWidth = 4
                Case 50 To 99
                    intPenWidth = 2
                Case Else
                    intPenWidth = 1
            End Select

            If Not mobjBmpObject Is Nothing Then mobjBmpObject = Nothing

            intCardWidth = objDnt.DispWidth
            intCardHight = objDnt.DispHight

            mobjBmpObject = New System.Drawing.Bitmap(intCardWidth, intCardHight)
            g = System.Drawing.Graphics.FromImage(mobjBmpObject)
            If mobjBackGroundTif Is Nothing Then
                g.FillRectangle(Brushes.White, 0, 0, intCardWidth, intCardHight)
            Else
                g.DrawImage(mobjBackGroundTif, 0, 0, intCardWidth, intCardHight)
            End If

            intCurX = mintDefX
            intCurY = mintDefY

            ' Without a DNT file name, the photos use the whole card. Otherwise they get 3/7 of
            ' the card, along the width for horizontal paper and along the height for vertical
            ' paper. Example: a 700-wide horizontal card gives a photo area 300 wide at full
            ' height.
            If objDnt.DntFileName.Length = 0 Then
                mintJpegDrawHight = intCardHight
                mintJpegDrawWidth = intCardWidth
            Else
                Select Case objDnt.PPDir
                    Case enmPaper.enmHol
                        mintJpegDrawHight = intCardHight
                        mintJpegDrawWidth = intCardWidth * 0.42857142857142855
                    Case enmPaper.enmVer
                        mintJpegDrawHight = intCardHight * 0.42857142857142855
                        mintJpegDrawWidth = intCardWidth
                End Select
            End If

            ' Falls back to the full card when PPDir matched neither case above and left a size at
            ' zero.
            If mintJpegDrawHight = 0 Then mintJpegDrawHight = intCardHight
            If mintJpegDrawWidth = 0 Then mintJpegDrawWidth = intCardWidth

            intImgBaseLeft = mintDefX * 10
            intImgBaseTop = mintDefY * 10
            lngRtn = fnDrawJpeg(g, objDnt.PPDir, mintJpegDrawWidth, mintJpegDrawHight, intImgBaseLeft, intImgBaseTop, blnPhotoFrm)

            ' With no stroke data size, the card keeps only the background and photos, and the
            ' Graphics is still disposed.
            If (objDnt.DntH = 0 Or objDnt.DntW = 0) Then GoTo DisposeGraphics
            pPn = System.Drawing.Pens.Black
            lngRtn = fnDrawDntBmp(objDnt, g, intCardWidth, intCardHight, intCurX, intCurY, intPenWidth, False, pPn, 0, blnPrt)
DisposeGraphics:
            g.Dispose()



        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.fnDrawImage[" & ex.Message & "]", Nothing)
        End Try


    End Sub


    ''' <summary>
    ''' Draws the selection highlights and then the pen strokes onto grp. The offsets sngDX and
    ''' SngDY are scaled by 10, and each pen coordinate is multiplied by 0.127 before the offset is
    ''' added. Example: PenX 1000 with sngDX 5 plots at 1000 × 0.127 + 50 = 177. Exceptions are
    ''' logged, and the result is the default 0.
    ''' </summary>
    Private Function fnDrawDntBmp(ByRef objDnt As DntData, ByRef grp As System.Drawing.Graphics, ByVal intBmpWidth As Integer, ByVal intBmpHeight As Integer, ByVal sngDX As Single, ByVal SngDY As Single, Optional ByVal intPenWidth As Integer = 5, Optional ByVal blnPen As Boolean = False, Optional ByRef pPen As System.Drawing.Pen = Nothing, Optional ByRef intMaxItems As Integer = 0, Optional ByVal blnPrt As Boolean = False) As Long
        Const OUT_FRAM_WIDTH As Single = 277.5 ' 表示フレームの幅
        Const OUT_FRAM_HIGHTH As Single = 377.4 ' 表示フレームの高さ　最大
        Const PIXEL_1MM_10 As Single = 0.127 '1ミリ == 12.7ドット = 0.127 * 100
        Dim blnOK As Boolean
        Dim lngX As Integer
        Dim lngY As Integer
        Dim lngW As Integer
        Dim lngH As Integer
        Dim lngCanvasW As Integer
        Dim lngCanvasH As Integer
        Dim objDntItem As clsDntDataItem
        Dim lngRtn As Long
        Dim sngFstPntXPlot As Single = 0
        Dim sngFstPntYPlot As Single = 0
        Dim sngScndPntXPlot As Single = 0
        Dim sngScndPntYPlot As Single = 0
        Dim lngPnts As Long = 0
        Dim pPn As Pen
        Dim pSelPn As Pen
        Dim lngFstPnt As Long
        Dim sngFstPntX As Single
        Dim sngFstPntY As Single
        Dim sngScndPntX As Single
        Dim sngScndPntY As Single
        Dim sngScaleX As Single = 0
        Dim sngScaleY As Single = 0
        Dim lngDataCnt As Long = 0
        Dim sngDefX As Single = 0
        Dim sngDefY As Single = 0
        Dim sngData As Single = 0
        lngRtn = 0
        Dim sngMilimeterX As Single
        Dim sngMilimeterY As Single
        Dim objDtv As clsDataValue
        Dim objBrush As Object

        Try
            sngMilimeterX = PIXEL_1MM_10
            sngMilimeterY = sngMilimeterX

            sngDefX = sngDX * 10
            sngDefY = SngDY * 10

            sngScaleX = objDnt.DntW / objDnt.PaperW
            sngScaleY = objDnt.DntH / objDnt.PaperH

            If objDnt.PaperDirection Then
                sngData = sngScaleX
                sngScaleX = sngScaleY
                sngScaleY = sngData
            End If

            ' Highlights use DTop, DLeft, DWidth and DHight scaled by 10. Each has a translucent
            ' SelectColor fill and an OrangeRed outline. With blnPrt True, no highlight is drawn
            ' at all.
            For Each objDtv In mvarLorralorDataSelects
                If objDtv.DataFlag = 1 Then
                    pSelPn = fnNewPen(4, intPenWidth)
                    lngY = objDtv.DTop * 10
                    lngX = objDtv.DLeft * 10
                    lngW = objDtv.DWidth * 10
                    lngH = objDtv.DHight * 10
                    objBrush = New SolidBrush(Color.FromArgb(128, mclrSelColor))

                    If blnPrt = False Then
                        grp.FillRectangle(objBrush, lngX, lngY, lngW, lngH)
                        grp.DrawRectangle(Pens.OrangeRed, lngX, lngY, lngW, lngH)
                    End If
                End If
            Next

            lngDataCnt = 0
            '電子署名の描画
            For Each objDntItem In objDnt.DntDataItems
                lngDataCnt = lngDataCnt + 1
                ' A non-zero intMaxItems draws only the first intMaxItems items, e.g. 5 stops after the
                ' fifth; 0 draws all of them.
                If (lngDataCnt > intMaxItems) And intMaxItems <> 0 Then GoTo EndDraw ' For Next End
                ' A PenColor of 0 marks a pen lift: it resets the point count, so the next
                ' coloured item starts a new stroke instead of being joined to the last point.
                If objDntItem.PenColor = 0 Then
                    blnOK = False
                    lngPnts = 0
                Else
                    blnOK = True
                    ' blnPen forces a single pen, pPen or black when none is given, in place of
                    ' each item's colour from fnNewPen.
                    If blnPen Then
                        If pPen Is Nothing Then
                            pPn = Pens.Black
                        Else
                            pPn = pPen
                        End If
                    Else
                        pPn = fnNewPen(objDntItem.PenColor, intPenWidth)
                    End If
                    lngPnts = lngPnts + 1
                    ' The first point of a stroke is only remembered. Every later point draws a
                    ' segment from the previous point, and then becomes the previous point.
                    If lngPnts = 1 Then
                        lngFstPnt = lngFstPnt + 1
                        sngFstPntXPlot = objDntItem.PenX * sngMilimeterX + sngDefX
                        sngFstPntYPlot = objDntItem.PenY * sngMilimeterY + sngDefY
                    Else
                        sngScndPntXPlot = objDntItem.PenX * sngMilimeterX + sngDefX
                        sngScndPntYPlot = objDntItem.PenY * sngMilimeterY + sngDefY
                        grp.DrawLine(pPn, sngFstPntXPlot, sngFstPntYPlot, sngScndPntXPlot, sngScndPntYPlot)
                        sngFstPntXPlot = sngScndPntXPlot
                        sngFstPntYPlot = sngScndPntYPlot
                    End If
                End If
            Next objDntItem
EndDraw:
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.fnDrawDntBmp[" & ex.Message & "]", Nothing)
        End Try

    End Function

    ' カスタムペン 
    Private Function fnNewPen(ByVal PenColor As Long, Optional ByVal intPenWidth As Integer = 5) As Pen
        On Error Resume Next

        Select Case PenColor
            Case 1 To 4
                Select Case PenColor
                    Case 1
                        Dim k As New Pen(Color.Black, intPenWidth)
                        fnNewPen = k
                    Case 2
                        Dim b As New Pen(Color.Blue, intPenWidth)
                        fnNewPen = b
                    Case 3
                        Dim r As New Pen(Color.Red, intPenWidth)
                        fnNewPen = r
                    Case 4
                        Dim o As New Pen(Color.Orange, intPenWidth)
                        fnNewPen = o
                End Select
            Case Else
                Dim w As New Pen(Color.White, intPenWidth)
                fnNewPen = w
        End Select
    End Function

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' コレクションに要素を追加する
    ''' </summary>
    ''' <param name="sKey"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public Function Add(Optional ByRef sKey As String = "") As clsImgData
        Dim objNewMember As clsImgData
        objNewMember = New clsImgData
        objNewMember.key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If
        Add = objNewMember
        objNewMember = Nothing
    End Function

 
    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' コレクション内の要素を取得する
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsImgData
        Get
            ' vntIndexKey is either a 1-based position or a key given to Add. A missing position
            ' or key makes Collection.Item throw.
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property


    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' コレクション内の要素数を取得する
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' コレクションの列挙を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    '''     
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates mCol in insertion order, which is the order fnDrawJpeg uses for its layout.
        GetEnumerator = mCol.GetEnumerator
    End Function

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' 指定された要素をコレクションから削除する
    ''' </summary>
    ''' <param name="vntIndexKey"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public Sub Remove(ByRef vntIndexKey As Object)
        ' Takes a 1-based position or a key, so later positions shift down by one.
        mCol.Remove(vntIndexKey)
    End Sub


    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' クラス初期化
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        'コレクションインスタンス生成
        mCol = New Collection
        mvarLorralorDataSelects = New clsDataValues
        'ログオブジェクトの生成
        gobjLogging = New clsLogClass
        gobjLogging.LogFileName = My.Application.Info.AssemblyName & "\DntFile.log"
    End Sub

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' クラス初期化
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub


    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' クラス終了
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Private Sub Class_Terminate_Renamed()
        ' Drops the image reference of every photo, then the background, the selections, the
        ' collection and the shared logger. After this, any logging call in this class would find
        ' gobjLogging set to Nothing.
        Dim objImgData As clsImgData
        'コレクションを終了する前に、すべてのオジェクトを解放する
        For Each objImgData In mCol
            objImgData.ImageJpeg = Nothing
        Next
        mobjBackGroundTif = Nothing
        mvarLorralorDataSelects = Nothing
        mCol = Nothing
        'ログオブジェクトの開放
        gobjLogging = Nothing
    End Sub

    ''' <summary>
    ''' Empties the photo collection and leaves the background, selections and BmpObject as they
    ''' are.
    ''' </summary>
    Public Sub DeleteAllCollection()
        Dim i As Integer = fnRemoveMember(mCol)
    End Sub

    '/""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    '   名称    : fnRemoveMember
    '
    '   機能    : メンバーの削除
    '
    '   書式    : [In ] objCol : 対象コレクション
    '             [Ret] : エラー番号
    '
    '   履歴    : 02.02.26 新規作成
    '/""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Private Function fnRemoveMember(ByRef objCol As Collection) As Integer
        Dim intCount As Short
        Dim i As Short
        Dim intIndex As Short
        On Error Resume Next
        intCount = 0
        For intIndex = 1 To objCol.Count
            objCol.Remove(1)
        Next

    End Function

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitmapデータの保存
    ''' </summary>
    ''' <param name="strSaveFileName">保存ファイル名</param>
    ''' <param name="intQuality">画像クオリティ</param>
    ''' <param name="intImgType">画像フォーマット　1:jpg(デフォルト),2:bmp,3:gif,4:tif</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public Function fnSaveImage(ByVal strSaveFileName As String, ByVal intQuality As Integer, Optional ByVal intImgType As enmImgFileType = enmImgFileType.enmJpg) As Long
        ' Returns 1 once SaveImage returns and -1 if it throws. SaveImage logs and rethrows its
        ' save errors, and an empty BmpObject returns without writing.
        fnSaveImage = 0
        Try

            SaveImage(mobjBmpObject, strSaveFileName, intQuality, intImgType)
            fnSaveImage = 1
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.fnSaveImage[" & ex.Message & "]", Nothing)
            fnSaveImage = -1
        End Try
    End Function


    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitmapの保存
    ''' </summary>
    ''' <param name="objBmp">Bitmap</param>
    ''' <param name="strSaveFileName">保存ファイル名</param>
    ''' <param name="intQuality">画像クオリティ</param>
    ''' <param name="intImgType">画像タイプ 1：Jpg、2：Bmp、3：Gif、4：Tif</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Public Shared Sub SaveImage(ByVal objBmp As System.Drawing.Bitmap, ByVal strSaveFileName As String, ByVal intQuality As Integer, Optional ByVal intImgType As enmImgFileType = enmImgFileType.enmJpg)
        Dim ext As String
        Dim encParam As EncoderParameter
        Dim ep As EncoderParameters
        If objBmp Is Nothing Then Exit Sub
        strSaveFileName = strSaveFileName.Replace("\"c, System.IO.Path.DirectorySeparatorChar)

        Try
            Select Case intImgType
                Case enmImgFileType.enmJpg
                    ep = New EncoderParameters(1)
                    encParam = New EncoderParameter(Encoder.Quality, CLng(intQuality))
                    ep.Param(0) = encParam
                    Dim ec As ImageCodecInfo = GetEncoderInfo("image/jpeg")
                    ext = ec.FilenameExtension.Split(";"c)(0)
                    ext = System.IO.Path.GetExtension(ext).ToLower()
                    objBmp.Save(strSaveFileName, ec, ep)
                Case enmImgFileType.enmBmp
                    objBmp.Save(strSaveFileName, System.Drawing.Imaging.ImageFormat.Bmp)
                Case enmImgFileType.enmGif
                    objBmp.Save(strSaveFileName, System.Drawing.Imaging.ImageFormat.Gif)
                Case enmImgFileType.enmTif
                    objBmp.Save(strSaveFileName, System.Drawing.Imaging.ImageFormat.Tiff)
                Case Else
                    'デフォルトはJpeg形式
                    objBmp.Save(strSaveFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Select
        Catch ex As Exception
            gobjLogging.ErrLog(-1, "ERR", " clsImgDatas.SaveImage[" & ex.Message & "]", Nothing)
            Throw
        End Try

    End Sub
    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' イメージフォーマット
    ''' </summary>
    ''' <param name="mineType">Mineタイプ</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[26/09/2008]	Created
    ''' </history>
    ''' ------------------------------------------------------------------------------
    Private Shared Function GetEncoderInfo(ByVal mineType As String) As ImageCodecInfo
        ' Returns the first installed GDI+ encoder whose MIME type matches exactly, or Nothing
        ' when none matches.
        Dim j As Integer
        Dim encoders As ImageCodecInfo()
        On Error Resume Next
        encoders = ImageCodecInfo.GetImageEncoders
        For Each info As ImageCodecInfo In encoders
            If info.MimeType = mineType Then
                Return info
            End If
        Next info
        Return Nothing
    End Function

    Private Sub sbCalcDef(ByVal intBaseWdith As Integer, ByVal intBaseHeight As Integer, ByVal intDrawWdith As Integer, ByVal intDrawHeight As Integer, ByVal intDefX As Integer, ByVal intDefY As Integer, ByRef intResX As Integer, ByRef intResY As Integer)
        Dim sngDefX As Single = 0
    End Sub

    ''' <summary>
    ''' Converts an X offset from draw units to base units in proportion. Example: intDefX 10, a
    ''' base of 1000 and a draw width of 500 give 10 × 1000 / 500 = 20. An overflowing product is
    ''' caught and returns 0. A zero draw width does not throw, because "/" divides in floating
    ''' point.
    ''' </summary>
    Public Function fnCalcDefX(ByVal intBaseWidth As Integer, ByVal intDrawWidth As Integer, ByVal intDefX As Integer) As Single
        Dim sngDefX As Single = 0
        Try
            sngDefX = (intDefX * intBaseWidth) / intDrawWidth
        Catch ex As Exception
        End Try
        Return sngDefX
    End Function

    ''' <summary>
    ''' Same proportion for Y. Example: intDefY 6, a base of 700 and a draw height of 350 give 12.
    ''' Overflow returns 0.
    ''' </summary>
    Public Function fnCalcDefY(ByVal intBaseHeight As Integer, ByVal intDrawHeight As Integer, ByVal intDefY As Integer) As Single
        Dim sngDefY As Single = 0
        Try
            sngDefY = (intDefY * intBaseHeight) / intDrawHeight
        Catch ex As Exception
        End Try
        Return sngDefY
    End Function

End Class
