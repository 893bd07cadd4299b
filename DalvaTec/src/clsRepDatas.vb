Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Holds clsRepData records in a Collection keyed by AtNo text and moves them to and from an OleDb
''' table named by each call. Finders build a SELECT, fill a DataSet through fnCreateDynasetP, empty
''' the collection with fnRemoveMember, and then fnAddDBData turns each row into a record carrying
''' one clsDataValue per field whose FIndexNo exceeds 10. Update and GetFileInport write records
''' back as an UPDATE or INSERT through fnSetDBPara, which opens its own connection and binds values
''' in the order the SQL text placed them. Deletes reuse the lazily opened mobjDBConnetction.
''' </summary>
Public Class clsRepDatas
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Shared connection that the finders hand to fnCreateDynasetP. fnDeleteDB creates it through
    ''' OpenRepDb the first time it finds it Nothing, then opens and closes it around each DELETE.
    ''' </summary>
    Private mobjDBConnetction As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Backing store for DbPath. The connections this class opens take their path from gstrDbPath,
    ''' not from this field.
    ''' </summary>
    Private mstrDbPath As String
    ''' <summary>
    ''' Set to the table name each time Find, FindFromUpLog, FindCount or Update runs.
    ''' </summary>
    Private mstrDbTableName As String

    Public Property DbPath() As String
        Get
            '  [使い方]
            '   項目の設定値を取得するのに使います。
            '    オブジェクト.DbPath
            DbPath = mstrDbPath
        End Get
        Set(ByVal Value As String)
            '  [使い方]
            '   項目に設定値をセットするのに使います。
            '    オブジェクト.DbPath = 設定値
            mstrDbPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Records in load order. Because this is a VB Collection, positions start at 1 and a key may
    ''' appear only once. fnAddDBData keys each record by its AtNo, e.g. AtNo 25 under "25".
    ''' </summary>
    Private mCol As Collection

    ''' <summary>
    ''' Creates an empty record, stores sKey as its Key and adds it to the collection. An empty key
    ''' adds it unkeyed, so it can then be reached only by position or by enumeration. A key that is
    ''' already present makes Collection.Add raise an error instead of adding.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsRepData

        'create a new object
        Dim objNewMember As clsRepData
        objNewMember = New clsRepData


        'set the properties passed into the method
        objNewMember.Key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        ' Only drops the local reference; the record stays in mCol and is returned to the caller.
        objNewMember = Nothing
    End Function
    ''' <summary>
    ''' Collection.Item treats a numeric argument as a 1-based position and a string as a key, so
    ''' Item(1) is the first record while Item("25") is the record keyed "25". A missing key or an
    ''' out-of-range position raises an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepData
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Lets For Each over this class walk the stored clsRepData records in insertion order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Takes the same position-or-key argument as Item and raises an error when nothing matches.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' The collection must exist before Add, Find or Update touch it, so the constructor creates it
    ''' at once.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    ''' <summary>
    ''' Deletes every row of strTableName whose AtNo equals lngAtNo and returns fnDeleteDB's result.
    ''' That is the number of rows removed (e.g. 1 for an existing AtNo, 0 when none matched) or -1
    ''' when the command failed. Exceptions from opening and executing are caught inside fnDeleteDB
    ''' and surface as -1 rather than reaching the handler below.
    ''' </summary>
    Public Function Delete(ByRef lngAtNo As Long, ByVal strTableName As String) As Integer

        '------------------------------------------------
        ' Method  Delete
        '   * 目的
        '   データ情報を変更する
        '   * 機能
        '  Ret=0               ：　正常終了
        '  Ret<0               ：　異常終了　Ret　＝　エラーコード
        '   * 特記事項
        '   なし
        '------------------------------------------------
        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim strErrMsg As String
        Dim strWHERE As String

        strWHERE = ""
        On Error GoTo Err_Renamed
        ' The value is appended as a number, e.g. lngAtNo 25 gives " WHERE AtNo = 25", which
        ' fnDeleteDB appends to its DELETE text.
        strWHERE = " WHERE AtNo = " & lngAtNo
        intRet = fnDeleteDB(strTableName, strWHERE)
        Delete = intRet
        Exit Function
Err_Renamed:
        lngErrNo = Err.Number
        ' An error is logged and returned as the negated error number, and ResetTrans is called
        ' before leaving.
        Call LogErrA(-lngErrNo, "DB", "clsRepDatas:Delete Method" & Err.Description)
        strErrMsg = Err.Description
        Delete = -lngErrNo

        Call ResetTrans()
        '---------------------------------------------------------------

    End Function

    '
    Public Function DeleteAtNo(ByRef lngDataID As Long, ByVal strTableName As String) As Integer

        '------------------------------------------------
        ' Method  DeleteAtNo
        '   * 目的
        '   データ情報を変更する
        '   * 機能
        '  Ret=0               ：　正常終了
        '  Ret<0               ：　異常終了　Ret　＝　エラーコード
        '   * 特記事項
        '   なし
        '------------------------------------------------
        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim strErrMsg As String
        Dim strWHERE As String

        ' Performs the same deletion as Delete, matching lngDataID against the AtNo column, and
        ' adds a log line after each attempt. The return value is again fnDeleteDB's row count or
        ' -1.
        strWHERE = ""
        On Error GoTo Err_Renamed
        strWHERE = " WHERE AtNo = " & lngDataID
        If strWHERE <> "" Then
            intRet = fnDeleteDB(strTableName, strWHERE)
            ' Logged with code 0 after every call to fnDeleteDB, whatever count it returned.
            Call LogErrA(0, "DB", "clsRepDatas:Delete Method Delete:" & lngDataID)
        Else
            lngErrNo = 1
            Call LogErrA(-lngErrNo, "DB", "clsRepDatas:Delete Method DeleteNG:" & lngDataID)
            GoTo Exit_Renamed
        End If
        DeleteAtNo = intRet
        Exit Function
Exit_Renamed:
        DeleteAtNo = -lngErrNo

        Call LogErrA(-lngErrNo, "DB", "clsRepDatas:Delete Method")
        Exit Function
Err_Renamed:
        ' Errors follow the same path as in Delete: log, return the negated error number, then
        ' call ResetTrans.
        lngErrNo = Err.Number
        Call LogErrA(-lngErrNo, "DB", "clsRepDatas:Delete Method" & Err.Description)
        strErrMsg = Err.Description
        DeleteAtNo = -lngErrNo

        Call ResetTrans()
        '---------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Loads the matching rows into the collection, replacing what it held, and returns how many
    ''' were loaded. It returns 0 when none matched or the table name is empty, and a negative code
    ''' on failure. Without strSqlWhere the filter comes from strAtNo, strRepID and strRepAtID
    ''' through fnGetSelectSQL, and strFIndexNo, blnTop and lngMaxCount have no effect. With
    ''' strSqlWhere, that text is used as the condition instead.
    ''' </summary>
    Public Function Find(ByVal objRepFs As clsRepFields, ByVal strTableName As String, _
 Optional ByVal strAtNo As String = "", Optional ByVal strRepID As String = "", _
 Optional ByVal strRepAtID As String = "", Optional ByVal strFIndexNo As String = "", _
 Optional ByVal blnTop As Boolean = False, Optional ByVal lngMaxCount As Long = 100, Optional ByVal strSqlWhere As String = "") As Integer

        '------------------------------------------------
        ' Method  Find
        '   * 目的
        '   検索情報を取得する
        '   * 機能
        '   データを取得し返します。
        '   【取得方法】
        '   １．データを取得した場合、返り値はデータ件数が返ります。
        '   ２．データが０件時、返り値は０が返ります。
        '   ３．エラーの場合、返り値はエラーコードが返ります。  
        '   * 特記事項

        '------------------------------------------------

        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim blnTran As Boolean
        Dim strErrMsg As String
        Dim strSQL As String
        Dim objTmpData As clsRepData
        Dim objTmpDatas As clsRepDatas
        Dim objDst As DataSet
        Dim objTmpDst As DataSet
        Dim objDa As System.Data.OleDb.OleDbDataAdapter
        Dim intDataCnt As Integer

        objDst = New DataSet
        objDa = New System.Data.OleDb.OleDbDataAdapter

        On Error GoTo Err_Renamed

        mstrDbTableName = strTableName

        ' An empty table name skips everything and reaches Exit_Renamed with intRet still 0, so
        ' the method logs code 0 and returns 0.
        If strTableName = "" Then

        Else
            Dim strSQLTemp As String

            If strSqlWhere = "" Then
                ' Non-blank filters are joined with AND and the rows are ordered by RepID, then
                ' AddTime.
                strSQL = fnGetSelectSQL(strTableName, strAtNo, strRepID, strRepAtID)
            Else

                ' strSqlWhere is inserted after WHERE as it stands, so the caller supplies only
                ' the condition. For example, blnTop True, lngMaxCount 100 and "UserID = 'u1'"
                ' give "SELECT TOP 100 * FROM T WHERE UserID = 'u1' ORDER BY AddTime DESC", newest
                ' first. A lngMaxCount of 0 or less drops the TOP clause.
                If blnTop = True And lngMaxCount > 0 Then
                    strSQL = "SELECT TOP " & lngMaxCount & " * FROM " & strTableName & " WHERE " & strSqlWhere & " ORDER BY AddTime DESC"
                Else
                    strSQL = "SELECT * FROM " & strTableName & " WHERE " & strSqlWhere & " ORDER BY AddTime DESC"
                End If
            End If

            ' fnGetSelectSQL returns an empty string when it hit an error, and that case is
            ' reported here as glngERR_MAKE_SQL.
            If strSQL <> "" Then

                ' fnAddDBData later reads the result from the DataSet table named strTableName,
                ' the name passed here.
                objDst = fnCreateDynasetP(strSQL, objDa, strTableName, mobjDBConnetction)
            Else
                intRet = glngERR_MAKE_SQL
                GoTo Exit_Renamed
            End If

            ' The collection is emptied only after the query has run, so a query that raises an
            ' error leaves the previous records in place. Clearing before the load also stops old
            ' AtNo keys from colliding with the new ones.
            intRet = fnRemoveMember(mCol)

            If intRet <> 0 Then
                intRet = glngERR_DELT_COL
                GoTo Exit_Renamed
            End If

            ' A negative result is the negated error number from fnAddDBData. It is flipped
            ' positive here so that Exit_Renamed can negate it again for the return value; e.g. -5
            ' becomes intRet 5 and a return of -5.
            intRet = fnAddDBData(objDst, strTableName, objRepFs)
            If intRet < 0 Then
                intRet = -intRet
                GoTo Exit_Renamed
            Else
                ' On success the row count is returned straight away, bypassing the logging under
                ' Exit_Renamed.
                Return intRet
            End If
        End If

Exit_Renamed:
        Find = -intRet
        Call LogErrA(-intRet, "DB", "clsRepData:Find Method")
        Exit Function
Err_Renamed:

        ' Errors raised inside this method return the negated error number.
        Call LogErrA(Err.Number, "DB", "clsRepData:Find Method" & Err.Description)
        Find = -Err.Number

    End Function

    ''' <summary>
    ''' Loads every row whose UploadLogID equals lngUplogID, ordered by AtNo, replacing the
    ''' collection, and returns the count or a negative code. lngAtNo receives the AtNo of the last
    ''' record enumerated. Because records enter the collection in query order, that is the largest
    ''' AtNo among the matches. When nothing matched, lngAtNo is left unchanged.
    ''' </summary>
    Public Function FindFromUpLog(ByVal objRepFs As clsRepFields, ByVal strTableName As String, ByVal lngUplogID As Long, ByRef lngAtNo As Long) As Integer

        '------------------------------------------------
        ' Method  FindFromUpLog
        '   * 目的
        '   検索情報を取得する
        '   * 機能
        '   データを取得し返します。
        '   【取得方法】
        '   １．データを取得した場合、返り値はデータ件数が返ります。
        '   ２．データが０件時、返り値は０が返ります。
        '   ３．エラーの場合、返り値はエラーコードが返ります。  
        '   * 特記事項

        '------------------------------------------------

        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim blnTran As Boolean
        Dim strErrMsg As String
        Dim strSQL As String
        Dim objTmpData As clsRepData
        Dim objTmpDatas As clsRepDatas
        Dim intDataCnt As Integer
        Dim objDst As DataSet
        Dim objTmpDst As DataSet
        Dim objDa As System.Data.OleDb.OleDbDataAdapter

        objDst = New DataSet
        objDa = New System.Data.OleDb.OleDbDataAdapter
        On Error GoTo Err_Renamed

        mstrDbTableName = strTableName

        ' With an empty table name lngErrNo is still 0, so Exit_Renamed logs code 0 and returns 0.
        If strTableName = "" Then

        Else
            ' lngUplogID is appended as a number, e.g. 7 gives "... WHERE UploadLogID = 7 ORDER BY
            ' AtNo ".
            strSQL = "SELECT * FROM " & strTableName & " WHERE UploadLogID = " & lngUplogID & " ORDER BY AtNo "

            If strSQL <> "" Then
                objDst = fnCreateDynasetP(strSQL, objDa, strTableName, mobjDBConnetction)
            Else
                lngErrNo = glngERR_MAKE_SQL
                GoTo Exit_Renamed
            End If

            ' Emptied after the query, as in Find, so a query error leaves the old records in
            ' place.
            intRet = fnRemoveMember(mCol)

            If intRet <> 0 Then
                lngErrNo = glngERR_DELT_COL
                GoTo Exit_Renamed
            End If

            ' fnAddDBData's negative result is turned into a positive code, which Exit_Renamed
            ' negates again for the return value.
            intRet = fnAddDBData(objDst, strTableName, objRepFs)
            If intRet < 0 Then
                lngErrNo = -intRet
                GoTo Exit_Renamed
            Else
                Dim objRd As clsRepData
                ' Walks the whole collection just to keep the last AtNo seen; e.g. matches with
                ' AtNo 3, 8 and 12 leave lngAtNo at 12.
                For Each objRd In mCol
                    lngAtNo = objRd.AtNo
                Next
                FindFromUpLog = intRet
                Exit Function
            End If
        End If

Exit_Renamed:
        Call LogErrA(-lngErrNo, "DB", "clsRepData:Find Method")
        FindFromUpLog = -lngErrNo
        Exit Function
Err_Renamed:
        lngErrNo = Err.Number
        Call LogErrA(Err.Number, "DB", "clsRepData:Find Method" & Err.Description)
        FindFromUpLog = -lngErrNo

    End Function

    ''' <summary>
    ''' Returns the total row count of strTableName from SELECT COUNT(*). Only strTableName is used;
    ''' the filter parameters do not reach the SQL, and the collection is not touched. An empty
    ''' name, or a DataSet that comes back as Nothing, returns 0, which a caller cannot tell apart
    ''' from an empty table.
    ''' </summary>
    Public Function FindCount(ByVal strTableName As String, _
 Optional ByVal strAtNo As String = "", _
 Optional ByVal strRepID As String = "", _
 Optional ByVal strRepAtID As String = "", _
 Optional ByVal strFIndexNo As String = "", _
 Optional ByVal strSqlWhere As String = "") As Integer

        '------------------------------------------------
        ' Method  FindCount
        '   * 目的
        '   検索情報を取得する
        '   * 機能
        '   データを取得し返します。
        '   【取得方法】
        '   １．データを取得した場合、返り値はデータ件数が返ります。
        '   ２．データが０件時、返り値は０が返ります。
        '   ３．エラーの場合、返り値はエラーコードが返ります。  
        '   * 特記事項

        '------------------------------------------------

        Dim objTmpDatas As clsRepDatas
        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim blnTran As Boolean
        Dim strErrMsg As String
        Dim strSQL As String
        Dim objTmpData As clsRepData
        Dim objDst As DataSet
        Dim objTmpDst As DataSet
        Dim objDa As System.Data.OleDb.OleDbDataAdapter
        Dim objDr As System.Data.DataRow
        Dim strTmpTable As String
        Dim lngCount As Integer

        objDst = New DataSet
        objDa = New System.Data.OleDb.OleDbDataAdapter
        strTmpTable = ""
        On Error GoTo Err_Renamed

        mstrDbTableName = strTableName

        If strTableName = "" Then

        Else

            strSQL = "SELECT COUNT(*) as CNT FROM " & strTableName

            If strSQL <> "" Then
                objDst = fnCreateDynasetP(strSQL, objDa, strTableName, mobjDBConnetction)
            Else
                intRet = glngERR_MAKE_SQL
                GoTo Exit_Renamed
            End If

            strTmpTable = Trim(strTableName & "_Tmp")

            ' A Nothing DataSet leaves intRet at 0, so the method exits with 0 as if the table
            ' were empty.
            If objDst Is Nothing Then

                GoTo Exit_Renamed
            End If


            ' The query yields a single row with the column CNT, and the loop keeps its value.
            For Each objDr In objDst.Tables.Item(strTableName).Rows

                ' Concatenating with "" turns a DBNull into an empty string, which Val then turns
                ' into 0.
                lngCount = Val("" & objDr("CNT"))

            Next

            objDst = Nothing

            FindCount = lngCount
            Exit Function

        End If

Exit_Renamed:
        FindCount = -intRet
        Exit Function
Err_Renamed:
        Call LogErrA(Err.Number, "DB", "clsRepData:FindCount Method" & Err.Description)
        FindCount = -Err.Number

    End Function

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    'データベースからデータを取得する関数
    '  Ret>1               ：　正常終了　Ret　＝　アイテム数
    '  Ret=0               ：　アイテムがなかった場合。
    '  Ret<-0              ：　異常終了　Ret　＝　エラーコード
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Private Function fnAddDBData(ByRef objDst As DataSet, ByVal strTableName As String, ByVal objRepFs As clsRepFields) As Integer

        Dim strSQL As String
        Dim objdr As DataRow
        Dim objTmpData As clsRepData
        Dim intDatacnt As Integer
        Dim objMember As clsParameters
        Dim strTmpTable As String
        Dim blnNoData As Boolean
        Dim objRepF As clsRepField
        Dim objDataValue As clsDataValue
        Dim intIndex As Integer

        ' Adds one clsRepData per row of the DataSet table named strTableName to mCol and returns
        ' the number of rows handled, or the negated error number. Fixed columns are copied into
        ' properties, and each field definition whose FIndexNo exceeds 10 is read by name into a
        ' clsDataValue through sbGetDbData. A failure partway leaves the records added so far in
        ' the collection.
        strTmpTable = Trim(strTableName)
        On Error GoTo Err_Renamed

        For Each objdr In objDst.Tables.Item(strTmpTable).Rows
            objTmpData = New clsRepData
            intDatacnt = intDatacnt + 1

            ' The "" & prefix turns DBNull into an empty string, so a NULL text column becomes ""
            ' and a NULL numeric column becomes 0 through Val. Val also stops at the first
            ' non-numeric character, so "12a" gives 12.
            objTmpData.Key = Trim("" & objdr("AtNo"))
            objTmpData.AtNo = Val("" & objdr("AtNo"))
            objTmpData.RepAtID = Val("" & objdr("RepAtID"))
            objTmpData.UserID = Trim("" & objdr("UserID"))
            objTmpData.UploadLogID = Val("" & objdr("UploadLogID"))
            objTmpData.RepID = Trim("" & objdr("RepID"))
            objTmpData.Sended = Val("" & objdr("Sended"))
            objTmpData.DntFileName = Trim("" & objdr("DntFileName"))

            ' Timestamps are kept as text in yyyy/MM/dd HH:mm:ss form; fnSetDBPara binds them back
            ' as Date parameters.
            objTmpData.AddTime = VB6.Format(objdr("AddTime"), "yyyy/MM/dd HH:mm:ss")
            objTmpData.EventTime = VB6.Format(objdr("EventTime"), "yyyy/MM/dd HH:mm:ss")
            objTmpData.Renewal = VB6.Format(objdr("Renewal"), "yyyy/MM/dd HH:mm:ss")

            For Each objRepF In objRepFs
                ' FIndexNo 11 gives index 1 and is loaded, while FIndexNo 10 or below gives 0 or
                ' less and is skipped. This matches the fields that fnUpDateSql places in its SET
                ' list.
                intIndex = objRepF.FIndexNo
                intIndex = intIndex - 10
                If intIndex > 0 Then
                    Call sbGetDbData(objRepF, objTmpData, intIndex, objdr)
                End If
            Next
            ' Each record is keyed by its formatted AtNo, e.g. 25 under "25". Two rows with the
            ' same AtNo make Collection.Add raise an error, which ends the load with a negative
            ' return.
            mCol.Add(objTmpData, VB6.Format(objTmpData.AtNo))
            objTmpData = Nothing

        Next

        ' intDatacnt counts rows, so a table with no rows returns 0.
        fnAddDBData = intDatacnt

        Exit Function
Err_Renamed:

        Call LogErrA(Err.Number, _
            "DB", "clsRepData:fnAddDBData Method 【" & strTmpTable & "】" & Err.Description)
        fnAddDBData = -Err.Number
    End Function

    ''' <summary>
    ''' Adds a clsDataValue keyed by the field name to the record. It then copies in the trimmed
    ''' column text plus the field's type, index, find key and name. A column missing from the row
    ''' raises an error that is caught by the handler in the calling fnAddDBData.
    ''' </summary>
    Private Sub sbGetDbData(ByVal objRepF As clsRepField, ByRef objTmp As clsRepData, ByVal intIdx As Integer, ByVal obj As DataRow)

        Dim objDV As clsDataValue

        objDV = objTmp.DataValues.Add(objRepF.FieldName)

        With objDV
            ' The "" & prefix makes a DBNull column an empty string before Trim.
            .DataValue = Trim("" & obj.Item(objRepF.FieldName))
            .DataType = objRepF.DataType
            .IndexNo = objRepF.FIndexNo
            .FindKey = objRepF.FindKey
            .FieldName = objRepF.FieldName
        End With

    End Sub

    ''' <summary>
    ''' Builds a DELETE for one AtNo, e.g. table T and 25 give "DELETE FROM T WHERE AtNo = 25". An
    ''' error returns an empty string.
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer, ByVal strTableName As String) As String

        Dim strSQL As String

        On Error GoTo Err_Renamed

        strSQL = "DELETE FROM " & strTableName & " WHERE"
        strSQL = strSQL & " AtNo = " & lngAtNo
        fnGetDeleteSQL = strSQL
        Exit Function

Err_Renamed:

        Call LogErrA(Err.Number, "DB", "clsRepData:fnGetDeleteSQL Method" & Err.Description)
        fnGetDeleteSQL = ""
        Exit Function
    End Function

    '   【返り値】
    '   クエリー文
    '
    Private Function fnGetSelectSQL(ByVal strTableName As String, _
 Optional ByVal strAtNo As String = "", Optional ByVal strRepID As String = "", _
        Optional ByVal strRepAtID As String = "", Optional ByVal strFIndexNo As String = "", Optional ByVal blnUpDate As Boolean = False, Optional ByRef strWhereSql As String = "") As String
        '□　機能
        '　クエリー文を取得する
        '   【返り値】
        '   クエリー文

        Dim strSQL As String
        Dim strWhere As String = ""
        Dim strVal As String
        Dim strPera As String

        On Error GoTo Err_Renamed

        ' Builds SELECT * FROM strTableName with an AND-joined condition from whichever filters
        ' are non-blank, ordered by RepID then AddTime. For example, strAtNo " 25 " and strRepID
        ' "R1" give "SELECT * FROM T WHERE  AtNo = 25 AND  RepID = 'R1' ORDER BY RepID,AddTime ".
        ' Any error returns an empty string, which callers report as an SQL build failure.
        strSQL = "SELECT * FROM " & strTableName

        If blnUpDate = True Then
            strVal = " = "
            strPera = ""
        Else
            strVal = " like "
            strPera = "%"
        End If

        ' AtNo, RepAtID and FIndexNo are converted with CLng, so non-numeric text such as "abc"
        ' raises an error and the function returns an empty string rather than a query.
        If Trim(strAtNo) <> "" Then
            ' A separator is added only when an earlier condition exists, so the first condition
            ' never starts with AND.
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " AtNo = " & CLng(Trim(strAtNo))
        End If

        If Trim(strRepAtID) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " RepAtID = " & CLng(Trim(strRepAtID))
        End If

        If Trim(strRepID) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            ' RepID is text, so it is quoted and each single quote is doubled, e.g. A'1 becomes
            ' 'A''1'.
            strWhere = strWhere & " RepID = '" & Replace(strRepID, "'", "''") & "'"
        End If

        If Trim(strFIndexNo) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " FIndexNo = " & CLng(Trim(strFIndexNo))
        End If

        ' strWhereSql is ByRef so that Update can reuse exactly this condition, including the
        ' leading " WHERE ", for the UPDATE it issues. With no filters it is empty and the query
        ' reads the whole table.
        strWhereSql = IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
        strSQL = strSQL & strWhereSql & " ORDER BY RepID,AddTime "
        fnGetSelectSQL = strSQL
        Exit Function

Err_Renamed:
        Call LogErrA(Err.Number, "DB", "clsRepData:fnGetSelectSQL Method" & Err.Description)
        fnGetSelectSQL = ""
        Exit Function
    End Function

    ''' <summary>
    ''' Runs DELETE FROM strTableName plus the caller's condition on the shared connection. It
    ''' returns the number of rows affected, or -1 after logging any exception. An empty strWhereSql
    ''' deletes every row of the table.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer

        '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        '＊　関数名　：　fnDeleteDB
        '＊　目的　：　DBを削除する関数
        '＊　機能　：　削除する
        'Ret>1               ：　正常終了　Ret　＝　アイテム数
        'Ret=0               ：　アイテムがなかった場合。1187
        'Ret<-0              ：　異常終了　Ret　＝　エラーコード
        '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

        Dim strSql As String
        Dim lngDataLen As Long
        Dim strTmp As String
        Dim objTran As System.Data.OleDb.OleDbTransaction
        Dim intRet As Integer
        Dim strTmpTable As String
        Dim strDBMacine As String
        Dim objParameters As clsParameters
        Dim objParametersExcept As clsParameters
        Dim objParameter As clsParameter
        Dim objTranParatemer As clsParameters
        Dim objTranParatemerExcept As clsParameters
        Dim objTranParameter As clsParameter
        Dim objTranExcept As clsTran
        Dim objTmpTran As clsTran
        Dim objFieldType As clsFieldTypes

        strSql = ""
        strTmp = ""

        ' The shared connection is built through OpenRepDb with gstrDbPath only the first time;
        ' later calls reuse it.
        If mobjDBConnetction Is Nothing Then

            lngDataLen = OpenRepDb(gstrDbPath, strTableName, mobjDBConnetction)

        End If
        Try

            ' The connection is opened and closed around each delete, so it stays closed between
            ' calls. The Catch also closes it when Open or the command fails.
            mobjDBConnetction.Open()
            strSql = " DELETE FROM " & strTableName & " "
            strSql = strSql & strWhereSql

            Dim cmd As New System.Data.OleDb.OleDbCommand(strSql, mobjDBConnetction)
            Dim lngRet As Integer
            lngRet = cmd.ExecuteNonQuery()

            fnDeleteDB = lngRet
            mobjDBConnetction.Close()
        Catch Exp As Exception

            Call LogErrA(-1, "DB", "clsRepDatas:fnDelete Method" & Exp.GetHashCode & "//" & Exp.Message)
            fnDeleteDB = -1
            mobjDBConnetction.Close()

        End Try

    End Function

    ''' <summary>
    ''' Composes the UPDATE text from fnUpDateSql plus strWhereSql and passes it to fnSetDBPara in
    ''' update mode; the result is the rows affected or -1. The condition must carry its own " WHERE
    ''' ", as the one from fnGetSelectSQL does. An empty condition updates every row.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsRepData, ByVal objRepFs As clsRepFields, ByVal strTableName As String, _
        ByVal strWhereSql As String) As Integer

        '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        '＊　関数名　：　fnUpdateDB
        '＊　目的　：　DBを更新する関数
        '＊　機能　：　更新する
        'Ret>1               ：　正常終了　Ret　＝　アイテム数
        'Ret=0               ：　アイテムがなかった場合。1187
        'Ret<-0              ：　異常終了　Ret　＝　エラーコード
        '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

        Dim strSql As String
        Dim lngDataLen As Long
        Dim strTmp As String
        Dim objTran As System.Data.OleDb.OleDbTransaction
        Dim intRet As Integer
        Dim strTmpTable As String
        Dim strDBMacine As String
        Dim lngRet As Long
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim objParameters As clsParameters
        Dim objParametersExcept As clsParameters
        Dim objParameter As clsParameter
        Dim objTranParatemer As clsParameters
        Dim objTranParatemerExcept As clsParameters
        Dim objTranParameter As clsParameter
        Dim objTranExcept As clsTran
        Dim objTmpTran As clsTran
        Dim objFieldType As clsFieldTypes

        strSql = ""
        strTmp = ""

        Try

            strSql = fnUpDateSql(objRepFs, strTableName)
            strSql = strSql & strTmp & strWhereSql
            lngRet = fnSetDBPara(objTmp, strSql, objRepFs, strTableName, True)
            fnUpdateDB = lngRet
        Catch Exp As Exception

            Call LogErrA(-1, "DB", "clsRepDatas:fnUpdateDB Method" & Exp.GetHashCode & "//" & Exp.Message)
            fnUpdateDB = -1
        End Try

    End Function

    ''' <summary>
    ''' Builds the INSERT from fnInsertSql and binds it through fnSetDBPara in insert mode; the
    ''' result is the rows inserted or -1.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsRepData, ByVal objRepFs As clsRepFields, _
        ByVal strTableName As String) As Long

        '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        '＊　関数名　：　fnInsertDB
        '＊　目的　：　DBに追加する関数
        '＊　機能　：　追加する
        'Ret>1               ：　正常終了　Ret　＝　アイテム数
        'Ret=0               ：　アイテムがなかった場合。1187
        'Ret<-0              ：　異常終了　Ret　＝　エラーコード
        '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊

        Dim strSql As String
        Dim lngDataLen As Long
        Dim strTmp As String
        Dim objTran As System.Data.OleDb.OleDbTransaction
        Dim intRet As Integer
        Dim strTmpTable As String
        Dim strDBMacine As String
        Dim lngRet As Long
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim objParameters As clsParameters
        Dim objParametersExcept As clsParameters
        Dim objParameter As clsParameter
        Dim objTranParatemer As clsParameters
        Dim objTranParatemerExcept As clsParameters
        Dim objTranParameter As clsParameter
        Dim objTranExcept As clsTran
        Dim objTmpTran As clsTran
        Dim objFieldType As clsFieldTypes

        strSql = ""
        strTmp = ""

        Try

            strSql = fnInsertSql(objRepFs, strTableName)
            lngRet = fnSetDBPara(objTmp, strSql, objRepFs, strTableName, False)
            fnInsertDB = lngRet
        Catch Exp As Exception

            Call LogErrA(-1, "DB", "clsRepDatas:fnInsertDB Method" & Exp.GetHashCode & "//" & Exp.Message)
            fnInsertDB = -1
        End Try

    End Function

    ''' <summary>
    ''' Executes strSql on a connection of its own after adding parameters in a fixed order. In
    ''' insert mode that order is EventTime, AddTime, UserID, RepAtID, RepID, sended, DntFileName
    ''' and UploadLogID. Renewal follows in both modes, then one value for each field definition
    ''' that has a matching record value. OleDb binds parameters by position, not by name, so this
    ''' order must line up with the placeholder order in the SQL text. The method returns the rows
    ''' affected or -1.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsRepData, ByRef strSql As String, ByVal objRepFs As clsRepFields, _
        ByVal strTableName As String, ByVal blnUpdate As Boolean) As Long

        Dim objDBConnetction As System.Data.OleDb.OleDbConnection
        Dim lngDataLen As Long
        Dim intRet As Integer
        Dim strTmpTable As String
        Dim strDBMacine As String
        Dim objParameters As clsParameters
        Dim objParametersExcept As clsParameters
        Dim objParameter As clsParameter
        Dim objTranParatemer As clsParameters
        Dim objTranParatemerExcept As clsParameters
        Dim objTranParameter As clsParameter
        Dim objTran As clsTran
        Dim objTranExcept As clsTran
        Dim objTmpTran As clsTran
        Dim objFieldType As clsFieldTypes
        Dim lngEndTime As Date
        Dim strDeviceID As String
        Dim lngClientVersion As Long
        Dim strInsTime As String
        Dim strUserid As String
        Dim strFileName As String
        Dim objTmpData As clsRepData
        Dim objRepF As clsRepField
        Dim objDataValue As clsDataValue
        Dim i As Integer
        Dim blnHit As Boolean
        Dim objDBCommand As clsDBCommand

        'Ret=0               ：　アイテムがなかった場合。1187
        'Ret<-0              ：　異常終了　Ret　＝　エラーコード

        objDBConnetction = New System.Data.OleDb.OleDbConnection
        ' OpenRepDb prepares this new connection for gstrDbPath and the table; it is separate from
        ' mobjDBConnetction.
        lngDataLen = OpenRepDb(gstrDbPath, strTableName, objDBConnetction)

        Try
            ' A failed Open is only logged. The ExecuteNonQuery below then fails on the closed
            ' connection, and the method returns -1.
            objDBConnetction.Open()
        Catch Exp As Exception

            Call LogErrA(-1, "DB", "clsRepData:fnSetDBPara Method OpenDB" & Exp.GetHashCode & "//" & Exp.Message, True)
        End Try

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(strSql, objDBConnetction)
            Dim paraKubun As System.Data.OleDb.OleDbParameter
            Dim paraAtNo As System.Data.OleDb.OleDbParameter
            Dim paraRepAtID As System.Data.OleDb.OleDbParameter
            Dim paraRepID As System.Data.OleDb.OleDbParameter
            Dim paraEventTime As System.Data.OleDb.OleDbParameter
            Dim paraRenewal As System.Data.OleDb.OleDbParameter
            Dim paraAddTime As System.Data.OleDb.OleDbParameter
            Dim paraUserID As System.Data.OleDb.OleDbParameter
            Dim paraPassword As System.Data.OleDb.OleDbParameter
            Dim paraDBCurMonth As System.Data.OleDb.OleDbParameter
            Dim paraDBNextMonth As System.Data.OleDb.OleDbParameter
            Dim lngFlg As Long
            Dim lngRet As Integer
            Dim blnMatch As Boolean


            ' Insertモード
            If blnUpdate = False Then

                ' The fixed properties are bound only in insert mode; in update mode the first
                ' parameter is Renewal.
                With cmd
                    ' An EventTime that compares equal to Nothing is bound as the current time
                    ' instead, and AddTime below follows the same rule.
                    If objTmp.EventTime <> Nothing Then
                        Dim param As New System.Data.OleDb.OleDbParameter("@EventTime", System.Data.OleDb.OleDbType.Date)
                        param.Value = objTmp.EventTime
                        .Parameters.Add(param)
                    Else
                        Dim param As New System.Data.OleDb.OleDbParameter("@EventTime", System.Data.OleDb.OleDbType.Date)
                        param.Value = Now
                        .Parameters.Add(param)
                    End If
                    If objTmp.AddTime <> Nothing Then
                        Dim param As New System.Data.OleDb.OleDbParameter("@AddTime", System.Data.OleDb.OleDbType.Date)
                        param.Value = objTmp.AddTime
                        .Parameters.Add(param)
                    Else
                        Dim param As New System.Data.OleDb.OleDbParameter("@AddTime", System.Data.OleDb.OleDbType.Date)
                        param.Value = Now
                        .Parameters.Add(param)
                    End If

                    ' AddWithValue takes the OleDb type from the .NET type of each property value.
                    .Parameters.AddWithValue("@UserID", objTmp.UserID)
                    .Parameters.AddWithValue("@RepAtID", objTmp.RepAtID)
                    .Parameters.AddWithValue("@RepID", objTmp.RepID)
                    .Parameters.AddWithValue("@sended", objTmp.Sended)
                    .Parameters.AddWithValue("@DntFileName", objTmp.DntFileName)
                    .Parameters.AddWithValue("@UploadLogID", objTmp.UploadLogID)

                End With
            End If

            ' Renewal is bound in both modes and is always set to the current time. In update mode
            ' it is the first parameter, which matches " Renewal = @Renewal" at the head of
            ' fnUpDateSql's SET list.
            Dim param2 As New System.Data.OleDb.OleDbParameter("@Renewal", System.Data.OleDb.OleDbType.Date)
            param2.Value = Now
            cmd.Parameters.Add(param2)


            ' For each field definition, the first record value whose name matches ignoring case
            ' is bound; e.g. field "Qty" matches value name "QTY". Records loaded by fnAddDBData
            ' or built by GetFileInport carry values only for FIndexNo above 10, which lines up
            ' with the fields that fnUpDateSql puts in SET.
            For Each objRepF In objRepFs
                blnHit = False
                For Each objDataValue In objTmp.DataValues
                    ' Values that GetFileInport created but never filled from the CSV carry no
                    ' field name and are passed over here.
                    If Not (objDataValue.FieldName Is Nothing) Then

                        If StrConv(objRepF.FieldName, vbLowerCase) = StrConv(objDataValue.FieldName, vbLowerCase) Then
                            Call fnDataSetDB(cmd, objRepF, objRepF.FieldName, objDataValue.DataValue)
                            blnHit = True
                            Exit For
                        End If
                    End If
                Next
                ' A field with no matching value still gets a parameter if its name contains "C_"
                ' anywhere, e.g. "ABC_1" as well as "C_Memo". That parameter is built from an
                ' empty string, which fnDataSetDB turns into 0, the current time, "" or " "
                ' depending on the type.
                If blnHit = False And objRepF.FieldName.IndexOf("C_") >= 0 Then
                    Call fnDataSetDB(cmd, objRepF, objRepF.FieldName, "")
                End If
            Next

            ' Returns the number of rows the statement affected.
            lngRet = cmd.ExecuteNonQuery()
            ' 更新件数を返す
            fnSetDBPara = lngRet

        Catch Exp As Exception

            Call LogErrA(-1, "DB", "fnSetDBPara Method" & Exp.GetHashCode & "//" & Exp.Message, True)
            fnSetDBPara = -1

        End Try

        Try
            ' An error while closing also sets the result to -1, even when the statement itself
            ' succeeded.
            objDBConnetction.Close()
            objDBConnetction = Nothing
        Catch Exp As Exception

            Call LogErrA(-1, "DB", "clsRepData:fnSetDBPara Method Close()" & Exp.GetHashCode & "//" & Exp.Message, True)
            fnSetDBPara = -1
        End Try

    End Function

    '  [返り値]
    '   1       ：更新を行った件数
    '
    Public Function Update(ByVal objRefFs As clsRepFields, ByVal strTableName As String _
                , Optional ByVal strAtNo As String = "") As Integer

        '[機能]
        '　データベースに情報を更新する
        '[返り値]
        '   1       ：更新を行った件数
        '[意味]

        Dim strSql As String
        Dim strTmpTable As String
        Dim strTmpLocalTable As String
        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim objTmpDatas As clsRepDatas
        Dim objTmpData As clsRepData
        Dim intUpDateCnt As Integer
        Dim objTmpConnection As System.Data.OleDb.OleDbConnection
        Dim blnEnd As Boolean
        Dim objDst As DataSet
        Dim objTmpDst As DataSet
        Dim objDa As System.Data.OleDb.OleDbDataAdapter
        Dim objTmpDa As System.Data.OleDb.OleDbDataAdapter
        Dim strWhereSQL As String
        Dim blnOneUp As Boolean
        Dim strSelectSQL As String
        Dim strAt As String
        Dim strtblData As DataTable
        Dim strTmpCsvFileName As String
        Dim i As Integer

        strTmpTable = ""
        strTmpLocalTable = ""
        strSql = ""
        strWhereSQL = ""
        strWhereSQL = ""

        objDst = New DataSet

        objDa = New System.Data.OleDb.OleDbDataAdapter

        ' A separate connection object is used for the existence checks, apart from
        ' mobjDBConnetction.
        objTmpConnection = New System.Data.OleDb.OleDbConnection

        On Error GoTo Err_Renamed

        mstrDbTableName = strTableName

        ' Writes the collection back to the table, taking each record in turn or only the one
        ' whose AtNo equals strAtNo. It first selects the row with that AtNo: if a row exists it
        ' issues an UPDATE with the same condition, otherwise an INSERT. Returns the number of
        ' records written, 0 when strAtNo matches no record, or the negated code of the first
        ' failure. A failure stops the loop, and the writes done before it remain.
        For Each objTmpData In mCol

            If Trim(strAtNo) <> "" Then
                ' The record's AtNo is formatted and compared with the trimmed text, so strAtNo "
                ' 25 " matches AtNo 25. Records that do not match are skipped, and the matching
                ' one sets blnOneUp so the loop ends after it.
                If VB6.Format(objTmpData.AtNo) <> Trim(strAtNo) Then
                    GoTo Next_Renamed
                Else
                    blnOneUp = True
                End If
            End If
            If Trim(strAtNo) = "" Then

                ' Without strAtNo, each record's own AtNo is used; a record built by GetFileInport
                ' carries AtNo 0 and is looked up as AtNo = 0.
                strAt = objTmpData.AtNo
            Else
                strAt = strAtNo
            End If

            ' Passing True makes the condition an equality, and strWhereSQL comes back as e.g. "
            ' WHERE  AtNo = 25". fnUpdateDB reuses it, so the UPDATE targets the same row this
            ' SELECT checked.
            strSelectSQL = fnGetSelectSQL(strTableName, strAt,,,, True, strWhereSQL)

            If strSelectSQL <> "" Then
                objDst = fnCreateDynasetP(strSelectSQL, objDa, strTableName, objTmpConnection)
            Else
                GoTo Err_Renamed

            End If

            ' The table is read by its trimmed name; if it is absent, the record is inserted.
            strtblData = objDst.Tables(Trim(strTableName))

            If strtblData IsNot Nothing Then
                'レコードが１件だったら
                If strtblData.Rows.Count > 0 Then

                    ' Any number of existing rows counts as a hit, and the UPDATE then applies to
                    ' every row with that AtNo.
                    intRet = fnUpdateDB(objTmpData, objRefFs, strTableName, strWhereSQL)
                    If intRet < 0 Then
                        lngErrNo = -intRet
                        GoTo Exit_Renamed
                    End If

                Else
                    ' When no row has this AtNo the record is inserted, and fnInsertSql leaves
                    ' AtNo out of the column list.
                    intRet = fnInsertDB(objTmpData, objRefFs, strTableName)
                End If

            Else
                intRet = fnInsertDB(objTmpData, objRefFs, strTableName)

            End If

            ' fnInsertDB returns -1 on failure, which gives lngErrNo 1 and a return value of -1.
            If intRet < 0 Then
                lngErrNo = -intRet
                GoTo Exit_Renamed
            End If

            ' Counted once per record written, whether by UPDATE or by INSERT.
            intUpDateCnt = intUpDateCnt + 1
Next_Renamed:
            ' blnOneUp is set only on the strAtNo match, so the loop stops right after that record
            ' is written.
            If blnOneUp = True Then
                Exit For
            End If

        Next

        Return intUpDateCnt
Exit_Renamed:
        ' Failures return the negated code, e.g. fnUpdateDB's -1 gives lngErrNo 1 and a return of
        ' -1.
        i = -lngErrNo
        Call LogErrA(lngErrNo, "DB", "clsRepData:Update Method")
        Return i
Err_Renamed:

        i = -Err.Number
        Call LogErrA(Err.Number, "DB", "clsRepData:Update Method " & Err.Description)
        Return i

    End Function

    Private Function fnInsertSql(ByVal objRepFs As clsRepFields, ByVal strTableName As String) As String


        Dim strHead As String
        Dim strKoumoku As String
        Dim strVal As String
        Dim strSql As String
        Dim objRepF As clsRepField

        strHead = ""
        strKoumoku = ""
        strVal = ""
        objRepF = Nothing

        For Each objRepF In objRepFs


            If StrConv(objRepF.FieldName, vbLowerCase) <> "atno" Then
                ' The separator is added only once the list is non-empty, so the first item has no
                ' leading comma.
                strKoumoku = IIf(Trim(strKoumoku) <> "", strKoumoku & " , ", strKoumoku)
                strKoumoku = strKoumoku & objRepF.FieldName

                strVal = IIf(Trim(strVal) <> "", strVal & " , ", strVal)
                strVal = strVal & "@" & objRepF.FieldName


            End If


        Next

        strHead = "INSERT INTO " & strTableName & " (" & strKoumoku & ") "
        strVal = " VALUES (" & strVal & ") "

        strSql = strHead & strVal

        fnInsertSql = strSql

    End Function

    Private Function fnUpDateSql(ByVal objRepFs As clsRepFields, ByVal strTableName As String) As String


        Dim strHead As String
        Dim strKoumoku As String
        Dim strSetSql As String
        Dim strVal As String
        Dim strSql As String
        Dim objRepF As clsRepField

        strHead = ""
        strKoumoku = ""
        strSetSql = ""
        strVal = ""
        objRepF = Nothing

        strSetSql = ""

        ' Renewal always leads the SET list, so the list is never empty and fnSetDBPara binds
        ' Renewal first in update mode.
        strSetSql = strSetSql & " Renewal = @Renewal"

        For Each objRepF In objRepFs

            If StrConv(objRepF.FieldName, vbLowerCase) <> "atno" And objRepF.FIndexNo > 10 Then
                strSetSql = IIf(Trim(strSetSql) <> "", strSetSql & ", ", strSetSql)
                strSetSql = strSetSql & objRepF.FieldName & " = " & "@" & objRepF.FieldName
            End If

        Next

        strHead = " UPDATE " & strTableName & " SET " & strSetSql
        strSql = strHead

        fnUpDateSql = strSql

    End Function

    ''' <summary>
    ''' Converts one text value to the type given by the field definition and appends it to cmd's
    ''' parameters as "@" plus the field name. Any exception is swallowed and 0 is still returned,
    ''' so the caller cannot tell whether a parameter was added.
    ''' </summary>
    Private Function fnDataSetDB(ByRef cmd As System.Data.OleDb.OleDbCommand, ByVal objRepF As clsRepField, ByVal strFieldName As String _
        , ByVal strValue As String) As Long

        Dim lngFieldType As Long
        Dim strFieldValue As String
        Dim lngPoint As Long
        Dim strData As String
        Dim intDataLen As Integer
        Dim strSql As String
        Dim strHead As String
        Dim strKoumoku As String
        Dim objKoumoku As Object
        Dim Stream As Object
        Dim BinData As Object
        Dim bIn() As Byte
        Dim strDsn As String
        Dim strVal As String
        Dim strTmp As String
        Dim lngDataLen As Long
        Dim objFIle As System.IO.FileStream
        Dim lngLong As Long
        Dim lngNen As Long
        Dim lngMonth As Long
        Dim lngDate As Long
        Dim intVal As Integer
        Dim strCsvFile As String
        Dim aSc() As Byte
        Dim lngIdx As Long
        Dim strPara As String
        Dim lngNum As Long
        Dim strWork As String
        Dim strFileName As String
        Dim dtmDate As Date
        Dim sngNum As Single

        strPara = ""
        lngNum = 0
        strSql = ""
        strWork = ""
        sngNum = 0
        dtmDate = Nothing


        Try

            strPara = "@" & strFieldName
            If strValue.Length = 0 Then
                strValue = ""
            End If

            Select Case objRepF.DataType
                Case enmDBDataType.enmAtoNo
                    ' Val reads leading digits and stops at the first other character, so "1,234"
                    ' becomes 1. Assigning the result to a Long rounds fractions, so "12.7"
                    ' becomes 13.
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                Case enmDBDataType.enmNumeric
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                Case enmDBDataType.enmDecimel
                    ' Decimal fields are bound as Single, e.g. "3.25" binds 3.25.
                    sngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, sngNum)

                Case enmDBDataType.enmDate

                    ' DateValue keeps only the date part, so a time in the text is dropped. Text
                    ' that is not a date, including an empty string, binds the current date and
                    ' time.
                    If IsDate(strValue) Then
                        dtmDate = DateValue(strValue)
                        Dim param As New System.Data.OleDb.OleDbParameter(strPara, System.Data.OleDb.OleDbType.Date)
                        param.Value = dtmDate
                        cmd.Parameters.Add(param)

                    Else
                        Dim param As New System.Data.OleDb.OleDbParameter(strPara, System.Data.OleDb.OleDbType.Date)
                        param.Value = Now
                        cmd.Parameters.Add(param)

                    End If
                Case enmDBDataType.enmText

                    ' Text, image file names and long text are all bound as trimmed strings, and
                    ' an empty value binds an empty string.
                    strWork = Trim(strValue)
                    cmd.Parameters.AddWithValue(strPara, strWork)

                Case enmDBDataType.enmCheck
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                Case enmDBDataType.enmImage ' 画像ファイルを格納する場合；画像ファイル名を格納する
                    strWork = Trim(strValue)
                    cmd.Parameters.AddWithValue(strPara, strWork)

                    ' 20130402 長文対応
                Case enmDBDataType.enmLongText
                    strWork = Trim(strValue)
                    cmd.Parameters.AddWithValue(strPara, strWork)

                Case enmDBDataType.enmDateNum
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                    ' 20130427 品名検索必要対応
                Case enmDBDataType.enmIntText
                    ' StrConv with Narrow converts full-width characters to half-width, e.g.
                    ' full-width digits become ASCII digits. An empty value is bound as a single
                    ' space instead.
                    If strValue.Length > 0 Then
                        strWork = StrConv(strValue, VbStrConv.Narrow)
                    Else
                        strWork = " " ' nullは入らないので
                    End If
                    cmd.Parameters.AddWithValue(strPara, strWork)
                ' Any other type follows the enmIntText rule: the text is narrowed, or a single
                ' space is bound when it is empty.
                Case Else
                    If strValue.Length > 0 Then
                        strWork = StrConv(strValue, VbStrConv.Narrow)
                    Else
                        strWork = " " ' nullは入らないので
                    End If
                    cmd.Parameters.AddWithValue(strPara, strWork)

            End Select


        Catch Exp As Exception


        End Try

        fnDataSetDB = 0
        Exit Function


    End Function

    ''' <summary>
    ''' Performs the same conversions as fnDataSetDB for its first seven types but names parameters
    ''' with "?" instead of "@" and has no length check. It adds no parameter for enmLongText,
    ''' enmDateNum, enmIntText or any other type. Exceptions are swallowed and 0 is returned.
    ''' </summary>
    Private Function fnDataGetDB(ByVal cmd As System.Data.OleDb.OleDbCommand, ByVal objRepF As clsRepField, ByVal strFieldName As String _
        , ByVal strValue As String) As Long

        Dim lngFieldType As Long
        Dim strFieldValue As String
        Dim lngPoint As Long
        Dim strData As String
        Dim intDataLen As Integer
        Dim strSql As String
        Dim strHead As String
        Dim strKoumoku As String
        Dim objKoumoku As Object
        Dim Stream As Object
        Dim BinData As Object
        Dim bIn() As Byte
        Dim strDsn As String
        Dim strVal As String
        Dim strTmp As String
        Dim lngDataLen As Long
        Dim objFIle As System.IO.FileStream
        Dim lngLong As Long
        Dim lngNen As Long
        Dim lngMonth As Long
        Dim lngDate As Long
        Dim intVal As Integer
        Dim strCsvFile As String
        Dim aSc() As Byte
        Dim lngIdx As Long
        Dim strPara As String
        Dim lngNum As Long
        Dim strWork As String
        Dim strFileName As String
        Dim dtmDate As Date
        Dim sngNum As Single

        strPara = ""
        lngNum = 0
        strSql = ""
        strWork = ""
        sngNum = 0
        dtmDate = Nothing


        Try

            strPara = "?" & objRepF.FieldName
            Select Case objRepF.DataType

                Case enmDBDataType.enmAtoNo
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                Case enmDBDataType.enmNumeric
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                Case enmDBDataType.enmDecimel
                    sngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, sngNum)

                Case enmDBDataType.enmDate

                    If IsDate(strValue) Then
                        dtmDate = DateValue(strValue)
                        Dim param As New System.Data.OleDb.OleDbParameter(strPara, System.Data.OleDb.OleDbType.Date)
                        param.Value = dtmDate
                        cmd.Parameters.Add(param)

                    Else
                        Dim param As New System.Data.OleDb.OleDbParameter(strPara, System.Data.OleDb.OleDbType.Date)
                        param.Value = Now
                        cmd.Parameters.Add(param)

                    End If
                Case enmDBDataType.enmText

                    strWork = Trim(strValue)
                    cmd.Parameters.AddWithValue(strPara, strWork)

                Case enmDBDataType.enmCheck
                    lngNum = Val(strValue)
                    cmd.Parameters.AddWithValue(strPara, lngNum)

                Case enmDBDataType.enmImage ' 画像ファイルを格納する場合；画像ファイル名を格納する
                    strWork = Trim(strValue)
                    cmd.Parameters.AddWithValue(strPara, strWork)


            End Select

        Catch Exp As Exception


        End Try

        fnDataGetDB = 0
        Exit Function

    End Function

    ''' <summary>
    ''' Fills objDataValue from one raw CSV value. It first copies the field definition's name, find
    ''' key, index and view flag, uses FIndexNo as the value's Key, and stores lngDataType as
    ''' DataType. The conversion below then follows objRepF.DataType. strDntFullFile is used only to
    ''' place copied image files. Exceptions are swallowed, and the function returns 0.
    ''' </summary>
    Private Function fnDataToDBObj(ByVal lngDataType As enmDBDataType, ByVal strValue As String, _
        ByVal objDataValue As clsDataValue, ByVal objRepF As clsRepField, ByVal strDntFullFile As String, _
     ByVal strRepID As String) As Long

        Dim lngFieldType As Long
        Dim strFieldValue As String
        Dim lngPoint As Long
        Dim strData As String
        Dim intDataLen As Integer
        Dim strSql As String
        Dim strHead As String
        Dim strKoumoku As String
        Dim objKoumoku As Object
        Dim Stream As Object
        Dim BinData As Object
        Dim bIn() As Byte
        Dim strDsn As String
        Dim strVal As String
        Dim strTmp As String
        Dim lngDataLen As Long
        Dim objFIle As System.IO.FileStream
        Dim lngLong As Long
        Dim lngNen As Long
        Dim lngMonth As Long
        Dim lngDate As Long
        Dim intVal As Integer
        Dim strCsvFile As String
        Dim aSc() As Byte
        Dim lngIdx As Long
        Dim strPara As String
        Dim lngNum As Long
        Dim strWork As String
        Dim strFileName As String
        Dim dtmDate As Date
        Dim sngNum As Single
        Dim strFindKey As String = ""
        Dim strFindValue As String = ""
        Dim strFindValueNo As String = ""
        Dim strFindValueRep As String = ""
        Dim strFindValueAt As String = ""
        Dim strSplit As String()

        strPara = ""
        lngNum = 0
        strSql = ""
        strWork = ""
        sngNum = 0
        dtmDate = Nothing
        Dim strDefalut As String = ""
        Dim strTmp2 As String
        Dim strOkDirName As String
        Dim strImageFileTmp As String
        Dim regFile As System.Text.RegularExpressions.Regex
        Dim matchTarget As System.Text.RegularExpressions.MatchCollection
        Dim matchPrevious As System.Text.RegularExpressions.Match
        Dim matchCurrent As System.Text.RegularExpressions.Match
        Dim Item As String
        strTmp2 = ""
        strOkDirName = ""
        strImageFileTmp = ""
        strFileName = ""
        regFile = Nothing
        Dim regDirMonth As System.Text.RegularExpressions.Regex
        Dim matchDirMonth As System.Text.RegularExpressions.MatchCollection
        Dim strStrConvTime As String
        Dim strStrConvDate As String
        Dim strStrTmp As String
        Dim strStrConvTimeRev As String
        Dim intStrPost As Integer
        Dim strMatch As String
        Dim intMatchPost As Integer
        Dim matchTimeArray As String()
        Dim matchDateArray As String()
        Dim strStrConvImage As String
        Dim intCntr As Integer
        Dim matchTimeRepArray As String()
        Dim strStrConvTimeRep As String
        Dim strStrImage As String
        Dim strStrFname As String
        Dim intCntTstChar As Integer
        Dim intCntTstNum As Integer
        Dim wordReg As System.Text.RegularExpressions.Regex
        Dim matchWordTarget As System.Text.RegularExpressions.MatchCollection
        Dim strFindReplace As String
        Dim arr As String()
        Dim arrIdelim As Char()
        Dim test As String
        Dim lngStrIdx As Long
        Dim intMatchIdx As Integer
        Dim lngCntText As Long
        Dim intPos As Integer
        Dim strGetDate As String = ""
        Dim strCsvDate As String = ""
        Dim strCsvTime As String = ""

        Dim strAddTimeData As String = ""
        Dim strOkFile As String = ""
        Dim strImageFileName As String = ""
        Dim strFindUpLog As String = ""
        Dim lngAtno As Long

        Dim strRes() As String = Nothing
        Dim strArr() As String = Nothing
        Dim strSpl() As String = Nothing
        Dim strToken() As String = Nothing
        Dim strSplitV() As String = Nothing
        Dim strTokenV() As String = Nothing

        Dim strTmpName As String = ""
        Dim objTmpTable As Object

        Dim strJustFileName As String = ""

        Dim intSplit As Integer

        Dim objFinfo As System.IO.FileInfo

        Dim strDirPath As String

        Dim strCsvFileName As String
        Dim strErrRepID As String

        Dim strErrFileName As String
        Dim strOkCsvFileName As String

        Dim lngSagyousyaID As Long
        Dim blnHalfLength As Boolean = False
        Dim strOkFileName As String


        Dim stCsvFileName As String
        Dim objNewExampleFile As System.IO.FileInfo
        Dim intCntSpc As Integer
        Dim blnOkFlg As Boolean
        Dim strToday As String

        Try

            objDataValue.DataType = lngDataType
            objDataValue.FieldName = objRepF.FieldName
            objDataValue.FindKey = objRepF.FindKey
            objDataValue.IndexNo = objRepF.FIndexNo
            objDataValue.Key = objRepF.FIndexNo
            objDataValue.ViewField = objRepF.ViewField

            Select Case objRepF.DataType
                Case enmDBDataType.enmAtoNo
                    lngNum = Val(strValue)
                    objDataValue.DataValue = lngNum

                Case enmDBDataType.enmNumeric
                    lngNum = 0
                    ' fnChangeNumeric drops leading non-numeric characters before Val, so "$1200"
                    ' gives 1200. "$1,200" gives 1 because Val stops at the comma, and text with
                    ' no digits gives 0.
                    lngNum = Val(fnChangeNumeric(strValue))
                    objDataValue.DataValue = lngNum

                Case enmDBDataType.enmDecimel
                    ' Uses the same leading-character stripping as the numeric case, kept as a
                    ' Single.
                    sngNum = Val(fnChangeNumeric(strValue))
                    objDataValue.DataValue = sngNum

                Case enmDBDataType.enmDate
                    ' Text that is not a date leaves DataValue unchanged, so an earlier valid date
                    ' from another CSV row survives. A valid date keeps only its date part and is
                    ' formatted with a zero time.
                    If IsDate(strValue) Then

                        dtmDate = DateValue(strValue)
                        objDataValue.DataValue = Format(dtmDate, "yyyy/MM/dd HH:mm:ss")

                    End If

                Case enmDBDataType.enmText

                    strWork = Trim(strValue)

                    ' Line breaks are removed by splitting on CRLF and joining the pieces, so "ab"
                    ' CRLF "cd" becomes "abcd". A CRLF at position 0 is not found by the > 0 test
                    ' and stays in the text.
                    If strWork.IndexOf(vbCrLf) > 0 Then
                        strArr = Split(strWork, vbCrLf)
                        Dim item1 As String
                        For Each item1 In strArr
                            strDefalut = strDefalut & item1
                        Next
                        strWork = strDefalut
                    End If

                    ' A non-zero ColNum caps the length, e.g. ColNum 5 turns "abcdefg" into
                    ' "abcde"; ColNum 0 means no limit.
                    If strWork.Length > objRepF.ColNum And objRepF.ColNum <> 0 Then
                        strWork = Microsoft.VisualBasic.Left(strWork, objRepF.ColNum)

                    End If

                    objDataValue.DataValue = strWork

                Case enmDBDataType.enmCheck
                    ' Any non-blank text checks the box (1), while blank text or spaces alone give
                    ' 0.
                    If Trim(strValue) <> "" Then
                        objDataValue.DataValue = 1
                    Else
                        objDataValue.DataValue = 0
                    End If

                Case enmDBDataType.enmImage ' 画像ファイルを格納する場合；画像ファイル名を格納する
                    strWork = Trim(strValue)
                    If strWork.Length > objRepF.ColNum And objRepF.ColNum <> 0 Then
                        strWork = Microsoft.VisualBasic.Left(strWork, objRepF.ColNum)

                    End If
                    ' When the text names an existing file, the file is copied next to
                    ' strDntFullFile under that file's base name plus _IMG and the four-digit
                    ' FIndexNo; e.g. FIndexNo 12 and X\abc.dnt give X\abc_IMG0012.jpg. Any earlier
                    ' copy is overwritten, and the copy's path is stored. Otherwise the text is
                    ' stored as it is. The ColNum cap is applied before the existence check.
                    If System.IO.File.Exists(strWork) Then
                        Dim strImgFile As String
                        strImgFile = System.IO.Path.GetDirectoryName(strDntFullFile)
                        strImgFile = strImgFile & "\" & System.IO.Path.GetFileNameWithoutExtension(strDntFullFile)
                        strImgFile = strImgFile & "_IMG" & Microsoft.VisualBasic.Right("0000" & objRepF.FIndexNo, 4) & ".jpg"
                        System.IO.File.Copy(strWork, strImgFile, True)
                        strWork = strImgFile
                    End If
                    objDataValue.DataValue = strWork

                Case enmDBDataType.enmLongText
                    strWork = Trim(strValue)

                    ' Long text drops line breaks the same way as text but has no length cap.
                    If strWork.IndexOf(vbCrLf) > 0 Then
                        strArr = Split(strWork, vbCrLf)
                        Dim item1 As String
                        For Each item1 In strArr
                            strDefalut = strDefalut & item1
                        Next
                        strWork = strDefalut
                    End If

                    objDataValue.DataValue = strWork

                Case enmDBDataType.enmDateNum
                    lngNum = 0
                    ' Uses the same leading-character stripping and Val conversion as the numeric
                    ' case.
                    lngNum = Val(fnChangeNumeric(strValue))
                    objDataValue.DataValue = lngNum

                    ' 20130427 品名検索必要対応
                Case enmDBDataType.enmIntText
                    ' Stored untrimmed; fnDataSetDB later narrows it, or substitutes a space when
                    ' it is empty.
                    objDataValue.DataValue = strValue

            End Select

        Catch Exp As Exception

        End Try

        fnDataToDBObj = 0
        Exit Function

    End Function

    Private Function fnConvstrDim() As String

        Dim strDim As String

        strDim = ""
        fnConvstrDim = strDim
    End Function

    ''' <summary>
    ''' Strips characters from the front, one per recursive call, until the text starts with a digit
    ''' or with a minus sign followed by a digit, and returns the rest. For example, "abc-5x"
    ''' becomes "-5x", and text with no such start becomes an empty string. Only the start is
    ''' examined; later characters are left for Val.
    ''' </summary>
    Private Function fnChangeNumeric(ByVal strData As Object) As String
        Dim strValue As String
        Dim blnOK As Boolean

        strValue = ""
        If strData <> "" Then
            'データが数値なら
            If IsNumeric(Microsoft.VisualBasic.Left(strData, 1)) Or (Microsoft.VisualBasic.Left(strData, 1) = "-" And IsNumeric(Microsoft.VisualBasic.Mid(strData, 2, 1))) Then
                strValue = strData
            Else
                strValue = Microsoft.VisualBasic.Mid(strData, 2)
                strValue = fnChangeNumeric(strValue)
            End If
        End If

        fnChangeNumeric = strValue
    End Function

    ''' <summary>
    ''' Imports one CSV file as a single new record and inserts it into strTableName unless
    ''' blnObjectOnly is True. The file name is split on "_": the first token gives the event date
    ''' and the third gives the user name. The collection is emptied and then holds just this
    ''' record, with AtNo 0 under the key "0". Returns the insert result (rows inserted or -1), with
    ''' lngResDataAtNo set to the table's highest AtNo afterwards. Any error is logged, the CSV file
    ''' is deleted, lngResDataAtNo is zeroed and -1 is returned.
    ''' </summary>
    Public Function GetFileInport(ByVal objRepFs As clsRepFields, ByVal strTableName As String, ByVal lngRepAtID As Long, ByVal strRepID As String, _
        ByRef strCsvFileName As String, ByRef objSysLogs As clsSysLogs, ByRef lngUploadID As Long, ByVal strDntFileName As String, ByRef lngResDataAtNo As Long, Optional ByVal blnObjectOnly As Boolean = False) As Integer
        '------------------------------------------------
        ' Method  GetFileInport
        '   * 目的
        '   ファイルのデータを取り込む
        '   * 機能
        '  Ret=0               ：　正常終了
        '  Ret<0               ：　異常終了　Ret　＝　エラーコード
        '   * 特記事項
        '   なし
        '------------------------------------------------
        Dim blnCsvNoHit As Boolean
        Dim dtmDate As Date
        Dim objFileRef As System.IO.FileInfo
        Dim intColCnt As Integer
        Dim intYear As Integer
        Dim intMonth As Integer
        Dim intDay As Integer
        Dim intOffset As Integer
        Dim intFldCnt As Integer
        Dim intDataIdx As Integer
        Dim intColCnt2 As Integer
        Dim intRowCnt As Short
        Dim intLineNo As Short
        Dim intRet As Integer
        Dim lngRet As Long
        Dim objCsvData As clsCsvData
        Dim objCsvDatas As clsCsvDatas
        Dim objTmpCsvDatas As clsCsvDatas
        Dim objDataValue As clsDataValue
        Dim objDa As System.Data.OleDb.OleDbDataAdapter
        Dim objRepF As clsRepField
        Dim objTmpData As clsRepData
        Dim objCsvDataValue As clsDataValue
        Dim strToken As String()
        Dim aryFile As String()
        Dim strRepIDArr As String()
        Dim strErr As String = ""
        Dim strSQL As String
        Dim strUserName As String
        Dim strWhereSql As String = ""
        Dim strValue As String
        Dim strTmpNoData As String
        Dim stTmpFind As String
        Dim strTmp As String
        Dim strWork As String
        Dim strTmpYear As String
        Dim strTmpMonth As String
        Dim strTmpDay As String

        objDa = New System.Data.OleDb.OleDbDataAdapter
        blnCsvNoHit = False
        objRepF = Nothing
        strValue = ""
        strTmpNoData = ""
        stTmpFind = ""
        strTmp = ""
        strWork = ""
        strTmpYear = ""
        strTmpMonth = ""
        strTmpDay = ""
        intOffset = 0

        On Error GoTo Err_Renamed

        strToken = Nothing
        aryFile = Nothing
        strRepIDArr = Nothing

        ' A missing file jumps to the handler with strErr naming it, so the method returns -1.
        If Not My.Computer.FileSystem.FileExists(strCsvFileName) Then
            strErr = strCsvFileName & "無し"
            GoTo Err_Renamed
        End If

        objFileRef = My.Computer.FileSystem.GetFileInfo(strCsvFileName)

        intRet = CheckSplitData(objFileRef.Name, 5, strToken, "_")

        strUserName = Trim(strToken(2))

        ' The first token is read as a year in its first four characters, a month in characters
        ' five and six, and a day in its last two.
        intYear = Val(Left(strToken(0), 4))
        intMonth = Val(Mid(strToken(0), 5, 2))
        intDay = Val(Right(strToken(0), 2))

        ' DateSerial rolls out-of-range parts over instead of failing, e.g. month 13 becomes
        ' January of the following year.
        dtmDate = DateSerial(intYear, intMonth, intDay)

        objCsvDatas = New clsCsvDatas
        objTmpCsvDatas = New clsCsvDatas

        intRet = fnGetCsvFileData(strCsvFileName, objTmpCsvDatas, objCsvDatas)

        intRowCnt = 0
        ' blnCsvNoHit is set True here, so the write below takes the insert branch.
        blnCsvNoHit = True
        intRowCnt = intRowCnt + 1

        ' Emptied before the new record is added so that its key "0" is unique in the collection.
        intRet = fnRemoveMember(mCol)

        objTmpData = New clsRepData
        With objTmpData
            .AtNo = 0
            .EventTime = dtmDate
            .AddTime = Now
            .Key = "0"
            .UserID = strUserName
            .RepAtID = lngRepAtID
            .RepID = strRepID
            .UploadLogID = lngUploadID
            .DntFileName = strDntFileName
        End With

        intDataIdx = 0
        intColCnt2 = 0
        ' The number of CSV-mapped fields, taken as the field count minus 10; e.g. 15 definitions
        ' give 5.
        intFldCnt = objRepFs.Count - 10

        '行毎処理
        For Each objRepF In objRepFs
            intDataIdx = objRepF.FIndexNo
            If intDataIdx > 10 Then
                ' Each field with FIndexNo above 10 gets a value keyed by its FIndexNo text,
                ' created before the CSV search. A field with no matching column therefore keeps a
                ' value that fnDataToDBObj never filled.
                objDataValue = objTmpData.DataValues.Add(CStr(objRepF.FIndexNo))
                For Each objCsvData In objCsvDatas
                    intColCnt = objCsvData.DataValues.Count
                    ' Rows wider than the field count are aligned from the right. The offset is
                    ' columns minus fields, never below 0, and column IndexNo n maps to field
                    ' index n + 10 - offset. For example, 5 fields and a row of 7 columns give
                    ' offset 2, so column 3 maps to FIndexNo 11; a row of 4 columns gives offset
                    ' 0, so column 1 maps to 11.
                    intOffset = intColCnt - intFldCnt
                    If intOffset < 0 Then
                        intOffset = 0
                    End If
                    For Each objCsvDataValue In objCsvData.DataValues
                        intColCnt2 = objCsvDataValue.IndexNo + (10 - intOffset)
                        If intColCnt2 = intDataIdx Then
                            ' Every CSV row is scanned, so when several rows have the column, the
                            ' last one processed decides the value. The exception is an invalid
                            ' date, which leaves the previous value.
                            intRet = fnDataToDBObj(objRepF.DataType, objCsvDataValue.DataValue, objDataValue, objRepF, strDntFileName, strRepID)
                            Exit For
                        End If
                    Next
                Next
            End If
        Next

        ' The record is added under "0", its AtNo as text.
        mCol.Add(objTmpData, CStr(objTmpData.AtNo))

        ' With blnObjectOnly True, nothing is written and lngResDataAtNo is left as passed. The
        ' return is then whatever status intRet last held from the helpers above.
        If Not blnObjectOnly Then
            strSQL = "SELECT * FROM " & strTableName & " WHERE ATNo = " & objTmpData.AtNo
            If blnCsvNoHit Then
                ' fnInsertSql leaves AtNo out of the INSERT column list.
                lngRet = fnInsertDB(objTmpData, objRepFs, strTableName)
            Else
                lngRet = fnUpdateDB(objTmpData, objRepFs, strTableName, strWhereSql)
                If lngRet < 0 Then
                    If -lngRet = OERROR_TRANSLOCK Then
                        GetFileInport = glngERR_LOCK_TRN
                    Else
                        GetFileInport = lngRet
                    End If
                    Call LogErr(0, enmSysLogType.enmSystemDB, GetFileInport, "", "UserInport(UpDate) //FileName=" & strCsvFileName & "=" & intLineNo, False)
                End If
            End If
            objTmpData = Nothing
            intRet = lngRet
            ' The highest AtNo in the table after the insert, or GetMaxRepID's negative code if
            ' that query fails.
            lngResDataAtNo = GetMaxRepID(strTableName)
        End If

        Return intRet
Err_Renamed:
        LogErr(-Err.Number, enmSysLogType.enmInportUser, -1, "", strErr & "//" & Err.Description)
        ' On any error, the source CSV file is deleted if it exists.
        Call sbDeleteCsvFile(strCsvFileName)

        lngResDataAtNo = 0
        GetFileInport = -1

    End Function

    ''' <summary>
    ''' On Error Resume Next means a file that cannot be deleted is left in place without raising an
    ''' error.
    ''' </summary>
    Private Sub sbDeleteCsvFile(ByVal strCsvFile As String)

        On Error Resume Next


        If My.Computer.FileSystem.FileExists(strCsvFile) Then
            My.Computer.FileSystem.DeleteFile(strCsvFile)
        End If


    End Sub


    ''' <summary>
    ''' Returns the result of SELECT MAX(AtNo) for strTableName. An empty table yields NULL, which
    ''' "" &amp; and Val turn into 0, so 0 means there are no rows. An error returns the negated
    ''' error number, and the collection is not changed.
    ''' </summary>
    Public Function GetMaxRepID(ByVal strTableName As String) As Long

        '------------------------------------------------
        ' Method  GetMaxRepID
        '   * 目的
        '   最大のAtNoを取得する
        '   * 機能
        '   データを取得し返します。
        '   【取得方法】
        '   １．データを取得した場合、返り値は最大のAtNoが返ります。
        '   ２．データが０件時、返り値は０が返ります。
        '   ３．エラーの場合、返り値はエラーコードが返ります。  
        '   * 特記事項

        '------------------------------------------------

        Dim objTmpDatas As clsRepDatas
        Dim lngErrNo As Integer
        Dim intRet As Integer
        Dim blnTran As Boolean
        Dim strErrMsg As String
        Dim strSQL As String
        Dim objTmpData As clsRepData
        Dim objDst As DataSet
        Dim objTmpDst As DataSet
        Dim objDa As System.Data.OleDb.OleDbDataAdapter
        Dim objDr As System.Data.DataRow
        Dim strTmpTable As String
        Dim lngAtno As Long

        objDst = New DataSet
        objDa = New System.Data.OleDb.OleDbDataAdapter
        strTmpTable = ""
        On Error GoTo Err_Renamed

        strSQL = "SELECT MAX(AtNo) As MaxID FROM " & strTableName

        If strSQL <> "" Then
            objDst = fnCreateDynasetP(strSQL, objDa, strTableName, mobjDBConnetction)
        Else
            intRet = glngERR_MAKE_SQL
            GoTo Exit_Renamed
        End If

        strTmpTable = Trim(strTableName & "_Tmp")

        ' The query yields one row holding the MaxID column, and the loop keeps its value.
        For Each objDr In objDst.Tables.Item(strTableName).Rows

            lngAtno = Val("" & objDr("MaxID"))

        Next

        objDst = Nothing

        GetMaxRepID = lngAtno


        Exit Function
Exit_Renamed:
        Dim i As Long
        i = -intRet
        Call LogErrA(-intRet, "DB", "clsRepUpLoads:GetMaxRepID Method")
        GetMaxRepID = i
        Exit Function
Err_Renamed:
        Call LogErrA(Err.Number, "DB", "clsRepUpLoads:GetMaxRepID Method" & Err.Description)
        GetMaxRepID = -Err.Number
    End Function

    ''' <summary>
    ''' Empties the collection through fnRemoveMember; the status it reports is not passed back.
    ''' </summary>
    Public Sub DeleteAllCollection()
        Dim intRet As Integer
        intRet = fnRemoveMember(mCol)
    End Sub

End Class

' 宣言だけのローカル変数の型（メンバーは使われない）
Friend Class clsParameters : End Class
Friend Class clsParameter : End Class
Friend Class clsTran : End Class
Friend Class clsFieldTypes : End Class
Friend Class clsDBCommand : End Class
