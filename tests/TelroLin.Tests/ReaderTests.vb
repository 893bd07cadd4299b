Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports TelroLin
Imports TelroLin.modCallaViaLib
Imports Xunit

''' <summary>
''' Checks the TelroLin readers against files that each test writes itself. A Lorralor XML template
''' becomes numbered items with their ranges, item types and data types, and a test table maps each
''' option word to one data type. An XmlSerializer array of clsXmlData becomes a loaded clsXmlDatas,
''' and a Shift_JIS CSV becomes separate header and row collections. Each reader returns a count, or
''' -1 for a missing file and, for the CSV reader, for a quote left open.
''' </summary>
Public Class ReaderTests

    <Fact>
    Public Sub LorralorFileGivesItemsWithRangeTypeAndDataType()
        Using tmp As New TempFolder
            Dim file As String = tmp.File("form.Lorralor")
            IO.File.WriteAllText(file,
                "<?xml version=""1.0"" encoding=""utf-8""?><LORRALORData><LORRALORName>F</LORRALORName><PageData><LORRALORPageData><ItemData>" &
                "<LORRALORItemData><ItemName>Age</ItemName><ItemType>MTEXT</ItemType><ItemOption>文字数=3,1;変換種別=半角数字（小数点）</ItemOption><ItemValue /><ItemRange>10,20.5,110,40</ItemRange></LORRALORItemData>" &
                "<LORRALORItemData><ItemName>Agree</ItemName><ItemType>Selection</ItemType><ItemOption /><ItemValue>1</ItemValue><ItemRange>5,6,7,8</ItemRange></LORRALORItemData>" &
                "<LORRALORItemData><ItemName>Sign</ItemName><ItemType>FreeHand</ItemType><ItemRange>1,2,3,4</ItemRange></LORRALORItemData>" &
                "</ItemData></LORRALORPageData></PageData></LORRALORData>", Encoding.UTF8)

            Dim items As New clsLorralorDatas
            ' The reader fills the collection passed as its second argument, which here is the
            ' instance itself.
            items.fnGetXmlLorralorFile(file, items)

            Assert.Equal(3, items.Count)
            Dim age As clsLorralorData = items("1")
            Assert.Equal("Age", age.ItemName)
            ' "10,20.5,110,40" splits into X1, Y1, X2, Y2, and the decimal 20.5 is kept.
            Assert.Equal({10.0F, 20.5F, 110.0F, 40.0F}, {age.X1, age.Y1, age.X2, age.Y2})
            Assert.Equal(enmItemType.enmMText, age.ItemTypeMode)
            ' The option's conversion word, not the item type, is what makes this item Single.
            Assert.Equal(enmDataType.enmSingle, age.DataType)
            Assert.Equal(enmItemType.enmSelection, items("2").ItemTypeMode)
            Assert.Equal(enmDataType.enmVarChar, items("2").DataType)
            Assert.Equal("1", items("2").ItemValue)
            Assert.Equal(enmItemType.enmFreeHand, items("3").ItemTypeMode)
            ' The raw ItemType text is kept beside the mode that was mapped from it.
            Assert.Equal("FreeHand", items("3").ItemType)
        End Using
    End Sub

    <Theory>
    <InlineData("半角数字", enmDataType.enmLong)>
    <InlineData("半角数字（電話番号）", enmDataType.enmHalfVarChar)>
    <InlineData("全角数値", enmDataType.enmSingle)>
    <InlineData("ひらがな", enmDataType.enmVarChar)>
    <InlineData("数値", enmDataType.enmSingle)>
    <InlineData("電話番号（半角数字・括弧・ハイフン）", enmDataType.enmHalfVarChar)>
    Public Sub ItemOptionWordsChooseTheDataType(ByVal opt As String, ByVal expected As enmDataType)
        Using tmp As New TempFolder
            Dim file As String = tmp.File("form.Lorralor")
            ' The item is read even without an XML declaration or the page wrappers.
            IO.File.WriteAllText(file, "<LORRALORData><LORRALORItemData><ItemName>A</ItemName><ItemType>MTEXT</ItemType><ItemOption>" & opt & "</ItemOption></LORRALORItemData></LORRALORData>", Encoding.UTF8)
            Dim items As New clsLorralorDatas
            items.fnGetXmlLorralorFile(file, items)
            ' Items can be looked up by the number 1 as well as by the key "1".
            Assert.Equal(expected, items(1).DataType)
        End Using
    End Sub

    <Fact>
    Public Sub AxisSettingsLoadFromTheSerializedArray()
        Using tmp As New TempFolder
            Dim file As String = tmp.File("RepCnf.xml")
            Dim a As New clsXmlData With {.IndexNo = 7, .RepType = 2, .RepAXisLorralorFileName = "A4H.Lorralor", .PaperSize = 1, .PapaerDirection = 0, .DefX = 1.26F, .DefY = -2.0F, .Renewal = "2026/12/01"}
            Using fs As New FileStream(file, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(clsXmlData()))
                ' The file's root is an array, so LoadXml loads both entries.
                xs.Serialize(fs, New clsXmlData() {a, New clsXmlData With {.IndexNo = 8}})
            End Using

            Dim datas As New clsXmlDatas
            Assert.Equal(2, datas.LoadXml(file))
            Dim first As clsXmlData = datas("1")
            Assert.Equal(7, first.IndexNo)
            Assert.Equal("A4H.Lorralor", first.RepAXisLorralorFileName)
            Assert.Equal(1, first.PaperSize)
            ' DefX is written as 1.26 and read back as 1.3, rounded to one decimal.
            Assert.Equal(1.3F, first.DefX)
            Assert.Equal(-2.0F, first.DefY)
            Assert.Equal(8, datas("2").IndexNo)

            ' A missing file makes LoadXml return -1.
            Assert.Equal(-1, datas.LoadXml(tmp.File("none.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub ShiftJisCsvGivesHeaderAndRows()
        Using tmp As New TempFolder
            Dim file As String = tmp.File("out.csv")
            IO.File.WriteAllText(file, "日時,氏名,画像" & vbCrLf & "2026/12/15,山田,'001.jpg" & vbCrLf & "2026/12/16,,''x" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))

            Dim headers As clsCsvDatas = Nothing
            Dim rows As clsCsvDatas = Nothing
            ' The count is 3 because it takes in the header line with the two data lines.
            Assert.Equal(3, New clsCsvDatas().GetCsvFileData(file, headers, rows))
            Assert.Equal("氏名", headers("1").DataValues("2").DataValue)
            Assert.Equal(2, rows.Count)
            Assert.Equal(2, rows(1).RowIndex)
            Assert.Equal("山田", rows(1).DataValues(2).DataValue)
            ' One leading apostrophe is removed: "'001.jpg" becomes "001.jpg".
            Assert.Equal("001.jpg", rows(1).DataValues(3).DataValue)
            Assert.Equal("", rows("3").DataValues(2).DataValue)
            ' Only one apostrophe is removed, so "''x" becomes "'x".
            Assert.Equal("'x", rows("3").DataValues(3).DataValue)

            Assert.Equal(-1, New clsCsvDatas().GetCsvFileData(tmp.File("none.csv"), headers, rows))
            ' A quote left open fails the read.
            IO.File.WriteAllText(file, "a,b" & vbCrLf & """c,d" & vbCrLf)
            ' Passing Nothing for both outputs still gives -1 when a quote is left open.
            Assert.Equal(-1, New clsCsvDatas().GetCsvFileData(file, Nothing, Nothing))
        End Using
    End Sub

End Class
