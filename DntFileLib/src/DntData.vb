Imports System.IO

''' <summary>
''' .dntファイルのヘッダのうち、呼び出し元が読む値（保存されたままの値）
''' </summary>
Public Structure DntHeader
    ''' <summary>ページの幅（ドット）</summary>
    Public PageW As Integer
    ''' <summary>ページの高さ（ドット）</summary>
    Public PageH As Integer
    ''' <summary>点を正立させる時計回りの90度回転の回数（0～3）</summary>
    Public Rotation As Integer
End Structure

''' <summary>
''' .dntペンデータファイルの読み込み
''' </summary>
''' <remarks>
''' 形式: 44バイトのヘッダ（リトルエンディアンの32ビット値11個）と、8バイトの点レコード
''' （状態、色、X、Y の16ビット値）。点は回転を済ませて DntDataItems に入り、ペンアップの後に
''' 区切り（PenColor 0）が入る。用紙は短辺 12000 ドット未満が A5、それ以外が A4。
''' 回転 0・2 では A4 が横、A5 が縦。回転 1・3 ではその逆。
''' </remarks>
Public Class DntData

    ''' <summary>
    ''' Every header field read below (offsets 20 to 39) lies inside these 44 bytes, so this is the
    ''' smallest file LoadDntDataFile accepts.
    ''' </summary>
    Private Const HEADER_SIZE As Integer = 44
    ''' <summary>
    ''' A record holds four unsigned 16-bit words: state at +0, color at +2, X at +4 and Y at +6.
    ''' </summary>
    Private Const RECORD_SIZE As Integer = 8
    ''' <summary>
    ''' The state word is only tested against this value and is not kept; a match adds a separator
    ''' item after the point.
    ''' </summary>
    Private Const PEN_UP As Integer = 2
    ''' <summary>
    ''' The shorter of PageW and PageH is compared with this value, and sbSetPaper uses &gt;=, so
    ''' exactly 12000 counts as A4.
    ''' </summary>
    Private Const A5_LIMIT As Integer = 12000
    ' 用紙の長辺・短辺（mm）。A4 297×210、A5 210×148
    Private Const A4_LONG As Integer = 297
    Private Const A4_SHORT As Integer = 210
    Private Const A5_SHORT As Integer = 148

    ''' <summary>
    ''' Holds the header as stored, before rotation; DntW and DntH hold the rotated page size.
    ''' </summary>
    Private mudtHeader As DntHeader
    Private mstrDntFileName As String = ""
    Private mcolItems As New List(Of clsDntDataItem)
    Private mblnPaperSize As Boolean
    Private mblnPaperDirection As Boolean
    Private mintPaperW As Integer
    Private mintPaperH As Integer
    Private mintDntW As Integer
    Private mintDntH As Integer

#Region "プロパティ"

    Public ReadOnly Property DntHeaderData() As DntHeader
        Get
            Return mudtHeader
        End Get
    End Property

    ''' <summary>読み込んだファイルのパス（未読み込みは空文字）</summary>
    Public ReadOnly Property DntFileName() As String
        Get
            Return mstrDntFileName
        End Get
    End Property

    ''' <summary>ペンの点（順番どおり、区切りを含む）</summary>
    Public ReadOnly Property DntDataItems() As List(Of clsDntDataItem)
        Get
            Return mcolItems
        End Get
    End Property

    ''' <summary>True: A4、False: A5</summary>
    Public ReadOnly Property PaperSize() As Boolean
        Get
            Return mblnPaperSize
        End Get
    End Property

    ''' <summary>True: 横（幅が長辺）、False: 縦</summary>
    Public ReadOnly Property PaperDirection() As Boolean
        Get
            Return mblnPaperDirection
        End Get
    End Property

    Public ReadOnly Property PPDir() As enmPaper
        Get
            Return If(mblnPaperDirection, enmPaper.enmHol, enmPaper.enmVer)
        End Get
    End Property

    ''' <summary>正立した用紙の幅（mm）</summary>
    Public ReadOnly Property PaperW() As Integer
        Get
            Return mintPaperW
        End Get
    End Property

    ''' <summary>正立した用紙の高さ（mm）</summary>
    Public ReadOnly Property PaperH() As Integer
        Get
            Return mintPaperH
        End Get
    End Property

    ''' <summary>正立したページの幅（ドット）</summary>
    Public ReadOnly Property DntW() As Integer
        Get
            Return mintDntW
        End Get
    End Property

    ''' <summary>正立したページの高さ（ドット）</summary>
    Public ReadOnly Property DntH() As Integer
        Get
            Return mintDntH
        End Get
    End Property

    ''' <summary>描画するページの幅（0.1mm単位のピクセル）</summary>
    Public ReadOnly Property DispWidth() As Integer
        Get
            Return mintPaperW * 10
        End Get
    End Property

    ''' <summary>描画するページの高さ（0.1mm単位のピクセル）</summary>
    Public ReadOnly Property DispHight() As Integer
        Get
            Return mintPaperH * 10
        End Get
    End Property

#End Region

    ''' <summary>
    ''' .dntファイルを読み込む。
    ''' </summary>
    ''' <param name="strFileName">.dntファイル</param>
    ''' <param name="blnFlag">呼び出し元は常に False を渡す。ほかの読み方はない。</param>
    ''' <returns>点レコードの数。ファイルがない、44バイトに満たない、ヘッダの開始点がファイルの外にあるときは -1。</returns>
    Public Function LoadDntDataFile(ByVal strFileName As String, ByVal blnFlag As Boolean) As Long
        Dim bytData() As Byte
        Dim lngStart As Long
        Dim lngEnd As Long
        Dim lngPos As Long
        Dim intX As Integer, intY As Integer, intW As Integer, intH As Integer, intTmp As Integer
        Dim intTurn As Integer

        Try
            ' 読み込みに失敗したときは、前のファイルの値を残さない
            mudtHeader = New DntHeader
            ' The name is set only after every record has been parsed, so it stays empty after any
            ' failed load.
            mstrDntFileName = ""
            mcolItems.Clear()
            mblnPaperSize = False
            mblnPaperDirection = False
            mintPaperW = 0
            mintPaperH = 0
            mintDntW = 0
            mintDntH = 0

            ' A missing or unreadable file throws here and ends in the Catch, which returns -1
            ' with all state already reset.
            bytData = File.ReadAllBytes(strFileName)
            If bytData.Length < HEADER_SIZE Then Return -1
            ' The start offset is read unsigned into a Long, so it never turns negative; a start
            ' equal to the file length is accepted and yields zero records.
            lngStart = BitConverter.ToUInt32(bytData, 36)
            If lngStart > bytData.Length Then Return -1
            ' 点レコードは開始点から ulFirmver バイト、ただしファイルの終わりまで
            lngEnd = Math.Min(lngStart + BitConverter.ToUInt32(bytData, 32), bytData.Length)

            ' Stored as read; Rotation is masked with 3 only where it is used, so the stored value
            ' itself may lie outside 0 to 3.
            mudtHeader.PageW = BitConverter.ToInt32(bytData, 20)
            mudtHeader.PageH = BitConverter.ToInt32(bytData, 24)
            mudtHeader.Rotation = BitConverter.ToInt32(bytData, 28)
            ' Must follow the three header reads, because sbSetPaper derives paper size and the
            ' upright page size from them.
            sbSetPaper()

            ' The last position read still has 8 bytes before lngEnd, so a partial tail is
            ' skipped: with start 44 and end 63, records at 44 and 52 are read and the 3 bytes
            ' from 60 are ignored.
            For lngPos = lngStart To lngEnd - RECORD_SIZE Step RECORD_SIZE
                intX = BitConverter.ToUInt16(bytData, lngPos + 4)
                intY = BitConverter.ToUInt16(bytData, lngPos + 6)
                intW = mudtHeader.PageW
                intH = mudtHeader.PageH
                ' 時計回りの90度回転: (x, y) は (H - y, x) に、W×H のページは H×W になる
                For intTurn = 1 To mudtHeader.Rotation And 3
                    intTmp = intX
                    intX = intH - intY
                    intY = intTmp
                    intTmp = intW
                    intW = intH
                    intH = intTmp
                Next
                mcolItems.Add(New clsDntDataItem With {.PenColor = BitConverter.ToUInt16(bytData, lngPos + 2), .PenX = intX, .PenY = intY})
                ' The separator follows the point, so the last point of a stroke comes just before
                ' a PenColor 0 item.
                If BitConverter.ToUInt16(bytData, lngPos) = PEN_UP Then mcolItems.Add(New clsDntDataItem)
            Next
            mstrDntFileName = strFileName
            ' Counts records, not list items: separators are not included, and integer division
            ' drops the partial tail, so (63 - 44) \ 8 gives 2, matching the loop.
            Return (lngEnd - lngStart) \ RECORD_SIZE
        Catch ex As Exception
            ' Values set before the failure, such as header fields or points already added, stay
            ' as they are; only DntFileName is sure to be empty.
            gobjLogging.ErrLog(-1, "ERR", " DntData.LoadDntDataFile[" & ex.Message & "]", Nothing)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ヘッダから用紙の大きさと向き、正立したページの大きさを決める。
    ''' </summary>
    Private Sub sbSetPaper()
        ' Odd counts (1, 3) swap width and height, so this bit decides both the paper direction
        ' and the upright page size.
        Dim blnTurned As Boolean = (mudtHeader.Rotation And 1) = 1
        Dim intLong As Integer
        Dim intShort As Integer

        ' Example: PageW 16000, PageH 11000 gives min 11000, so A5; with Rotation 0 the direction
        ' is False Xor False, portrait, and the paper becomes 148 by 210 mm.
        mblnPaperSize = Math.Min(mudtHeader.PageW, mudtHeader.PageH) >= A5_LIMIT
        mblnPaperDirection = mblnPaperSize Xor blnTurned
        ' The long side of A5 equals the short side of A4 (210 mm), so A4_SHORT serves for both.
        intLong = If(mblnPaperSize, A4_LONG, A4_SHORT)
        intShort = If(mblnPaperSize, A4_SHORT, A5_SHORT)
        mintPaperW = If(mblnPaperDirection, intLong, intShort)
        mintPaperH = If(mblnPaperDirection, intShort, intLong)
        ' With an odd rotation the stored height becomes the upright width, matching the swap done
        ' per point in LoadDntDataFile.
        mintDntW = If(blnTurned, mudtHeader.PageH, mudtHeader.PageW)
        mintDntH = If(blnTurned, mudtHeader.PageW, mudtHeader.PageH)
    End Sub

    ''' <summary>
    ''' 点のバッファを解放する。
    ''' </summary>
    Public Sub ClearBuffer()
        ' Only the points go; header, paper values and DntFileName remain, so DntFileName can name
        ' a file whose points are gone.
        mcolItems.Clear()
    End Sub

End Class
