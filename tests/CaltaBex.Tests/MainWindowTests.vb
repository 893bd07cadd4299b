Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CaltaBex
Imports Xunit

''' <summary>
''' The main window's jobs as a user runs them, on pen files written by PenFiles.Dnt, templates
''' registered in the database as the template screen does, and the axis forms and settings that a
''' first start installs. The recogniser stand-in reads N strokes in a box as "N": a page with 1, 2
''' and 3 strokes in the three ID boxes carries the template ID "123".
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' The ten fixed fields as "name:type", in the same order as the file-output tests use.
    ''' Register appends the user field as field 11.
    ''' </summary>
    Private Shared ReadOnly FixedFields As String() = {"AtNo:0", "EventTime:3", "AddTime:3", "UserID:4", "RepATID:1", "RepID:4", "Sended:5", "DntFileName:4", "UploadLogID:1", "Renewal:3"}

    ''' <summary>Registers an A4 landscape template: its row, its fields and its data table.</summary>
    Private Shared Function Register(ByVal id As String, ByVal code As String, ByVal name As String, ByVal form As String, ByVal userField As String) As String
        Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
        ' The new ID is one past the current maximum, and the collection is cleared so that Update
        ' writes only this template.
        Dim atID As Long = db.RepLists.GetMaxRepID() + 1
        db.RepLists.DeleteAllCollection()
        Dim rep As DalvaTec.clsRepList = db.RepLists.Add(CStr(atID))
        rep.RepAtID = atID : rep.RepTableName = "tbl_RepData_" & atID : rep.RepID = id : rep.RepCode = code : rep.ReportName = name
        ' Paper size 1 with type 0 is the A4 landscape pairing. The form file name is stored with
        ' a leading backslash, like the names that a first start registers.
        rep.PaperSize = 1 : rep.PaperType = 0 : rep.LORRALORFormatFileName = "\" & form : rep.TiffFormatFileName = ""
        Assert.Equal(1, db.RepLists.Update(""))
        db.RepFields.DeleteAllCollection()
        Dim fields As String() = FixedFields.Concat({userField}).ToArray()
        For i As Integer = 1 To fields.Length
            Dim f As DalvaTec.clsRepField = db.RepFields.Add(CStr(i))
            ' Every field, fixed or user, is marked visible.
            f.RepAtID = atID : f.FIndexNo = i : f.FieldName = fields(i - 1).Split(":"c)(0) : f.DataType = CInt(fields(i - 1).Split(":"c)(1)) : f.ViewField = 1
        Next
        Assert.Equal(fields.Length, db.RepFields.Update(""))
        Assert.Equal(1, db.CreatRepDataTable(rep.RepTableName, db.RepFields))
        ' The table name is returned so that tests can count the rows each template received.
        Return rep.RepTableName
    End Function

    ''' <summary>Template 123 "Order" (one digit box, Qty) and the installed A4 memo form as template 001 (RepCode below 20).</summary>
    Private Shared Function RegisterTemplates(ByVal session As ProgramSession) As String()
        ' The form file's single recognition field, Qty, covers the box 140,90 to 160,110. The
        ' lone stroke at 150,100 that Pens writes falls inside it and is read as 1.
        PenFiles.Template(Path.Combine(session.AppPath, "LORRALOR_Form", "Form123.Lorralor"), New String() {"Qty", "MultiRecog", "文字数=1,1;変換タイプ=半角数字", "", "140,90,160,110"})
        Return {Register("123", "123", "Order", "Form123.Lorralor", "F_1_1_N_5:1"), Register("001", "1", "Memo", "MemoA4H.Lorralor", "F_1_1_T_255:4")}
    End Function

    ''' <summary>A folder of pen files: "id*" pages carry the ID 123 and one stroke in Qty, the others only that stroke.</summary>
    Private Shared Function Pens(ByVal session As ProgramSession, ByVal ParamArray names As String()) As String
        Dim folder As String = session.Tmp.File("pens")
        Directory.CreateDirectory(folder)
        For Each n As String In names
            If n.StartsWith("id") Then
                ' Each array is a stroke: one at x 25, two at x 45 and three at x 65 fill the
                ' three ID boxes and read as "123". The last stroke fills Qty.
                PenFiles.Dnt(Path.Combine(folder, n), {25, 15}, {45, 14}, {45, 16}, {65, 13}, {65, 15}, {65, 17}, {150, 100})
            Else
                ' Pages without ID strokes get no template from recognition and fall back to the
                ' memo template.
                PenFiles.Dnt(Path.Combine(folder, n), {150, 100})
            End If
        Next
        Return folder
    End Function

    ''' <summary>File name, template ID and name of each row.</summary>
    Private Shared Function Rows(ByVal list As ListView) As String()
        ' Subitem 1 is the file name, and subitems 4 and 5 are the template ID and name.
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "|" & i.SubItems(4).Text & "|" & i.SubItems(5).Text).ToArray()
    End Function

    ''' <summary>Raises a control's mouse or list event as a user's double-click or header click does.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' On* handlers are protected, so they are looked up as non-public instance methods on the
        ' control's runtime type and invoked with the given arguments.
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ''' <summary>Mono's save dialog takes a typed folder for a file name: the whole path is typed at once.</summary>
    Private Shared Function SaveAs(ByVal fullPath As String) As Action(Of Form)
        Return Sub(f)
                   ' The first editable drop-down is the file-name box. The whole path goes there,
                   ' and the dialog's accept button confirms it.
                   ProgramSession.All(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fullPath
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared Sub Reload(ByVal session As ProgramSession, ByVal folder As String, ByVal recognise As Boolean)
        ' The folder is chosen first. The next answer decides the recognition question: Yes
        ' recognises the pages and No only lists them.
        session.Click(session.Main.mnuFileReload, ProgramSession.Choose(folder, True), ProgramSession.Press(If(recognise, DialogResult.Yes, DialogResult.No)))
    End Sub

    <Fact>
    Public Sub ReloadCopiesAndListsThePagesThenRecognisesTheTemplateOrFallsBackToTheMemo()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            RegisterTemplates(session)
            Dim folder As String = Pens(session, "id1.DNT", "id2.dnt", "memo.DNT")

            Reload(session, folder, True)

            ' The rows are sorted because the order in which the pages finish is not checked.
            Assert.Equal({"id1.DNT|123|Order", "id2.dnt|123|Order"}, Rows(main.lstTargetFile).OrderBy(Function(r) r))
            Assert.Equal("A4横[10]", main.lstTargetFile.Items(0).SubItems(3).Text)
            Assert.Equal({"memo.DNT|001|Memo[テンプレートIDの認識ができません。メモを適用します。]"}, Rows(main.lstFile))
            ' Subitem 8 holds the page's copy under BeforeTemp, which must exist, while the source
            ' file is still in place.
            Assert.StartsWith(Path.Combine(session.AppPath, "BeforeTemp"), main.lstFile.Items(0).SubItems(8).Text)
            Assert.True(File.Exists(main.lstFile.Items(0).SubItems(8).Text))
            Assert.True(File.Exists(Path.Combine(folder, "memo.DNT")))
        End Using
    End Sub

    <Fact>
    Public Sub AFirstStartRegistersTheMemoTemplatesAndAPageWithoutAnIDIsConvertedIntoItsPapersMemo()
        ' The pack is read from beside the program, which under the test runner is the runner's folder.
        Dim installed As String = Path.Combine(CaltaBex.My.MyProject.Application.Info.DirectoryPath, "LORRALOR_Axis")
        ' The memo files are copied from the build output into the folder the program reads at
        ' startup. made records whether the test created that folder, for the cleanup.
        Dim shipped As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath), "LORRALOR_Axis")
        Dim made As Boolean = Not Directory.Exists(installed)
        Dim pack As String() = Directory.GetFiles(shipped, "Memo*").Where(Function(f) Not f.EndsWith(".Lorralor")).Select(Function(f) Path.GetFileName(f)).ToArray()
        Directory.CreateDirectory(installed)
        For Each f As String In pack
            File.Copy(Path.Combine(shipped, f), Path.Combine(installed, f), True)
        Next
        Try
            Using session As New ProgramSession
                ' Pen files are kept in the target's Dnt folder.
                SaveSetting(session.AppName, "STD_SEC", "TranceDnt", "1")
                Dim main As frmMain = session.Start()
                Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
                Assert.Equal(4, db.RepLists.Find())
                ' Each memo template is checked by RepID, RepCode, paper size, paper type and form
                ' file. Sorting makes the check independent of the database's order.
                Assert.Equal({"001|1|1|0|\MemoA4H.Lorralor", "002|2|1|1|\MemoA4V.Lorralor", "003|3|0|0|\MemoA5H.Lorralor", "004|4|0|1|\MemoA5V.Lorralor"},
                             db.RepLists.Cast(Of DalvaTec.clsRepList)().Select(Function(r) String.Join("|", r.RepID, r.RepCode, r.PaperSize, r.PaperType, r.LORRALORFormatFileName)).OrderBy(Function(r) r))

                Reload(session, Pens(session, "memo.DNT"), True)
                main.lstFile.FocusedItem = main.lstFile.Items(0)
                session.Click(main.cmnSelectData)
                main.cboUserID.Text = "0007" : main.txtUserName.Text = "Ito"
                ' The first Press confirms the conversion for the typed user and the second closes
                ' the completion message.
                session.Click(main.cmdExchange, ProgramSession.Press(DialogResult.Yes), ProgramSession.Press(DialogResult.OK))

                ' The result row's first two cells are status marks, followed by the file name
                ' and, in subitem 5, the template ID.
                Assert.Equal("○○memo.DNT001", String.Concat(main.lstTranceResult.Items(0).SubItems(1).Text, main.lstTranceResult.Items(0).SubItems(2).Text, main.lstTranceResult.Items(0).SubItems(3).Text, main.lstTranceResult.Items(0).SubItems(5).Text))
                Assert.Equal(1, db.RepDatas.FindCount("tbl_RepData_1"))
                Assert.Equal(1, db.RepUpLoads.Find("", "", "", "", "", "", "", "", ""))
                ' The stored pen path uses backslashes, so they are turned into slashes before
                ' Path.GetDirectoryName splits it on this platform.
                Assert.Equal(Path.Combine(session.Tmp.File("target"), "Dnt"), Path.GetDirectoryName(db.RepUpLoads(1).DntFileName.Replace("\", "/")))
                Assert.True(File.Exists(db.RepUpLoads(1).CSVFileName))
            End Using
        Finally
            ' Only the copied files are removed, and the folder only when this test created it.
            For Each f As String In pack
                File.Delete(Path.Combine(installed, f))
            Next
            If made Then Directory.Delete(installed, True)
        End Try
    End Sub

    <Fact>
    Public Sub CancelStopsTheRecognitionBeforeTheNextPage()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            RegisterTemplates(session)
            ' The timer clicks Cancel on any open progress window every 20 ms while the reload
            ' pumps messages. Where the cancel lands varies, so between 0 and 2 of the 3 pages are
            ' recognised.
            Using cancel As New Timer With {.Interval = 20}
                AddHandler cancel.Tick, Sub() Application.OpenForms.OfType(Of frmProgressTrance)().ToList().ForEach(Sub(p) p.cmdCancel.PerformClick())
                cancel.Start()
                Reload(session, Pens(session, "id1.DNT", "id2.DNT", "id3.DNT"), True)
            End Using
            Assert.InRange(main.lstTargetFile.Items.Count, 0, 2)
            Assert.Empty(Application.OpenForms.OfType(Of frmProgressTrance)())
        End Using
    End Sub

    <Fact>
    Public Sub ANotepadDriveIsLoadedRecognisedAndConvertedInAutoModeAndItsRemovalClearsTheList()
        Using session As New ProgramSession
            ' Auto mode is set before Start so that pages are converted as soon as they load.
            SaveSetting(session.AppName, "STD_SEC", "AutoExchange", "1")
            Dim main As frmMain = session.Start()
            RegisterTemplates(session)
            ' The window is hidden first so that the check afterwards shows the load brings it
            ' back.
            main.Visible = False

            session.Perform(Sub() main.sbLoadDntFileFromUSB(Pens(session, "id123.DNT", "memo.DNT")), ProgramSession.Press(DialogResult.OK))

            Assert.True(main.Visible)
            ' In auto mode the ID page is converted straight into the result list, and the memo
            ' page is left in the file list.
            Assert.Equal("id123.DNT", main.lstTranceResult.Items.Cast(Of ListViewItem)().Single().SubItems(3).Text)
            Assert.Equal({"memo.DNT"}, main.lstFile.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
            ' Removing the drive clears the pages that were loaded from it.
            main.sbUSBDeviceFree()
            Assert.Empty(main.lstFile.Items)
        End Using
    End Sub

    <Fact>
    Public Sub QueuedPagesAreConvertedForANewUserImportedAndTheirDataOpens()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            Dim tables As String() = RegisterTemplates(session)
            Reload(session, Pens(session, "id123.DNT", "memo.dnt"), True)
            main.lstFile.FocusedItem = main.lstFile.Items(0)
            session.Click(main.cmnSelectData)
            ' Moving the focused page into the queue enables the convert button.
            Assert.True(main.cmdExchange.Enabled)
            main.cboUserID.Text = "0007" : main.txtUserName.Text = "Ito"

            session.Click(main.cmdExchange, ProgramSession.Press(DialogResult.Yes), ProgramSession.Press(DialogResult.OK))

            Assert.Empty(main.lstTargetFile.Items)
            Assert.Equal({"○○id123.DNT123", "○○memo.dnt001"}, main.lstTranceResult.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & i.SubItems(2).Text & i.SubItems(3).Text & i.SubItems(5).Text).OrderBy(Function(s) s))
            Dim run As String = Directory.GetDirectories(session.Tmp.File("target")).Single()
            ' Each of the two pages leaves a pen file, a CSV and a JPEG in the run folder. Ordinal
            ' sorting puts ".DNT" before ".csv" because upper case sorts first.
            Assert.Equal({".DNT", ".DNT", ".csv", ".csv", ".jpg", ".jpg"}, Directory.GetFiles(run).Select(Function(f) Path.GetExtension(f)).OrderBy(Function(x) x, StringComparer.Ordinal))
            Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
            ' Converting with a new user ID saves that user.
            Assert.Equal(1, db.Users.Find("0007", "", "", "", "", False))
            Assert.Equal(2, db.RepUpLoads.Find("", "", "", "", "", "", "", "", ""))
            Assert.All(db.RepUpLoads.Cast(Of DalvaTec.clsRepUpLoad)(), Sub(u) Assert.True(File.Exists(u.CSVFileName) AndAlso File.Exists(u.ImgFileName) AndAlso u.username = "Ito"))
            ' Each upload names its template.
            Assert.Equal({1L, 2L}, db.RepUpLoads.Cast(Of DalvaTec.clsRepUpLoad)().Select(Function(u) u.RepAtID).OrderBy(Function(n) n))
            ' The Order table and the memo table each get one record.
            Assert.Equal({1, 1}, tables.Select(Function(t) db.RepDatas.FindCount(t)))

            ' Double-clicking a result row opens its record in frmConvData; the window comes back after.
            Dim qty As Object = Nothing
            ' The results list sits on tab 1, which is selected before the double click.
            main.TabControl1.SelectedIndex = 1
            Dim row As ListViewItem = main.lstTranceResult.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(5).Text = "123")
            main.lstTranceResult.FocusedItem = row
            session.Perform(Sub() Raise(main.lstTranceResult, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)),
                            Sub(f)
                                ' Row 10 is field 11, the Qty field, read as 1 from the single
                                ' stroke.
                                qty = CType(f, frmConvData).FpSpread1_Sheet1.GetValue(10, 0)
                                f.Close()
                            End Sub)
            Assert.Equal(1.0, Val(qty))
            Assert.True(main.Visible)

            ' The next start lists the new user, and choosing the ID shows the name.
            session.Stop()
            ' Starting again reloads the users from the database into the ID list.
            main = session.Start()
            main.cboUserID.SelectedItem = "0007"
            Assert.Equal("Ito", main.txtUserName.Text)

            ' A page whose form file is gone fails after one that converts; its upload keeps its own pen file and no image.
            File.Delete(Path.Combine(session.AppPath, "LORRALOR_Form", "MemoA4H.Lorralor"))
            ' Pens always writes to the same "pens" folder, so the old pages are removed before
            ' the new ones are written.
            Directory.Delete(session.Tmp.File("pens"), True)
            Reload(session, Pens(session, "id9.DNT", "memo9.dnt"), True)
            main.lstFile.FocusedItem = main.lstFile.Items(0)
            session.Click(main.cmnSelectData)
            session.Click(main.cmdExchange, ProgramSession.Press(DialogResult.OK))
            ' The two earlier uploads plus these two make 4. The failed memo page is stored as
            ' well.
            Assert.Equal(4, db.RepUpLoads.Find("", "", "", "", "", "", "", "", ""))
            Assert.Contains("××memo9.dnt001", main.lstTranceResult.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & i.SubItems(2).Text & i.SubItems(3).Text & i.SubItems(5).Text))
            Dim uploads As List(Of DalvaTec.clsRepUpLoad) = db.RepUpLoads.Cast(Of DalvaTec.clsRepUpLoad)().ToList()
            ' The last memo upload is the one whose form file was deleted. The "××" marks show it
            ' failed.
            Dim failed As DalvaTec.clsRepUpLoad = uploads.Last(Function(u) u.RepID = "001")
            Assert.Equal("", failed.ImgFileName)
            Assert.DoesNotContain(uploads, Function(u) u IsNot failed AndAlso u.DntFileName = failed.DntFileName)
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesAreAssignedByHandToTheCheckedRowsOrTheFocusedRow()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            RegisterTemplates(session)
            Reload(session, Pens(session, "a.DNT", "b.DNT"), False)
            ' pick returns a handler that chooses the given template in the dialog and confirms
            ' it.
            Dim pick As Func(Of String, Action(Of Form)) = Function(t) Sub(f)
                                                                       CType(f, frmAttendRep).cboRep.SelectedItem = t
                                                                       CType(f, frmAttendRep).OK_Button.PerformClick()
                                                                   End Sub

            main.lstFile.FocusedItem = main.lstFile.Items(0)
            ' With no row checked, the focused row gets the template.
            session.Click(main.cmnuAttendReport, pick("001:Memo"))
            Assert.Equal("001|Memo", main.lstFile.Items(0).SubItems(4).Text & "|" & main.lstFile.Items(0).SubItems(5).Text)

            main.lstFile.Items.Cast(Of ListViewItem)().ToList().ForEach(Sub(i) i.Checked = True)
            ' With rows checked, all of them get the template and move to the queue.
            session.Click(main.Button1, pick("123:Order"))
            Assert.Empty(main.lstFile.Items)
            Assert.Equal({"123|Order", "123|Order"}, main.lstTargetFile.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(4).Text & "|" & i.SubItems(5).Text))
        End Using
    End Sub

    <Fact>
    Public Sub RowsAreSortedCheckedQueuedUnqueuedAndTheirPenFilesDeleted()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            RegisterTemplates(session)
            Reload(session, Pens(session, "b.DNT", "id.DNT", "a.DNT", "c.DNT"), True)
            Dim names As Func(Of ListView, String) = Function(l) String.Join(",", l.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
            ' Only the page with ID strokes is recognised into the queue.
            Assert.Equal("id.DNT", names(main.lstTargetFile))

            ' Clicking header 1 sorts by file name ascending, and a second click reverses the
            ' order.
            Raise(main.lstFile, "OnColumnClick", New ColumnClickEventArgs(1))
            Assert.Equal("a.DNT,b.DNT,c.DNT", names(main.lstFile))
            Raise(main.lstFile, "OnColumnClick", New ColumnClickEventArgs(1))
            Assert.Equal("c.DNT,b.DNT,a.DNT", names(main.lstFile))

            session.Click(main.mnuEditAll)
            ' Checking all rows and then inverting the checks leaves none checked.
            session.Click(main.mnuEditChange)
            Assert.Empty(main.lstFile.CheckedItems)
            main.lstFile.Items(0).Selected = True
            session.Click(main.cmnuChangeSelect)
            session.Click(main.cmdSelect)
            ' Row 0 (c.DNT after the descending sort) is queued behind id.DNT.
            Assert.Equal("id.DNT,c.DNT", names(main.lstTargetFile))

            main.lstTargetFile.Items(0).Selected = True
            session.Click(main.Button2)
            main.lstTargetFile.FocusedItem = main.lstTargetFile.Items(0)
            session.Click(main.cmnuSelectReset)
            ' After both removal steps nothing is queued, so the convert button is disabled.
            Assert.Empty(main.lstTargetFile.Items)
            Assert.False(main.cmdExchange.Enabled)

            ' The pen copies' paths are kept before their rows are deleted, to check that the
            ' files are gone.
            Dim files As String() = main.lstFile.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(8).Text).ToArray()
            main.lstFile.Items.Cast(Of ListViewItem)().Skip(1).ToList().ForEach(Sub(i) i.Checked = True)
            ' First the checked rows are deleted, then the focused remaining row. Each asks for
            ' confirmation.
            session.Click(main.cmnuDeleteCheckedRow, ProgramSession.Press(DialogResult.Yes))
            main.lstFile.FocusedItem = main.lstFile.Items(0)
            session.Click(main.cmnuDelFileList, ProgramSession.Press(DialogResult.Yes))
            Assert.Empty(main.lstFile.Items)
            Assert.DoesNotContain(files, Function(f) File.Exists(f))
        End Using
    End Sub

    <Fact>
    Public Sub APageIsViewedMovedBySomeMillimetresAndSavedAsAnImage()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            RegisterTemplates(session)
            Reload(session, Pens(session, "id123.DNT"), True)
            Dim jpg As String = session.Tmp.File("view.jpg")
            Dim view As Action(Of Form) = Sub(f)
                                              Dim v As frmDntViewer = CType(f, frmDntViewer)
                                              ' An X correction of 4 shows up afterwards as "4.0"
                                              ' in the row's subitem 6.
                                              v.tlsXAxisDef.Text = "4"
                                              v.tlsRedraw.PerformClick()
                                              v.mnuFileSave.PerformClick()
                                              v.mnuFileExit.PerformClick()
                                          End Sub
            main.lstTargetFile.FocusedItem = main.lstTargetFile.Items(0)
            ' The save dialog starts in the Desktop folder, which Mono's dialog refuses while it is missing.
            Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            ' A Desktop folder that the test creates is removed afterwards.
            Dim madeDesktop As Boolean = Not Directory.Exists(desktop)
            Directory.CreateDirectory(desktop)
            Try
                ' The handlers run in the order the windows open: the viewer, the save dialog,
                ' then the completion message.
                session.Perform(Sub() Raise(main.lstTargetFile, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)),
                                view, SaveAs(jpg), ProgramSession.Press(DialogResult.OK))
            Finally
                If madeDesktop Then Directory.Delete(desktop, True)
            End Try

            Assert.Equal("4.0", main.lstTargetFile.Items(0).SubItems(6).Text)
            Using img As Drawing.Image = Drawing.Image.FromFile(jpg)
                ' The saved file must really be JPEG, not just carry a .jpg name.
                Assert.Equal(Drawing.Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreSavedWithTheAxisCorrectionAndTheConverterPathAndReadBack()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            Dim converter As String = session.Tmp.File("CallaVia.exe")
            Dim options As Action(Of Form) = Sub(f)
                                                 Dim o As frmOption = CType(f, frmOption)
                                                 o.txtCallaVia.Text = converter
                                                 o.chkSearchSubFolder.Checked = False
                                                 o.TabControl1.SelectedIndex = 1
                                                 o.lstAxis.FocusedItem = o.lstAxis.Items(0)
                                                 o.cmdAxisEdit.PerformClick()
                                                 o.OK_Button.PerformClick()
                                             End Sub
            Dim axis As Action(Of Form) = Sub(f)
                                              CType(f, frmAxisStd).NumericUpDown1.Value = 2.5D
                                              CType(f, frmAxisStd).OK_Button.PerformClick()
                                          End Sub

            session.Click(main.mnuToolsOption, options, axis)

            ' The axis value edited on the options' second tab is stored as DefX of the converter
            ' library's first entry.
            Assert.Equal(2.5F, New TelroLin.CallaViaLib().RepDatas(1).DefX)
            ' Unchecking the subfolder search stores 0.
            Assert.Equal(0, New clsInfo().InfoStd.SearchSubFloder)
            Dim shown As String = ""
            session.Click(main.mnuToolsOption, Sub(f)
                                                   shown = CType(f, frmOption).txtCallaVia.Text
                                                   f.Close()
                                               End Sub)
            Assert.Equal(converter, shown)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheTrialAndRefusesAWrongKeyWhileThePackImportWaitsForAKey()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            Dim shown As String = ""
            Dim about As Action(Of Form) = Sub(f)
                                               Dim s As frmSplashScreen = CType(f, frmSplashScreen)
                                               ' The title, the key label and whether the pack
                                               ' button is enabled are read before any key is
                                               ' entered.
                                               shown = s.ApplicationTitle.Text & "|" & s.lblCDKey.Text & "|" & s.cmdAddPack.Enabled
                                               s.cmdCdKey.PerformClick()
                                               s.cmdOK.PerformClick()
                                           End Sub
            Dim wrongKey As Action(Of Form) = Sub(f)
                                                  ' The key dialog has exactly one text box, so Single
                                                  ' finds it.
                                                  ProgramSession.All(Of TextBox)(f).Single().Text = "ABCD-EFGH-IJKL-MNOP-1234"
                                                  ProgramSession.Press(DialogResult.OK)(f)
                                              End Sub

            session.Click(main.mnuVer, about, wrongKey)

            Assert.Equal("Tegakitous.MemoDB|試用期間残り90日|False", shown)
            ' A refused key leaves no stored key, and the program stays in demo mode (-1).
            Assert.Equal("", GetSetting(session.AppName, "STD_SEC", "CdKey", ""))
            Assert.Equal(-1, New clsInfo().InfoStd.DemoMode)
        End Using
    End Sub

    <Fact>
    Public Sub APackRegistersItsTemplatesOnceTheEditionAllowsIt()
        Using session As New ProgramSession
            ' The edition a key would store (form DB); the test sets it itself, no key is made.
            SaveSetting(session.AppName, "STD_SEC", "ProgramMode", "1")
            Dim main As frmMain = session.Start()
            Dim pack As String = session.Tmp.File("TemplatePack.PAK")
            File.WriteAllLines(pack, {"Pack", "205,1,\table.csv,\fields.csv"})
            ' The table row references the form file and field group 7, and the field rows link
            ' back to it through the leading 7.
            File.WriteAllLines(session.Tmp.File("table.csv"), {"RepID,Code,Name", "205,205,Visit,tbl_Old,\visit.Lorralor,,,,4,0,0,0,,,,,,7,0,"})
            File.WriteAllLines(session.Tmp.File("fields.csv"), {"Rep,No,Name,Type,Col,Header"}.Concat(
                FixedFields.Select(Function(f, i) "7," & (i + 1) & "," & f.Replace(":", ",") & ",0," & f.Split(":"c)(0))).Concat({"7,11,F_1_1_T_20,4,20,Visitor"}))
            Dim message As String = ""
            ' Yes answers the import question, Choose picks the pack, and the last handler records
            ' the message, closes it and then closes the about window.
            Dim about As Action(Of Form) = Sub(f) session.Perform(Sub() CType(f, frmSplashScreen).cmdAddPack.PerformClick(),
                                                   ProgramSession.Press(DialogResult.Yes), ProgramSession.Choose(pack),
                                                   Sub(m)
                                                       message = ProgramSession.TextOf(m)
                                                       ProgramSession.Press(DialogResult.OK)(m)
                                                       CType(f, frmSplashScreen).cmdOK.PerformClick()
                                                   End Sub)

            session.Click(main.mnuVer, about)

            Assert.Contains("追加パックを導入しました", message)
            Assert.Equal(1, modCommonRef.gobjRMData.RepLists.Find("", "205"))
            Assert.Equal(11, modCommonRef.gobjRMData.RepFields.Find("", CStr(modCommonRef.gobjRMData.RepLists(1).RepAtID)))
        End Using
    End Sub

    <Fact>
    Public Sub HelpHandsTheManualToTheDesktopViewer()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            Dim manual As String = Path.Combine(CaltaBex.My.MyProject.Application.Info.DirectoryPath, "Tegakitous_DB.pdf")
            Dim opened As String = session.Tmp.File("opened")
            ' A script named xdg-open, placed first on PATH, writes the argument it receives to a
            ' file.
            File.WriteAllText(session.Tmp.File("xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
            Process.Start("chmod", "+x " & session.Tmp.File("xdg-open")).WaitForExit()
            Dim savedPath As String = Environment.GetEnvironmentVariable("PATH")
            Try
                ' The placeholder manual that the build puts beside CaltaBex.
                File.Copy(Path.Combine(Path.GetDirectoryName(New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath), "Tegakitous_DB.pdf"), manual, True)
                Environment.SetEnvironmentVariable("PATH", session.Tmp.Path & ":" & savedPath)
                session.Click(main.mnuHelpDoc)
                ' The viewer runs as a separate process, so the test polls for up to 50 × 100 ms =
                ' 5 s.
                For i As Integer = 1 To 50
                    If File.Exists(opened) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.Equal(manual, File.ReadAllText(opened).Trim())
            Finally
                ' PATH is restored and the copied manual is deleted even when the wait fails.
                Environment.SetEnvironmentVariable("PATH", savedPath)
                File.Delete(manual)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksThenClosesEverything()
        Using session As New ProgramSession
            Dim main As frmMain = session.Start()
            ' Answering No keeps the main window open.
            session.Click(main.mnuFileExit, ProgramSession.Press(DialogResult.No))
            Assert.True(main.Visible)
            ' The clean-up before the exit leaves no window for Environment.Exit to finalize.
            CaltaBex.My.MyProject.Forms.frmTaskMain.sbEndExit()
            Assert.Empty(Application.OpenForms)
            Assert.True(main.IsDisposed)
        End Using
    End Sub

End Class
