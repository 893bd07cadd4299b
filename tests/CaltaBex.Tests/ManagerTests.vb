Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports CaltaBex
Imports DalvaTec
Imports Xunit

''' <summary>
''' The data manager (main window > View > Manager) and the screens it opens.
''' </summary>
Public Class ManagerTests

    Private Shared Function Column(ByVal list As ListView, ByVal index As Integer) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(index).Text).ToArray()
    End Function

    <Fact>
    Public Sub ConvertedDataAreListedFoundFilteredAndSorted()
        Using session As New ProgramSession
            session.Start()
            ManagerData.AddTemplate(session, "2,10", "3,9")
            ManagerData.InManager(session, Sub(m)
                ' Picking the template lists its records, its key columns and their date range.
                m.cboDataTemplate.SelectedIndex = 1
                Assert.Equal({"1", "2"}, Column(m.lstData, 0))
                Assert.Equal(13, m.clstKeyColumn.Items.Count)
                Assert.Equal({"11:Name", "12:Qty"}, m.clstKeyColumn.CheckedItems.Cast(Of String))
                Assert.Equal(Today, m.dtpDataS.Value.Date)

                ' The simple search takes the date range, the filtered one the keyword over the checked columns.
                m.dtpDataS.Value = Today.AddDays(1) : m.dtpDataE.Value = Today.AddDays(2)
                m.cmdSimpleFind.PerformClick()
                Assert.Equal(0, m.lstData.Items.Count)
                m.dtpDataS.Value = Today : m.dtpDataE.Value = Today
                m.txtDataFindKeyWord.Text = "3"
                m.cmdFindData.PerformClick()
                Assert.Equal({"2"}, Column(m.lstData, 0))
                m.txtDataFindKeyWord.Text = ""
                m.cmdSimpleFind.PerformClick()
                Assert.Equal(2, m.lstData.Items.Count)

                ' Qty sorts as a number, Name as text.
                ManagerData.Raise(m.lstData, "OnColumnClick", New ColumnClickEventArgs(11))
                Assert.Equal({"9", "10"}, Column(m.lstData, 11))
                ManagerData.Raise(m.lstData, "OnColumnClick", New ColumnClickEventArgs(10))
                Assert.Equal({"2", "3"}, Column(m.lstData, 10))
            End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ConvertedDataListIsExportedAndRecordsDeleted()
        Using session As New ProgramSession
            session.Start()
            ManagerData.AddTemplate(session, "2,10", "3,9")
            ' The template's code differs from its ID, as the memo pack's do.
            With modCommonRef.gobjRMData.RepLists
                Assert.Equal(1, .Find("", "101"))
                .Item(1).RepCode = "1"
                Assert.Equal(1, .Update(""))
            End With
            ManagerData.InManager(session, Sub(m)
                m.cboDataTemplate.SelectedIndex = 1
                session.Click(m.tlsExportCsv, ProgramSession.Choose(session.Tmp.File("list.csv")), ManagerData.Says("出力しました"))
                Dim lines As String() = File.ReadAllLines(session.Tmp.File("list.csv"), System.Text.Encoding.GetEncoding("Shift_JIS"))
                Assert.Equal(3, lines.Length)
                Assert.StartsWith("AtNo,EventTime,AddTime,UserID,", lines(0))
                Assert.EndsWith(",Name,Qty,Sign,", lines(0))
                Assert.StartsWith("1,2024/01/15 00:00:00,", lines(1))

                ' The record's pen-file folder opens (in the desktop's file manager, when there is one).
                m.lstData.Items(0).Focused = True
                session.Click(m.cmnuFileBackupFolder)

                session.Click(m.tlsDataDelete, ProgramSession.Press(DialogResult.Yes), ManagerData.Says("削除しました"))
                Assert.Equal({"2"}, Column(m.lstData, 0))
            End Sub)
            Dim db As clsZalviNixDB = modCommonRef.gobjRMData
            Assert.Equal(1, db.RepDatas.FindCount("tbl_RepData_1", "", "", "", "", ""))
            db.SysLogs.Find("", "", "", "", "", "", "", "", "", "", "")
            Assert.Contains(db.SysLogs.Cast(Of clsSysLog), Function(l) l.Comments = "変換データ削除:AtNo=1::テーブル名=tbl_RepData_1")
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesAreListedPreviewedAndDeleted()
        Using session As New ProgramSession
            session.Start()
            ManagerData.AddTemplate(session, "2,1")
            ManagerData.InManager(session, Sub(m)
                m.TabControl1.SelectedIndex = 1
                ' Without a licensed program mode no template can be added or deleted.
                Assert.False(m.tlsTemplateAdd.Enabled)
                Assert.False(m.tlsTemplateDelete.Enabled)
                Assert.Equal({"101"}, Column(m.lstTemplate, 0))

                ' A click shows the template's detail and its TIFF at the 50 % shown in the tool bar, then at 100 %.
                m.lstTemplate.Items(0).Focused = True
                ManagerData.Raise(m.lstTemplate, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                Assert.Equal({"101", "Daily", "tbl_RepData_1", "\F.pdf"}, {m.lblRepCode.Text, m.lblRepName.Text, m.lblTableName.Text, m.lblPdf.Text})
                Assert.Equal(New Size(148, 105), m.picTemplate.Size)
                m.tlsTemplateViewRatio.SelectedItem = "100"
                Assert.Equal(New Size(297, 210), m.picTemplate.Size)

                ' The preview of a template whose PDF is gone says so.
                File.Delete(Path.Combine(session.AppPath, "LORRALOR_Form", "F.pdf"))
                session.Click(m.tlsTemplatePrint, ManagerData.Says("PDFファイルが存在しません"))
            End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub TemplateIsDefinedFromItsFormFileEditedAndDeleted()
        Using session As New ProgramSession
            ' Behind the licence gate: the program mode as the product stores it after a valid CD key.
            SaveSetting(session.AppName, "STD_SEC", "ProgramMode", "1")
            session.Start()
            Dim src As String = session.Tmp.File("src")
            Directory.CreateDirectory(src)
            PenFiles.Template(Path.Combine(src, "G.Lorralor"),
                New String() {"Name", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "10,10,60,40"},
                New String() {"Qty", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "100,10,150,40"})
            File.WriteAllText(Path.Combine(src, "G.pdf"), "%PDF-1.4")
            File.WriteAllText(Path.Combine(src, "G.tif"), "II*")
            Dim db As clsZalviNixDB = modCommonRef.gobjRMData
            ManagerData.InManager(session, Sub(m)
                m.TabControl1.SelectedIndex = 1
                session.Click(m.tlsTemplateAdd, ManagerData.Within(Of frmTableSet)(Sub(t)
                    ' The form file is copied with its PDF and TIFF, and its items become rows 11 and 12.
                    session.Click(t.cmdRef_Lorralor, ProgramSession.Choose(Path.Combine(src, "G.Lorralor")))
                    Assert.Equal({"\G.Lorralor", "\G.pdf", "\G.tif"}, {t.txtLorralor.Text, t.txtPdfFile.Text, t.txtTif.Text})
                    Assert.True(File.Exists(Path.Combine(session.AppPath, "LORRALOR_Form", "G.tif")))
                    ' A form file that is gone is asked for again, and the chosen file's copy is named.
                    t.txtLorralor.Text = "\Gone.Lorralor"
                    session.Click(t.Button1, ProgramSession.Choose(Path.Combine(src, "G.Lorralor")))
                    Assert.Equal("\G.Lorralor", t.txtLorralor.Text)
                    Assert.Equal(12, t.FpSpread1_Sheet1.RowCount)
                    Assert.Equal({"C_11", "Name", "10", "40"}, {1, 4, 9, 12}.Select(Function(c) CStr(t.FpSpread1_Sheet1.GetValue(10, c))))
                    ' Reading it again updates the same rows; a renamed header keeps the item name.
                    session.Click(t.Button1)
                    Assert.Equal(12, t.FpSpread1_Sheet1.RowCount)
                    t.FpSpread1_Sheet1.SetValue(10, 4, "品名")
                    session.Click(t.cmdRef_Pdf, ProgramSession.Choose(Path.Combine(session.AppPath, "LORRALOR_Form", "G.pdf")))
                    Assert.Equal("/G.pdf", t.txtPdfFile.Text)
                    ' Search on, shown and output off for the user rows.
                    t.cmdAllFind.PerformClick() : t.cmdAllCheck.PerformClick() : t.cmdAllOutput.PerformClick()
                    t.txtRepCode.Text = "201" : t.cboSize.SelectedIndex = 1 : t.optType1.Checked = True
                    session.Click(t.cmdApply, ManagerData.Says("登録しました"))
                    Assert.Equal(DialogResult.OK, t.DialogResult)
                End Sub))
                Assert.Equal({"201"}, Column(m.lstTemplate, 0))
                Assert.Equal(1, db.RepLists.Find("", "201", "", "", "", ""))
                Dim rep As clsRepList = db.RepLists(1)
                Assert.Equal({"G", "tbl_RepData_1", "/G.pdf", "\G.tif"}, {rep.ReportName, rep.RepTableName, rep.PDFFormatFileName, rep.TiffFormatFileName})
                Assert.True(File.Exists(Path.Combine(session.Tmp.File("db"), "tbl_RepData_1.mdb")))
                Assert.Equal(12, db.RepFields.Find("", "1", "", "", "", False))
                Assert.Equal({1, 0, 0}, {db.RepFields(11).FindKey, db.RepFields(11).ViewField, db.RepFields(11).SumData})
                Assert.Equal({"品名", "Name"}, {db.RepFields(11).ColHeader, db.RepFields(11).ItemName})

                ' Edit: the name and the shown columns change; a field renamed after unlocking gets its column in the table.
                m.lstTemplate.Items(0).Focused = True
                session.Click(m.tlsTemplateUpDate, ManagerData.Within(Of frmTableSet)(Sub(t)
                    Assert.Equal("G", t.txtRepName.Text)
                    Assert.False(t.Button1.Enabled)
                    t.txtRepName.Text = "Goods"
                    t.cmdAllCheck.PerformClick()
                    session.Perform(Sub() ManagerData.Raise(t.lblLockReset, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)), ProgramSession.Press(DialogResult.Yes))
                    t.FpSpread1_Sheet1.SetValue(11, 1, "C_20")
                    ' A fixed row does not move down among the user rows.
                    t.FpSpread1_Sheet1.SetActiveCell(9, 0)
                    t.ToolStripMenuItem2.PerformClick()
                    Assert.Equal("Renewal", CStr(t.FpSpread1_Sheet1.GetValue(9, 1)))
                    session.Click(t.cmdApply, ManagerData.Says("登録しました"))
                End Sub))
                Assert.Equal(1, db.RepLists.Find("", "201", "", "", "", ""))
                Assert.Equal("Goods", db.RepLists(1).ReportName)
                ' A page converted with it now fills C_20 too.
                Assert.Equal(12, db.RepFields.Find("", "1", "", "", "", False))
                Assert.Equal("C_20", db.RepFields(12).FieldName)
                Dim csv As String = session.Tmp.File("20240115_1_0001_1.CSV")
                File.WriteAllText(csv, "File,Name,Qty" & vbCrLf & "a.dnt,5,9" & vbCrLf)
                Assert.Equal(1, db.RepDatas.GetFileInport(db.RepFields, "tbl_RepData_1", 1, "201", csv, db.SysLogs, 1, "a.dnt", 0))
                Assert.Equal(1, db.RepDatas.Find(db.RepFields, "tbl_RepData_1", "", "201", "", "", False, 10, ""))
                Assert.Equal("9", db.RepDatas(1).DataValues("C_20").DataValue)

                ' Delete, after a second question for a template with records.
                m.lstTemplate.Items(0).Focused = True
                session.Click(m.tlsTemplateDelete, ProgramSession.Press(DialogResult.Yes), ManagerData.Says("変換データが1件存在します"), ManagerData.Says("削除しました"))
                Assert.Equal(0, m.lstTemplate.Items.Count)
            End Sub)
            Assert.Equal(0, db.RepFields.Find("", "1", "", "", "", False))
        End Using
    End Sub

    <Fact>
    Public Sub UsersAreAddedEditedFoundAndDeleted()
        Using session As New ProgramSession
            session.Start()
            ManagerData.InManager(session, Sub(m)
                m.TabControl1.SelectedIndex = 1
                m.TabControl3.SelectedIndex = 1
                Assert.True(m.tlsMasterUser.Visible)
                session.Click(m.tlsMasterUserAdd, ManagerData.Within(Of frmUserInfo)(Sub(u)
                    u._txtUser_0.Text = "0002"
                    session.Click(u.cmdCheckUserID, ManagerData.Says("新規に登録できます"))
                    u._txtUser_1.Text = "Ito" : u._txtUser_2.Text = "Sales" : u._txtUser_14.Text = "イトウ"
                    session.Click(u.cmdAdd, ManagerData.Says("登録しました"))
                End Sub))
                ' The same ID cannot be added twice.
                session.Click(m.tlsMasterUserAdd, ManagerData.Within(Of frmUserInfo)(Sub(u)
                    u._txtUser_0.Text = "0002"
                    session.Click(u.cmdCheckUserID, ManagerData.Says("既にデータベースに登録されています"))
                    session.Click(u.cmdAdd, ManagerData.Says("すでに存在するユーザID"), ManagerData.Says("登録ができませんでした"))
                End Sub))
                Assert.Equal({"", "Sales"}, m.cboUserDepartment.Items.Cast(Of String))
                m.cmdUserFind.PerformClick()
                Assert.Equal({"0002"}, Column(m.lstUser, 0))
                Assert.Equal({"Ito"}, Column(m.lstUser, 2))

                m.lstUser.Items(0).Focused = True
                session.Click(m.tlsMasterUserUpDate, ManagerData.Within(Of frmUserInfo)(Sub(u)
                    Assert.Equal({"0002", "Ito"}, {u._txtUser_0.Text, u._txtUser_1.Text})
                    Assert.True(u._txtUser_0.ReadOnly)
                    u._txtUser_1.Text = "Itoh"
                    session.Click(u.cmdAdd, ManagerData.Says("登録しました"))
                End Sub))
                Assert.Equal({"Itoh"}, Column(m.lstUser, 2))
                m.txtMasterUserName.Text = "Sato"
                m.cmdUserFind.PerformClick()
                Assert.Equal(0, m.lstUser.Items.Count)
                m.txtMasterUserName.Text = ""
                m.cmdUserFind.PerformClick()

                m.lstUser.Items(0).Focused = True
                session.Click(m.tlsMasterUserDelete, ProgramSession.Press(DialogResult.Yes), ManagerData.Says("削除しました"))
                Assert.Equal(0, m.lstUser.Items.Count)
            End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LogsAreFoundAndAnUploadOpensItsRecord()
        Using session As New ProgramSession
            session.Start()
            ManagerData.AddTemplate(session, "2,1", "3,9")
            ' More rows than Mono sorts by insertion alone: a list's sort then needs a consistent comparer.
            For i As Integer = 1 To 17
                modCommonRef.gobjRMData.SysLogs.AddLog(modVeldeBexEnum.enmSysLogType.acs_Delete, 0, "", "deleted")
            Next
            ManagerData.InManager(session, Sub(m)
                m.TabControl1.SelectedIndex = 2
                Assert.True(m.tlsLog.Visible)
                m.cmdUpLogFind.PerformClick()
                ProgramSession.Pump()
                Assert.Equal(2, m.lstLog.Items.Count)
                Dim second As ListViewItem = m.lstLog.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(5).Text = "20240115_2_0001.dnt")
                Assert.Equal({"0001", "Sato", "101", "Daily", "20240115_2_0001.dnt", "A4横[10]", "1.0"}, Enumerable.Range(1, 7).Select(Function(c) second.SubItems(c).Text))

                ' A double-click opens the upload's record in the record editor.
                second.Focused = True
                session.Perform(Sub() ManagerData.Raise(m.lstLog, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)),
                                ManagerData.Within(Of frmConvData)(Sub(c) Assert.Equal("3", CStr(c.FpSpread1_Sheet1.GetValue(10, 0)))))

                ' The system log, by type.
                m.TabControl2.SelectedIndex = 1
                m.cboSysLogType.SelectedItem = "130:DB"
                m.cmdSysLogFind.PerformClick()
                ProgramSession.Pump()
                Assert.Equal(Enumerable.Repeat("130:DB", 17), Column(m.lstLog, 2))
                Assert.Equal(Enumerable.Repeat("deleted", 17), Column(m.lstLog, 3))
                m.cboSysLogType.SelectedItem = "200:ユーザ"
                m.cmdSysLogFind.PerformClick()
                Assert.Equal(0, m.lstLog.Items.Count)
            End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ManagerMenusOpenPackImportOptionsAboutAndClose()
        Using session As New ProgramSession
            SaveSetting(session.AppName, "STD_SEC", "ProgramMode", "1")
            session.Start()
            ManagerData.InManager(session, Sub(m)
                ' The pack import asks first; the screens of its import, of Options and of About are the main window's jobs.
                session.Click(m.tlsToolsRepInport, ProgramSession.Press(DialogResult.No))
                session.Click(m.mnuToolOption, ManagerData.Within(Of frmOption)(Sub(o) Assert.True(o.Modal)))
                session.Click(m.mnuHelpVer, ManagerData.Within(Of frmSplashScreen)(Sub(a) Assert.True(a.Modal)))
                m.mnuFileExit.PerformClick()
                Assert.False(m.Visible)
            End Sub)
        End Using
    End Sub

End Class

''' <summary>Test data and the way into the manager.</summary>
Friend Module ManagerData

    ''' <summary>Raises a control's event through its protected On... method, as a click on it does.</summary>
    Public Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>The grid that shows a spread's sheet.</summary>
    Public Function Grid(ByVal spread As Control) As DataGridView
        Return spread.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>An answer that runs the body in the dialog and closes the dialog if the body left it open.</summary>
    Public Function Within(Of T As Form)(ByVal body As Action(Of T)) As Action(Of Form)
        Return Sub(f As Form)
                   Try
                       body(CType(f, T))
                   Finally
                       If f.Visible Then f.Close()
                   End Try
               End Sub
    End Function

    ''' <summary>An answer to a message box: its text holds the words; Yes or OK is pressed.</summary>
    Public Function Says(ByVal words As String) As Action(Of Form)
        Return Sub(f As Form)
                   Try
                       Assert.Contains(words, ProgramSession.TextOf(f))
                   Finally
                       ProgramSession.Press(If(ProgramSession.All(Of Button)(f).Any(Function(b) b.DialogResult = DialogResult.Yes), DialogResult.Yes, DialogResult.OK))(f)
                   End Try
               End Sub
    End Function

    ''' <summary>Opens the manager from the main window's menu and runs the body in it.</summary>
    Public Sub InManager(ByVal session As ProgramSession, ByVal body As Action(Of frmDntManager))
        session.Click(session.Main.mnuViewManager, Within(body))
    End Sub

    ''' <summary>
    ''' Template 101 "Daily" on F.Lorralor (with F.pdf and F.tif in LORRALOR_Form), fields Name (C_11,
    ''' text), Qty (C_12, number) and Sign (C_13, image), stored as the template screen stores it, and
    ''' its pages converted and imported as the main window does: each page "name,qty" gets upload log
    ''' and record number 1, 2... (user 0001; the first page's pen strokes convert to "2,1").
    ''' </summary>
    Public Sub AddTemplate(ByVal session As ProgramSession, ByVal ParamArray pages As String())
        Dim db As clsZalviNixDB = modCommonRef.gobjRMData
        Dim forms As String = Path.Combine(session.AppPath, "LORRALOR_Form")
        Directory.CreateDirectory(forms)
        PenFiles.Template(Path.Combine(forms, "F.Lorralor"),
            New String() {"Name", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "10,10,60,40"},
            New String() {"Qty", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "100,10,150,40"},
            New String() {"Sign", "FreeHand", "画像形式=PNG;背景=False", "", "200,10,250,40"})
        File.WriteAllText(Path.Combine(forms, "F.pdf"), "%PDF-1.4" & vbLf & "1 0 obj << /Type /Page /MediaBox [0 0 842 595] >> endobj" & vbLf & "%%EOF")
        Using tif As New Bitmap(297, 210)
            tif.Save(Path.Combine(forms, "F.tif"), Imaging.ImageFormat.Tiff)
        End Using

        Dim rep As clsRepList = db.RepLists.Add("1")
        rep.RepAtID = 1 : rep.RepTableName = "tbl_RepData_1" : rep.RepID = "101" : rep.RepCode = "101" : rep.ReportName = "Daily"
        rep.LORRALORFormatFileName = "\F.Lorralor" : rep.PDFFormatFileName = "\F.pdf" : rep.TiffFormatFileName = "\F.tif" : rep.PaperSize = 1
        Assert.Equal(1, db.RepLists.Update(""))
        Dim names As String() = {"AtNo", "EventTime", "AddTime", "UserID", "RepATID", "RepID", "Sended", "DntFileName", "UploadLogID", "Renewal", "C_11", "C_12", "C_13"}
        Dim types As Integer() = {0, 3, 3, 4, 1, 4, 5, 4, 1, 3, 4, 1, 6}
        For i As Integer = 1 To names.Length
            Dim f As clsRepField = db.RepFields.Add(CStr(i))
            f.RepAtID = 1 : f.FIndexNo = i : f.FieldName = names(i - 1) : f.DataType = types(i - 1) : f.ViewField = i
            f.ColHeader = If(i > 10, {"Name", "Qty", "Sign"}(i - 11), names(i - 1))
            If i > 10 Then
                f.FindKey = If(i < 13, 1, 0) : f.X1 = 10 + 90 * (i - 11) : f.Y1 = 10 : f.X2 = f.X1 + 50 : f.Y2 = 40
            End If
        Next
        Assert.Equal(names.Length, db.RepFields.Update(""))
        Assert.Equal(names.Length, db.RepFields.Find("", "1"))
        Assert.Equal(1, db.CreatRepDataTable("tbl_RepData_1", db.RepFields))

        ' The image that CallaVia writes for the signature.
        Dim sign As String = session.Tmp.File("sign.png")
        Using png As New Bitmap(50, 30)
            png.Save(sign, Imaging.ImageFormat.Png)
        End Using
        For n As Integer = 1 To pages.Length
            Dim page As String = PenFiles.Dnt(session.Tmp.File("20240115_" & n & "_0001.dnt"), {15.0F, 15}, {20.0F, 20}, {120.0F, 20}, {220.0F, 20})
            db.RepUpLoads.DeleteAllCollection()
            Dim up As clsRepUpLoad = db.RepUpLoads.Add(CStr(n))
            up.RepID = "101" : up.RepName = "Daily" : up.userid = "0001" : up.username = "Sato" : up.UpLoadDate = Now
            up.DntFileName = page : up.CSVFileName = "" : up.ImgFileName = "" : up.Comments = "" : up.RepAtID = 1 : up.PaperSize = 1 : up.XAxis = 1
            Assert.Equal(1, db.RepUpLoads.Update(""))
            Dim csv As String = session.Tmp.File("20240115_" & n & "_0001_1.CSV")
            File.WriteAllText(csv, "File,Name,Qty,Sign" & vbCrLf & page & "," & pages(n - 1) & "," & sign & vbCrLf, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim atNo As Long
            Assert.Equal(1, db.RepDatas.GetFileInport(db.RepFields, "tbl_RepData_1", 1, "101", csv, db.SysLogs, n, page, atNo))
        Next
    End Sub

End Module
