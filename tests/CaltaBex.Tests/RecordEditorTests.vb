Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports CaltaBex
Imports Xunit

''' <summary>
''' The record editor frmConvData, opened on a converted page from the manager's data tab.
''' </summary>
Public Class RecordEditorTests

    ''' <summary>Opens the first record of template 101 in the editor (a double-click in the manager's list) and runs the body in it.</summary>
    Private Shared Sub InEditor(ByVal session As ProgramSession, ByVal body As Action(Of frmConvData))
        ManagerData.InManager(session, Sub(m)
                                           m.cboDataTemplate.SelectedIndex = 1
                                           m.lstData.Items(0).Focused = True
                                           session.Perform(Sub() ManagerData.Raise(m.lstData, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)), ManagerData.Within(body))
                                       End Sub)
    End Sub

    Private Shared Function Value(ByVal c As frmConvData, ByVal row As Integer) As String
        Return CStr(c.FpSpread1_Sheet1.GetValue(row, 0))
    End Function

    <Fact>
    Public Sub EditorShowsThePageSelectsFieldsZoomsAndExports()
        Using session As New ProgramSession
            session.Start()
            ManagerData.AddTemplate(session, "2,1")
            InEditor(session, Sub(c)
                                  ' The record's values beside its page, drawn at the offsets of its upload.
                                  Assert.Equal({"Name", "Qty", "Sign"}, {10, 11, 12}.Select(Function(r) c.FpSpread1_Sheet1.RowHeader.Rows(r).Label))
                                  Assert.Equal({"2", "1"}, {Value(c, 10), Value(c, 11)})
                                  Assert.Equal("1", c.tlsXAxisDef.Text)
                                  Dim width As Integer = c.PictureBox1.Width

                                  ' A click in Qty's box on the page selects Qty; a click on Name's cell outlines its box.
                                  ManagerData.Raise(c.PictureBox1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, width * 120 \ 297, c.PictureBox1.Height * 20 \ 210, 0))
                                  Assert.Equal(11, c.FpSpread1_Sheet1.ActiveRowIndex)
                                  ManagerData.Raise(ManagerData.Grid(c.FpSpread1), "OnCellClick", New DataGridViewCellEventArgs(0, 10))
                                  Assert.Equal("X1=10:Y1=10:X2=60:Y2=40", c.ToolStripStatusLabel3.Text)

                                  ' Zoom to 50 %, then redraw at an offset typed in the tool bar.
                                  c.tlsComboRatio.SelectedItem = "50"
                                  Assert.NotEqual(width, c.PictureBox1.Width)
                                  c.tlsXAxisDef.Text = "3"
                                  c.tlsRedraw.PerformClick()

                                  ' The values to CSV, the page to an image file.
                                  session.Click(c.tlsCsvExport, ProgramSession.Choose(session.Tmp.File("values.csv")), ManagerData.Says("出力しました"))
                                  Dim lines As String() = File.ReadAllLines(session.Tmp.File("values.csv"), Encoding.GetEncoding("Shift_JIS"))
                                  Assert.StartsWith("AtNo,EventTime,", lines(0))
                                  Assert.Contains(",Name,Qty,Sign,", lines(0))
                                  Assert.Contains(",2,1,", lines(1))
                                  session.Click(c.mnuFileImageExport, ProgramSession.Choose(session.Tmp.File("page.bmp")), ManagerData.Says("保存しました"))
                                  Using bmp As New Bitmap(session.Tmp.File("page.bmp"))
                                      Assert.True(bmp.Width > bmp.Height)
                                  End Using

                                  ' The signature's image cell opens the image viewer.
                                  session.Perform(Sub() ManagerData.Raise(ManagerData.Grid(c.FpSpread1), "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 12)),
                                                  ManagerData.Within(Of frmImageView)(Sub(v) Assert.NotNull(v.PictureBox1.Image)))

                                  ' Print: whatever printer the machine has.
                                  session.Click(c.tlsPrint, ProgramSession.Press(DialogResult.OK))
                              End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EditedValuesAreReconvertedAndSaved()
        Using session As New ProgramSession
            session.Start()
            ManagerData.AddTemplate(session, "2,1")
            InEditor(session, Sub(c)
                                  ' CallaVia converts the page again: Name's two strokes read "2" over the edited "7".
                                  c.FpSpread1_Sheet1.SetValue(10, 0, "7")
                                  session.Click(c.tlsExchange, ProgramSession.Press(DialogResult.Yes))
                                  Assert.Equal("2", Value(c, 10))
                                  ' An edited value and offset are saved, and the editor closes with OK.
                                  c.FpSpread1_Sheet1.SetValue(11, 0, "5")
                                  c.tlsXAxisDef.Text = "4"
                                  session.Click(c.tlsSaveImage, ManagerData.Says("更新しました"))
                                  Assert.Equal(DialogResult.OK, c.DialogResult)
                              End Sub)
            Dim db As DalvaTec.clsZalviNixDB = modCommonRef.gobjRMData
            Assert.Equal(1, db.RepDatas.Find(db.RepFields, "tbl_RepData_1", "", "101", "", "", False, 10, ""))
            Assert.Equal("5", db.RepDatas(1).DataValues("C_12").DataValue)
            Assert.Equal(1, db.RepUpLoads.Find("1"))
            Assert.Equal(4.0F, db.RepUpLoads(1).XAxis)
            Assert.Equal(1L, db.RepUpLoads(1).RepAtID)

            ' A yes/no field's box, once checked, is saved as 1.
            Assert.Equal(13, db.RepFields.Find("", "1"))
            db.RepFields(11).DataType = 5
            Assert.Equal(13, db.RepFields.Update(""))
            InEditor(session, Sub(c)
                                  c.FpSpread1_Sheet1.SetValue(10, 0, True)
                                  session.Click(c.tlsSaveImage, ManagerData.Says("更新しました"))
                              End Sub)
            Assert.Equal(1, db.RepDatas.Find(db.RepFields, "tbl_RepData_1", "", "101", "", "", False, 10, ""))
            Assert.Equal("1", db.RepDatas(1).DataValues("C_11").DataValue)
        End Using
    End Sub

End Class
