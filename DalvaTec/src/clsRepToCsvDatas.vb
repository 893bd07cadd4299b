' Keeps an in-memory, keyed list of clsRepToCsvData rows and mirrors it to the tbl_RepToCsvData
' table through OleDb. Find refills the list from a filtered SELECT. Update writes each member
' back by updating a matching row or inserting a new one. The two import methods build members
' from a text or CSV file and write each one straight away. Most filters come from fnGetSelectSQL,
' whose WHERE part is handed back by reference and reused for UPDATE and DELETE. All writes share
' the global gobjDBConnetction, which is opened before and closed after each statement.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Enumerating an instance yields the stored clsRepToCsvData objects in insertion order through the
''' wrapped Collection.
''' </summary>
Public Class clsRepToCsvDatas
	Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Created in the constructor. Keys are strings: the AtNo text after Find, the line number
    ''' after GetFileInport, or the FieldName after GetCsvFileInport.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Used both in the SQL text and as the name by which result tables are looked up in the
    ''' returned DataSet, so the two uses must agree.
    ''' </summary>
    Private Const mstrTABLE_NAME As String = "tbl_RepToCsvData"

    '追加
    Public Function Add(Optional ByRef sKey As String = "") As clsRepToCsvData
        Dim objNewMember As clsRepToCsvData
        objNewMember = New clsRepToCsvData
        objNewMember.Key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If
        Add = objNewMember
        '後処理
        objNewMember = Nothing
    End Function

    ''' <summary>
    ''' Accepts either a string key or a 1-based position, as Microsoft.VisualBasic.Collection does.
    ''' Because keys are stored as text, Item("5") finds the member keyed 5, while Item(5) returns
    ''' the fifth member. A missing key or an out-of-range index raises an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepToCsvData
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function


    ''' <summary>
    ''' Removes the member from the list only; its table row stays. Delete removes both.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub


    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' Creates the empty list that every other member of the class works on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub


    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    '------------------------------------------------------------------------------------------
    '	機能：ファルートテーブルの指定キーデータを抹消する
    '
    '	引数：vntIndexKey As Object    ---キー値（コレクションの識別Key
    '
    '	機能：指定キーデータをコレクションとデータベーステーブルから削除する
    '------------------------------------------------------------------------------------------
    Public Function Delete(ByRef vntIndexKey As Object) As Integer
        ' Removes the member from the table by its AtNo, then from the list. Returns the affected
        ' row count or a negative code.
        Dim lngRet As Integer
        Dim lngErrNo, lngDbRet As Integer
        Dim strErrDescription As String
        Dim strSql As String
        Dim strWhereSql As String

        strWhereSql = ""
        On Error GoTo ErrorHandler
        ' Asks for an exact-match filter on the member's AtNo (blnUpDate True), and only the WHERE
        ' part returned by reference is used. For example, AtNo 5 gives ' WHERE  AtNo = 5'. A key
        ' that is not in the list raises an error here and reaches ErrorHandler before any
        ' database call.
        strSql = fnGetSelectSQL(mCol.Item(vntIndexKey).AtNo, "", "", "", "", False, True, strWhereSql)
        ' An empty SQL string means fnGetSelectSQL failed: nothing is deleted, and -1 is returned
        ' after logging.
        If strSql <> "" Then
            lngDbRet = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
            ' A negative result from fnDeleteDB is returned before the list is touched, so the
            ' list keeps the member when the table delete fails.
            If lngDbRet < 0 Then
                Delete = lngDbRet
                Exit Function
            End If
        Else
            lngErrNo = 1
            Call LogErrA(-lngErrNo, "DB", "clsRepToCsvDatas:Delete Method DeleteNG:" & vntIndexKey, False)
            GoTo NormalizeExit
        End If


        ' The member leaves the list only after the delete ran without error. The result is the
        ' ExecuteNonQuery count, which is 0 if no row had that AtNo.
        mCol.Remove(vntIndexKey)
        Delete = lngDbRet
        Exit Function

NormalizeExit:
        lngRet = -lngErrNo
        Call LogErrA(-lngErrNo, "DB", "clsRepToCsvDatas:Delete Method", False)
        Delete = lngRet
        Exit Function

' Runtime errors are logged, ResetTrans is called, and the negated error number is returned.
ErrorHandler:
        lngErrNo = Err.Number
        Call LogErrA(-lngErrNo, "DB", "clsRepToCsvDatas:Delete Method" & Err.Description, False)
        strErrDescription = Err.Description
        lngRet = -lngErrNo
        Call ResetTrans()
        Delete = lngRet
    End Function


    '------------------------------------------------------------------------------------------
    '	機能：ファルートテーブルの指定キーデータを抹消する
    '
    '	引数：strCSVAtID As String    ---リンクテーブルID
    '------------------------------------------------------------------------------------------
    Public Function DeleteData(ByRef strCSVAtID As String) As Integer
        ' Deletes the table rows with the given LinkTableID and returns the affected count or a
        ' negative code. The list is not changed.
        Dim lngRet As Integer
        Dim lngErrNo As Integer
        Dim lngDbRet As Integer
        Dim strErrDescription As String
        Dim strWhereSql As String

        strWhereSql = ""
        On Error GoTo ErrorHandler
        ' A value that Val reads as 0 (empty, non-numeric or "0") deletes nothing. lngErrNo stays
        ' 0, so NormalizeExit logs and returns 0, the same result as a delete that matched no
        ' rows.
        If Val(strCSVAtID) = 0 Then
            lngErrNo = 0
        Else
            ' For example, "15" gives ' WHERE LinkTableID = 15'. Val stops at the first
            ' non-numeric character, so "15a" targets the same rows.
            strWhereSql = " WHERE LinkTableID = " & Val(strCSVAtID)
            If strWhereSql <> "" Then
                lngDbRet = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
            Else
                lngErrNo = 1
                Call LogErrA(-lngErrNo, "DB", "clsRepToCsvDatas:DeleteData Method DeleteNG:" & strCSVAtID, False)
                GoTo NormalizeExit
            End If
            DeleteData = lngDbRet
            Exit Function
        End If

NormalizeExit:
        lngRet = -lngErrNo
        Call LogErrA(-lngErrNo, "DB", "clsRepToCsvDatas:Delete Method", False)
        DeleteData = lngRet
        Exit Function

ErrorHandler:
        lngErrNo = Err.Number
        Call LogErrA(-lngErrNo, "DB", "clsRepToCsvDatas:Delete Method" & Err.Description, False)
        strErrDescription = Err.Description
        lngRet = -lngErrNo
        Call ResetTrans()
        DeleteData = lngRet

    End Function

    '------------------------------------------------------------------------------------------
    '	機能：キー指定にてファルートテーブルからデータを取得する
    '------------------------------------------------------------------------------------------
    Public Function Find(Optional ByVal strAtNo As String = "", _
     Optional ByVal strRepAtID As String = "", _
     Optional ByVal strFIndexNo As String = "", _
      Optional ByVal strFieldName As String = "", _
     Optional ByVal strCSVLinkTableID As String = "", _
    Optional ByVal blnOutput As Boolean = False) As Integer
        ' Replaces the list contents with the rows matching the given filters. Returns how many
        ' rows were loaded, or a negative error code.
        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter
        Dim strSql As String
        Dim lngRet As Integer
        Dim lngErrNo As Integer
        Dim strWhereSql As String

        strWhereSql = ""
        On Error GoTo ErrorHandler

        strSql = ""
        ' Every filter compares with "=". With blnOutput True, only rows with SumData = 1 are
        ' selected. Empty arguments add no condition, so a call with no arguments loads the whole
        ' table ordered by RepAtID and FIndexNo.
        strSql = fnGetSelectSQL(strAtNo, strRepAtID, strFIndexNo, strFieldName, strCSVLinkTableID, blnOutput, False, strWhereSql)

        If strSql <> "" Then
            ' The query runs before the list is touched, so an error at this point leaves the
            ' current members in place.
            ds = fnCreateDynaset(strSql, da, mstrTABLE_NAME)
        Else
            lngErrNo = glngERR_MAKE_SQL
            GoTo NormalizeExit
        End If
        ' The list goes through fnRemoveMember before refilling. A non-zero result stops Find with
        ' the negated glngERR_DELT_COL, and no rows are added.
        lngErrNo = fnRemoveMember(mCol)

        If lngErrNo <> 0 Then
            lngErrNo = glngERR_DELT_COL
        Else

            ' Returns the number of rows added, or a negative error. If fnAddDBData fails midway,
            ' the rows added before the failure stay in the list.
            lngErrNo = fnAddDBData(ds)
            If lngErrNo < 0 Then
                Find = lngErrNo
                Exit Function
            End If

            Find = lngErrNo
            Exit Function
        End If

NormalizeExit:
        lngRet = -lngErrNo
        Call LogErrA(-lngErrNo, "DB", "clsRepToCsvData:Find Method", False)
        Find = lngRet
        Exit Function

ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepToCsvData:Find Method" & Err.Description, False)
        Find = -Err.Number
    End Function
    ''' <summary>
    ''' Copies each row of the tbl_RepToCsvData table in the DataSet into a new member and returns
    ''' how many rows were read. Putting vbNullString before CStr turns DBNull into an empty string,
    ''' so a null numeric column becomes 0 through Val and a null text column becomes "".
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer
        Dim objDr As DataRow
        Dim objData As clsRepToCsvData
        Dim strTable As String
        Dim cnt As Integer
        strTable = Trim(mstrTABLE_NAME)

        On Error GoTo ErrorHandler

        For Each objDr In objDst.Tables(strTable).Rows
            objData = New clsRepToCsvData
            cnt = cnt + 1
            objData.Key = Trim(CStr(vbNullString & objDr("AtNo")))
            objData.AtNo = Val(CStr(vbNullString & objDr("AtNo")))
            objData.RepAtID = Val(CStr(vbNullString & objDr("RepAtID")))
            objData.FIndexNo = Val(CStr(vbNullString & objDr("FIndexNo")))
            objData.FieldName = Trim(CStr(vbNullString & objDr("FieldName")))
            objData.DataType = Val(CStr(vbNullString & objDr("DataType")))
            objData.ColNum = Val(CStr(vbNullString & objDr("ColNum")))
            objData.FindKey = Val(CStr(vbNullString & objDr("FindKey")))
            objData.ViewField = Val(CStr(vbNullString & objDr("ViewField")))
            objData.SumData = Val(CStr(vbNullString & objDr("SumData")))
            objData.LinkTableID = Val(CStr(vbNullString & objDr("LinkTableID")))
            objData.LinkTable = Trim(CStr(vbNullString & objDr("LinkTable")))
            objData.LinkField = Trim(CStr(vbNullString & objDr("LinkField")))
            objData.LinkFieldNo = Val(CStr(vbNullString & objDr("LinkFieldNo")))
            objData.LinkOrderNo = Val(CStr(vbNullString & objDr("LinkOrderNo")))
            objData.ExcelRange = Trim(CStr(vbNullString & objDr("ExcelRange")))
            objData.PrintComment = Trim(CStr(vbNullString & objDr("PrintComment")))
            objData.LinkRecNo = Val(CStr(vbNullString & objDr("LinkRecNo")))
            ' Renewal passes through the text form "yyyy/MM/dd HH:mm:ss" before CDate, which drops
            ' any fraction of a second.
            objData.Renewal = CDate(VB6.Format(objDr("Renewal"), "yyyy/MM/dd HH:mm:ss"))
            ' The collection key is the formatted AtNo, so AtNo 12 is stored under "12". A second
            ' row with the same AtNo raises a duplicate-key error, and the method returns the
            ' negated error number with earlier rows still in the list.
            mCol.Add(objData, VB6.Format(objData.AtNo, ""))
            objData = Nothing

        Next
        ' A table with no rows returns 0.
        Return cnt
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepToCsvData:fnAddDBData Method" & Err.Description, False)
        Return -Err.Number

    End Function
    ''' <summary>
    ''' For example, AtNo 7 gives "DELETE FROM tbl_RepToCsvData WHERE AtNo = 7".
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String
        Dim strSql As String
        On Error GoTo ErrorHandler

        strSql = ""
        strSql = "DELETE FROM tbl_RepToCsvData WHERE"
        strSql = strSql & " AtNo = " & lngAtNo
        fnGetDeleteSQL = strSql

        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepToCsvData:fnGetDeleteSQL Method" & Err.Description, False)
        Return ""
    End Function
    ''' <summary>
    ''' Each non-empty argument adds one exact comparison, and the comparisons are joined with AND.
    ''' Numeric arguments pass through Val, so "x" becomes 0, and FieldName is quoted with its
    ''' single quotes doubled. The WHERE part is also returned through strWhereSql so callers can
    ''' reuse the same filter in UPDATE or DELETE. On error the function logs and returns "", which
    ''' each caller treats as failure.
    ''' </summary>
    Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "", _
    Optional ByVal strRepAtID As String = "", _
    Optional ByVal strFIndexNo As String = "", _
    Optional ByVal strFieldName As String = "", _
    Optional ByVal strLinkTableID As String = "", _
    Optional ByVal blnOutput As Boolean = False, _
           Optional ByVal blnUpDate As Boolean = False, _
     Optional ByRef strWhereSql As String = "") As String
    '------------------------------------------------------------------------------------------
    '	機能：検索条件用SQL文の作成
    '
    '	機能：外部より受け取った検索条件から対応するＳＱＬ文を作成する
    '------------------------------------------------------------------------------------------
        Dim strSql As String
        Dim strOpe As String
        Dim strMark As String
        Dim strWhereDetailSql As String

        strWhereDetailSql = ""
        On Error GoTo ErrorHandler

        strSql = "SELECT * FROM tbl_RepToCsvData"
        If blnUpDate Then
            strOpe = " = "
            strMark = ""
        Else
            strOpe = " like "
            strMark = "%"
        End If
        If Trim(strAtNo) <> "" Then
            ' The IIf adds " AND " only once something is already in the filter. The same pattern
            ' repeats for each later condition.
            strWhereDetailSql = IIf(Trim(strWhereDetailSql) <> "", strWhereDetailSql & " AND ", strWhereDetailSql)
            strWhereDetailSql = strWhereDetailSql & " AtNo = " & Val(strAtNo)
        End If
        If Trim(strRepAtID) <> "" Then
            strWhereDetailSql = IIf(Trim(strWhereDetailSql) <> "", strWhereDetailSql & " AND ", strWhereDetailSql)
            strWhereDetailSql = strWhereDetailSql & " RepAtID = " & Val(strRepAtID)
        End If
        If Trim(strFIndexNo) <> "" Then
            strWhereDetailSql = IIf(Trim(strWhereDetailSql) <> "", strWhereDetailSql & " AND ", strWhereDetailSql)
            strWhereDetailSql = strWhereDetailSql & " FIndexNo = " & Val(strFIndexNo)
        End If
        If Trim(strFieldName) <> "" Then
            strWhereDetailSql = IIf(Trim(strWhereDetailSql) <> "", strWhereDetailSql & " AND ", strWhereDetailSql)
            strWhereDetailSql = strWhereDetailSql & " FieldName = '" & Replace(strFieldName, "'", "''") & "'"
        End If
        If Trim(strLinkTableID) <> "" Then
            strWhereDetailSql = IIf(Trim(strWhereDetailSql) <> "", strWhereDetailSql & " AND ", strWhereDetailSql)
            strWhereDetailSql = strWhereDetailSql & " LinkTableID = " & Val(strLinkTableID)
        End If
        If blnOutput Then
            strWhereDetailSql = IIf(Trim(strWhereDetailSql) <> "", strWhereDetailSql & " AND ", strWhereDetailSql)
            strWhereDetailSql = strWhereDetailSql & " SumData = 1"
        End If
        ' Example: strRepAtID "12" and strFIndexNo "3" give strWhereSql ' WHERE  RepAtID = 12 AND
        ' FIndexNo = 3'. The full text is then 'SELECT * FROM tbl_RepToCsvData WHERE  RepAtID = 12
        ' AND  FIndexNo = 3 ORDER BY RepAtID, FIndexNo '. With no conditions, strWhereSql becomes
        ' "" and all rows are selected.
        strWhereSql = IIf(Len(strWhereDetailSql) > 0, " WHERE " & strWhereDetailSql, "")
        strSql = strSql & strWhereSql & _
                 " ORDER BY RepAtID, FIndexNo "
        fnGetSelectSQL = strSql
        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepToCsvData:fnGetSelectSQL Method" & Err.Description, False)

        Return ""
    End Function

    ''' <summary>
    ''' Runs DELETE FROM on the given table with the caller's WHERE text. Returns the affected row
    ''' count, or -1 after logging an exception. An empty WHERE text deletes every row of the table.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim lngRet As Integer
        Dim lngDbRet As Long
        Dim strSql As String = ""
        Dim strSetSql As String = ""

        ' OpenDB is called only when no connection object exists yet. The connection is then
        ' opened and closed around this single statement, including in the Catch block.
        If gobjDBConnetction Is Nothing Then
            lngDbRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        Try
            gobjDBConnetction.Open()
            strSql = " DELETE FROM " & strTableName & " "
            strSql &= strWhereSql
            Dim objCmd As New OleDbCommand(strSql, gobjDBConnetction)
            Dim intRet As Integer = objCmd.ExecuteNonQuery()
            lngRet = intRet
            gobjDBConnetction.Close()
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepToCsvDatas:fnDelete Method" & CStr(ex.GetHashCode()) & "//" & ex.Message, False)
            lngRet = -1
            gobjDBConnetction.Close()
        End Try
        Return lngRet
    End Function

    ''' <summary>
    ''' The SET list covers every column that fnAddDBData reads except AtNo. The WHERE text comes
    ''' from fnGetSelectSQL, so all rows matched by the lookup receive this member's values. Returns
    ''' the affected row count or -1.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsRepToCsvData, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim lngRet As Integer
        Dim lngDbRet As Long
        Dim strSql As String = ""
        Dim strSetSql As String = ""
        Dim strValueSql As String = ""

        Try
            strSql = " UPDATE " & strTableName & " "
            ' Keep the placeholders in this order. OleDb binds parameters by position, not by
            ' name, and fnSetDBPara adds them in exactly this sequence.
            strSetSql = "SET RepAtID = @RepAtID, FIndexNo = @FIndexNo, FieldName = @FieldName, DataType = @DataType, ColNum = @ColNum, FindKey = @FindKey,  ViewField = @ViewField,  SumData = @SumData,  LinkTableID = @LinkTableID, LinkTable = @LinkTable, LinkField = @LinkField, LinkFieldNo = @LinkFieldNo, LinkOrderNo = @LinkOrderNo, ExcelRange = @ExcelRange, PrintComment = @PrintComment, LinkRecNo = @LinkRecNo, Renewal = @Renewal"
            strSql = strSql & strSetSql & strWhereSql
            lngDbRet = fnSetDBPara(objTmp, strSql)
            lngRet = lngDbRet
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepToCsvDatas:fnUpdateDB Method" & CStr(ex.GetHashCode()) & "//" & ex.Message, False)
            lngRet = -1
        End Try
        Return lngRet
    End Function

    ''' <summary>
    ''' AtNo is not in the column list, so its value is left to the table definition. Returns the
    ''' affected row count or -1.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsRepToCsvData, ByVal strTableName As String) As Long
        Dim lngRet, lngDbRet As Long
        Dim strSql As String = ""
        Dim strFieldSql As String = ""
        Dim strValueSql As String = ""

        Try
            strSql = " INSERT INTO " & strTableName & " "
            ' The column order matches the parameter order in fnSetDBPara, which OleDb binds
            ' positionally.
            strFieldSql = " (RepAtID, FIndexNo, FieldName, DataType, ColNum, FindKey, ViewField, SumData, LinkTableID, LinkTable, LinkField, LinkFieldNo, LinkOrderNo, ExcelRange, PrintComment, LinkRecNo, Renewal)"
            strValueSql = " VALUES( @RepAtID, @FIndexNo, @FieldName, @DataType, @ColNum, @FindKey, @ViewField, @SumData, @LinkTableID, @LinkTable, @LinkField, @LinkFieldNo, @LinkOrderNo, @ExcelRange, @PrintComment, @LinkRecNo, @Renewal) "
            strSql = strSql & strFieldSql & strValueSql
            lngDbRet = fnSetDBPara(objTmp, strSql)
            lngRet = lngDbRet
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepToCsvDatas:fnInsertDB Method" & CStr(ex.GetHashCode()) & "//" & ex.Message, False)
            lngRet = -1
        End Try
        Return lngRet
    End Function

    ''' <summary>
    ''' Shared executor for fnUpdateDB and fnInsertDB. It opens the global connection, binds the
    ''' member's fields as parameters, runs the statement and closes the connection. Returns the
    ''' affected row count, or -1 if execution or closing fails.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsRepToCsvData, ByRef strSql As String) As Long
        Dim lngRet As Long

        If gobjDBConnetction Is Nothing Then
            Dim lngDbRet As Long = OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        Try
            ' A failed Open is only logged, not returned, so the outcome then depends on
            ' ExecuteNonQuery below.
            gobjDBConnetction.Open()
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepToCsvData:fnSetDBPara Method OpenDB" & CStr(ex.GetHashCode()) & "//" & ex.Message, True)
        End Try
        Try
            Dim objCmd As New OleDbCommand(strSql, gobjDBConnetction)
            ' Parameters are added in the same order as the placeholders in both the UPDATE SET
            ' list and the INSERT VALUES list. Changing one order without the others shifts values
            ' into the wrong columns.
            objCmd.Parameters.AddWithValue("@RepAtID", objTmp.RepAtID)
            objCmd.Parameters.AddWithValue("@FIndexNo", objTmp.FIndexNo)
            objCmd.Parameters.AddWithValue("@FieldName", objTmp.FieldName)
            objCmd.Parameters.AddWithValue("@DataType", objTmp.DataType)
            objCmd.Parameters.AddWithValue("@ColNum", objTmp.ColNum)
            objCmd.Parameters.AddWithValue("@FindKey", objTmp.FindKey)
            objCmd.Parameters.AddWithValue("@ViewField", objTmp.ViewField)
            objCmd.Parameters.AddWithValue("@SumData", objTmp.SumData)
            objCmd.Parameters.AddWithValue("@LinkTableID", objTmp.LinkTableID)
            objCmd.Parameters.AddWithValue("@LinkTable", objTmp.LinkTable)
            objCmd.Parameters.AddWithValue("@LinkField", objTmp.LinkField)
            objCmd.Parameters.AddWithValue("@LinkFieldNo", objTmp.LinkFieldNo)
            objCmd.Parameters.AddWithValue("@LinkOrderNo", objTmp.LinkOrderNo)
            objCmd.Parameters.AddWithValue("@ExcelRange", objTmp.ExcelRange)
            objCmd.Parameters.AddWithValue("@PrintComment", objTmp.PrintComment)
            objCmd.Parameters.AddWithValue("@LinkRecNo", objTmp.LinkRecNo)
            Dim intRet As Integer
            ' Renewal is stamped with the current time as an OleDb Date, so the member's own
            ' Renewal value is not written.
            Dim objPara As New OleDbParameter("@Renewal", OleDbType.Date)
            objPara.Value = Now
            objCmd.Parameters.Add(objPara)
            intRet = objCmd.ExecuteNonQuery()
            lngRet = intRet
        Catch ex As Exception
            Call LogErrA(-1, "DB", "fnSetDBPara Method" & CStr(ex.GetHashCode()) & "//" & ex.Message, True)
            lngRet = -1
        End Try
        Try
            ' Close runs even after a failed execute. A close failure replaces the result with -1.
            gobjDBConnetction.Close()
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepToCsvData:fnSetDBPara Method Close()" & CStr(ex.GetHashCode()) & "//" & ex.Message, True)
            lngRet = -1
        End Try
        Return lngRet
    End Function


    '------------------------------------------------------------------------------------------
    '	機能：条件指定にてファルートテーブルを更新する
    '
    '	機能：コレクションの内容にてテーブルを更新する
    '------------------------------------------------------------------------------------------
    Public Function Update(Optional ByVal strRepAtID As String = "") As Integer
        ' Writes list members to the table and returns how many were written, or a negative code.
        Dim dsSet As New DataSet
        Dim da As New OleDbDataAdapter
        Dim strWhereSql As String = ""
        Dim blnFind As Boolean
        Dim strSql As String
        Dim objTmp As clsRepToCsvData
        Dim lngCnt As Integer
        Dim lngRet As Integer
        Dim lngErrNo As Integer
        Dim strTargetRepAtID As String = ""
        Dim objTable As DataTable


        On Error GoTo ErrorHandler
        ' With strRepAtID given, members with another RepAtID are skipped, and the loop ends after
        ' the first member that matches, so only that one is written. Without it, each member is
        ' written in turn. In both cases the first failed write ends the method.
        For Each objTmp In mCol

            If Trim(strRepAtID) <> "" Then
                '更新明細番号が指定ありの場合で、当該データが違う場合
                If VB6.Format(objTmp.RepAtID, "") <> Trim(strRepAtID) Then
                    GoTo NextNormalize
                Else
                    blnFind = True
                End If
            End If

            If Trim(strRepAtID) = "" Then
                strTargetRepAtID = objTmp.RepAtID
            Else
                strTargetRepAtID = strRepAtID
            End If


            strSql = ""
            ' The existing row is looked up by RepAtID, FIndexNo and LinkTableID, not by AtNo. The
            ' same exact-match WHERE text is then reused by fnUpdateDB.
            strSql = fnGetSelectSQL("", objTmp.RepAtID, objTmp.FIndexNo, "", objTmp.LinkTableID, False, True, strWhereSql)
            If strSql <> "" Then
                dsSet = fnCreateDynaset(strSql, da, mstrTABLE_NAME)
            Else
                GoTo ErrorHandler
            End If
            objTable = dsSet.Tables(Trim(mstrTABLE_NAME))
            ' If a matching row exists it is updated; if there is none, or no result table, a new
            ' row is inserted.
            If (objTable Is Nothing) = False Then
                If objTable.Rows.Count > 0 Then
                    lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)

                    If lngRet >= 0 Then
                        GoTo NextCount
                    Else
                        ' lngErrNo holds the positive code so that NormalizeExit can return it
                        ' negated. With lngRet at -1, Update returns -1.
                        lngErrNo = -lngRet
                        GoTo NormalizeExit
                    End If

                Else
                    lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
            Else
                lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
            End If
            If lngRet < 0 Then
                lngErrNo = -lngRet
                GoTo NormalizeExit
            End If
NextCount:
            ' Counts written members; for example, three written members give 3. When strRepAtID
            ' matches no member, nothing is counted and 0 is returned.
            lngCnt += 1
NextNormalize:
            If blnFind = True Then
                Exit For
            End If
        Next
        Return lngCnt
NormalizeExit:
        Update = -lngErrNo
        Call LogErrA(lngErrNo, "DB", "clsRepToCsvData:Update Method", False)
        Exit Function
ErrorHandler:
        Update = -Err.Number
        Call LogErrA(Err.Number, "DB", "clsRepToCsvData:Update Method " & Err.Description, False)


    End Function


    ''' <summary>
    ''' Passes the list to fnRemoveMember, as Find does before refilling. The table is not touched,
    ''' and the result is discarded.
    ''' </summary>
    Public Sub DeleteAllCollection()
        Dim lngRet As Integer

        lngRet = fnRemoveMember(mCol)

    End Sub
    ''' <summary>
    ''' Reads a comma-separated text file and turns each line whose first split field is numeric
    ''' into a member with the given RepAtID. Each member is added to the list under its line number
    ''' and its table row is updated or inserted at once. Returns the number of lines read, or -1
    ''' after logging.
    ''' </summary>
    Public Function GetFileInport(ByRef strFileName As String, ByRef lngRepAtID As Long, ByRef strRepID As String) As Integer
        Dim intFile1 As Short
        Dim intLineCount As Short
        Dim intLine As Short
        Dim strInputLine() As String
        Dim strLine() As String
        Dim strText As String = ""
        Dim strTmpRecords() As String
        Dim intI As Short
        Dim strRecord As String
        Dim strComment As String
        Dim da As New OleDbDataAdapter
        Dim objResSql As Object
        Dim strSql As String
        Dim objTmp As clsRepToCsvData
        Dim strWhereDetail As String
        Dim lngRet As Integer
        Dim lngErrNo As Integer
        Dim strWhereSql As String


        strWhereSql = ""

        On Error GoTo ErrorHandler
        '-----------------------------------------------------------------------------------------------
        'FILEの存在チェック-----
        If Len(Dir(strFileName)) <= 0 Then                              '元FILEの存在調査
            strText = strFileName & "無し"
            GoTo ErrorHandler
        End If


        intFile1 = FreeFile()
        FileOpen(intFile1, strFileName, OpenMode.Input)
        intLineCount = 0
        ' All lines are read into a 1-based array (element 0 stays unused), and the file is closed
        ' before any database work. The counters are Short, so more than 32767 lines raises an
        ' overflow that ends in ErrorHandler.
        Do Until EOF(intFile1)
            intLineCount = intLineCount + 1
            '字数変更
            ReDim Preserve strInputLine(intLineCount)
            strInputLine(intLineCount) = LineInput(intFile1)
        Loop
        'ファイルクローズ
        FileClose(intFile1)
        ' Zeroing the handle stops ErrorHandler from closing the file a second time.
        intFile1 = 0
        intLine = 0

        For intI = 1 To intLineCount

            strLine = Split(strInputLine(intI), ",")
            ' CheckSplitData splits the line into strTmpRecords, expecting 23 fields. The
            ' positions used below are one lower than the IndexNo values that GetCsvFileInport
            ' maps to the same properties; for example, position 1 here and IndexNo 2 there both
            ' give FIndexNo.
            lngRet = CheckSplitData(strInputLine(intI), 23, strTmpRecords, ",")
            '複数行になっている場合
            intLine = intLine + 1
            ' Lines whose first field is not numeric, such as a header, are skipped but still
            ' counted.
            If IsNumeric(strTmpRecords(1)) Then
                strRecord = Val(strTmpRecords(1))
                objTmp = New clsRepToCsvData
                objTmp.Key = intLine
                objTmp.RepAtID = lngRepAtID
                '１．処理ID
                objTmp.FIndexNo = Val(strTmpRecords(1))
                '３．項目名
                objTmp.FieldName = strTmpRecords(2)
                '７．コラム
                objTmp.ColNum = Val(strTmpRecords(4))
                '?．ID在処理
                objTmp.FindKey = Val(strTmpRecords(6))
                '??出力フィールド
                objTmp.ViewField = Val(strTmpRecords(7))
                '？合計
                objTmp.SumData = Val(strTmpRecords(8))
                '?リンクテーブル
                objTmp.LinkTable = strTmpRecords(9)
                '?リンクフィールド
                objTmp.LinkField = strTmpRecords(10)
                '?リンクフィールドNO
                objTmp.LinkFieldNo = Val(strTmpRecords(11))
                'ｴｸｾﾙレンジ
                objTmp.ExcelRange = strTmpRecords(18)
                '?印字文字
                objTmp.PrintComment = strTmpRecords(19)
                ' A key already in the list raises an error. Importing into a list that already
                ' holds a member keyed "1" therefore ends with -1.
                mCol.Add(objTmp, VB6.Format(objTmp.Key, ""))


                ' The row to overwrite is matched on RepAtID and FIndexNo only; unlike Update,
                ' LinkTableID is not part of this filter.
                strSql = fnGetSelectSQL("", lngRepAtID, strRecord, "", "", False, True, strWhereSql)
                If strSql <> "" Then
                    objResSql = fnCreateDynaset(strSql, da, mstrTABLE_NAME)
                Else
                    GoTo ErrorHandler
                End If


                If (objResSql.Tables(mstrTABLE_NAME) Is Nothing) = False Then
                    If objResSql.Tables(mstrTABLE_NAME).Rows.Count > 0 Then

                        'リーダーテーブルにデータが１件ある場合（ＤＢの排他制御は考慮外）
                        lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                        ' After a successful update, the jump to NormalizeExit1 skips the failure
                        ' check shared by the insert paths.
                        If lngRet >= 0 Then
                            GoTo NormalizeExit1
                        Else
                            lngErrNo = -lngRet
                            GoTo ErrorHandler
                        End If

                    Else
                        lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                    End If
                Else
                    lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
                If lngRet < 0 Then
                    lngErrNo = -lngRet
                    GoTo ErrorHandler
                End If
NormalizeExit1:
                objTmp = Nothing
            End If
            lngRet = intLine
        Next intI

        Return intLine
ErrorHandler:
        ' Every failure path lands here. It logs with strText when set, closes a still-open file
        ' and returns -1. Members already added stay in the list, and rows already written stay in
        ' the table.
        Call LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strText, False)
        If intFile1 > 0 Then FileClose(intFile1)
        Return -1

    End Function
    ''' <summary>
    ''' Reads the CSV file through fnGetCsvFileData and maps each row's values by IndexNo onto a new
    ''' member. Rows with a positive FIndexNo and a non-empty FieldName are then added under their
    ''' FieldName and written to the table. Returns the number of rows seen, including skipped ones,
    ''' or -1 after logging.
    ''' </summary>
    Public Function GetCsvFileInport(ByRef strFileName As String, ByRef lngRepAtID As Long, ByRef strRepID As String) As Integer
        Dim intLine As Short
        Dim strInputLine() As String
        Dim strText As String = ""
        Dim strTmpRecords() As String
        Dim tmpCsvDatas, tmpCollection As clsCsvDatas
        Dim tmpCsvData As clsCsvData
        Dim tmpDataValue As clsDataValue
        Dim da As New OleDbDataAdapter
        Dim objResSql As Object
        Dim strSql As String
        Dim objTmp As clsRepToCsvData
        Dim lngRet, lngCnt As Integer
        Dim lngErrNo As Integer
        Dim strWhereSql As String


        strWhereSql = ""

        On Error GoTo ErrorHandler
        '-----------------------------------------------------------------------------------------------
        'FILEの存在チェック-----
        If Len(Dir(strFileName)) <= 0 Then                              '元FILEの存在調査
            strText = strFileName & "無し"
            GoTo ErrorHandler
        End If
        tmpCollection = Nothing
        tmpCsvDatas = Nothing
        ' fnGetCsvFileData fills tmpCollection and tmpCsvDatas by reference; only tmpCsvDatas is
        ' walked below.
        lngCnt = fnGetCsvFileData(strFileName, tmpCollection, tmpCsvDatas)
        intLine = 0

        For Each tmpCsvData In tmpCsvDatas
            '複数行になっている場合
            intLine = intLine + 1
            objTmp = New clsRepToCsvData
            objTmp.Key = intLine
            For Each tmpDataValue In tmpCsvData.DataValues
                With tmpDataValue
                    ' IndexNo 1 sets RepAtID from lngRepAtID and ignores the file's own value, so
                    ' a row without an IndexNo 1 value keeps the RepAtID a new member starts with.
                    ' IndexNo values not listed here are ignored.
                    Select Case .IndexNo
                        Case 1
                            '処理ID
                            objTmp.RepAtID = lngRepAtID
                        Case 2
                            objTmp.FIndexNo = Val(.DataValue)
                        Case 3
                            objTmp.FieldName = .DataValue
                        Case 5
                            objTmp.ColNum = Val(.DataValue)
                        Case 7
                            objTmp.FindKey = Val(.DataValue)
                        Case 8
                            objTmp.ViewField = Val(.DataValue)
                        Case 9
                            objTmp.SumData = Val(.DataValue)
                        Case 10
                            objTmp.LinkTable = .DataValue
                        Case 11
                            objTmp.LinkField = .DataValue
                        Case 12
                            objTmp.LinkFieldNo = Val(.DataValue)

                        Case 19
                            objTmp.ExcelRange = .DataValue
                        Case 20
                            objTmp.PrintComment = .DataValue
                    End Select
                End With
            Next
            ' Rows failing this test are neither added nor written, but they are still counted in
            ' intLine. Because the list key is FieldName, a second row with the same name makes
            ' Add raise an error, and the import returns -1.
            If objTmp.FIndexNo > 0 And objTmp.FieldName.Length > 0 Then
                mCol.Add(objTmp, objTmp.FieldName)
                ' As in GetFileInport, the existing row is matched on RepAtID and FIndexNo. A
                ' match is updated using that WHERE text; otherwise a new row is inserted.
                strSql = fnGetSelectSQL("", lngRepAtID, objTmp.FIndexNo, "", "", False, True, strWhereSql)
                If strSql <> "" Then
                    objResSql = fnCreateDynaset(strSql, da, mstrTABLE_NAME)
                Else
                    GoTo ErrorHandler
                End If


                If (objResSql.Tables(mstrTABLE_NAME) Is Nothing) = False Then
                    If objResSql.Tables(mstrTABLE_NAME).Rows.Count > 0 Then

                        'リーダーテーブルにデータが１件ある場合（ＤＢの排他制御は考慮外）
                        lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                        If lngRet >= 0 Then

                            GoTo NormalizeExit1
                        Else
                            lngErrNo = -lngRet
                            GoTo ErrorHandler
                        End If


                    Else
                        lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                    End If
                Else
                    lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
                If lngRet < 0 Then
                    lngErrNo = -lngRet
                    GoTo ErrorHandler
                End If

            End If
NormalizeExit1:
            objTmp = Nothing
        Next

        Return intLine
ErrorHandler:
        ' Any failure logs and returns -1. Members added and rows written before the failure stay.
        Call LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strText, False)
        Return -1

    End Function
End Class
