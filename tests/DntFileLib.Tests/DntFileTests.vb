Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports DntFileLib
Imports DntFileLib.modDntFileLib
Imports Xunit

''' <summary>
''' Checks DntData loading and clsImgDatas drawing against pen files written by the test itself.
''' WriteDnt writes eleven 32-bit header values (dpi, page width and height in dots, rotation, point
''' byte count and others), then one 8-byte record per point. Points flattens what DntData loaded
''' into a string, so each test can compare header data, stroke breaks and rotated coordinates at
''' once. The drawing tests render a page onto a bitmap and probe single pixels at positions worked
''' out from dots × 0.127 and the tenfold offset. The last test writes JPEG and TIFF files and
''' reloads them.
''' </summary>
Public Class DntFileTests

    ' Page sizes in dots at 2000 dpi: A4 is 23386 x 16535, A5 11654 x 16535.
    Private Const A4W As Integer = 23386, A4H As Integer = 16535, A5W As Integer = 11654

    ''' <summary>
    ''' Writes a .dnt file as DntData reads it. Each stroke is its colour followed by x, y pairs; it
    ''' becomes one down record, the move records and one up record.
    ''' </summary>
    Private Shared Function WriteDnt(ByVal file As String, ByVal pageW As Integer, ByVal pageH As Integer, ByVal rotation As Integer, ByVal ParamArray strokes As Integer()()) As String
        Dim n As Integer = 0
        For Each s In strokes
            ' Each stroke is its colour followed by x, y pairs, so Length \ 2 is its point count:
            ' {1,100,200,300,400,500,600} gives 3.
            n += s.Length \ 2
        Next
        Using bw As New BinaryWriter(IO.File.Create(file))
            ' n * 8 is the number of point bytes, because each point is four 16-bit values.
            For Each v In {1, 1, 1, 1, 2000, pageW, pageH, rotation, n * 8, 44, 0}
                bw.Write(v)
            Next
            For Each s In strokes
                For i = 1 To s.Length - 1 Step 2
                    ' The first pair is flagged 1 (down), the last pair 2 (up) and any between 0;
                    ' in {c,x1,y1,x2,y2}, i = 1 gives 1 and i = 3 gives 2.
                    bw.Write(CUShort(If(i = 1, 1, If(i = s.Length - 2, 2, 0))))
                    bw.Write(CUShort(s(0)))
                    bw.Write(CUShort(s(i)))
                    bw.Write(CUShort(s(i + 1)))
                Next
            Next
        End Using
        Return file
    End Function

    Private Shared Function Points(ByVal dnt As DntData) As String
        ' Items with PenColor 0 print as "|", so the expected strings show where DntData puts
        ' stroke breaks.
        Return String.Join(" ", dnt.DntDataItems.Select(Function(p) If(p.PenColor = 0, "|", p.PenColor & ":" & p.PenX & "," & p.PenY)))
    End Function

    <Fact>
    Public Sub LoadGivesHeaderPaperAndPointsWithStrokeBreaks()
        Using tmp As New TempFolder
            Dim file As String = WriteDnt(tmp.File("p.DNT"), A4W, A4H, 0, {1, 100, 200, 300, 400, 500, 600}, {3, 10, 20, 30, 40})
            Dim dnt As New DntData

            ' The load returns 5, the number of points written (3 + 2), which does not count the
            ' break items.
            Assert.Equal(5L, dnt.LoadDntDataFile(file, False))
            Assert.Equal({A4W, A4H, 0}, {dnt.DntHeaderData.PageW, dnt.DntHeaderData.PageH, dnt.DntHeaderData.Rotation})
            Assert.True(dnt.PaperSize)
            Assert.True(dnt.PaperDirection)
            Assert.Equal(enmPaper.enmHol, dnt.PPDir)
            ' The display size is ten times the paper size in mm: 2970 x 2100 against 297 x 210.
            Assert.Equal({2970, 2100, 297, 210, A4W, A4H}, {dnt.DispWidth, dnt.DispHight, dnt.PaperW, dnt.PaperH, dnt.DntW, dnt.DntH})
            Assert.Equal(file, dnt.DntFileName)
            Assert.Equal("1:100,200 1:300,400 1:500,600 | 3:10,20 3:30,40 |", Points(dnt))
            dnt.ClearBuffer()
            Assert.Empty(dnt.DntDataItems)
        End Using
    End Sub

    ' The shorter side below 12000 is A5. Rotation 0 or 2: A4 landscape, A5 portrait; 1 or 3 the
    ' reverse. Each quarter turn maps (x, y) to (H - y, x); the point written is (100, 200).
    <Theory>
    <InlineData(A4W, A4H, 1, True, False, 2100, 2970, 16335, 100)>
    <InlineData(A4W, A4H, 2, True, True, 2970, 2100, 23286, 16335)>
    <InlineData(A5W, A4H, 0, False, False, 1480, 2100, 100, 200)>
    <InlineData(A5W, A4H, 3, False, True, 2100, 1480, 200, 11554)>
    Public Sub PaperFollowsShortSideAndRotationAndPointsComeUpright(ByVal pageW As Integer, ByVal pageH As Integer, ByVal rotation As Integer, ByVal a4 As Boolean, ByVal landscape As Boolean, ByVal dispW As Integer, ByVal dispH As Integer, ByVal x As Integer, ByVal y As Integer)
        Using tmp As New TempFolder
            Dim dnt As New DntData
            Assert.Equal(2L, dnt.LoadDntDataFile(WriteDnt(tmp.File("p.DNT"), pageW, pageH, rotation, {2, 100, 200, 100, 200}), False))

            Assert.Equal(a4, dnt.PaperSize)
            Assert.Equal(landscape, dnt.PaperDirection)
            Assert.Equal(If(landscape, enmPaper.enmHol, enmPaper.enmVer), dnt.PPDir)
            Assert.Equal({dispW, dispH, dispW \ 10, dispH \ 10}, {dnt.DispWidth, dnt.DispHight, dnt.PaperW, dnt.PaperH})
            ' Odd rotations swap the page's width and height.
            Assert.Equal(If(rotation Mod 2 = 1, {pageH, pageW}, {pageW, pageH}), {dnt.DntW, dnt.DntH})
            ' Worked case for rotation 1 on A4: (100, 200) becomes (16535 - 200, 100) = (16335,
            ' 100).
            Assert.Equal("2:" & x & "," & y & " 2:" & x & "," & y & " |", Points(dnt))
        End Using
    End Sub

    <Theory>
    <InlineData("0123456789012345678901234567890123456789012")>
    <InlineData("This is a plain text note and not a pen data file at all.")>
    Public Sub TooShortOrNotDntFileGivesNegative(ByVal text As String)
        Using tmp As New TempFolder
            File.WriteAllText(tmp.File("p.DNT"), text)
            ' The first text is 43 bytes, shorter than the 44 header bytes (eleven 4-byte values)
            ' that WriteDnt writes.
            Assert.True(New DntData().LoadDntDataFile(tmp.File("p.DNT"), False) < 0)
        End Using
    End Sub

    <Fact>
    Public Sub DrawImageLaysBackgroundSelectedBoxAndOffsetStrokes()
        Using tmp As New TempFolder
            ' The template: white with a blue block at 200..250 x 150..200 mm.
            Using tif As New Bitmap(297, 210)
                Using g As Graphics = Graphics.FromImage(tif)
                    g.Clear(Color.White)
                    g.FillRectangle(Brushes.Blue, 200, 150, 50, 50)
                End Using
                tif.Save(tmp.File("bg.tif"), ImageFormat.Tiff)
            End Using
            Dim dnt As New DntData
            ' One horizontal stroke from (2000, 4000) to (6000, 4000) in dots.
            dnt.LoadDntDataFile(WriteDnt(tmp.File("p.DNT"), A4W, A4H, 0, {1, 2000, 4000, 6000, 4000}), False)

            Dim img As New clsImgDatas
            img.BackGroundTifFile = tmp.Path & "\bg.tif"
            img.DefX = 5
            img.DefY = 3
            ' The box scaled by ten covers 1000..1500 by 1000..1300 pixels.
            With img.LorralorDataSelects.Add(img.LorralorDataSelects.Count + 1)
                .DLeft = 100
                .DTop = 100
                .DWidth = 50
                .DHight = 30
                .DataFlag = 1
            End With
            img.fnDrawImage(dnt, 40)

            Dim bmp As Bitmap = img.BmpObject
            Assert.Equal(New Size(2970, 2100), bmp.Size)
            ' Dots x 0.127 plus the offset x 10: the stroke runs from (304, 538) to (812, 538).
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(500, 538).ToArgb())
            ' Row 508 is where the stroke would lie without DefY 3 (4000 × 0.127), so white there
            ' shows the offset was applied.
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(500, 508).ToArgb())
            ' Column 900 lies past the stroke's end at 812.
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(900, 538).ToArgb())
            ' The box covers 1000..1500 x 1000..1300 in half-transparent yellow.
            Dim box As Color = bmp.GetPixel(1250, 1150)
            ' Yellow laid half-transparent over white keeps R and G near 255 and puts B between
            ' the two.
            Assert.True(box.R > 240 AndAlso box.G > 240 AndAlso box.B > 100 AndAlso box.B < 160, box.ToString())
            ' Row 1350 lies below the box's bottom edge at 1300.
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1250, 1350).ToArgb())
            ' The template is stretched by 10 to the page.
            Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(2250, 1750).ToArgb())
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1900, 1750).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub PhotosMoveWithTheStrokeOffset()
        Using tmp As New TempFolder
            Dim dnt As New DntData
            dnt.LoadDntDataFile(WriteDnt(tmp.File("p.DNT"), A4W, A4H, 0, {1, 2000, 4000, 6000, 4000}), False)
            ' The first red pixel of the photo along row 1050 and then down its column.
            Dim corner = Function(defX As Integer, defY As Integer) As Point
                             Dim img As New clsImgDatas
                             img.DefX = defX
                             img.DefY = defY
                             Dim photo As New Bitmap(40, 30)
                             Using g As Graphics = Graphics.FromImage(photo)
                                 g.Clear(Color.Red)
                             End Using
                             img.Add("1").ImageJpeg = photo
                             img.fnDrawImage(dnt, 40)
                             Dim isRed = Function(c As Color) c.R > 200 AndAlso c.G < 60
                             ' After the first red pixel on row 1050, x moves 20 pixels into the
                             ' photo before its column is scanned down for the top edge.
                             Dim x As Integer = Enumerable.Range(0, 2970).First(Function(i) isRed(img.BmpObject.GetPixel(i, 1050))) + 20
                             Return New Point(x, Enumerable.Range(0, 2100).First(Function(i) isRed(img.BmpObject.GetPixel(x, i))))
                         End Function
            Dim still As Point = corner(0, 0)
            ' Offsets 5 and 3 move the photo by 50 and 30 pixels, the same tenfold scale that the
            ' stroke offset uses.
            Assert.Equal(New Point(still.X + 50, still.Y + 30), corner(5, 3))
        End Using
    End Sub

    <Fact>
    Public Sub SavedImagesLoadBackWithThePageSize()
        Using tmp As New TempFolder
            Dim dnt As New DntData
            dnt.LoadDntDataFile(WriteDnt(tmp.File("p.DNT"), A5W, A4H, 0, {2, 100, 100, 5000, 5000}), False)
            Dim img As New clsImgDatas
            ' fnDrawImage fills BmpObject with the page before either save.
            img.fnDrawImage(dnt, 100)

            Assert.Equal(1L, img.fnSaveImage(tmp.Path & "\p.jpg", 80))
            Assert.Equal(1L, img.fnSaveImage(tmp.Path & "\p.tif", 80, enmImgFileType.enmTif))
            ' A path in a folder that does not exist makes the save return -1.
            Assert.Equal(-1L, img.fnSaveImage(tmp.Path & "\none\p.jpg", 80))
            Using jpg As Image = Image.FromFile(tmp.File("p.jpg")), tif As Image = Image.FromFile(tmp.File("p.tif"))
                Assert.Equal(ImageFormat.Jpeg, jpg.RawFormat)
                Assert.Equal(ImageFormat.Tiff, tif.RawFormat)
                ' Both files keep the A5 portrait display size of 1480 x 2100.
                Assert.Equal(New Size(1480, 2100), jpg.Size)
                Assert.Equal(New Size(1480, 2100), tif.Size)
            End Using
        End Using
    End Sub

End Class
