' Builds and extends DataSets that hold CSV report data, and stores them as XML files. SetCsvData
' is the entry point. When the target XML file is missing, it calls MakeXmlTable, which creates a
' table named "R" plus the report ID with one column per header value. Otherwise it loads the file
' with GetXmlDataSet and takes that same table by name. AddRowData then appends one row per CSV
' line, and the whole set is written back over the file; fnSplitHeader decodes header text for
' both table creation and row filling, so their "C<n>_<field>" column names agree.
Imports System.IO
Imports System.Xml

''' <summary>
''' サップ連携　大入Ｌファイル（ＣＳＶデータ）をＸｍｌデータセットに変換／
''' 更新するためのクラス
''' </summary>
''' <remarks></remarks>
Public Class clsXmlDataSets
    ''' <summary>
    ''' XMLファイルからデータセットを構成する関数
    ''' </summary>
    ''' <param name="strXmlFileName">XMLファイル名</param>
    ''' <param name="dtSet">返却データセット</param>
    ''' <returns>結果コード</returns>
    ''' <remarks></remarks>
    Public Function GetXmlDataSet(ByVal strXmlFileName As String, _
                             ByRef dtSet As DataSet) As Long

        Dim oret As Long

        oret = 0

        Try
            ' A missing file returns -1 before dtSet is touched, so the caller's DataSet stays as
            ' it was passed in.
            If File.Exists(strXmlFileName) = False Then
                GetXmlDataSet = -1
                Exit Function
            End If
            ' The result is 0 on success and -1 when ReadXml fails; ReadXml infers tables and
            ' columns from the file when the file carries no schema.
            dtSet = New DataSet
            dtSet.ReadXml(strXmlFileName)
        Catch ex As Exception
            oret = -1
        End Try

        Return oret
    End Function

    ' RepIDのヘッダー情報にある項目からテーブルを作成する
    Public Function MakeXmlTable(ByVal strTableName As String, _
                            ByVal strDtName As String, _
                            ByVal objHDatas As clsCsvDatas, _
                            ByRef dtSet As DataSet, _
                            ByRef dtTbl As DataTable) As Long

        Dim intCount As Integer
        Dim objCsvData As clsCsvData
        Dim objDValue As clsDataValue
        Dim oret As Long

        Try

            ' A fresh DataSet replaces whatever dtSet held, and the table is named "R" plus
            ' strTableName, which is the name SetCsvData looks up in an existing file.
            dtSet = New DataSet(strDtName)
            dtTbl = dtSet.Tables.Add("R" & strTableName)
            intCount = 0
            ' intCount numbers header values across all header lines in enumeration order, giving
            ' columns 1, 2, 3 and so on. AddRowData builds names from each header value's IndexNo
            ' instead, so the two agree only when those IndexNo values follow the same sequence.
            For Each objCsvData In objHDatas
                For Each objDValue In objCsvData.DataValues
                    intCount = intCount + 1
                    sbAppendField(objDValue.DataValue, _
                              dtTbl, _
                              intCount)
                Next
            Next

        Catch ex As Exception

        End Try
    End Function

    ' オブジェクトを作成する関数
    Public Function AddRowData(ByRef dtSet As DataSet, _
                           ByRef dtTbl As DataTable, _
                           ByRef objCsvHDatas As clsCsvDatas, _
                           ByRef objCsvDatas As clsCsvDatas) As Long

        Dim objCsvData As clsCsvData
        Dim objHCsvData As clsCsvData
        Dim objDValue As clsDataValue
        Dim objHDValue As clsDataValue
        Dim row As DataRow
        Dim strFieldName As String = ""
        Dim intLen As Integer = 0
        Dim strHeader As String = ""
        Dim lngRowCount As Long
        Dim strType As String
        Dim oret As Long

        ' Any exception ends the whole loop and is passed on to the caller. Rows added before it
        ' stay in dtTbl.
        row = Nothing

        lngRowCount = 0
        ' Each CSV line becomes one row; for every data value, the header value with the same
        ' IndexNo supplies the column name.
        For Each objCsvData In objCsvDatas
            lngRowCount = lngRowCount + 1
            ' １行分のデータを処理する
            For Each objDValue In objCsvData.DataValues

                ' 該当するカラム項目の定義体を参照し、該当のIndexNoの
                '  定義を参照する
                For Each objHCsvData In objCsvHDatas
                    For Each objHDValue In objHCsvData.DataValues
                        If objHDValue.IndexNo = objDValue.IndexNo Then
                            ' A new row is started only by the value with IndexNo 1, so each line
                            ' needs that value before its others; the remaining values of the line
                            ' are written into the row it created.
                            If objDValue.IndexNo = 1 Then
                                row = dtTbl.NewRow()
                            End If
                            ' fnSplitHeader overwrites strFieldName with the decoded field name;
                            ' intLen and the returned type code are not used here.
                            strHeader = fnSplitHeader(objHDValue.DataValue, _
                                                  objHDValue.IndexNo, _
                                                  strFieldName, _
                                                  intLen)
                            ' Example: header value 5 decoding to field "Name" gives column
                            ' "C5_Name", the same name sbAppendField created for it.
                            strFieldName = "C" & objHDValue.IndexNo & "_" & strFieldName
                            row(strFieldName) = objDValue.DataValue
                            Exit For
                        End If
                    Next
                Next
            Next
            ' The row is added once per line, after all of that line's values are set.
            dtTbl.Rows.Add(row)
        Next

        ' Counts the data lines visited.
        Return lngRowCount
    End Function

    Public Sub WriteSampleSchema()

        Dim dtSet As DataSet = New DataSet("ADDRESS_BOOK")
        ' テーブル ADDRESS_LIST を作成
        Dim addressTable As DataTable
        addressTable = dtSet.Tables.Add("ADDRESS_LIST")
        ' 列を作成
        addressTable.Columns.Add("ZIP_CODE", _
            System.Type.GetType("System.String"))
        addressTable.Columns.Add("ADDRESS", _
            System.Type.GetType("System.String"))
        ' 行を作成
        Dim i As Integer
        For i = 1 To 5
            Dim row As DataRow
            row = addressTable.NewRow()
            ' For i = 3, "3".PadLeft(3, "3"c) gives "333" and PadLeft(4) gives "3333", so ZIP_CODE
            ' is "333-3333".
            row("ZIP_CODE") = _
                i.ToString().PadLeft(3, CChar(i.ToString())) & _
                "-" & _
                i.ToString().PadLeft(4, CChar(i.ToString()))
            row("ADDRESS") = _
                "東京都渋谷区" & i.ToString() & "丁目"
            addressTable.Rows.Add(row)
        Next i


        ' Writes the schema only, with no rows, to a fixed path, and ReadSampleSchema reads it back from there.
        dtSet.WriteXmlSchema("C:\Work\Schema.xsd")

    End Sub

    Public Sub ReadSampleSchema()

        ' スキーマファイルからデータセットへ構造情報を読込
        ' スキーマのみ読み込む
        Dim dtSet As DataSet = New DataSet()
        ' Throws if WriteSampleSchema has not written the file yet.
        dtSet.ReadXmlSchema("C:\Work\Schema.xsd")
        ' Prints the schema text just loaded, which describes the ADDRESS_BOOK set with its
        ' ADDRESS_LIST table and two string columns.
        Console.WriteLine(dtSet.GetXmlSchema())

    End Sub

    Public Sub WriteSampleXml()

        ' XMLファイルを作成
        Dim dtSet As DataSet = New DataSet(
            "ADDRESS_BOOK")
        Dim addressTable As DataTable
        addressTable = dtSet.Tables.Add(
            "ADDRESS_LIST")
        addressTable.Columns.Add(
            "ZIP_CODE", System.Type.GetType(
            "System.String"))
        addressTable.Columns.Add(
            "ADDRESS", System.Type.GetType(
            "System.String"))
        Dim i As Integer
        For i = 1 To 5
            Dim row As DataRow
            row = addressTable.NewRow()
            row("ZIP_CODE") = _
                i.ToString().PadLeft(3,
                CChar(i.ToString())) &
                "-" & i.ToString().PadLeft(
                4, CChar(i.ToString()))
            row("ADDRESS") =
                "東京都渋谷区" &
                i.ToString() & "丁目"
            addressTable.Rows.Add(row)
        Next i

        ' WriteXml with only a path writes the rows without an inline schema, whereas
        ' WriteSampleSchema writes only the schema.
        dtSet.WriteXml("C:\Work\AddressList.xml")

    End Sub

    ' ヘッダー情報からカラムを作成する
    Private Sub sbAppendField(ByVal strHeader As String, _
                          ByRef objTable As DataTable, _
                          ByVal intColNo As Integer)

        Dim strHeaderVal As String
        Dim strDataField As String = ""
        Dim intLen As Integer = 255
        Dim strType As String = ""

        strHeaderVal = fnSplitHeader(strHeader, intColNo, strDataField, intLen)
        ' Any failure while adding the column, such as a name already present in the table, is
        ' ignored, so that header simply gets no column.
        Try
            strDataField = "C" & intColNo & "_" & strDataField

            ' Only "D" gives a Single column and only "DT" a DateTime column. Every other code
            ' gives a String column, including "I", "N" and the empty code returned for headers
            ' without "/".
            Select Case strHeaderVal
                Case "I"
                    ' Integer
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.String"))

                Case "T"
                    ' Text
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.String"))

                Case "C"
                    ' Char
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.String"))

                Case "N"
                    ' DBNumeric
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.String"))

                Case "D"
                    ' Decimal
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.Single"))

                Case "DT"
                    ' Date
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.DateTime"))

                Case Else
                    objTable.Columns.Add(strDataField, System.Type.GetType("System.String"))
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Function fnSplitHeader(ByVal strHeader As String, _
                               ByVal intColNo As Integer, _
                               ByRef strDataField As String, _
                               ByRef intLen As Integer) As String

        Dim strRes() As String
        Dim intMax As Integer
        Dim strType As String = ""
        Dim oret As String = ""

        Try
            ' A header with no "/", or one starting with "/", gets a default name from its column
            ' number (for example, column 5 becomes "F_005"), with length 255 and an empty type
            ' code.
            If strHeader.IndexOf("/") <= 0 Then
                intLen = 255
                strDataField = "F_" & Format(intColNo, "000")
                Return oret
            End If

            ' Example: "A_B_T_20/Name" splits into "A_B_T_20" and "Name". The first part, split on
            ' "_", gives type code "T" from its third piece and length 20 from its fourth.
            strRes = Split(strHeader, "/")
            strType = strRes(0)
            If strRes.GetUpperBound(0) >= 1 Then
                strDataField = strRes(1)
            Else
                strDataField = "F_" & intColNo
            End If

            strRes = Nothing
            strRes = Split(strType, "_")
            ' With fewer than three pieces the type code stays empty, and with fewer than four,
            ' intLen keeps the value the caller passed in.
            If strRes.GetUpperBound(0) >= 2 Then
                oret = strRes(2)
            End If
            If strRes.GetUpperBound(0) >= 3 Then
                ' Val reads only leading digits, so a non-numeric length piece gives 0.
                intLen = Val(strRes(3))
            End If

        Catch ex As Exception
            oret = ""
        End Try

        Return oret

    End Function

    Public Function SetCsvData(ByVal strRepID As String, _
                           ByRef strRepName As String, _
                           ByVal strXmlFile As String, _
                           ByRef objCsvHDatas As clsCsvDatas, _
                           ByRef objCsvDatas As clsCsvDatas) As Long

        Dim dtSet As DataSet = Nothing
        Dim dtTbl As DataTable = Nothing
        Dim oret As Long

        Try
            ' Without an existing XML file, the table is built from the header definitions, and
            ' the file is then created by WriteXml below.
            If File.Exists(strXmlFile) = False Then
                ' このファイルがない＝元のテーブル定義とデータ構成からテーブルを作成する
                oret = MakeXmlTable(strRepID, _
                                strRepName, _
                                objCsvHDatas, _
                                dtSet, _
                                dtTbl)

            Else
                ' このファイルがある＝ファイルからデータセットを構成し、テーブルを取得する
                oret = GetXmlDataSet(strXmlFile, dtSet)
                If oret <> 0 Then
                    Return oret
                End If
                ' The loaded file must contain a table named "R" plus strRepID, matching
                ' MakeXmlTable's naming.
                dtTbl = dtSet.Tables("R" & strRepID)
            End If

            ' 処理済／読み込んだメモリ上のデータセットに、データを追加する
            oret = AddRowData(dtSet, _
                          dtTbl, _
                          objCsvHDatas, _
                          objCsvDatas)

            ' The whole DataSet, earlier rows plus those just added, is written over strXmlFile.
            dtSet.WriteXml(strXmlFile)

            dtSet = Nothing

        Catch ex As Exception
            ' Any exception gives -1; on success the result is 0, not the row count returned by
            ' AddRowData.
            Return -1
        End Try

        Return 0
    End Function

End Class
