Imports System.IO
Imports System.Text
Imports TelroLin
Imports Xunit

''' <summary>
''' CallaViaLib as CaltaBex uses it: CallaVia.exe (copied beside TelroLin.dll by the build) converts the test's own
''' template and .dnt files. The recogniser stand-in reads the number of strokes in a box as its text.
''' </summary>
Public Class CallaViaLibTests

    ' Three ID boxes of 10 x 10 mm.
    Private Shared ReadOnly IdBoxes As String()() = {
        New String() {"ID1", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "20,10,30,20"},
        New String() {"ID2", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "40,10,50,20"},
        New String() {"ID3", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "60,10,70,20"}}

    ''' <summary>1, 2 and 3 strokes centred in the three ID boxes, the whole page moved by (dx, dy) mm.</summary>
    Private Shared Function IdPage(ByVal file As String, ByVal dx As Single, ByVal dy As Single) As String
        Return Dnt(file, {25 + dx, 15 + dy}, {45 + dx, 14 + dy}, {45 + dx, 16 + dy}, {65 + dx, 13 + dy}, {65 + dx, 15 + dy}, {65 + dx, 17 + dy})
    End Function

    <Fact>
    Public Sub ExchangeDntWritesTheConvertedRowsOrMinusOne()
        Using tmp As New TempFolder
            Dim form As String = Template(tmp.File("form.Lorralor"),
                New String() {"Number", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "10,10,60,40"},
                New String() {"Mark", "Selection", "選択タイプ=チェック", "1", "100,10,120,30"})
            Dim page As String = Dnt(tmp.File("page.DNT"), {15.0F, 15}, {20.0F, 20}, {105.0F, 15})
            Dim callaVia As New CallaViaLib
            Assert.True(callaVia.CallaViaInst)

            Dim csv As String = callaVia.ExchangeDnt(page, tmp.Path & "\page.CSV", form, 0, 0)

            Assert.Equal(tmp.Path & "\page.CSV", csv)
            Dim headers As clsCsvDatas = Nothing, rows As clsCsvDatas = Nothing
            Assert.Equal(2, callaVia.fnGetCsvFileData(tmp.File("page.CSV"), headers, rows))
            Assert.Equal({"File", "Number", "Mark"}, headers(1).DataValues.Cast(Of clsDataValue).Select(Function(v) v.DataValue))
            Assert.Equal({page, "2", "1"}, rows(1).DataValues.Cast(Of clsDataValue).Select(Function(v) v.DataValue))

            Assert.Equal(-1, Val(callaVia.ExchangeDnt(page, tmp.File("other.CSV"), tmp.File("none.Lorralor"), 0, 0)))
            Assert.False(File.Exists(tmp.File("other.CSV")))
        End Using
    End Sub

    <Fact>
    Public Sub CheckAxisRefMeasuresTheShiftAndChecIDRefReadsTheIdWithIt()
        Using tmp As New TempFolder
            Dim axis As String = Template(tmp.File("A4H.Lorralor"), IdBoxes)
            Dim callaVia As New CallaViaLib
            Dim x As Single, y As Single

            Assert.Equal(1, callaVia.CheckAxisRef(IdPage(tmp.File("straight.DNT"), 0, 0), axis, 0, 0, x, y))
            Assert.Equal(0.0F, x, 1)
            Assert.Equal(0.0F, y, 1)
            Assert.Equal("1" & vbCrLf & "2" & vbCrLf & "3", callaVia.ChecIDRef(tmp.File("straight.DNT"), axis, 0, 0))

            ' Moved 5 mm right and 3 mm up, the strokes leave their boxes: the offset, scaled as the caller does, brings them back.
            Dim moved As String = IdPage(tmp.File("moved.DNT"), 5, -3)
            Assert.Equal("", callaVia.ChecIDRef(moved, axis, 0, 0))
            Assert.Equal(1, callaVia.CheckAxisRef(moved, axis, 0, 0, x, y))
            Assert.Equal({-5.0F, 3.0F}, {CSng(Math.Round(x * 2.5)), CSng(Math.Round(y * 2.5))})
            Assert.Equal("1" & vbCrLf & "2" & vbCrLf & "3", callaVia.ChecIDRef(moved, axis, -5, 3))
            ' The default offset is applied before measuring, so only the rest is returned.
            Assert.Equal(1, callaVia.CheckAxisRef(moved, axis, -4, 2, x, y))
            Assert.Equal({-1.0F, 1.0F}, {CSng(Math.Round(x * 2.5)), CSng(Math.Round(y * 2.5))})

            Assert.Equal(-1, callaVia.CheckAxisRef(moved, tmp.File("none.Lorralor"), 0, 0, x, y))
        End Using
    End Sub

    <Fact>
    Public Sub NewPaperSettingRoundTripsThroughSaveXml()
        Using tmp As New TempFolder
            Dim callaVia As New CallaViaLib With {.RepDatas = New clsXmlDatas}
            callaVia.sbNewSetPaperSetting(1, 0)
            callaVia.sbNewSetPaperSetting(1, 0)
            callaVia.sbNewSetPaperSetting(0, 1)
            callaVia.RepDatas(1).RepAXisLorralorFileName = "\A4H.Lorralor"
            callaVia.RepDatas(1).DefX = 1.5F

            Assert.True(callaVia.SaveXml(tmp.File("RepCnf.xml")))
            Assert.False(callaVia.SaveXml(Path.Combine(tmp.File("none"), "RepCnf.xml")))

            Dim loaded As New clsXmlDatas
            Assert.Equal(2, loaded.LoadXml(tmp.File("RepCnf.xml")))
            Assert.Equal({"1 1 0 10 \A4H.Lorralor 1.5", "2 0 1 1  0"},
                loaded.Cast(Of clsXmlData).Select(Function(d) String.Join(" ", d.IndexNo, d.PaperSize, d.PapaerDirection, d.RepType, d.RepAXisLorralorFileName, d.DefX)))
        End Using
    End Sub

End Class
