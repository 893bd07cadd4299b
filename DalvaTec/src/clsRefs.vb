' Keeps an in-memory Collection of clsRef objects and keeps it in step with one of three reference
' tables through OleDb. Find builds a SELECT with fnGetSelectSQL, fills a DataSet and rebuilds the
' collection from its rows. Update and GetFileInport write items back, first checking whether a
' matching row exists to choose between fnUpdateDB and fnInsertDB. Delete removes a row by AtID
' and then drops the item. Every SQL builder reads the table name in mstrTABLE_NAME, so TableType
' or TableName must be set before any database call. Success comes back as a non-negative count
' and failure as a negated code, logged through LogErrA.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' For Each over an instance goes through the inner Collection's enumerator, so it yields clsRef
''' items in insertion order.
''' </summary>
Public Class clsRefs
    Implements System.Collections.IEnumerable
    '****************************************************************************************************************
    '**
    '** Description : References Reference Class Collection Object
    '**
    '****************************************************************************************************************

    '============================================================================
    '**
    '==  Local variables(local member variables)
    '**
    '============================================================================
    Private mCol As Collection
    ''' <summary>
    ''' A fresh instance uses tbl_RefError until TableType or TableName changes it.
    ''' </summary>
    Private mstrTABLE_NAME As String = "tbl_RefError"
    Private mlngRefDBTableName As modVeldeBexEnum.enmRefDBTableName

    '============================================================================
    '**
    '==  property Set
    '**
    '============================================================================
    Property TableType() As modVeldeBexEnum.enmRefDBTableName
        '****************************************************************************************************************'
        '** Description : Get/Set property TableType
        '****************************************************************************************************************
        Get
            ' Function or Property return value
            TableType = mlngRefDBTableName
        End Get

        Set(ByVal Value As modVeldeBexEnum.enmRefDBTableName)
            mlngRefDBTableName = Value
            ' Only the three listed values change the table name; any other value is stored but
            ' leaves mstrTABLE_NAME as it was.
            Select Case Value
                Case modVeldeBexEnum.enmRefDBTableName.enmRefError
                    mstrTABLE_NAME = "tbl_RefError"
                Case modVeldeBexEnum.enmRefDBTableName.enmRefUpload
                    mstrTABLE_NAME = "tbl_RefUpload"
                Case modVeldeBexEnum.enmRefDBTableName.enmRefTitle
                    mstrTABLE_NAME = "tbl_RefTitle"
            End Select
        End Set
    End Property

    '============================================================================
    '**
    '==  property Get
    '**
    '============================================================================
    Property TableName() As String
        '****************************************************************************************************************'
        '** Description : Get/Set property TableName
        '****************************************************************************************************************
        Get
            ' Function or Property return value
            TableName = mstrTABLE_NAME
        End Get
        Set(ByVal Value As String)
            mstrTABLE_NAME = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates an empty clsRef, stores it and returns it for the caller to fill. An empty key adds
    ''' it without a key, so it can be reached only by position. A key that is already present makes
    ''' Collection.Add raise an error.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsRef
        '****************************************************************************************************************'
        '** Description : Add References to Collection
        '****************************************************************************************************************
        Dim objRef As clsRef

        objRef = New clsRef
        ' Set values
        With objRef

            .Key = sKey

            If VB.Len(sKey) = 0 Then
                mCol.Add(objRef)
            Else
                mCol.Add(objRef, sKey)
            End If
        End With
        Add = objRef
        objRef = Nothing

    End Function

    ''' <summary>
    ''' An Integer is a 1-based position and a String is a key, such as the formatted AtID that
    ''' fnAddDBData uses; a missing key or an out-of-range index raises an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRef
        '****************************************************************************************************************'
        '** Description : Get Item from collection
        '****************************************************************************************************************
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        '****************************************************************************************************************'
        '** Description : Get number of items in collection
        '****************************************************************************************************************
        Get
            Count = mCol.Count()
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        '****************************************************************************************************************'
        '** Description : Enumerator of collection
        '****************************************************************************************************************
        GetEnumerator = mCol.GetEnumerator
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        '****************************************************************************************************************'
        '** Description : Remove Item from collection
        '****************************************************************************************************************
        mCol.Remove(vntIndexKey)
    End Sub

    Private Overloads Sub Class_Initialize_Renamed()
        ' Initialize member variables of current class
        mCol = New Collection
    End Sub
    Sub New()
        MyBase.New()
        Call Class_Initialize_Renamed()
    End Sub
    Private Overloads Sub Class_Terminate_Renamed()
        ' Free memory space for collection object
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Call Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Reads the item's AtID and builds the matching WHERE clause through fnGetSelectSQL, then
    ''' passes only that clause to fnDeleteDB. For AtID 12 in the error table the statement becomes
    ''' " DELETE FROM [tbl_RefError]  WHERE  AtID = 12". Returns the affected row count, -1 when
    ''' fnDeleteDB fails, or the negated error number when an exception is raised; on an exception
    ''' ResetTrans is also called.
    ''' </summary>
    Public Function Delete(ByRef vntIndexKey As Object) As Integer
        '****************************************************************************************************************'
        '** Description : Delete reference from DB and collection
        '****************************************************************************************************************
        Dim lngSource As Integer
        Dim lngResult As Integer
        Dim objTmp As clsRef
        Dim strSQL As String
        Dim strErrMsg As String

        Dim strWhereSql As String = ""

        On Error GoTo L1

        ' Create SQL
        strSQL = fnGetSelectSQL(mCol.Item(vntIndexKey).atid, "", strWhereSql)

        ' fnGetSelectSQL returns an empty string only when building the SQL raised an error.
        If strSQL = "" Then
            ' Set error code
            ' lngResult : Database error
            lngSource = 1
            ' lngSource is 1 here, so this path logs and returns -1.
            LogErrA(-lngSource, "DB", "clsRefs:Delete Method DeleteNG:" & vntIndexKey, False)

            GoTo L0
        Else

            objTmp = mCol.Item(vntIndexKey)

            ' Call fnDeleteDB()
            lngResult = fnDeleteDB(objTmp, mstrTABLE_NAME, strWhereSql)

        End If

        ' Runs only when fnDeleteDB succeeded, so the item stays in the collection when the
        ' delete reported -1.
        If lngResult >= 0 Then mCol.Remove(vntIndexKey)

        ' Set return value
        Return lngResult

L0:
        Delete = -lngSource
        LogErrA(-lngSource, "DB", "clsRefs:Delete Method", False)

        Exit Function

        ' P1 Write the error log
L1:     lngSource = Err.Number
        LogErrA(-lngSource, "DB", "clsRefs:Delete Method" & Err.Description, False)
        strErrMsg = Err.Description

        ' P2 Set error code
        Delete = -lngSource
        ' P3 Rollback DB transaction
        ResetTrans()

    End Function

    ''' <summary>
    ''' Replaces the collection contents with the rows matching the optional AtID and IndexNo
    ''' filters; with both empty it reads the whole table ordered by IndexNo. fnRemoveMember is
    ''' called only after fnCreateDynaset has returned, and it is called again if loading fails.
    ''' Returns the number of rows loaded, or a negated code: -glngERR_MAKE_SQL, -glngERR_DELT_COL
    ''' or the error from fnAddDBData.
    ''' </summary>
    Public Function Find(Optional ByVal strAtID As String = "", Optional ByVal strIndexNo As String = "") As Integer
        '****************************************************************************************************************'
        '** Description : Read references from DB into collection
        '****************************************************************************************************************
        Dim lngResult As Integer
        Dim lngReturn As Integer
        Dim dst As DataSet = New DataSet
        Dim adp As New OleDbDataAdapter
        Dim strSql As String
        Dim strWhereSql As String = ""

        On Error GoTo L2

        ' Get DB Data
        strSql = fnGetSelectSQL(strAtID, strIndexNo, strWhereSql)

        If strSql <> "" Then
            dst = fnCreateDynaset(strSql, adp, mstrTABLE_NAME)
        Else
            ' Set error code
            ' lngResult : Database file open error
            lngResult = glngERR_MAKE_SQL
            GoTo L0
        End If

        ' Remove member
        lngReturn = fnRemoveMember(mCol)
        ' A non-zero result skips loading and falls through to L0, which logs and returns
        ' -glngERR_DELT_COL.
        If lngReturn <> 0 Then
            ' Set error code
            ' lngResult : Delete member error
            lngResult = glngERR_DELT_COL

        Else
            ' Add dat in collection
            lngReturn = fnAddDBData(dst)
            ' fnAddDBData returns a negated error number, so this turns it positive for L0 to
            ' negate once more; error 457 gives -457, then 457, and Find returns -457.
            If lngReturn < 0 Then
                ' Set internal error code
                lngResult = -lngReturn
                Call fnRemoveMember(mCol)
                GoTo L0
            End If

            ' Set return value
            Return lngReturn
        End If

L0:     Find = -lngResult
        LogErrA(-lngResult, "DB", "clsRef:Find Method", False)

        Exit Function

        ' P1 Write the error log
L2:     LogErrA(Err.Number, "DB", "clsRef:Find Method" & Err.Description, False)

        ' P2 Set error code
        Return -Err.Number

    End Function
    ''' <summary>
    ''' Builds one clsRef per row of the DataSet table named by mstrTABLE_NAME and keys each by its
    ''' formatted AtID (AtID 12 goes under "12"), which is what Item and Delete expect. Returns the
    ''' row count. Two rows with the same AtID make Collection.Add raise; L0 then returns the
    ''' negated error number, and the earlier rows are still in mCol.
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer
        '****************************************************************************************************************'
        '** Description : Add DB rows to collection
        '****************************************************************************************************************
        Dim lngReturn As Integer
        Dim objTmp As clsRef
        Dim drw As DataRow
        Dim strTblName As String

        strTblName = Trim(mstrTABLE_NAME)

        On Error GoTo L0

        For Each drw In objDst.Tables(strTblName).Rows

            ' Create new object 
            objTmp = New clsRef

            ' Add row number
            lngReturn = lngReturn + 1

            ' Set values
            With objTmp

                ' Concatenating with Nothing turns the column value into a string before CStr or
                ' Val. Val reads the leading number, so "12abc" becomes 12 and text with no
                ' leading digits becomes 0.
                .Key = Trim(CStr(Nothing & drw("AtID")))
                .AtID = CLng(Val(Nothing & drw("AtID")))
                .indexNo = CLng(Val(Nothing & drw("indexNo")))
                .ReferString = Trim(CStr(Nothing & drw("ReferString")))
                .Comments = Trim(CStr(Nothing & drw("Comments")))
                .Renewal = CDate(VB6.Format(drw("Renewal"), "yyyy/MM/dd HH:mm:ss"))

                mCol.Add(objTmp, VB6.Format(.AtID))
            End With
            objTmp = Nothing

        Next drw
        ' Set return value
        Return lngReturn

L0:     LogErrA(Err.Number, "DB", "clsRef:fnAddDBData Method" & Err.Description, False)

        ' Set error code
        Return -Err.Number

    End Function
    ''' <summary>
    ''' Builds a DELETE by AtID without running it; AtID 12 gives "DELETE FROM tbl_RefError WHERE
    ''' AtID = 12". On error it returns an empty string.
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal lngAtID As Integer) As String
        '****************************************************************************************************************'
        '** Description : Create DELETE SQL
        '** Parameter   : lngAtID : AtID
        '****************************************************************************************************************
        On Error GoTo L0

        fnGetDeleteSQL = "DELETE FROM " & mstrTABLE_NAME & " WHERE"
        fnGetDeleteSQL = fnGetDeleteSQL & " AtID = " & lngAtID

        Exit Function

        '## P1 Write the error log
L0:     LogErrA(Err.Number, "DB", "clsRef:fnGetDeleteSQL Method" & Err.Description, False)

        ' Set error code
        Return ""

    End Function

    ''' <summary>
    ''' Builds the SELECT for the current table and hands the WHERE part back through strWhereSql,
    ''' so Delete, Update and GetFileInport reuse the same filter. With strAtID "7" and strIndexNo
    ''' "3" the clause is " WHERE  AtID = 7 AND  IndexNo = 3", followed by " ORDER BY IndexNo ".
    ''' With both empty, strWhereSql is empty and the whole table is selected.
    ''' </summary>
    Private Function fnGetSelectSQL(Optional ByVal strAtID As String = "", Optional ByVal strIndexNo As String = "", Optional ByRef strWhereSql As String = "") As String
        '****************************************************************************************************************'
        '** Description : Create SELECT SQL and its WHERE clause
        '** Return      : SQL文字列
        '****************************************************************************************************************
        Dim strWhere As String = ""

        On Error GoTo L0

        fnGetSelectSQL = "SELECT * FROM " & mstrTABLE_NAME

        ' When AtID is not empty 
        If Trim(strAtID) <> "" Then

            ' Insert " AND "
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)

            ' A non-numeric value such as "abc" passes the Trim check, but Val makes it 0, giving
            ' AtID = 0. A number beyond the Long range makes CLng raise, and L0 returns an empty
            ' string.
            strWhere = strWhere & " AtID = " & CLng(Val(strAtID))
        End If


        ' When IndexNo is not empty 
        If Trim(strIndexNo) <> "" Then

            ' Insert " AND "
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)

            strWhere = strWhere & " IndexNo = " & CLng(Val(strIndexNo))
        End If

        strWhereSql = IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
        fnGetSelectSQL = fnGetSelectSQL & strWhereSql & " ORDER BY IndexNo "

        Exit Function


        '## P1 Write the error log
L0:     LogErrA(Err.Number, "DB", "clsRef:fnGetSelectSQL Method" & Err.Description, False)

        Return ""

    End Function

    ''' <summary>
    ''' Runs DELETE on the bracketed table name followed by the caller's WHERE clause, then closes
    ''' the connection. Returns ExecuteNonQuery's row count, so 0 means no row matched, or -1 after
    ''' logging an exception. An empty strWhereSql deletes every row in the table.
    ''' </summary>
    Private Function fnDeleteDB(ByRef objTmp As clsRef, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        '****************************************************************************************************************'
        '** Description : Delete rows from DB
        '** Return      : "Return code" As Integer
        '****************************************************************************************************************
        Dim lngResult As Integer
        Dim lngRet As Long
        Dim Wrk_Sql As String = ""
        Dim strMsg As String = ""

        'Open DB
        If gobjDBConnetction Is Nothing Then
            ' Runs only when no global connection object exists yet; the result in lngRet is not
            ' read, so a failure shows up at Open below.
            lngRet = modDataBase.OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            gobjDBConnetction.Open()

            Wrk_Sql = " DELETE FROM [" & strTableName & "] "
            Wrk_Sql = Wrk_Sql & strWhereSql

            ' SQLコマンドの生成
            Dim cmd As New OleDbCommand(Wrk_Sql, gobjDBConnetction)

            ' パラメータを設定して実行
            Dim rtn As Integer = cmd.ExecuteNonQuery()

            ' 関数の戻り値にセットします 
            lngResult = rtn
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRefs:fnDelete Method" & ex.GetHashCode.ToString & "//" & ex.Message, False)
            lngResult = -1
            gobjDBConnetction.Close()
        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Sets the four data columns from parameters, limits them with the caller's WHERE clause and
    ''' lets fnSetDBPara bind and run the statement; AtID is not in the SET list. Returns the
    ''' affected row count or -1.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsRef, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        '****************************************************************************************************************'
        '** Description : Update row in DB
        '****************************************************************************************************************
        Dim lngResult As Integer
        Dim lngReturn As Long
        Dim strSql As String = ""
        Dim strValue As String = ""
        Dim strWhere As String = ""

        Try
            ' Create SQL
            strSql = " UPDATE " & strTableName & " "
            ' OleDb binds parameters by position, not by name, so these placeholders must stay in
            ' the order fnSetDBPara adds them: indexNo, ReferString, Comments, Renewal.
            strValue = "SET  indexNo = @indexNo, ReferString = @ReferString, Comments = @Comments, Renewal = @Renewal"
            strSql = strSql & strValue & strWhereSql
            lngReturn = fnSetDBPara(objTmp, strSql)
            ' Set value
            lngResult = CInt(lngReturn)
        Catch ex As Exception
            '## P1 Write the error log
            LogErrA(-1, "DB", "clsRefs:fnUpdateDB Method" & ex.GetHashCode.ToString & "//" & ex.Message, False)
            ' Set value & Set error code
            lngResult = -1
        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' AtID is left out of the column list, so objTmp.AtID is not written. Returns fnSetDBPara's
    ''' row count or -1.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsRef, ByVal strTableName As String) As Long
        '****************************************************************************************************************'
        '** Description : Insert row in DB
        '** Return      : 処理件数
        '****************************************************************************************************************
        Dim lngResult As Long
        Dim lngReturn As Long
        Dim strSql As String = ""
        Dim strCol As String = ""
        Dim strValue As String = ""

        Try
            ' Create SQL
            strSql = " INSERT INTO " & strTableName & " "
            strCol = " (indexNo, ReferString, Comments, Renewal) "
            strValue = " VALUES( @indexNo, @ReferString, @Comments, @Renewal)"
            strSql = strSql & strCol & strValue
            lngReturn = fnSetDBPara(objTmp, strSql)
            ' Set value
            lngResult = lngReturn
        Catch ex As Exception
            '## P1 Write the error log
            LogErrA(-1, "DB", "clsRefs:fnInsertDB Method" & ex.GetHashCode.ToString & "//" & ex.Message, False)
            ' Set value & Set error code
            lngResult = -1
        End Try

        ' Set return value
        Return lngResult
    End Function

    ''' <summary>
    ''' Used by fnUpdateDB and fnInsertDB to bind the values and run the statement. Open, execute
    ''' and Close each have their own Try. A failed Open is only logged and execution is still
    ''' attempted. A failed Close sets the result to -1 even when ExecuteNonQuery succeeded.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsRef, ByRef strSql As String) As Long
        '****************************************************************************************************************'
        '** Description : Set parameters and execute SQL
        '** Return      : 処理件数
        '****************************************************************************************************************
        Dim lngResult As Long
        Dim lngRet As Long

        'DBOpen
        If gobjDBConnetction Is Nothing Then
            lngRet = modDataBase.OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            ' DBOpen
            gobjDBConnetction.Open()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRef:fnSetDBPara Method OpenDB" & ex.GetHashCode.ToString & "//" & ex.Message, True)

        End Try


        Try
            ' Create command
            Dim cmd As New OleDbCommand(strSql, gobjDBConnetction)

            ' Set conditional   . parameter
            cmd.Parameters.AddWithValue("@indexNo", objTmp.indexNo)
            cmd.Parameters.AddWithValue("@ReferString", objTmp.ReferString)
            ' A space is appended, so an empty comment is stored as one space; fnAddDBData trims
            ' it off when reading back.
            cmd.Parameters.AddWithValue("@Comments", objTmp.Comments & " ")
            Dim prm As New OleDbParameter("@Renewal", OleDbType.Date)

            ' Renewal takes the current time here; objTmp.Renewal is not used.
            prm.Value = Now
            cmd.Parameters.Add(prm)

            ' Execute command
            Dim rtn As Integer = cmd.ExecuteNonQuery()

            ' Set return value
            lngResult = rtn
        Catch ex As Exception
            LogErrA(-1, "DB", "fnSetDBPara Method" & ex.GetHashCode.ToString & "//" & ex.Message, True)

            ' Set value & Set error code
            lngResult = -1

        End Try
        Try
            ' DBClose
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRef:fnSetDBPara Method Close()" & ex.GetHashCode.ToString & "//" & ex.Message, True)

            ' Set value & Set error code
            lngResult = -1

        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Writes each item by selecting its AtID, then updates the row when one exists or inserts one
    ''' otherwise. With strAtID empty, every item is written. With items 3, 5 and 8, Update("5")
    ''' skips 3, writes 5, stops and returns 1; Update("9") writes nothing and returns 0.
    ''' </summary>
    Public Function Update(Optional ByVal strAtID As String = "") As Integer
        '****************************************************************************************************************'
        '** Description : Write collection items to DB (update or insert)
        '** Return      : 処理件数
        '****************************************************************************************************************
        Dim blnFindFlag As Boolean
        Dim lngResult As Integer
        Dim lngErrNo As Integer
        Dim lngReturn As Integer
        Dim adp As New OleDbDataAdapter
        Dim dst As DataSet = New DataSet
        Dim objTmp As clsRef
        Dim strKey As String
        Dim strSql As String
        Dim strWhereSql As String = ""
        Dim tbl As DataTable

        On Error GoTo L4

        ' Update each row
        For Each objTmp In mCol

            If Trim(strAtID) <> "" Then
                ' Compare AtID
                If VB6.Format(objTmp.AtID, "") <> Trim(strAtID) Then
                    GoTo L1
                Else
                    blnFindFlag = True
                End If
            End If

            If Trim(strAtID) = "" Then
                ' The WHERE clause that fnGetSelectSQL returns for this AtID is reused by
                ' fnUpdateDB, so the update touches only rows with that AtID.
                strKey = objTmp.AtID
            Else
                strKey = strAtID
            End If

            ' Get DB Data
            strSql = fnGetSelectSQL(strKey, , strWhereSql)

            If strSql <> "" Then
                dst = fnCreateDynaset(strSql, adp, mstrTABLE_NAME)
            Else
                GoTo L4
            End If

            tbl = dst.Tables(mstrTABLE_NAME)

            ' Is row in table?
            If tbl.Rows.Count > 0 Then
                ' Update row in tbl
                lngReturn = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)

                ' fnUpdateDB returns -1 on failure, so lngErrNo becomes 1 and Update returns -1.
                If lngReturn < 0 Then
                    lngErrNo = -lngReturn
                    GoTo L2
                End If

            Else
                ' Insert row in tbl
                lngReturn = fnInsertDB(objTmp, mstrTABLE_NAME)

                If lngReturn < 0 Then
                    lngErrNo = -lngReturn
                    GoTo L2
                End If
            End If

            ' Add row number
            lngResult = lngResult + 1

L1:
            If blnFindFlag = True Then
                Exit For
            End If
        Next objTmp

        ' Set return value
        Return lngResult

        ' P1 Write the error log
L2:     Update = -lngErrNo
        LogErrA(lngErrNo, "DB", "clsRef:Update Method", False)
        Exit Function

        ' ## P1 Write the error log
L4:     Update = -Err.Number
        LogErrA(Err.Number, "DB", "clsRef:Update Method " & Err.Description, False)

    End Function

    ''' <summary>
    ''' Passes the collection to fnRemoveMember, as Find does before loading, and discards the
    ''' result; no database rows are touched.
    ''' </summary>
    Public Sub DeleteAllCollection()
        '****************************************************************************************************************'
        '** Description : Remove all items from collection
        '****************************************************************************************************************
        Dim lngResult As Integer

        ' Remove member
        lngResult = fnRemoveMember(mCol)

    End Sub

    ''' <summary>
    ''' Reads a comma-separated file and writes the index number, reference string and comment from
    ''' each line whose first field is numeric. Rows that already have that IndexNo are updated and
    ''' the rest are inserted. A missing file returns -53, and a failed write stops at that line
    ''' with its negated code.
    ''' </summary>
    Public Function GetFileInport(ByRef strFileName As String) As Integer
        '****************************************************************************************************************'
        '** Description : Import references from comma separated file into DB
        '** Parameter   : ByRef strFileName As String
        '****************************************************************************************************************
        Dim blnFindFlag As Boolean
        Dim shtFileNum As Short
        Dim shtLineCnt As Short
        Dim lngResult As Integer
        Dim lngReturn As Integer
        Dim strErrFileName As String = ""
        Dim adp As New OleDbDataAdapter
        Dim strSql As String
        Dim objTmp As clsRef
        Dim fn As Object
        Dim ary() As String
        Dim ary_work() As String
        Dim ary_split() As String
        Dim i As Short
        Dim shtDes As Short

        Dim strWorkSql As String = ""

        On Error GoTo L1

        ary = Nothing
        ary_work = Nothing

        ' ファイル存在チェック
        If Len(Dir(strFileName)) <= 0 Then

            strErrFileName = strFileName & "無し"
            ' Err.Number is still 0 at L1, so this value is kept and the method returns -53.
            lngResult = 53
            GoTo L1
        End If

        ' ファイルオープン
        shtFileNum = FreeFile()

        FileOpen(shtFileNum, strFileName, OpenMode.Input)

        ' 1行ずつ、文字列型変数に読み込む
        shtLineCnt = 0
        Do While Not EOF(shtFileNum)

            ' Lines are stored from index 1, so the later loop runs from 1 to shtLineCnt.
            ' shtLineCnt is a Short, so more than 32767 lines overflows and goes to L1, which
            ' closes the file.
            shtLineCnt = shtLineCnt + 1

            ' 変数を初期化
            ReDim Preserve ary(shtLineCnt)
            ary(shtLineCnt) = LineInput(shtFileNum)
        Loop

        '加工対象ファイルをクローズ
        FileClose(shtFileNum)
        ' Zeroed so that L1 does not close the file again.
        shtFileNum = 0

        shtDes = 0

        For i = 1 To shtLineCnt

            ' Split
            ary_split = Split(ary(i), ",")

            ' パラメータ数（配列の添え字）に応じた処理
            '（各ファイル毎に、パラメータ数分の処理内容の記載が必要）
            lngReturn = CheckSplitData(ary(i), 5, ary_work, ",")


            ' A line whose first field is not numeric, such as a header, is passed over and not
            ' counted.
            If IsNumeric(ary_work(0)) Then

                shtDes = shtDes + 1

                ' Find rebuilds mCol from the rows with this IndexNo; its result is overwritten
                ' further down.
                lngReturn = Find("", ary_work(0))
                objTmp = New clsRef

                ' Set values
                With objTmp

                    .Key = CStr(shtDes)
                    .indexNo = CLng(Val(ary_work(0)))
                    .ReferString = Trim(ary_work(1))
                    .Comments = Trim(ary_work(2))

                    ' Add collection
                    mCol.Add(objTmp, VB6.Format(.indexNo))

                    ' Called for strWorkSql, which receives " WHERE  IndexNo = n"; fnUpdateDB
                    ' reuses it, so the update targets every row with this index number.
                    strSql = fnGetSelectSQL("", ary_work(0), strWorkSql)

                    If strSql <> "" Then
                        fn = fnCreateDynaset(strSql, adp, mstrTABLE_NAME)
                    Else
                        ' Database file open error
                        lngResult = glngERR_MAKE_SQL
                        GoTo L1
                    End If

                    ' Decides between insert and update: 0 rows or a negative error means insert.
                    ' It also passes mCol to fnRemoveMember and reloads it, like the first call.
                    lngReturn = Find("", ary_work(0))

                    blnFindFlag = False
                    If lngReturn <= 0 Then
                        blnFindFlag = True
                    End If

                    ' Is row in table?
                    If blnFindFlag = True Then
                        ' Insert row in tbl
                        lngReturn = fnInsertDB(objTmp, mstrTABLE_NAME)
                    Else
                        ' Update row in tbl
                        lngReturn = fnUpdateDB(objTmp, mstrTABLE_NAME, strWorkSql)
                    End If
                    If lngReturn < 0 Then
                        ' A failure matching OERROR_TRANSLOCK is reported as glngERR_LOCK_TRN. Any
                        ' other failure keeps its code, so a -1 from fnInsertDB or fnUpdateDB
                        ' makes the method return -1.
                        If -lngReturn = OERROR_TRANSLOCK Then
                            ' すでに登録があるリファレンス番号です。
                            lngResult = glngERR_LOCK_TRN
                        Else
                            lngResult = -lngReturn
                        End If

                        GoTo L1
                    End If
                End With
                objTmp = Nothing
            End If
            ' Set on every line, so after the loop it equals the number of numeric lines; a header
            ' plus three data lines returns 3.
            lngReturn = shtDes
        Next i

        ' Set return value
        Return lngReturn

        ' P1 Write the error log
L1:     If Err.Number <> 0 Then lngResult = Err.Number
        LogErrA(lngResult, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strErrFileName, False)
        If shtFileNum > 0 Then FileClose(shtFileNum)
        Return -lngResult

    End Function

End Class
