Option Strict Off
Option Explicit On

Imports DalvaTec

Imports DntFileLib

Partial Public Class frmDntManager
    Inherits System.Windows.Forms.Form

    '原稿イメージ倍率

    '原稿イメージファイル

    Private Function fnFindRepData(ByVal blnTop As Boolean, ByVal blnDetail As Boolean) As String

        ' Set to True when no field has ViewField of 1 or more, and then passed as True to both
        ' list helpers so the list is built without per-field view columns.
        Dim blnNoViewList As Boolean
        Dim datS As Date
        Dim [datE] As Date

        Dim strRepID As String
        Dim strRepTableName As String
        Dim strDataS As String
        Dim strDataE As String
        Dim strFromChar As String
        Dim strToChar As String
        Dim intIndexNo As Integer
        Dim lngRepAtID As Long
        Dim lngRows As Long
        Dim strSQL1 As String
        Dim strSQL2 As String
        Dim strSQL3 As String

        Dim intSEQ As Integer
        Dim strDataTemplate As String
        Dim strDataUserID As String
        Dim strTemp As String
        Dim strKeyName As String
        Dim lngDataType As Long
        Dim strKeyWord As String
        Dim strSQL4 As String
        Dim lngViewCount As Long
        Dim objItem As Object

        strRepID = ""
        strRepTableName = ""
        strFromChar = ""
        strToChar = ""
        strKeyName = ""
        strDataTemplate = ""
        strDataS = ""
        strDataE = ""
        strDataUserID = ""
        strSQL1 = ""
        strSQL2 = ""
        strSQL3 = ""
        strSQL4 = ""
        strKeyWord = ""

        ' Any runtime error from here on jumps to ErrFind, which clears lstData, shows the error
        ' text and returns 0.
        On Error GoTo ErrFind

        ' The prompt entry at index 0 of cboDataTemplate starts with a non-digit and Val gives 0
        ' for it, so choosing no template stops here with a message. Entries of the form
        ' "RepID:Name" with a numeric RepID pass.
        strDataTemplate = cboDataTemplate.Text
        If (Val(strDataTemplate) = 0) And (IsNumeric(Strings.Left(strDataTemplate, 1)) = False) Then
            MsgBox("帳票が選択されていません。", MsgBoxStyle.Exclamation, "帳票割当")
            Return 0
        End If

        ' With blnTop True, no date range is built and strFromChar and strToChar stay empty for
        ' the AddTime condition below. Callers use True for the first load after a template is
        ' chosen.
        If blnTop = False Then
            datS = Me.dtpDataS.Value
            strFromChar = Format(datS, "yyyy/MM/dd")
            strToChar = Format(Me.dtpDataE.Value, "yyyy/MM/dd")

            [datE] = Me.dtpDataE.Value

            ' Both branches give the same bounds: the chosen start date and a bound one day after
            ' the chosen end date. DateSerial carries an overflowing day forward, so day 31 of a
            ' 31-day month plus 1 becomes day 1 of the next month, and past month 12 it moves into
            ' the next year.
            If strFromChar = strToChar Then
                strDataS = Year(datS)
                strDataE = Month(datS)
                strTemp = DateAndTime.Day(datS)

                strToChar = ""
                ' Rebuilding the start from its year, month and day drops any time-of-day part the
                ' picker value carried.
                datS = DateSerial(Year(datS), Month(datS), DateAndTime.Day(datS))
                strFromChar = Format(datS, "yyyy/MM/dd")

                [datE] = DateSerial(Year(datS), Month(datS), DateAndTime.Day(datS) + 1)

                strToChar = Format([datE], "yyyy/MM/dd")
            Else
                [datE] = DateSerial(Year([datE]), Month([datE]), DateAndTime.Day([datE]) + 1)
                strToChar = Format([datE], "yyyy/MM/dd")
            End If

        End If

        ' The RepID is the text before the first colon. If there is no colon, or the colon is the
        ' first character, strRepID stays empty and the loop below matches only a template whose
        ' RepID is empty.
        intIndexNo = strDataTemplate.IndexOf(":")
        If intIndexNo > 0 Then
            strRepID = Strings.Left(strDataTemplate, intIndexNo)
            strTemp = Mid(strDataTemplate, intIndexNo + 2)
        End If

        ' A non-detail search (the toolbar Find) ignores the user ID box. strDataTemplate and
        ' intIndexNo are reused later for the checked key columns.
        If blnDetail = True Then
            strDataUserID = txtDataUserID.Text
        Else
            strDataUserID = ""
            strDataTemplate = ""
            intIndexNo = 0
        End If

        ' The previous results are emptied first. A search that matches no template therefore
        ' leaves RepDatas empty and the list below is not reloaded.
        gobjRMData.RepDatas.DeleteAllCollection()
        ' All templates are reloaded with empty filters. The count goes into lngRows, which gates
        ' the query inside the loop.
        lngRows = gobjRMData.RepLists.Find("", "", "", "", "", "")
        For Each objRepList As clsRepList In gobjRMData.RepLists
            If objRepList.RepID = strRepID Then
                strRepTableName = objRepList.RepTableName
                lngRepAtID = objRepList.RepAtID
                ' Each fnSetSql result that is empty is skipped. Non-empty results are joined with
                ' AND, and every joined statement is written to the log.
                If lngRows > 0 Then
                    strSQL1 = gobjRMData.fnSetSql(enmDBDataType.TypeText, "RepID", strRepID, "", False, "")
                    If strSQL1 <> "" Then
                        If strSQL2 <> "" Then
                            strSQL2 = strSQL2 & " AND " & strSQL1
                            gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                        Else
                            strSQL2 = strSQL1
                        End If
                    End If

                    strSQL1 = gobjRMData.fnSetSql(enmDBDataType.TypeText, "userid", strDataUserID, "", False, "")
                    If strSQL1 <> "" Then
                        If strSQL2 <> "" Then
                            strSQL2 = strSQL2 & " AND " & strSQL1
                            gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                        Else
                            strSQL2 = strSQL1
                        End If
                    End If

                    strSQL1 = gobjRMData.fnSetSql(enmDBDataType.TypeDate, "AddTime", strFromChar, "", False, strToChar)
                    If strSQL1 <> "" Then
                        If strSQL2 <> "" Then
                            strSQL2 = strSQL2 & " AND " & strSQL1
                            gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                        Else
                            strSQL2 = strSQL1
                        End If
                    End If

                    ' Both sides are evaluated, because this uses And rather than AndAlso. Each
                    ' checked column ("FIndexNo:ColHeader", as built when the template is chosen)
                    ' becomes one condition, and the conditions are joined with OR. The group is
                    ' then added to the main filter with AND; for example, checking 3 and 5 gives
                    ' "... AND (cond3 OR cond5)".
                    If clstKeyColumn.CheckedItems.Count > 0 And txtDataFindKeyWord.Text.Length > 0 Then
                        strKeyWord = txtDataFindKeyWord.Text
                        ' Reloads the shared RepFields for this template. Only this branch loads
                        ' fields here, so the list columns built below otherwise use whatever
                        ' RepFields the last caller loaded.
                        lngRows = gobjRMData.RepFields.Find("", lngRepAtID, "", "", "", False)
                        For Each objItem In clstKeyColumn.CheckedItems
                            strDataTemplate = objItem
                            intIndexNo = strDataTemplate.IndexOf(":")
                            If intIndexNo > 0 Then
                                intSEQ = Val(Strings.Left(strDataTemplate, intIndexNo))
                                For Each objField As clsRepField In gobjRMData.RepFields
                                    If objField.FIndexNo = intSEQ Then
                                        strKeyName = objField.FieldName
                                        lngDataType = objField.DataType
                                        strSQL1 = gobjRMData.fnSetSql(lngDataType, strKeyName, strKeyWord, "", True, "")
                                        If strSQL1 <> "" Then
                                            If strSQL4 <> "" Then
                                                strSQL4 = strSQL4 & " OR " & strSQL1
                                                gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL1, Nothing)
                                            Else
                                                strSQL4 = strSQL1
                                            End If
                                            ' The field scan stops at the first field whose
                                            ' FIndexNo matches, whether or not that field produced
                                            ' a condition.
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        Next
                        If strSQL4.Length > 0 Then
                            strSQL2 = strSQL2 & " AND (" & strSQL4 & ")"
                        End If
                    End If

                    ' Runs the query on the template's own table, capped at
                    ' My.Settings.MaxFindCount rows, with blnTop passed through. Exit For limits
                    ' the search to the first template with a matching RepID.
                    lngRows = gobjRMData.RepDatas.Find(gobjRMData.RepFields, strRepTableName, "", strRepID, _
                                                      "", "", blnTop, My.Settings.MaxFindCount, strSQL2)
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next

        ' Counts fields marked for display, so that the list can be built with or without
        ' per-field columns.
        If gobjRMData.RepDatas.Count > 0 Then
            For Each objRepField As clsRepField In gobjRMData.RepFields
                If objRepField.ViewField >= 1 Then
                    lngViewCount = lngViewCount + 1
                End If
            Next
            If lngViewCount = 0 Then
                blnNoViewList = True
            Else
                blnNoViewList = False
            End If
            sbInitListRepData(Me.lstData, gobjRMData.RepFields, blnNoViewList)
            ' The sorter is cleared because the columns are rebuilt. Callers that want sorting
            ' call sbSetListSorter after this returns.
            mobjlistViewItemSorter1 = Nothing

            Call sbILoadListRepData(Me.lstData, gobjRMData.RepFields, gobjRMData.RepToCsvDatas, _
                                    gobjRMData.RepDatas, 0, blnNoViewList, Nothing, 0, "")


        End If

        Return lngRows

' Reached only through On Error. The half-filled list is cleared so that no stale rows remain
' beside the error message.
ErrFind:
        Me.lstData.Items.Clear()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "帳票検索")
        Return 0

    End Function

    ''' <summary>
    ''' Builds the same template, user and date filter as fnFindRepData. The keyword search here
    ''' uses a single column picked in cboDataType and joins it with AND instead of OR-ing checked
    ''' columns. There is no error handler, so exceptions reach the caller.
    ''' </summary>
    Private Function fnFindRepDataEx(ByVal blnTop As Boolean, ByVal blnDetail As Boolean) As String

        Dim blnNoViewList As Boolean
        Dim datS As Date
        Dim [datE] As Date

        Dim strRepID As String
        Dim strRepTableName As String
        Dim strDataS As String
        Dim strDataE As String
        Dim strFromChar As String
        Dim strToChar As String
        Dim intIndexNo As Integer
        Dim lngRepAtID As Long
        Dim lngRows As Long
        Dim strSQL1 As String
        Dim strSQL2 As String
        Dim strSQL3 As String

        Dim intSEQ As Integer
        Dim strDataTemplate As String
        Dim strDataUserID As String
        Dim strTemp As String
        Dim strKeyName As String
        Dim lngDataType As Long
        Dim strKeyWord As String
        Dim strSQL4 As String
        Dim lngViewCount As Long

        strRepID = ""
        strRepTableName = ""
        strFromChar = ""
        strToChar = ""
        strKeyName = ""
        strDataTemplate = ""
        strDataS = ""
        strDataE = ""
        strDataUserID = ""
        strSQL1 = ""
        strSQL2 = ""
        strSQL3 = ""
        strSQL4 = ""
        strKeyWord = ""

        strDataTemplate = cboDataTemplate.Text
        If (Val(strDataTemplate) = 0) And (IsNumeric(Strings.Left(strDataTemplate, 1)) = False) Then
            MsgBox("帳票が選択されていません。", MsgBoxStyle.Exclamation, "帳票割当")
            Return 0
        End If

        If blnTop = False Then
            datS = Me.dtpDataS.Value
            strFromChar = Format(datS, "yyyy/MM/dd")
            strToChar = Format(Me.dtpDataE.Value, "yyyy/MM/dd")

            [datE] = Me.dtpDataE.Value

            If strFromChar = strToChar Then
                strDataS = Year(datS)
                strDataE = Month(datS)
                strTemp = DateAndTime.Day(datS)

                strToChar = ""
                datS = DateSerial(Year(datS), Month(datS), DateAndTime.Day(datS))
                strFromChar = Format(datS, "yyyy/MM/dd")

                [datE] = DateSerial(Year(datS), Month(datS), DateAndTime.Day(datS) + 1)

                strToChar = Format([datE], "yyyy/MM/dd")
            Else
                [datE] = DateSerial(Year([datE]), Month([datE]), DateAndTime.Day([datE]) + 1)
                strToChar = Format([datE], "yyyy/MM/dd")
            End If

        End If

        intIndexNo = strDataTemplate.IndexOf(":")
        If intIndexNo > 0 Then
            strRepID = Strings.Left(strDataTemplate, intIndexNo)
            strTemp = Mid(strDataTemplate, intIndexNo + 2)
        End If

        ' The number before the colon in cboDataType selects the field by FIndexNo. Without a
        ' colon, intSEQ stays 0 and the keyword stays empty, so no keyword condition is added.
        If blnDetail = True Then
            strDataUserID = txtDataUserID.Text
            strDataTemplate = Me.cboDataType.Text
            intIndexNo = strDataTemplate.IndexOf(":")
            If intIndexNo > 0 Then
                intSEQ = Val(Strings.Left(strDataTemplate, intIndexNo))
                strKeyWord = Me.txtDataFindKeyWord.Text
            End If
        Else
            strDataUserID = ""
            strDataTemplate = ""
            intIndexNo = 0
        End If

        gobjRMData.RepDatas.DeleteAllCollection()
        lngRows = gobjRMData.RepLists.Find("", "", "", "", "", "")
        For Each objList As clsRepList In gobjRMData.RepLists
            If objList.RepID = strRepID Then
                strRepTableName = objList.RepTableName
                lngRepAtID = objList.RepAtID
                ' Fields are loaded for the matched template before the check. lngRows is
                ' therefore the field count here, so a template with no fields runs no query.
                lngRows = gobjRMData.RepFields.Find("", lngRepAtID, "", "", "", False)
                For Each objField As clsRepField In gobjRMData.RepFields
                    If objField.FIndexNo = intSEQ Then
                        strKeyName = objField.FieldName
                        lngDataType = objField.DataType
                        Exit For
                    End If
                Next

                If lngRows > 0 Then
                    strSQL1 = gobjRMData.fnSetSql(enmDBDataType.TypeText, "RepID", strRepID, "", False, "")
                    If strSQL1 <> "" Then
                        If strSQL2 <> "" Then
                            strSQL2 = strSQL2 & " AND " & strSQL1
                            gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                        Else
                            strSQL2 = strSQL1
                        End If
                    End If

                    strSQL1 = gobjRMData.fnSetSql(enmDBDataType.TypeText, "userid", strDataUserID, "", False, "")
                    If strSQL1 <> "" Then
                        If strSQL2 <> "" Then
                            strSQL2 = strSQL2 & " AND " & strSQL1
                            gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                        Else
                            strSQL2 = strSQL1
                        End If
                    End If

                    strSQL1 = gobjRMData.fnSetSql(enmDBDataType.TypeDate, "AddTime", strFromChar, "", False, strToChar)
                    If strSQL1 <> "" Then
                        If strSQL2 <> "" Then
                            strSQL2 = strSQL2 & " AND " & strSQL1
                            gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                        Else
                            strSQL2 = strSQL1
                        End If
                    End If

                    ' The keyword condition is added only when a field matched intSEQ and a
                    ' keyword was typed.
                    If strKeyName.Length > 0 And strKeyWord.Length > 0 Then
                        strSQL1 = gobjRMData.fnSetSql(lngDataType, strKeyName, strKeyWord, "", True, "")
                        If strSQL1 <> "" Then
                            If strSQL2 <> "" Then
                                strSQL2 = strSQL2 & " AND " & strSQL1
                                gobjLogging.ErrLog(0, "SQL", "SQL文__" & strSQL2, Nothing)
                            Else
                                strSQL2 = strSQL1
                            End If
                        End If
                    End If
                    lngRows = gobjRMData.RepDatas.Find(gobjRMData.RepFields, strRepTableName, "", strRepID, _
                                                      "", "", blnTop, My.Settings.MaxFindCount, strSQL2)
                    Exit For
                Else
                    Exit For
                End If

            End If
        Next

        If gobjRMData.RepDatas.Count > 0 Then
            For Each objRepField As clsRepField In gobjRMData.RepFields
                If objRepField.ViewField >= 1 Then
                    lngViewCount = lngViewCount + 1
                End If
            Next
            If lngViewCount = 0 Then
                blnNoViewList = True
            Else
                blnNoViewList = False
            End If
            sbInitListRepData(Me.lstData, gobjRMData.RepFields, blnNoViewList)
            mobjlistViewItemSorter1 = Nothing

            Call sbILoadListRepData(Me.lstData, gobjRMData.RepFields, gobjRMData.RepToCsvDatas, _
                                    gobjRMData.RepDatas, 0, blnNoViewList, Nothing, 0, "")


        End If

        Return lngRows

    End Function


    ''' <summary>
    ''' Returns the position of the UploadLogID column among the visible fields, counted
    ''' case-insensitively. It is the number of visible fields (ViewField &gt; 0) before it. If
    ''' UploadLogID is the third visible field, the result is 2, which sbLoadDnt uses as the
    ''' SubItems index, since SubItems(0) is the item's own text. The RepID parsed from the combo is
    ''' returned through strRepID.
    ''' </summary>
    Private Function fnGetUpLogColumn(ByRef strRepID As String) As Long

        Dim strDataTemplate As String
        Dim strColHeader As String
        Dim intIndexNo As Integer
        Dim lngField As Long

        strDataTemplate = ""
        strColHeader = ""
        fnGetUpLogColumn = 0
        ' Errors are skipped line by line, so a failure leaves the count reached so far.
        On Error Resume Next

        strDataTemplate = cboDataTemplate.Text
        If strDataTemplate.Length = 0 Then
            MsgBox("帳票が選択されていません。", MsgBoxStyle.Exclamation, "帳票割当")
            Exit Function
        End If
        intIndexNo = strDataTemplate.IndexOf(":")
        If intIndexNo > 0 Then
            strRepID = Strings.Left(strDataTemplate, intIndexNo)
            strColHeader = Mid(strDataTemplate, intIndexNo + 2)
        End If

        ' Also reloads the shared RepFields, replacing what the data search loaded.
        lngField = gobjRMData.RepLists.Find("", strRepID, "", "", "", "")
        For Each objRepList As clsRepList In gobjRMData.RepLists
            lngField = gobjRMData.RepFields.Find("", objRepList.RepAtID, "", "", "", False)
            For Each objRepField As clsRepField In gobjRMData.RepFields
                If objRepField.ViewField > 0 Then
                    fnGetUpLogColumn = fnGetUpLogColumn + 1
                    ' Removing the increment just made keeps UploadLogID itself out of the count.
                    ' Exit For leaves only the field loop, so the outer loop still visits any
                    ' further templates returned.
                    If StrConv(objRepField.FieldName, VbStrConv.Uppercase) = StrConv("UploadLogID", VbStrConv.Uppercase) Then
                        fnGetUpLogColumn = fnGetUpLogColumn - 1
                        Exit For
                    End If
                End If
            Next
        Next

    End Function
    Private Sub picJpeg_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lngWidth As Integer
        Dim lngHeight As Integer

        On Error Resume Next
        If mimgJpg Is Nothing = True Then
            Exit Sub
        End If

        ' Scales by mlngJpgRatio percent. / is floating-point division, and CInt rounds half to
        ' even, so a width of 1653 at 75 gives 1239.75 and draws 1240 pixels.
        lngWidth = CInt(mimgJpg.Width * mlngJpgRatio * 1 / 100)
        lngHeight = CInt(mimgJpg.Height * mlngJpgRatio * 1 / 100)

        e.Graphics.DrawImage(mimgJpg, 0, 0, lngWidth, lngHeight)

    End Sub

    Private Sub tlsDataViewRatio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsDataViewRatio.SelectedIndexChanged

        On Error Resume Next
        ' Val reads the leading number of the combo text, so "75%" gives 75 and text with no
        ' leading digits gives 0. The ratio is stored even when no image is loaded.
        mlngJpgRatio = Val(tlsDataViewRatio.Text)

        If mimgJpg Is Nothing = True Then
            Exit Sub
        End If
        ' Zooming works by resizing picDntView, because its Paint handler stretches the image to
        ' the box size.
        picDntView.Width = CInt(mimgJpg.Width * mlngJpgRatio * 1 / 100)
        picDntView.Height = CInt(mimgJpg.Height * mlngJpgRatio * 1 / 100)

        Refresh()


    End Sub

    ''' <summary>
    ''' This and the next three toolbar buttons each close the form.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Me.Close()

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.Close()

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()

    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs when a template is picked. It clears the search inputs, loads the template's fields
    ''' into the shared RepFields and lists them as "FIndexNo:ColHeader" check items, with FindKey =
    ''' 1 pre-checked. It then runs an undated search and sets the date pickers to span the results.
    ''' Errors are skipped line by line.
    ''' </summary>
    Private Sub cboDataTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataTemplate.SelectedIndexChanged
        Dim strDataTemplate As String
        Dim intIndexNo As Integer

        Dim strRepID As String
        Dim strRepAtID As String
        Dim lngField As Long
        Dim lngKeyField As Long
        Dim blnNoKey As Boolean
        Dim blnIsCheck As Boolean

        Dim datS As Date
        Dim [datE] As Date
        Dim intLoop As Integer
        Dim tlistSyuturyokuData As clsRepData

        strRepAtID = ""

        On Error Resume Next

        cboDataType.Items.Clear()
        clstKeyColumn.Items.Clear()
        txtDataFindKeyWord.Text = ""

        strDataTemplate = Me.cboDataTemplate.Text
        intIndexNo = strDataTemplate.IndexOf(":")
        ' The prompt entry has no colon, so selecting it only clears the search inputs and
        ' returns.
        If intIndexNo > 0 Then
            strRepID = Strings.Left(strDataTemplate, intIndexNo)
        Else
            Exit Sub
        End If

        For Each objList As clsRepList In gobjRMData.RepLists
            If objList.RepID = strRepID Then
                ' If no template matches, strRepAtID stays empty and the field load below runs
                ' with an empty RepAtID.
                strRepAtID = objList.RepAtID
                Exit For
            End If
        Next

        lngField = gobjRMData.RepFields.Find("", strRepAtID, "", "", "", False)
        For Each objField As clsRepField In gobjRMData.RepFields
            If objField.FindKey = 1 Then
                lngKeyField = lngKeyField + 1
            End If
        Next
        If lngKeyField = 0 Then
            blnNoKey = True
        End If

        clstKeyColumn.Items.Clear()
        For Each objField As clsRepField In gobjRMData.RepFields
            blnIsCheck = IIf(objField.FindKey = 1, True, False)
            strDataTemplate = objField.FIndexNo & ":" & objField.ColHeader
            clstKeyColumn.Items.Add(strDataTemplate, blnIsCheck)
        Next

        ' The keyword box is usable only when there is at least one column to check.
        If clstKeyColumn.Items.Count > 0 Then
            txtDataFindKeyWord.Enabled = True
        Else
            txtDataFindKeyWord.Enabled = False
        End If

        Me.lstData.Items.Clear()

        ' Passing True and False gives no date range and no user filter. fnFindRepData builds the
        ' list columns from the RepFields loaded just above.
        lngField = fnFindRepData(True, False)

        lstData.AutoResizeColumns(System.Windows.Forms.ColumnHeaderAutoResizeStyle.HeaderSize)
        sbSetListSorter(True, False, False, False, False, False)

        ' The first record sets both bounds, and later records widen them. Records added at 10:00,
        ' 08:00 and 12:00 on one day give 08:00 and 12:00. A later dated search uses only the date
        ' part of each picker and extends the end by a day, so all of these records fall inside
        ' the range.
        If lstData.Items.Count > 0 Then
            datS = Today
            [datE] = Today
            intLoop = 0
            intLoop = 0
            If gobjRMData.RepDatas.Count > 0 Then
                For Each tlistSyuturyokuData In gobjRMData.RepDatas
                    intLoop = intLoop + 1
                    If intLoop = 1 Then
                        datS = tlistSyuturyokuData.AddTime
                        [datE] = tlistSyuturyokuData.AddTime
                    Else
                        If [datE] < tlistSyuturyokuData.AddTime Then
                            [datE] = tlistSyuturyokuData.AddTime
                        End If
                        If datS > tlistSyuturyokuData.AddTime Then
                            datS = tlistSyuturyokuData.AddTime
                        End If
                    End If
                Next
                dtpDataS.Value = datS
                dtpDataE.Value = [datE]
            End If

        End If

    End Sub

    Private Sub tlsTemplatePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlsTemplatePrint.Click
        Dim strPDF As String
        Dim frmPdfView As frmPdfView

        ' lblPdf.Text comes from the selected template's PDFFormatFileName and is appended
        ' directly after "LORRALOR_Form" with no separator. The stored name must therefore supply
        ' whatever separator or suffix the path needs.
        strPDF = gobjInfo.AppDefaultPath & "\" & "LORRALOR_Form" & Me.lblPdf.Text
        If System.IO.File.Exists(strPDF) = False Then
            MsgBox("PDFファイルが存在しません。ファイルを確認してください。", MsgBoxStyle.OkOnly, "PDFプレビュー")
            Exit Sub
        End If

        ' The viewer is shown modally and disposed once it closes.
        frmPdfView = New frmPdfView
        frmPdfView.PdfFileName = strPDF
        frmPdfView.ShowDialog()
        frmPdfView.Dispose()
        frmPdfView = Nothing

    End Sub

    Private Sub mnuHelpVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpVer.Click
        Dim frmSplash As frmSplashScreen

        ' The splash form is shown modally with ViewMode 1 and then disposed.
        frmSplash = New frmSplashScreen()
        frmSplash.ViewMode = 1
        frmSplash.ShowDialog()
        frmSplash.Dispose()

    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Close()

    End Sub

    Private Sub frmDntManager_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The image panel takes the layout panel's height minus GroupBox2 and a 10-pixel margin;
        ' 600 - 120 - 10 gives 470. picDntView is then set to fill it, which also replaces any
        ' size set by the zoom combo.
        Me.Panel1.Height = Me.TableLayoutPanel2.Height - Me.GroupBox2.Height - 10
        Me.picDntView.Height = Me.Panel1.Height
        Me.picDntView.Width = Me.Panel1.Width

    End Sub

    ''' <summary>
    ''' The whole image is stretched to the current box size, so the drawn aspect ratio follows the
    ''' box rather than the image. mlngJpgRatio affects the result only through the box size set
    ''' when the zoom changes.
    ''' </summary>
    Private Sub picDntView_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDntView.Paint
        Dim lngWidth As Integer
        Dim lngHeight As Integer

        If mimgJpg Is Nothing = True Then
            Exit Sub
        End If

        lngWidth = picDntView.Width
        lngHeight = picDntView.Height

        e.Graphics.DrawImage(mimgJpg, 0, 0, lngWidth, lngHeight)

    End Sub

End Class
