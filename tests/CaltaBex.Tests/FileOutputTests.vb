Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports CaltaBex
Imports Xunit

''' <summary>
''' The file-output jobs: output definitions in the data manager (frmCsvAttend), the mapping of template fields to
''' their columns (frmCsvRepAttend, frmCsvField) and the data merge into one CSV file (frmDataAttendToCsv).
''' </summary>
Public Class FileOutputTests

    ''' <summary>
    ''' Shift_JIS is used to write every sample and import file and to read every exported file, so
    ''' the Japanese headers compare as text on both sides.
    ''' </summary>
    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>Opens the data manager from the main window on its output-definition tab; steps run in it, then it closes.</summary>
    Private Shared Sub InManager(ByVal session As ProgramSession, ByVal steps As Action(Of frmDntManager))
        ' session.Click clicks the menu item and passes the window it opens to the callback, so
        ' the steps run while the manager is still modal.
        session.Click(session.Main.mnuViewManager,
                      Sub(f As Form)
                          Dim m As frmDntManager = CType(f, frmDntManager)
                          ' The Finally closes the manager even when an assertion in the steps
                          ' fails, so a failed test does not leave a modal window that blocks the
                          ' rest of the session.
                          Try
                              m.TabControl1.SelectedIndex = 1
                              m.TabControl3.SelectedIndex = 2
                              steps(m)
                          Finally
                              m.Close()
                          End Try
                      End Sub)
    End Sub

    ''' <summary>
    ''' A template as the template screen saves it (RepID = RepCode, its default visible fixed fields), with user
    ''' fields "name:type:header", all marked for file output; the last one holds the page-group number. Returns its RepAtID.
    ''' </summary>
    Private Shared Function NewTemplate(ByVal code As String, ByVal name As String, ByVal ParamArray userFields As String()) As Long
        Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
        ' The new ID is one past the current maximum, so calls made in sequence get increasing
        ' IDs, for example Daily before Weekly.
        Dim repAtID As Long = db.RepLists.GetMaxRepID() + 1
        ' The collection is emptied first, so Update writes only this one template, and the assert
        ' expects a count of exactly one.
        db.RepLists.DeleteAllCollection()
        Dim rep As DalvaTec.clsRepList = db.RepLists.Add(CStr(repAtID))
        ' The table name must be "tbl_RepData_" plus the ID, because NewRecord rebuilds the same
        ' name to import into.
        rep.RepAtID = repAtID : rep.RepTableName = "tbl_RepData_" & repAtID : rep.RepID = code : rep.RepCode = code : rep.ReportName = name
        Assert.Equal(1, db.RepLists.Update(""))
        ' In these ten fixed entries the third part is the visible flag, not a header. User fields
        ' therefore start at FIndexNo 11, and Map relies on that numbering.
        Dim fields As New List(Of String) From {"AtNo:0:1", "EventTime:3:0", "AddTime:3:1", "UserID:4:1", "RepATID:1:1", "RepID:4:1", "Sended:5:0", "DntFileName:4:0", "UploadLogID:1:1", "Renewal:3:0"}
        fields.AddRange(userFields)
        db.RepFields.DeleteAllCollection()
        For i As Integer = 1 To fields.Count
            Dim part As String() = fields(i - 1).Split(":"c)
            Dim f As DalvaTec.clsRepField = db.RepFields.Add(CStr(i))
            f.RepAtID = repAtID : f.FIndexNo = i : f.FieldName = part(0) : f.DataType = CType(CInt(part(1)), DalvaTec.modVeldeBexEnum.enmDBDataType)
            ' User fields (i > 10) take their header from the third part and are always visible
            ' and summed. Fixed fields use their name as the header and their flag for visibility.
            ' LinkRecNo 1 marks only the last field as the page group. With two user fields that
            ' is field 12, F_2.
            f.ColHeader = If(i > 10, part(2), part(0)) : f.ViewField = If(i > 10 OrElse part(2) = "1", 1, 0) : f.LinkRecNo = If(i = fields.Count, 1, 0) : f.SumData = If(i > 10, 1, 0)
        Next
        Assert.Equal(fields.Count, db.RepFields.Update(""))
        ' Find reloads this template's fields from the database into db.RepFields.
        ' CreatRepDataTable then builds the data table from exactly those fields.
        Assert.Equal(fields.Count, db.RepFields.Find("", CStr(repAtID)))
        Assert.Equal(1, db.CreatRepDataTable(rep.RepTableName, db.RepFields))
        Return repAtID
    End Function

    ''' <summary>An output definition with its columns (headers), each one output; returns its CsvAtID.</summary>
    Private Shared Function NewDefinition(ByVal code As String, ByVal ParamArray headers As String()) As Long
        Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
        ' The collection is emptied and keyed by the code, so Update stores only this definition.
        ' The CsvAtID the database gives it is then read back through Find.
        db.CsvLists.DeleteAllCollection()
        Dim list As DalvaTec.clsCsvList = db.CsvLists.Add(code)
        list.CsvCode = code : list.CsvTitle = "Orders" : list.CsvFileName = code & ".CSV"
        Assert.Equal(1, db.CsvLists.Update(""))
        Assert.Equal(1, db.CsvLists.Find("", code))
        Dim csvAtID As Long = db.CsvLists(1).CsvAtID
        db.CsvFields.DeleteAllCollection()
        For i As Integer = 1 To headers.Length
            Dim f As DalvaTec.clsCsvField = db.CsvFields.Add(CStr(i))
            ' Field names follow the "CSV_" plus column number pattern that reading a sample
            ' produces. Every column is text, marked for output and numbered from 1.
            f.CsvAtID = csvAtID : f.FIndexNo = i : f.FieldName = "CSV_" & i : f.ColNum = i : f.ColHeader = headers(i - 1) : f.DataType = DalvaTec.modVeldeBexEnum.enmDBDataType.enmText : f.SumData = 1
        Next
        Assert.Equal(headers.Length, db.CsvFields.Update())
        Return csvAtID
    End Function

    ''' <summary>A converted record of a template, imported from CallaVia's CSV (header and one row) with a pen file.</summary>
    Private Shared Sub NewRecord(ByVal session As ProgramSession, ByVal repAtID As Long, ByVal code As String, ByVal header As String, ByVal values As String)
        Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
        Dim table As String = "tbl_RepData_" & repAtID
        ' The import file name carries today's date in yyyyMMdd form and the template code. Each
        ' call writes its own temporary copy.
        Dim csv As String = session.Tmp.File(Format(Today, "yyyyMMdd") & "_1_sato_" & code & "_1.csv")
        File.WriteAllText(csv, header & vbCrLf & values & vbCrLf, SJis)
        ' Loading the 12 fields (ten fixed, two user) into db.RepFields is a precondition, because
        ' GetFileInport takes that collection as the field list for the row.
        Assert.Equal(12, db.RepFields.Find("", CStr(repAtID)))
        Dim atNo As Long
        ' The pen file name joins the code and the values, for example "101Apple,7.dnt", so each
        ' record gets a distinct file. The assert expects exactly one imported record.
        Assert.Equal(1, db.RepDatas.GetFileInport(db.RepFields, table, repAtID, code, csv, db.SysLogs, 1, PenFiles.Dnt(session.Tmp.File(code & values & ".dnt"), {100.0F, 100.0F}), atNo))
    End Sub

    ''' <summary>Maps a template field to an output column (the part order 1).</summary>
    Private Shared Sub Map(ByVal repAtID As Long, ByVal field As String, ByVal csvAtID As Long, ByVal column As Integer)
        Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
        ' The collection is cleared on each call, so Update saves only the new mapping and earlier
        ' mappings stay in the database.
        db.RepToCsvDatas.DeleteAllCollection()
        Dim map As DalvaTec.clsRepToCsvData = db.RepToCsvDatas.Add("1")
        ' FIndexNo comes from the field name: "F_2" gives Substring(2) = "2", and 2 + 10 = 12,
        ' matching NewTemplate's numbering after the ten fixed fields. LinkFieldNo is the output
        ' column and LinkOrderNo 1 is the first part of that column.
        map.RepAtID = repAtID : map.FIndexNo = CInt(field.Substring(2)) + 10 : map.FieldName = field : map.LinkTableID = csvAtID : map.LinkFieldNo = column : map.LinkOrderNo = 1
        Assert.Equal(1, db.RepToCsvDatas.Update(""))
    End Sub

    ''' <summary>A click (or double click) on the focused row of a list, as the mouse gives it.</summary>
    Private Shared Sub ClickRow(ByVal list As ListView, ByVal row As Integer, Optional ByVal twice As Boolean = False)
        ' The row is focused and selected before the event, because the form's handler works on
        ' the row the mouse would have left focused.
        list.Items(row).Focused = True
        list.Items(row).Selected = True
        Dim onClick As String = If(twice, "OnMouseDoubleClick", "OnMouseClick")
        ' OnMouseClick and OnMouseDoubleClick are protected on Control, so reflection raises them
        ' as a real click would. The click count is 2 for a double click, and 5,5 is simply a
        ' point inside the list.
        GetType(Control).GetMethod(onClick, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {New MouseEventArgs(MouseButtons.Left, If(twice, 2, 1), 5, 5, 0)})
    End Sub

    ''' <summary>Selects rows of a grid as a mouse drag over them does.</summary>
    Private Shared Sub SelectRows(ByVal spread As FarPoint.Win.Spread.FpSpread, ByVal first As Integer, ByVal last As Integer)
        ' The spread's first child control is the DataGridView that holds the cells. Selection is
        ' cleared first so that only rows first to last (inclusive) end up selected.
        Dim grid As DataGridView = CType(spread.Controls(0), DataGridView)
        grid.ClearSelection()
        For r As Integer = first To last
            grid(1, r).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub NewDefinitionReadsSampleCsvSavesFlagsAndOpensForEdit()
        Using session As New ProgramSession
            session.Start()
            Dim sample As String = session.Tmp.File("orders.CSV")
            ' The sample has three columns, so reading it yields three field rows, with the header
            ' names as column headers.
            File.WriteAllText(sample, "Name,Qty,Date" & vbCrLf & "Apple,1,2024/01/15" & vbCrLf, SJis)
            InManager(session,
                Sub(m)
                    session.Click(m.tlsCsvAdd,
                        Sub(f As Form)
                            Dim a As frmCsvAttend = CType(f, frmCsvAttend)
                            ' Choose answers the file dialog that cmdLoadCsv opens with the
                            ' sample's path.
                            session.Click(a.cmdLoadCsv, ProgramSession.Choose(sample))
                            Assert.Equal(3, a.fpList_Sheet1.RowCount)
                            Assert.Equal({"CSV_1", "Name"}, {a.fpList_Sheet1.GetValue(0, 1), a.fpList_Sheet1.GetValue(0, 4)})
                            Assert.Equal("4:(T)文字型", a.fpList_Sheet1.GetValue(2, 2))
                            ' Reading a sample also copies it into the Csv_Form folder under the
                            ' program's form folder.
                            Assert.True(File.Exists(Path.Combine(session.AppPath, "LORRALOR_Form", "Csv_Form", "orders.CSV")))
                            ' The title defaults to the sample's file name without its extension.
                            Assert.Equal("orders", a.txtCsvTitle.Text)
                            a.txtCsvCode.Text = "C01"
                            session.Click(a.cmdAllCheck)
                            ' After every row is marked, Qty (row 1) is unmarked through column 5,
                            ' so the later toggle can be checked per row.
                            a.fpList_Sheet1.SetValue(1, 5, 0)
                            session.Click(a.cmdApply, ProgramSession.Press(DialogResult.OK))
                        End Sub)
                    Assert.Equal(1, m.lstCsv.Items.Count)
                    ' Subitems 1 to 3 of the list row show the code, the title and the file name.
                    Assert.Equal({"C01", "orders", "orders.CSV"}, {m.lstCsv.Items(0).SubItems(1).Text, m.lstCsv.Items(0).SubItems(2).Text, m.lstCsv.Items(0).SubItems(3).Text})
                    ' tlsCsvUpDate edits the focused row, so focus is set before the click.
                    m.lstCsv.Items(0).Focused = True
                    ' Edit: the saved fields come back; toggling the flags and saving keeps them 1/0.
                    session.Click(m.tlsCsvUpDate,
                        Sub(f As Form)
                            Dim a As frmCsvAttend = CType(f, frmCsvAttend)
                            Assert.Equal("C01", a.txtCsvCode.Text)
                            Assert.True(Directory.Exists(a.lblBaseFolder.Text), a.lblBaseFolder.Text)
                            Assert.Equal(3, a.fpList_Sheet1.RowCount)
                            Assert.Equal("Qty", a.fpList_Sheet1.GetValue(1, 4))
                            ' cmdSelectChange inverts the marks: Qty goes from 0 to 1 and Name and
                            ' Date from 1 to 0.
                            session.Click(a.cmdSelectChange)
                            session.Click(a.cmdApply, ProgramSession.Press(DialogResult.OK))
                        End Sub)
                End Sub)
            ' A "1" in the fifth Find argument counts the marked fields. After the inversion only
            ' Qty qualifies, giving 1.
            Assert.Equal(1, modCommonRef.gobjRMData.CsvFields.Find("", "", "", "", "1"))
            Assert.Equal("Qty", modCommonRef.gobjRMData.CsvFields(1).ColHeader)

            ' A shorter sample read again on edit leaves no stored field beyond it.
            File.WriteAllText(sample, "Name,Qty" & vbCrLf & "Apple,1" & vbCrLf, SJis)
            InManager(session,
                Sub(m)
                    m.lstCsv.Items(0).Focused = True
                    session.Click(m.tlsCsvUpDate,
                        Sub(f As Form)
                            Dim a As frmCsvAttend = CType(f, frmCsvAttend)
                            session.Click(a.cmdLoadCsv, ProgramSession.Choose(sample))
                            session.Click(a.cmdApply, ProgramSession.Press(DialogResult.OK))
                        End Sub)
                End Sub)
            ' Definition 1 now has exactly the two fields of the shorter sample, so the stored
            ' third field was removed when the edit was saved.
            Assert.Equal(2, modCommonRef.gobjRMData.CsvFields.Find("", "1"))
        End Using
    End Sub

    <Fact>
    Public Sub ManagerExportsAndDeletesDefinitionsAndOpensTheMerge()
        Using session As New ProgramSession
            session.Start()
            For Each code As String In {"C01", "C02"}
                Dim list As DalvaTec.clsCsvList = modCommonRef.gobjRMData.CsvLists.Add(code)
                ' C01's title contains a comma, so the export has to quote that cell.
                list.CsvCode = code : list.CsvTitle = "Title " & code & If(code = "C01", ", daily", "") : list.CsvFileName = code & ".CSV"
            Next
            ' Both definitions are written in one Update call, which reports 2.
            Assert.Equal(2, modCommonRef.gobjRMData.CsvLists.Update(""))
            Dim exported As String = session.Tmp.File("list.csv")
            InManager(session,
                Sub(m)
                    Assert.Equal(2, m.lstCsv.Items.Count)
                    ' Choose supplies the export path and Press closes the completion message. The
                    ' export runs before the delete, so both rows are written.
                    session.Click(m.tlsCsvExport, ProgramSession.Choose(exported), ProgramSession.Press(DialogResult.OK))
                    m.lstCsv.Items(0).Focused = True
                    ' The first Press confirms the delete of the focused row (C01) and the second
                    ' closes the notice that follows.
                    session.Click(m.tlsCsvDelete, ProgramSession.Press(DialogResult.Yes), ProgramSession.Press(DialogResult.OK))
                    Assert.Equal(1, m.lstCsv.Items.Count)
                    ' The data merge opens from the manager, with the remaining definition to choose.
                    m.TabControl1.SelectedIndex = 0
                    session.Click(m.tlsDataConvine,
                        Sub(f As Form)
                            ' The merge's list starts with a prompt entry, followed by one
                            ' "code:title" entry for each stored definition. Only C02 is left.
                            Assert.Equal({"テンプレートを選択して下さい。", "C02:Title C02"}, CType(f, frmDataAttendToCsv).cboCsvTitle.Items.Cast(Of String)())
                            f.Close()
                        End Sub)
                    ' Closing the merge returns to the manager, which is still shown.
                    Assert.True(m.Visible)
                End Sub)
            Dim lines As String() = File.ReadAllLines(exported, SJis)
            ' The export has a header line plus one line per definition: 1 + 2 = 3.
            Assert.Equal(3, lines.Length)
            Assert.StartsWith("ID,コード,タイトル,ファイル名,更新日時", lines(0))
            ' A comma in a cell is quoted, so the columns after it stay in place.
            Assert.StartsWith("1,C01,""Title C01, daily"",C01.CSV,", lines(1))
            ' Find with no filter counts the stored definitions, which shows the delete reached
            ' the database.
            Assert.Equal(1, modCommonRef.gobjRMData.CsvLists.Find())
        End Using
    End Sub

    <Fact>
    Public Sub TemplateFieldsAreMappedToOutputColumnsAndSaved()
        Using session As New ProgramSession
            session.Start()
            ' Daily's F_2 header "Group" matches column 3 of the definition, but Weekly's
            ' "GroupNo" matches nothing. Weekly's group field can therefore only be mapped by
            ' hand.
            Dim daily As Long = NewTemplate("101", "Daily", "F_1:4:Name", "F_2:1:Group")
            Dim weekly As Long = NewTemplate("102", "Weekly", "F_1:1:Qty", "F_2:1:GroupNo")
            Dim csvAtID As Long = NewDefinition("C01", "Name", "Qty", "Group")
            InManager(session,
                Sub(m)
                    m.lstCsv.Items(0).Focused = True
                    session.Click(m.tlsCsvAttend,
                        Sub(f As Form)
                            Dim r As frmCsvRepAttend = CType(f, frmCsvRepAttend)
                            ' mapped joins columns 4 to 6 of a field row, which hold the part
                            ' order, the column number and the column header, for example
                            ' "1,3,Group".
                            Dim mapped = Function(row As Integer) String.Join(",", Enumerable.Range(4, 3).Select(Function(c) CStr(r.fpList_Sheet1.GetValue(row, c))))
                            Assert.Equal(3, r.fpCSV_Sheet1.RowCount)
                            r.cboRepCode.SelectedItem = "101:Daily"
                            session.Click(r.cmdAttendRep, ProgramSession.Press(DialogResult.OK))
                            r.cboRepCode.SelectedItem = "102:Weekly"
                            session.Click(r.cmdAttendRep, ProgramSession.Press(DialogResult.OK))
                            ' Attaching both templates lists their two user fields each, 2 + 2 = 4
                            ' rows, in the order Daily F_1, Daily F_2, Weekly F_1, Weekly F_2.
                            Assert.Equal(4, r.fpList_Sheet1.RowCount)
                            ' Weekly's group number (row 3) to column 3 "Group" through the column picker.
                            SelectRows(r.fpList, 3, 3)
                            session.Click(r.cmnuOutputSet,
                                Sub(c As Form)
                                    CType(c, frmCsvField).cboCsv.SelectedItem = "3:Group"
                                    CType(c, frmCsvField).OK_Button.PerformClick()
                                End Sub)
                            Assert.Equal("1,3,Group", mapped(3))
                            ' The header match maps Name, Qty and Daily's Group (as the next part of column 3).
                            session.Click(r.cmnuGetField, ProgramSession.Press(DialogResult.Yes))
                            Assert.Equal("1,1,Name", mapped(0))
                            Assert.Equal("1,2,Qty", mapped(2))
                            Assert.Equal("2,3,Group", mapped(1))
                            ' Row 3 is selected again because the reset acts on the grid's
                            ' selected rows.
                            SelectRows(r.fpList, 3, 3)
                            session.Click(r.cmnuOutputReset)
                            Assert.Equal(",,", mapped(3))
                            ' Column 3 lost its mark with the reset: only it shows as unset.
                            r.cboCsvList.SelectedIndex = 1
                            session.Click(r.cmdReLoad)
                            ' A row height of 0 hides a row. After the reload with list choice 1,
                            ' rows 1 and 2 are hidden and only row 3 keeps a visible height of 20.
                            Assert.Equal({0.0F, 0.0F, 20.0F}, Enumerable.Range(0, 3).Select(Function(i) r.fpCSV_Sheet1.Rows(i).Height))
                            session.Click(r.cmdApply, ProgramSession.Press(DialogResult.OK))
                        End Sub)
                    ' Opened again, the saved mapping is shown and the templates are fixed.
                    session.Click(m.tlsCsvAttend,
                        Sub(f As Form)
                            Dim r As frmCsvRepAttend = CType(f, frmCsvRepAttend)
                            Assert.Equal({"101:Daily", "101:Daily", "102:Weekly", "102:Weekly"}, Enumerable.Range(0, 4).Select(Function(i) CStr(r.fpList_Sheet1.GetValue(i, 1))))
                            Assert.Equal({"2", "Group"}, {CStr(r.fpList_Sheet1.GetValue(1, 4)), CStr(r.fpList_Sheet1.GetValue(1, 6))})
                            ' Once a mapping is saved the attach button is disabled, so the set of
                            ' templates cannot change.
                            Assert.False(r.cmdAttendRep.Enabled)
                            f.Close()
                        End Sub)
                End Sub)
            Dim maps As DalvaTec.clsRepToCsvDatas = modCommonRef.gobjRMData.RepToCsvDatas
            ' Three mappings are saved: Daily F_1 to column 1, Daily F_2 to column 3 part 2, and
            ' Weekly F_1 to column 2. Weekly F_2 has none after the reset.
            Assert.Equal(3, maps.Find("", "", "", "", CStr(csvAtID), False))
            ' The strings are sorted before comparison because the order the database returns them
            ' in is not part of the check.
            Assert.Equal({daily & ":F_1:1:1", daily & ":F_2:3:2", weekly & ":F_1:2:1"}, maps.Cast(Of DalvaTec.clsRepToCsvData)().Select(Function(x) x.RepAtID & ":" & x.FieldName & ":" & x.LinkFieldNo & ":" & x.LinkOrderNo).OrderBy(Function(x) x))
        End Using
    End Sub

    <Fact>
    Public Sub RecordsOfTwoTemplatesAreMergedAndExportedFromTheMainWindow()
        Using session As New ProgramSession
            session.Start()
            ' In both templates F_2 is the last field and so carries the page-group number that
            ' the merge groups records by.
            Dim daily As Long = NewTemplate("101", "Daily", "F_1:4:Name", "F_2:1:Group")
            Dim weekly As Long = NewTemplate("102", "Weekly", "F_1:1:Qty", "F_2:1:Group")
            ' Daily gets records 1 (Apple, group 7) and 2 (Pear, group 8), and Weekly gets record
            ' 1 (Qty 12, group 7).
            NewRecord(session, daily, "101", "Name,Group", "Apple,7")
            NewRecord(session, daily, "101", "Name,Group", "Pear,8")
            NewRecord(session, weekly, "102", "Qty,Group", "12,7")
            Dim csvAtID As Long = NewDefinition("C01", "Name", "Qty", "Group")
            ' The mappings are written directly: Name from Daily, Qty from Weekly, Group from
            ' Daily. Weekly's F_2 stays unmapped.
            Map(daily, "F_1", csvAtID, 1)
            Map(weekly, "F_1", csvAtID, 2)
            Map(daily, "F_2", csvAtID, 3)
            Dim exported As String = session.Tmp.File("merged.csv")
            session.Click(session.Main.mnuViewMix,
                Sub(f As Form)
                    Dim d As frmDataAttendToCsv = CType(f, frmDataAttendToCsv)
                    Try
                        ' Index 1 skips the prompt entry at index 0 and picks the definition.
                        d.cboCsvTitle.SelectedIndex = 1
                        ' cmdSetRepField builds one tab for each mapped template and one grid
                        ' column for each definition header.
                        session.Click(d.cmdSetRepField)
                        Assert.Equal({"101:Daily", "102:Weekly"}, d.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
                        Assert.Equal({"Name", "Qty", "Group"}, Enumerable.Range(0, 3).Select(Function(c) d.fpData_Sheet1.Columns(c).Label))
                        Dim dailyList As ListView = CType(d.TabControl1.TabPages(0).Controls(0), ListView)
                        Assert.Equal({"1", "2"}, dailyList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                        ' One by one: Daily's second record.
                        ClickRow(dailyList, 1)
                        session.Click(d.cmdSelectData)
                        ' The first merge row is sequence 1 for Daily's record 2.
                        Assert.Equal("1,101,Daily,2,sato", String.Join(",", d.lstMix.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(5).Select(Function(i) i.Text)))
                        session.Click(d.cmdClear)
                        Assert.Equal(0, d.lstMix.Items.Count)
                        ' By page group 7: Daily 1 and Weekly 1 replace the choice.
                        Assert.Equal({"7,1,1", "8,2,"}, d.lstRecordNos.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "," & i.SubItems(2).Text & "," & If(i.SubItems.Count > 3, i.SubItems(3).Text, "")))
                        ClickRow(d.lstRecordNos, 0)
                        ' Yes agrees to replace the current choice with the group's records.
                        session.Click(d.cmdSelectDataRecNo, ProgramSession.Press(DialogResult.Yes))
                        Assert.Equal({"101:1", "102:1"}, d.lstMix.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & ":" & i.SubItems(3).Text))
                        session.Click(d.cmdMix)
                        ' The merged column reads Apple from Daily F_1, 12 from Weekly F_1 and 7
                        ' from Daily F_2.
                        Assert.Equal({"Apple", "12", "7"}, Enumerable.Range(0, 3).Select(Function(r) CStr(d.FpCsvData_Sheet1.GetValue(r, 0))))
                        session.Click(d.tlsCsvExport, ProgramSession.Choose(exported), ProgramSession.Press(DialogResult.OK))
                        ' Page group 8 has no Weekly record: its Daily record alone is picked, merged and exported.
                        ClickRow(d.lstRecordNos, 1)
                        session.Click(d.cmdSelectDataRecNo, ProgramSession.Press(DialogResult.Yes))
                        Assert.Equal({"101:2"}, d.lstMix.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & ":" & i.SubItems(3).Text))
                        session.Click(d.cmdMix)
                        ' The second export goes to a different file, so the first one stays
                        ' available for the check at the end.
                        session.Click(d.tlsCsvExport, ProgramSession.Choose(exported & "8"), ProgramSession.Press(DialogResult.OK))
                        ' A double click opens the record in the record editor.
                        Dim weeklyList As ListView = CType(d.TabControl1.TabPages(1).Controls(0), ListView)
                        ' Perform raises the double click and hands the record editor that opens
                        ' to the handler.
                        session.Perform(Sub() ClickRow(weeklyList, 0, True),
                            Sub(c As Form)
                                ' Editor row 0 holds the record number, and row 10, the eleventh
                                ' field, holds Weekly's F_1 value 12.
                                Assert.Equal({"1", "12"}, {CStr(CType(c, frmConvData).FpSpread1_Sheet1.GetValue(0, 0)), CStr(CType(c, frmConvData).FpSpread1_Sheet1.GetValue(10, 0))})
                                c.Close()
                            End Sub)
                        Assert.True(d.Visible)
                    Finally
                        ' The Finally closes the merge window even when an assertion fails.
                        d.Close()
                    End Try
                End Sub)
            ' Export lines end in a bare carriage return. The Pear file leaves Qty empty because
            ' group 8 has no Weekly record.
            Assert.Equal("Name,Qty,Group" & vbCr & "Apple,12,7" & vbCr, File.ReadAllText(exported, SJis))
            Assert.Equal("Name,Qty,Group" & vbCr & "Pear,,8" & vbCr, File.ReadAllText(exported & "8", SJis))
        End Using
    End Sub

End Class
