Imports System.IO
Imports DalvaTec
Imports DalvaTec.modVeldeBexEnum
Imports Xunit

''' <summary>
''' Runs the database layer against a real database file in a new temporary folder, opened fresh by
''' NewDb in each test. Each table's collection follows the same cycle: Add records in memory, write
''' them with Update, reload them with Find, then Delete or DeleteData, and every call's returned
''' row count is asserted. Template tests go through NewTemplate, which stores a report list row,
''' stores its field rows (the fixed fields first, then the caller's) and creates that template's
''' data table. Data imports, searches and deletes then rely on both that table and db.RepFields
''' holding the template's fields. The Using block around TempFolder deletes the folder and all
''' files written into it when each test ends.
''' </summary>
Public Class DatabaseTests

    ' A database in a new temporary folder, opened as CaltaBex opens it
    Private Shared Function NewDb(ByVal tmp As TempFolder) As clsZalviNixDB
        Dim db As New clsZalviNixDB
        ' OpenDB must report 1 here, so a test stops before any table work if the database could
        ' not be opened or created.
        Assert.Equal(1, db.OpenDB(tmp.Path, "CaltaBex.mdb"))
        Return db
    End Function

    ' The template's fixed fields (as CaltaBex's template grid lists them), then the given user fields
    Private Shared ReadOnly FixedFields As String() = {"AtNo:0", "EventTime:3", "AddTime:3", "UserID:4", "RepATID:1", "RepID:4", "Sended:5", "DntFileName:4", "UploadLogID:1", "Renewal:3"}

    ' Defines template 101 with its fields and creates its table, as CaltaBex's template screen does
    Private Shared Function NewTemplate(ByVal db As clsZalviNixDB, ParamArray ByVal userFields As String()) As String
        ' The new template ID is one above the highest stored, so on an empty database the first
        ' template gets 1 and its table is named tbl_RepData_1.
        Dim repAtID As Long = db.RepLists.GetMaxRepID() + 1
        Dim tableName As String = "tbl_RepData_" & repAtID
        ' The collection key is the ID as text, and the same number goes into RepAtID, which the
        ' field rows below use to point at this template.
        Dim rep As clsRepList = db.RepLists.Add(CStr(repAtID))
        rep.RepAtID = repAtID : rep.RepTableName = tableName : rep.RepID = "101" : rep.RepCode = "101" : rep.ReportName = "Daily"
        Assert.Equal(1, db.RepLists.Update(""))
        ' Update and Find must each report exactly one row: the new template is written, then read
        ' back by its code 101.
        Assert.Equal(1, db.RepLists.Find("", "101"))
        ' The fixed fields come first, so they get index numbers 1 to 10 and user fields start at
        ' 11; with one user field, Update and Find report 11 rows.
        Dim fields As New List(Of String)(FixedFields)
        fields.AddRange(userFields)
        For i As Integer = 1 To fields.Count
            Dim f As clsRepField = db.RepFields.Add(CStr(i))
            ' Each entry is "name:type", so "F_1_1_T_20:4" gives field name F_1_1_T_20 and data
            ' type 4; ViewField is 1 on each field.
            f.RepAtID = repAtID : f.FIndexNo = i : f.FieldName = fields(i - 1).Split(":"c)(0) : f.DataType = CInt(fields(i - 1).Split(":"c)(1)) : f.ViewField = 1
        Next
        Assert.Equal(fields.Count, db.RepFields.Update(""))
        ' CreatRepDataTable is passed db.RepFields as this Find leaves it, so the new table's
        ' columns come from the field rows just read back.
        Assert.Equal(fields.Count, db.RepFields.Find("", CStr(repAtID)))
        Assert.Equal(1, db.CreatRepDataTable(tableName, db.RepFields))
        Return tableName
    End Function

    <Fact>
    Public Sub OpenDbCreatesTheDatabaseWithEveryTable()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            Assert.True(File.Exists(tmp.File("CaltaBex.mdb")))
            ' A new database holds 17 tables in InfoTables, and Find with no arguments counts all
            ' of them.
            Assert.Equal(17, db.InfoTables.Find())
            Dim names As New List(Of String)
            For Each t As clsInfoTable In db.InfoTables
                ' Names are lowered so the checks below pass however the stored table names are
                ' cased.
                names.Add(t.TableName.ToLower())
            Next
            Assert.Contains("tbl_replist", names)
            Assert.Contains("tbl_reptocsvdata", names)
        End Using
    End Sub

    <Fact>
    Public Sub UsersAreAddedFoundUpdatedAndDeleted()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            ' The two users share the department Sales and differ in name, so the searches below
            ' can select one user or both.
            For Each id As String In {"0001", "0002"}
                Dim u As clsUser = db.Users.Add(id)
                u.UserID = id : u.UserName = If(id = "0001", "Sato", "Ito") : u.Department = "Sales"
            Next
            Assert.Equal(2, db.Users.Update(""))
            ' The partial name "Sat" matches Sato and not Ito.
            Assert.Equal(1, db.Users.Find("", "Sat"))
            ' The ID part "000" and the department part "Sal" match both users.
            Assert.Equal(2, db.Users.Find("000", "", "Sal"))
            db.Users("0001").Department = "Stock"
            ' A keyed Update writes only user 0001, so the count is 1.
            Assert.Equal(1, db.Users.Update("0001"))
            Assert.Equal(1, db.Users.Find("0001", "", "Sto"))
            ' The department changed, but the name written earlier is kept, so a keyed update
            ' leaves the other columns as they were.
            Assert.Equal("Sato", db.Users("0001").UserName)
            Assert.Equal(1, db.Users.Delete("0001"))
            ' After the delete, Find with no arguments counts only the remaining user.
            Assert.Equal(1, db.Users.Find())
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesAndFieldsMakeTheTemplateTable()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            Dim tableName As String = NewTemplate(db, "F_1_1_T_20:4")
            Assert.Equal("tbl_RepData_1", tableName)
            ' The template's data table is its own .mdb file, named after the table, in the same
            ' folder as the main database.
            Assert.True(File.Exists(tmp.File(tableName & ".mdb")))
            Assert.Equal(1, db.RepLists.GetMaxRepID())
            db.RepLists("1").ReportName = "Weekly"
            Assert.Equal(1, db.RepLists.Update("1"))
            Assert.Equal(1, db.RepLists.Find("1"))
            Assert.Equal("Weekly", db.RepLists("1").ReportName)

            ' Field 12 follows the 11 fields that NewTemplate stored for template 1.
            Dim added As clsRepField = db.RepFields.Add("12")
            added.RepAtID = 1 : added.FIndexNo = 12 : added.FieldName = "F_2_1_N_5" : added.DataType = enmDBDataType.enmNumeric
            ' AlterDataTable is expected to return 0 when it adds this numeric column to the
            ' existing table.
            Assert.Equal(0, db.AlterDataTable(tableName, added))
            ' Update("") writes all 12 fields held in the collection: the 11 that Find reloaded
            ' plus the one added.
            Assert.Equal(12, db.RepFields.Update(""))
            Assert.Equal(12, db.RepFields.Find("", "1"))

            ' Template rows are deleted by the template code 101, but field rows by the template
            ' ID 1.
            Assert.Equal(1, db.RepLists.DeleteData("101"))
            Assert.Equal(12, db.RepFields.DeleteData("1"))
            Assert.Equal(0, db.RepLists.Find())
            Assert.Equal(0, db.RepFields.Find("", "1"))
        End Using
    End Sub

    <Fact>
    Public Sub ConvertedCsvIsImportedFoundUpdatedAndDeleted()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            ' The user fields are a text field and a numeric field (type 1), and the CSV's Name
            ' and Qty columns fill them in that order.
            Dim tableName As String = NewTemplate(db, "F_1_1_T_20:4", "F_2_1_N_5:1")
            ' UserID "sato" and EventTime 15 Jan 2024 are asserted below, and both appear only in
            ' the file name's parts.
            Dim csv As String = tmp.File("20240115_1_sato_101_1.csv")
            File.WriteAllText(csv, "Name,Qty" & vbCrLf & "Apple,12" & vbCrLf)
            Dim atNo As Long
            ' The import returns 1 and sets atNo to the new row's number, which is 1 in an empty
            ' table; upload log ID 7 is what FindFromUpLog searches for later.
            Assert.Equal(1, db.RepDatas.GetFileInport(db.RepFields, tableName, 1, "101", csv, db.SysLogs, 7, "a.dnt", atNo))
            Assert.Equal(1L, atNo)

            ' The filter ANDs an AddTime range from today to tomorrow with a partial text match
            ' "ppl" (the True argument), so "Apple", imported today, passes.
            Dim where As String = db.fnSetSql(enmDBDataType.enmDate, "AddTime", Format(Today, "yyyy/MM/dd"), "", False, Format(Today.AddDays(1), "yyyy/MM/dd")) &
                " AND " & db.fnSetSql(enmDBDataType.enmText, "F_1_1_T_20", "ppl", "", True)
            Assert.Equal(1, db.RepDatas.Find(db.RepFields, tableName, "", "101", "", "", True, 5, where))
            ' Data rows are keyed by their AtNo as text.
            Dim row As clsRepData = db.RepDatas("1")
            Assert.Equal("sato", row.UserID)
            Assert.Equal(#1/15/2024#, row.EventTime)
            Assert.Equal("Apple", row.DataValues("F_1_1_T_20").DataValue)
            Assert.Equal(1, db.RepDatas.FindCount(tableName))
            Dim found As Long
            ' The row is also found through upload log ID 7, and found is set to its AtNo, 1.
            Assert.Equal(1, db.RepDatas.FindFromUpLog(db.RepFields, tableName, 7, found))
            Assert.Equal(1L, found)

            db.RepDatas("1").DataValues("F_2_1_N_5").DataValue = "34"
            ' A keyed Update writes the changed numeric value; the reload shows that the text
            ' column still holds "Apple".
            Assert.Equal(1, db.RepDatas.Update(db.RepFields, tableName, "1"))
            Assert.Equal(1, db.RepDatas.Find(db.RepFields, tableName, "1"))
            Assert.Equal("34", db.RepDatas("1").DataValues("F_2_1_N_5").DataValue)
            Assert.Equal("Apple", db.RepDatas("1").DataValues("F_1_1_T_20").DataValue)

            ' DeleteAtNo removes the row by its number, which leaves the table empty.
            Assert.Equal(1, db.RepDatas.DeleteAtNo(1, tableName))
            Assert.Equal(0, db.RepDatas.FindCount(tableName))

            ' A negative number keeps its sign.
            File.WriteAllText(csv, "Name,Qty" & vbCrLf & "Pear,-5" & vbCrLf)
            ' The second import's row number is read back from atNo rather than assumed.
            Assert.Equal(1, db.RepDatas.GetFileInport(db.RepFields, tableName, 1, "101", csv, db.SysLogs, 8, "b.dnt", atNo))
            Assert.Equal(1, db.RepDatas.Find(db.RepFields, tableName, CStr(atNo)))
            Assert.Equal("-5", db.RepDatas(CStr(atNo)).DataValues("F_2_1_N_5").DataValue)

            ' A quote left open fails the read.
            File.WriteAllText(csv, "Name,Qty" & vbCrLf & """Pear,5" & vbCrLf)
            Dim headers As clsCsvDatas = Nothing, rows As clsCsvDatas = Nothing
            ' GetCsvFileData returns -1 for a quote left open; headers and rows are only output
            ' arguments.
            Assert.Equal(-1L, New clsCsvDatas().GetCsvFileData(csv, headers, rows))
        End Using
    End Sub

    <Fact>
    Public Sub UploadLogIsWrittenAndFoundByDatePartsAndRange()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            Dim up As clsRepUpLoad = db.RepUpLoads.Add("1")
            ' The upload time 10:30 on 15 Jan 2024 is used below by both the date-part search and
            ' the date-range search.
            up.RepID = "101" : up.RepName = "Daily" : up.userid = "0001" : up.username = "Sato" : up.UpLoadDate = #1/15/2024 10:30:00 AM#
            up.DntFileName = "a.dnt" : up.CSVFileName = "a.csv" : up.ImgFileName = "a.jpg" : up.Comments = ""
            Assert.Equal(1, db.RepUpLoads.Update(""))
            ' After the first upload record, GetMaxRepID returns 1.
            Assert.Equal(1L, db.RepUpLoads.GetMaxRepID())
            Assert.Equal(1, db.RepUpLoads.Find("1"))
            db.RepUpLoads("1").XAxis = 5
            Assert.Equal(1, db.RepUpLoads.Update("1"))

            ' The year, month and day are passed as separate text parts; "1" and "15" match the
            ' stored date without leading zeros.
            Assert.Equal(1, db.RepUpLoads.Find("", "101", "2024", "1", "15"))
            Assert.Equal(5L, db.RepUpLoads("1").XAxis)
            Assert.Equal(#1/15/2024 10:30:00 AM#, db.RepUpLoads("1").UpLoadDate)
            ' The range 15 to 16 Jan takes in the 10:30 upload, but 16 to 17 Jan and month 2 do
            ' not.
            Assert.Equal(1, db.RepUpLoads.Find("", "", "", "", "", "2024/01/15", "2024/01/16"))
            Assert.Equal(0, db.RepUpLoads.Find("", "", "", "", "", "2024/01/16", "2024/01/17"))
            Assert.Equal(0, db.RepUpLoads.Find("", "", "2024", "2"))

            ' An imported line updates its record and keeps the columns it does not hold.
            File.WriteAllText(tmp.File("up.csv"), "1,x" & vbCrLf)
            ' The one line "1,x" updates record 1. Name and .dnt file, which the line does not
            ' hold, stay as stored.
            Assert.Equal(1, db.RepUpLoads.GetFileInport(tmp.File("up.csv")))
            Assert.Equal(1, db.RepUpLoads.Find("1"))
            Assert.Equal("Sato", db.RepUpLoads("1").username)
            Assert.Equal("a.dnt", db.RepUpLoads("1").DntFileName)
        End Using
    End Sub

    <Fact>
    Public Sub SystemLogIsAddedAndFound()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            ' Two log entries of different types are added, both stamped with the current time.
            db.SysLogs.AddLog(enmSysLogType.sysinfo, 0, "", "DB登録DNT=a.dnt")
            db.SysLogs.AddLog(enmSysLogType.acs_Delete, 0, "", "deleted")
            Dim today As String = Format(Now, "yyyy/MM/dd")
            ' Year, month and day parts plus a range from today to tomorrow match both entries.
            Assert.Equal(2, db.SysLogs.Find("", "", "", "", "", CStr(Now.Year), CStr(Now.Month), CStr(Now.Day), today, Format(Now.AddDays(1), "yyyy/MM/dd"), ""))
            ' The type filter is the enum's integer value given as text, so only the delete entry
            ' matches.
            Assert.Equal(1, db.SysLogs.Find("", "", CStr(CInt(enmSysLogType.acs_Delete))))
            ' After Find, the log collection is indexed by position, starting at 1.
            Dim log As clsSysLog = db.SysLogs(1)
            Assert.Equal("deleted", log.Comments)
            Assert.Equal("DB", log.TypeName)
            Assert.Equal(Now.Date, log.eventtime.Date)
        End Using
    End Sub

    <Fact>
    Public Sub CsvOutputDefinitionsAreWrittenFoundAndDeleted()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            Dim list As clsCsvList = db.CsvLists.Add("1")
            list.CsvCode = "C01" : list.CsvTitle = "Orders" : list.CsvFileName = "orders.csv"
            Assert.Equal(1, db.CsvLists.Update(""))
            Assert.Equal(1, db.CsvLists.Find("", "C01"))
            ' CsvAtID is read after the write and reload; the CSV field and the mappings below
            ' link to it.
            Dim csvAtID As Long = db.CsvLists(1).CsvAtID
            Assert.Equal("Orders", db.CsvLists(1).CsvTitle)

            Dim field As clsCsvField = db.CsvFields.Add("1")
            field.CsvAtID = csvAtID : field.FIndexNo = 1 : field.FieldName = "Name" : field.ColHeader = "Name"
            Assert.Equal(1, db.CsvFields.Update(""))
            Assert.Equal(1, db.CsvFields.Find("", CStr(csvAtID)))
            Assert.Equal("Name", db.CsvFields(1).FieldName)

            For Each repAtID As Integer In {1, 2}
                Dim map As clsRepToCsvData = db.RepToCsvDatas.Add(CStr(repAtID))
                ' The same field F_1_1_T_20 is mapped for templates 1 and 2, both linked to this
                ' CSV definition, in both RepToCsvDatas and RepFields.
                map.RepAtID = repAtID : map.FIndexNo = 11 : map.FieldName = "F_1_1_T_20" : map.LinkTableID = csvAtID
                Dim f As clsRepField = db.RepFields.Add(CStr(repAtID))
                f.RepAtID = repAtID : f.FIndexNo = 11 : f.FieldName = "F_1_1_T_20" : f.LinkTableID = csvAtID
            Next
            Assert.Equal(2, db.RepToCsvDatas.Update(""))
            Assert.Equal(2, db.RepFields.Update(""))
            Assert.Equal(2, db.RepToCsvDatas.Find("", "", "", "", CStr(csvAtID), False))
            ' Distinct RepAtID values among the mappings with this LinkTableID are 1 and 2, so the
            ' count is 2 and the second value is "2".
            Assert.Equal(2, db.RepToCsvDataDists.Find("RepAtID", "LinkTableID", CStr(csvAtID), enmDBDataType.enmLong))
            Assert.Equal("2", db.RepToCsvDataDists(2).DistinctData)
            ' Both linked field rows share one field name, so only one distinct name is found.
            Assert.Equal(1, db.RepFieldDestincts.Find("FieldName", " LinkTableID = " & csvAtID))

            ' DeleteData by the CSV ID removes both mapping rows, then the definition itself.
            Assert.Equal(2, db.RepToCsvDatas.DeleteData(CStr(csvAtID)))
            Assert.Equal(1, db.CsvLists.DeleteData(CStr(csvAtID)))
            Assert.Equal(0, db.RepToCsvDatas.Find("", "", "", "", CStr(csvAtID), False))
            Assert.Equal(0, db.CsvLists.Find())
        End Using
    End Sub

    <Fact>
    Public Sub TemplatePackDefinitionAndFieldFilesAreImported()
        Using tmp As New TempFolder
            Dim db As clsZalviNixDB = NewDb(tmp)
            Dim tableFile As String = tmp.File("table.csv")
            Dim fieldFile As String = tmp.File("fields.csv")
            ' One template row with code 205, name Visit and table name tbl_Old, with 7 in a later
            ' column.
            File.WriteAllText(tableFile, "RepID,Code,Name" & vbCrLf & "205,205,Visit,tbl_Old,\visit.Lorralor,,,,4,0,0,0,,,,,,7,0," & vbCrLf)
            Dim lines As New List(Of String) From {"Rep,No,Name,Type,Col,Header"}
            For i As Integer = 1 To FixedFields.Length
                ' Each fixed field becomes a line like "7,1,AtNo,0,0,AtNo", and field 11 follows,
                ' all under 7.
                lines.Add("7," & i & "," & FixedFields(i - 1).Replace(":", ",") & ",0," & FixedFields(i - 1).Split(":"c)(0))
            Next
            lines.Add("7,11,F_1_1_T_20,4,20,Visitor")
            File.WriteAllLines(fieldFile, lines)

            Assert.Equal(1, db.InportTableFile(tableFile, fieldFile, tmp.Path, db, tmp.Path))
            Assert.Equal(1, db.RepLists.Find("", "205"))
            Dim rep As clsRepList = db.RepLists(1)
            Assert.Equal("Visit", rep.ReportName)
            ' The import gives the template the new ID 1 and a new table tbl_RepData_1, not
            ' tbl_Old.
            Assert.Equal("tbl_RepData_1", rep.RepTableName)
            Assert.True(File.Exists(tmp.File("tbl_RepData_1.mdb")))
            ' The 11 fields listed under 7 in the field file are now stored under the new ID 1.
            Assert.Equal(11, db.RepFields.Find("", CStr(rep.RepAtID)))
        End Using
    End Sub

End Class
