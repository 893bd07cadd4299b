' Holds rows of tbl_RepListObjects in memory as clsRepListObject members and moves them to and
' from the database. Find builds a SELECT through fnGetSelectSQL, fetches it with fnCreateDynaset,
' clears the collection and refills it in fnAddDBData. Update walks the collection and, for each
' member, checks whether its AtNo row exists, then updates or inserts it; file columns go through
' LOAD_FILE expressions and parameters are bound in fnExecuteSql. Every write opens and closes the
' shared global connection gobjDBConnetction itself. Public methods return a count on success and
' a negated error code on failure.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb

''' <summary>
''' Enumerable so that For Each over an instance walks the inner Collection in the order members
''' were added, which is also the order Update writes them.
''' </summary>
Public Class clsRepListObjects
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Assigned in fnInsertDB and fnInsertDBFile; stays 0 until a positive highest AtNo has been read.
    ''' </summary>
    Private mlngLastID As Long

    ''' <summary>
    ''' Keys come from the caller in Add and from a running row counter ("1", "2", ...) in
    ''' fnAddDBData; Collection.Add raises an error when a key is already present.
    ''' </summary>
    Private mCol As Collection
    'const------------------------------------------------------------------
    Private Const mstrTABLE_NAME As String = "tbl_RepListObjects"

    'Get last add atno--------------------------------------------------------
    Public ReadOnly Property LastID() As Long
        Get

            ' After an insert this is the table-wide MAX(ATNO) read by fnGetLastID, not a value
            ' returned by the INSERT itself; Find, Delete and updates leave it unchanged.
            LastID = mlngLastID

            Exit Property
        End Get
    End Property
    '========================================================================================
    ' 処理概要(Overview)：コレクション追加
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     :　 2018/8
    ' 修正(Update)      :
    '========================================================================================
    Public Function Add(Optional ByRef sKey As String = "") As clsRepListObject

        ' Creates a member, stores it under sKey and returns the same instance, so property
        ' changes the caller makes are what a later Update writes.
        Dim objNewMember As clsRepListObject

        objNewMember = New clsRepListObject

        objNewMember.Key = sKey

        ' An empty key adds the member without a key, so it can then be reached only by its
        ' 1-based index or by enumeration.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember

        ' Clears only the local reference; the collection and the function's return value still
        ' point to the object.
        objNewMember = Nothing

    End Function


    ''' <summary>
    ''' Indexes are 1-based. After Find loads into an empty collection the keys equal the positions,
    ''' so Item("3") and Item(3) return the same member.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepListObject
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the Collection's enumerator; the returned items are clsRepListObject instances
    ''' typed as Object.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function


    ''' <summary>
    ''' An unknown key or an index outside 1..Count raises an error from the Collection; vntIndexKey
    ''' is not changed despite being ByRef.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)

        mCol.Remove(vntIndexKey)
    End Sub


    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' mCol must exist before any other member runs, so the constructor creates it through
    ''' Class_Initialize_Renamed.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    '========================================================================================
    ' 処理概要(Overview)：
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     : 　2014/06
    ' 修正(Update)      :
    '========================================================================================
    Public Function Delete(ByRef lngAtID As Long) As Integer

        Dim objDst As DataSet
        Dim objAdp As OleDbDataAdapter
        Dim iRet As Integer
        Dim iResult As Integer

        Dim strSql As String
        Dim strErrorMsg As String
        Dim strWhereSql As String = ""

        '---------------------------------------------------------
        ' INDEX 初期化
        '---------------------------------------------------------

        On Error GoTo ErrorHandler


        ' Comparing a Long with Nothing compares it with 0, so Delete(0) returns 0 without
        ' touching the database.
        If lngAtID = Nothing Then
            Exit Function
        End If


        ' Only the WHERE clause returned through strWhereSql is used; the SELECT text serves only
        ' to detect failure. For 42 the clause is " WHERE  AtNo = 42".
        strSql = fnGetSelectSQL(CStr(lngAtID), , True, strWhereSql)

        If strSql <> "" Then
            ' fnDeleteDB returns the number of rows removed (0 when AtNo 42 does not exist) or -1
            ' when the statement failed.
            iResult = fnDeleteDB(mstrTABLE_NAME, strWhereSql)

        Else
            ' With iRet set to 1, Delete returns -1 here.
            iRet = 1
            LogErrA(-iRet, "DB", "clsRepListObjects:Delete Method DeleteNG:" & lngAtID, False)

            GoTo Exit_Handle
        End If

        ' The success path returns the row count directly; Exit_Handle is reached only through
        ' GoTo.
        Return iResult
Exit_Handle:
        Delete = -iRet

        LogErrA(-iRet, "DB", "clsRepListObjects:Delete Method", False)

        Exit Function
' Runtime errors return the negated Err.Number and call ResetTrans after logging.
ErrorHandler:
        iRet = Err.Number
        LogErrA(-iRet, "DB", "clsRepListObjects:Delete Method" & Err.Description, False)

        strErrorMsg = Err.Description
        Delete = -iRet
        '-------------------------------------------------------------------
        ' ERROR DISPLAY
        '-------------------------------------------------------------------
        ResetTrans()

        Exit Function

    End Function
    '========================================================================================
    ' 処理概要(Overview)：検索処理
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     : 　2010/12
    ' 修正(Update)      :
    '========================================================================================
    Public Function Find(Optional ByVal strAtNo As String = "",
                         Optional ByVal strRepID As String = "") As Integer

        Dim objDst As DataSet
        Dim objAdp As OleDbDataAdapter
        Dim strSql As String
        Dim strErrorMsg As String
        Dim iResult As Integer

        Dim iRet As Integer

        Dim strWhereSql As String = ""
        '---------------------------------------------------------
        ' INDEX 初期化
        '---------------------------------------------------------
        objDst = New DataSet
        objAdp = New OleDbDataAdapter

        On Error GoTo ErrorHandler

        ' blnUpDate False; both filters are optional. Find("", "7") builds "SELECT * FROM
        ' tbl_RepListObjects WHERE  RepAtID = 7 ORDER BY RepAtID ". The RepID argument filters
        ' column RepAtID, while fnAddDBData fills the RepID property from column RepID.
        strSql = fnGetSelectSQL(strAtNo, strRepID, False, strWhereSql)
        ' An empty SQL string means a non-numeric filter or an error while building it; Find then
        ' returns -glngERR_MAKE_SQL before the collection is touched.
        If strSql <> "" Then
            objDst = fnCreateDynaset(strSql, objAdp, mstrTABLE_NAME)
        Else
            iRet = glngERR_MAKE_SQL
            GoTo Exit_Handle
        End If


        '-------------------------------------------------------------------
        ' page kcsrt
        '-------------------------------------------------------------------
        iResult = fnRemoveMember(mCol)
        '-------------------------------------------------------------------
        ' INDEX CHK
        '-------------------------------------------------------------------

        If iResult <> 0 Then
            ' The query has already run at this point; a nonzero result from fnRemoveMember makes
            ' Find return -glngERR_DELT_COL without loading any rows.
            iRet = glngERR_DELT_COL
            GoTo Exit_Handle
        End If

        ' fnAddDBData appends one member per fetched row and returns the number added, or a
        ' negated error number.
        iResult = fnAddDBData(objDst)

        ' iRet takes the positive code and Exit_Handle negates it again, so Find returns
        ' fnAddDBData's negative value unchanged.
        If iResult < 0 Then
            iRet = -iResult
            GoTo Exit_Handle
        End If

        ' Zero means no row matched the filters.
        Find = iResult

        Exit Function
Exit_Handle:
        Find = -iRet

        LogErrA(-iRet, "DB", "clsRepListObject:Find Method", False)

        Exit Function
ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepListObject:Find Method" & Err.Description, False)

        '-------------------------------------------------------------------
        ' ERROR DISPLAY
        '-------------------------------------------------------------------
        Find = -Err.Number
    End Function
    '========================================================================================
    ' 処理概要(Overview)：最後ID取得
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     : 　2018/08
    ' 修正(Update)      :
    '========================================================================================
    Private Function fnGetLastID() As Long

        Dim objDst As DataSet
        Dim objAdp As OleDbDataAdapter
        Dim objDSrow As DataRow

        Dim strSql As String

        Dim iRet As Integer
        Dim lngID As Long

        objDst = New DataSet
        objAdp = New OleDbDataAdapter
        lngID = 0

        Try

            ' Reads the highest AtNo across the whole table, not only rows written by this
            ' instance.
            strSql = "SELECT MAX(ATNO) AS MAXID FROM tbl_RepListObjects"

            If strSql <> "" Then
                objDst = fnCreateDynaset(strSql, objAdp, "tmp_LastID")
            Else
                iRet = glngERR_MAKE_SQL
            End If

            ' Guards both a missing DataSet and an empty result so an empty table leaves lngID at
            ' 0.
            If Not objDst Is Nothing AndAlso objDst.Tables("tmp_LastID").Rows.Count > 0 Then
                For Each objDSrow In objDst.Tables("tmp_LastID").Rows
                    ' MAX over an empty table is NULL; concatenating it with "" gives "" and
                    ' Val("") gives 0, so the caller keeps its previous LastID.
                    lngID = Val("" & objDSrow.Item("MAXID"))
                    Exit For
                Next
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so the function returns 0 and callers do not
            ' change LastID.
            LogErrA(-1, "DB", "clsRepoUpLoads:fnGetLastID Method" & ex.GetHashCode & "//" & ex.Message, False)
        End Try

        fnGetLastID = lngID

    End Function
    Private Function fnAddDBData(ByRef objDst As DataSet,
                                Optional ByVal blnList As Boolean = False) As Integer

        Dim iCount As Integer

        Dim strTableName As String
        Dim strSql As String


        Dim objDSrow As DataRow
        Dim objTmp As clsRepListObject
        Dim strKey As String
        Dim strAtNo As String

        strTableName = Trim(mstrTABLE_NAME)

        On Error GoTo ErrorHandler


        ' Reads the DataTable named tbl_RepListObjects, the table name Find passed to
        ' fnCreateDynaset.
        For Each objDSrow In objDst.Tables(strTableName).Rows

            objTmp = New clsRepListObject
            iCount = iCount + 1

            ' The member's Key property holds the AtNo text, but the collection key used below is
            ' the row counter, so Item("1") is the first row fetched, not AtNo 1.
            objTmp.Key = Trim("" & objDSrow.Item("AtNo"))
            ' Val turns a NULL or non-numeric AtNo into 0 instead of raising an error.
            objTmp.AtNo = Val("" & objDSrow.Item("AtNo"))
            objTmp.RepID = Val("" & objDSrow.Item("RepID"))
            ' Each file column maps NULL to Nothing; any other value must be a byte array, or
            ' CType raises an error and ErrorHandler ends the load with the rows read so far left
            ' in the collection.
            If objDSrow.IsNull("LORRALORFile") Then
                objTmp.LORRALORFile = Nothing
            Else
                objTmp.LORRALORFile = CType(objDSrow.Item("LORRALORFile"), Byte())
            End If
            If objDSrow.IsNull("PDFFile") Then
                objTmp.PDFFile = Nothing
            Else
                objTmp.PDFFile = CType(objDSrow.Item("PDFFile"), Byte())
            End If
            If objDSrow.IsNull("TiffFile") Then
                objTmp.TiffFile = Nothing
            Else
                objTmp.TiffFile = CType(objDSrow.Item("TiffFile"), Byte())
            End If
            If objDSrow.IsNull("ExcelFile") Then
                objTmp.ExcelFile = Nothing
            Else
                objTmp.ExcelFile = CType(objDSrow.Item("ExcelFile"), Byte())
            End If
            If objDSrow.IsNull("ReserveFile") Then
                objTmp.ReserveFile = Nothing
            Else
                objTmp.ReserveFile = CType(objDSrow.Item("ReserveFile"), Byte())
            End If
            ' Renewal is kept as text with a four-digit year, two-digit month and day, and a
            ' 24-hour clock with seconds.
            objTmp.Renewal = VB6.Format(objDSrow.Item("Renewal"), "yyyy/MM/dd HH:mm:ss")

            ' Counter keys start at "1" for every load; if the collection already held such a key,
            ' Add raises an error and the function returns -Err.Number.
            mCol.Add(objTmp, VB6.Format(iCount))

            objTmp = Nothing

        Next

        ' The count equals the number of rows in the DataTable when no row failed.
        fnAddDBData = iCount

        Exit Function
ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepListObject:fnAddDBData Method" & Err.Description, False)

        fnAddDBData = -Err.Number
    End Function
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String

        On Error GoTo ErrorHandler

        ' Produces text such as "DELETE FROM tbl_RepListObjects WHERE AtNo = 5", with the number
        ' inserted directly.
        fnGetDeleteSQL = "DELETE FROM tbl_RepListObjects WHERE"
        fnGetDeleteSQL = fnGetDeleteSQL & " AtNo = " & lngAtNo

        Exit Function

ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepListObject:fnGetDeleteSQL Method" & Err.Description, False)

        fnGetDeleteSQL = ""
    End Function
    '========================================================================================
    ' 処理概要(Overview):検索ＳＱＬ作成 
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     : 　2018/8
    ' 修正(Update)      :
    '========================================================================================
    Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "",
                                    Optional ByVal strRepID As String = "",
                                    Optional ByVal blnUpDate As Boolean = False,
                                    Optional ByRef strWhereSql As String = "") As String

        Dim strSql As String
        Dim strEqual As String
        Dim strSW As String
        Dim strWhere As String = ""


        On Error GoTo ErrorHandler

        ' Builds the SELECT and, through the ByRef strWhereSql, a WHERE clause that Delete, Update
        ' and GetFileInport reuse for DELETE and UPDATE statements.
        strSql = "SELECT * FROM tbl_RepListObjects"

        If blnUpDate = True Then
            strEqual = " = "
            strSW = ""
        Else
            strEqual = " like "
            strSW = "%"
        End If
        ' IsNumeric guards the raw value that is pasted into the SQL text; any non-numeric filter
        ' makes the whole function return "", which callers treat as failure.
        If Trim(strAtNo) <> "" Then
            If Not IsNumeric(strAtNo) Then
                Return ""
            End If

            ' AND is inserted only when a condition already exists. With AtNo "5" and RepID "3"
            ' the clause becomes " WHERE  AtNo = 5 AND  RepAtID = 3".
            strWhere = CStr(IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere))
            strWhere = strWhere & " AtNo = " & strAtNo
        End If
        '==============Add 2010.12.4 memo:(RepAtID)==============================================================
        '       Fy　　　検索条件：（strRepAtID = ">>Repの企業ID"）
        If Trim(strRepID) <> "" Then
            If Not IsNumeric(strRepID) Then
                Return ""
            End If

            strWhere = CStr(IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere))
            strWhere = strWhere & " RepAtID = " & strRepID
        End If
        '==================================================================================================================
        strWhereSql = CStr(IIf(Len(strWhere) > 0, " WHERE " & strWhere, ""))

        ' The ORDER BY goes only into the SELECT text, not into strWhereSql, so the reused clause
        ' stays valid for UPDATE and DELETE.
        strSql = strSql & strWhereSql & " ORDER BY RepAtID "

        Return strSql

' Reached only on a runtime error, because the success path returns before this label.
ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepListObject:fnGetSelectSQL Method" & Err.Description, False)

        Return ""

    End Function
    ''' <summary>
    ''' Runs " DELETE FROM &lt;table&gt; " plus the clause as given, so the caller's WHERE clause
    ''' decides which rows go. Returns the affected row count or -1.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String,
                                ByVal strWhereSql As String) As Integer

        Dim iResult As Integer = -1      'RESULT CODE

        Dim iRet As Long
        Dim strSql As String = ""
        Dim strErrorMSG As String = ""

        ' The global connection is created on first use through OpenDB; the open result is not
        ' checked here.
        If gobjDBConnetction Is Nothing Then
            iRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            ' Open raises an error on a connection that is already open, which the Catch turns
            ' into -1, so the shared connection must be closed when this runs.
            gobjDBConnetction.Open()
            strSql = " DELETE FROM " & strTableName & " "

            ' The clause from fnGetSelectSQL starts with a space and WHERE, so it joins directly
            ' after the table name.
            strSql += strWhereSql 'strにおける条件をセット

            'command作成
            Dim sqlcmd As New OleDbCommand(strSql, gobjDBConnetction)

            'SQL実行
            Dim iRows As Integer = sqlcmd.ExecuteNonQuery()

            iResult = iRows

            gobjDBConnetction.Close()

        Catch ex As Exception

            LogErrA(-1, "DB", "clsRepListObjects:fnDelete Method" & ex.GetHashCode & "//" & ex.Message, False)

            iResult = -1

            ' Closing in the Catch too leaves the shared connection closed for the next caller
            ' whether or not the DELETE ran.
            gobjDBConnetction.Close()


        End Try

        Return iResult

    End Function

    ''' <summary>
    ''' Updates every row matched by strWhereSql, binding all seven columns through fnSetDBPara;
    ''' returns the affected row count or -1.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsRepListObject,
                                ByVal strTableName As String,
                                ByVal strWhereSql As String) As Integer

        Dim strSql As String = ""
        Dim strValue As String = ""
        Dim strErrorMSG As String = ""
        Dim strSQlClol As String = ""

        Dim lngRowAff As Long

        Try


            strSql = " UPDATE " & strTableName & " "
            strValue = "SET RepID = @RepID, LORRALORFile = @LORRALORFile, PDFFile = @PDFFile, " _
                        & "TiffFile = @TiffFile, ExcelFile = @ExcelFile, ReserveFile = @ReserveFile, Renewal = @Renewal"
            ' strWhereSql already begins with " WHERE ", so it follows the SET list directly.
            strSql = strSql & strValue & strWhereSql

            ' fnSetDBPara adds seven parameters in the order RepID, LORRALORFile, PDFFile, TiffFile,
            ' ExcelFile, ReserveFile, Renewal. That is the order the placeholders appear in this
            ' SET clause, so keep the two aligned.
            lngRowAff = fnSetDBPara(objTmp, strSql)

            Return CInt(lngRowAff)

        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepListObjects:fnUpdateDB Method" & ex.GetHashCode & "//" & ex.Message, False)

            Return -1
        End Try


    End Function
    ''' <summary>
    ''' Updates RepID and Renewal always, and a file column only when its path names an existing
    ''' file; columns for missing files keep their stored contents.
    ''' </summary>
    Private Function fnUpdateDBFile(ByRef objTmp As clsRepListObject,
                                    ByVal strTableName As String,
                                    ByVal strWhereSql As String) As Integer

        Dim strSql As String = ""
        Dim strValue As String = ""
        Dim strErrorMSG As String = ""
        Dim strSQlClol As String = ""
        Dim strSQLFile As String = ""
        Dim strQ As String

        Dim lngRowAff As Long

        strQ = """"
        Try

            ' The file is read by the database engine through LOAD_FILE, not by this process. The
            ' path goes through fnSqlPath and is wrapped in double quotes inside the SQL text.
            If System.IO.File.Exists(objTmp.LORRALORFilePath) Then
                strSQLFile = " LORRALORFile = LOAD_FILE(" & strQ & fnSqlPath(objTmp.LORRALORFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.PDFFilePath) Then
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If
                strSQLFile = strSQLFile & " PDFFile = LOAD_FILE(" & strQ & fnSqlPath(objTmp.PDFFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.TiffFilePath) Then
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If
                strSQLFile = strSQLFile & " TiffFile = LOAD_FILE(" & strQ & fnSqlPath(objTmp.TiffFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.ExcelFilePath) Then
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If
                strSQLFile = strSQLFile & " ExcelFile = LOAD_FILE(" & strQ & fnSqlPath(objTmp.ExcelFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.ReserveFilePath) Then
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If
                strSQLFile = strSQLFile & " ReserveFile = LOAD_FILE(" & strQ & fnSqlPath(objTmp.ReserveFilePath) & strQ & ")"
            End If

            ' With only the PDF and Excel paths present, the SET list becomes "SET RepID = @RepID,
            ' Renewal = @Renewal, PDFFile = LOAD_FILE(...),  ExcelFile = LOAD_FILE(...)".
            strSql = " UPDATE " & strTableName & " "
            strValue = "SET RepID = @RepID, Renewal = @Renewal"

            If strSQLFile.Length > 0 Then
                strValue = strValue & "," & strSQLFile
            End If

            strSql = strSql & strValue & strWhereSql

            ' The only placeholders left are @RepID and @Renewal, in that order, which is the
            ' order fnExecuteSql binds them.
            lngRowAff = fnExecuteSql(objTmp, strSql)

            Return CInt(lngRowAff)

        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepListObjects:fnUpdateDBFile Method" & ex.GetHashCode & "//" & ex.Message, False)

            Return -1
        End Try


    End Function
    ''' <summary>
    ''' Inserts all seven columns with values bound by fnSetDBPara, then refreshes LastID from the
    ''' table maximum.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsRepListObject,
                                ByVal strTableName As String) As Long

        Dim strSql As String = ""
        Dim strValue As String = ""
        Dim strErrorMSG As String = ""
        Dim strSQlClol As String = ""

        Dim lngRowAff As Long
        Dim lngID As Long

        Try

            strSql = " INSERT INTO " & strTableName & " "
            strSQlClol = " (RepID, LORRALORFile, PDFFile, TiffFile, " _
                        & "ExcelFile, ReserveFile,  Renewal) "
            strValue = " VALUES( @RepID, @LORRALORFile, " _
                        & "@PDFFile, @TiffFile, @ExcelFile, " _
                        & "@ReserveFile, @Renewal) "
            strSql = strSql & strSQlClol & strValue

            lngRowAff = fnSetDBPara(objTmp, strSql)

            fnInsertDB = lngRowAff

            ' Runs a separate SELECT after the insert, so LastID is the highest AtNo at that
            ' moment.
            lngID = fnGetLastID()

            If lngID > 0 Then
                mlngLastID = lngID
            End If


        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepListObjects:fnInsertDB Method" & ex.GetHashCode & "//" & ex.Message, False)

            fnInsertDB = -1 'LOCK_ERR
        End Try

    End Function
    ''' <summary>
    ''' Inserts RepID and Renewal plus one LOAD_FILE expression for each file path that exists;
    ''' columns left out of the list get the table's defaults.
    ''' </summary>
    Private Function fnInsertDBFile(ByRef objTmp As clsRepListObject,
                                    ByVal strTableName As String) As Long

        Dim strSql As String = ""
        Dim strValue As String = ""
        Dim strErrorMSG As String = ""
        Dim strSQlClol As String = ""
        Dim strSQLFile As String = ""
        Dim strQ As String

        Dim lngRowAff As Long

        strQ = """"
        Try

            ' Column names and value expressions are built in two parallel strings in the same
            ' order, so each name lines up with its LOAD_FILE expression.
            If System.IO.File.Exists(objTmp.LORRALORFilePath) Then
                strSQlClol = "LORRALORFile "
                strSQLFile = " LOAD_FILE(" & strQ & fnSqlPath(objTmp.LORRALORFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.PDFFilePath) Then

                ' A comma goes in front of every entry after the first, in both lists.
                If strSQlClol.Length > 0 Then
                    strSQlClol = strSQlClol & ", "
                End If
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If

                strSQlClol = strSQlClol & "PDFFile "
                strSQLFile = strSQLFile & " LOAD_FILE(" & strQ & fnSqlPath(objTmp.PDFFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.TiffFilePath) Then

                If strSQlClol.Length > 0 Then
                    strSQlClol = strSQlClol & ", "
                End If
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If

                strSQlClol = strSQlClol & "TiffFile "
                strSQLFile = strSQLFile & " LOAD_FILE(" & strQ & fnSqlPath(objTmp.TiffFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.ExcelFilePath) Then
                If strSQlClol.Length > 0 Then
                    strSQlClol = strSQlClol & ", "
                End If
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If
                strSQlClol = strSQlClol & "ExcelFile "
                strSQLFile = strSQLFile & " LOAD_FILE(" & strQ & fnSqlPath(objTmp.ExcelFilePath) & strQ & ")"
            End If

            If System.IO.File.Exists(objTmp.ReserveFilePath) Then

                If strSQlClol.Length > 0 Then
                    strSQlClol = strSQlClol & ", "
                End If
                If strSQLFile.Length > 0 Then
                    strSQLFile = strSQLFile & ", "
                End If

                strSQlClol = strSQlClol & "ReserveFile "
                strSQLFile = strSQLFile & " LOAD_FILE(" & strQ & fnSqlPath(objTmp.ReserveFilePath) & strQ & ")"
            End If


            strSql = " INSERT INTO " & strTableName & " "
            ' With only the Tiff path present the lists become " (RepID ,TiffFile , Renewal)" and
            ' " VALUES( @RepID , LOAD_FILE(...), @Renewal)"; with none present, " (RepID ,
            ' Renewal)" and " VALUES( @RepID , @Renewal)".
            strSQlClol = " (RepID " & IIf(strSQlClol.Length > 0, "," & strSQlClol, "") _
                        & ", Renewal)"

            strValue = " VALUES( @RepID " & IIf(strSQLFile.Length > 0, "," & strSQLFile, "") _
                        & ", " & "@" & "Renewal)"

            strSql = strSql & strSQlClol & strValue

            lngRowAff = fnExecuteSql(objTmp, strSql)

            fnInsertDBFile = lngRowAff

            ' fnExecuteSql reports failure as -1 instead of raising an error, so this lookup runs
            ' and LastID can change even when the insert did not succeed.
            Dim lngID As Long = fnGetLastID()
            If lngID > 0 Then
                mlngLastID = lngID
            End If

        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepListObjects:fnInsertDBFile Method" & ex.GetHashCode & "//" & ex.Message, False)

            fnInsertDBFile = -1 'LOCK_ERR
        End Try

    End Function
    ''' <summary>
    ''' Executes strSql with seven parameters bound in a fixed order on the shared connection,
    ''' opening it before and closing it after; returns rows affected or -1.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsRepListObject,
                            ByRef strSql As String) As Long

        Dim lngRet As Long
        Dim iRowCount As Integer
        Dim objSQLComm As OleDbCommand
        Dim objSQLPara1 As OleDbParameter

        ' If the connection is still Nothing after OpenDB, the Open call below raises an error
        ' that is only logged, and building the command then fails into the second Catch with -1.
        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            ' A failed Open is logged but not returned; execution on the closed connection then
            ' fails and yields -1.
            gobjDBConnetction.Open()
        Catch ex As Exception
            'An error has occurred...
            LogErrA(-1, "DB", "clsRepListObject:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try


        Try
            objSQLComm = New OleDbCommand(strSql, gobjDBConnetction)
            objSQLComm.Parameters.AddWithValue("@RepID", objTmp.RepID)
            If System.IO.File.Exists(objTmp.LORRALORFilePath) Then
                ' LORRALORFile and ExcelFile are read from disk when their path exists. The other file
                ' parameters are bound as empty strings.
                objSQLComm.Parameters.Add("@LORRALORFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = System.IO.File.ReadAllBytes(objTmp.LORRALORFilePath)
            Else
                ' AddWithValue receives the OleDbType value as its initial value, which the .Value
                ' assignment then replaces with "".
                objSQLComm.Parameters.AddWithValue("@LORRALORFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            End If

            If System.IO.File.Exists(objTmp.PDFFilePath) Then
                objSQLComm.Parameters.AddWithValue("@PDFFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            Else
                objSQLComm.Parameters.AddWithValue("@PDFFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            End If

            If System.IO.File.Exists(objTmp.TiffFilePath) Then
                objSQLComm.Parameters.AddWithValue("@TiffFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            Else
                objSQLComm.Parameters.AddWithValue("@TiffFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            End If

            If System.IO.File.Exists(objTmp.ExcelFilePath) Then
                objSQLComm.Parameters.AddWithValue("@ExcelFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = System.IO.File.ReadAllBytes(objTmp.ExcelFilePath)
            Else
                objSQLComm.Parameters.AddWithValue("@ExcelFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            End If


            objSQLComm.Parameters.AddWithValue("@ReserveFile", System.Data.OleDb.OleDbType.LongVarBinary).Value = ""
            ' Renewal is bound as a Date with the local clock at execution time; the member's own
            ' Renewal text is not used.
            objSQLPara1 = New OleDbParameter("@Renewal", OleDbType.Date)
            objSQLPara1.Value = Now
            objSQLComm.Parameters.Add(objSQLPara1)

            iRowCount = objSQLComm.ExecuteNonQuery()

            fnSetDBPara = iRowCount
        Catch ex As Exception

            LogErrA(-1, "DB", "fnSetDBPara Method" & ex.GetHashCode & "//" & ex.Message, True)

            fnSetDBPara = -1 'LOCK_ERR
        End Try

        ' A failure to close overrides any row count with -1, even after the statement succeeded.
        Try
            gobjDBConnetction.Close()
        Catch ex As Exception
            'An error has occurred...
            LogErrA(-1, "DB", "clsRepListObject:fnSetDBPara Method Close()" & ex.GetHashCode & "//" & ex.Message, True)

            fnSetDBPara = -1 'LOCK_ERR
        End Try

    End Function
    Private Function fnExecuteSql(ByVal objTmp As clsRepListObject,
                                  ByRef strSql As String) As Long

        Dim lngRet As Long
        Dim iRowCount As Integer
        Dim objSQLComm As OleDbCommand
        Dim objSQLPara1 As OleDbParameter

        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            gobjDBConnetction.Open()
        Catch ex As Exception
            'An error has occurred...
            LogErrA(-1, "DB", "clsRepListObject:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try


        Try
            objSQLComm = New OleDbCommand(strSql, gobjDBConnetction)
            objSQLComm.Parameters.AddWithValue("@RepID", objTmp.RepID)

            objSQLPara1 = New OleDbParameter("@Renewal", OleDbType.Date)
            objSQLPara1.Value = Now
            objSQLComm.Parameters.Add(objSQLPara1)

            iRowCount = objSQLComm.ExecuteNonQuery()

            fnExecuteSql = iRowCount
        Catch ex As Exception

            LogErrA(-1, "DB", "fnExecuteSql Method" & ex.GetHashCode & "//" & ex.Message, True)

            fnExecuteSql = -1 'LOCK_ERR
        End Try

        Try
            gobjDBConnetction.Close()
        Catch ex As Exception
            'An error has occurred...
            LogErrA(-1, "DB", "clsRepListObject:fnExecuteSql Method Close()" & ex.GetHashCode & "//" & ex.Message, True)

            fnExecuteSql = -1 'LOCK_ERR
        End Try

    End Function
    '========================================================================================
    ' 処理概要(Overview)：ＤＢアップデート
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     : 　2010/07
    ' 修正(Update)      :
    '========================================================================================
    Public Function Update(Optional ByVal strAtNo As String = "") As Integer

        ' Update(strAtNo) writes back one member or all of them. With members of AtNo 3 and 8,
        ' Update("8") skips 3, writes 8 and returns 1; Update("") writes both and returns 2.
        Dim objDst As DataSet
        Dim objAdp As OleDbDataAdapter

        Dim strSql As String
        Dim strWhereSql As String = ""

        Dim strErrorMSG As String
        Dim strTableName As String

        Dim objDSrow As DataRow
        Dim objTmp As clsRepListObject

        Dim lngCount As Integer
        Dim lngRet As Integer

        Dim iResult As Integer

        Dim strAtNoWk As String
        Dim blnSelected As Boolean
        '---------------------------------------------------------
        ' INDEX 初期化
        '---------------------------------------------------------
        objDst = New DataSet
        objAdp = New OleDbDataAdapter

        On Error GoTo ErrorHandler


        strTableName = Trim(mstrTABLE_NAME)

        ' A member matches when its AtNo, formatted as text, equals the trimmed argument; the
        ' first match sets blnSelected so the loop stops after writing it.
        For Each objTmp In mCol
            If Trim(strAtNo) <> "" Then
                If VB6.Format(objTmp.AtNo) <> Trim(strAtNo) Then
                    Continue For
                Else
                    blnSelected = True
                End If
            End If

            If Trim(strAtNo) = "" Then
                strAtNoWk = CStr(objTmp.AtNo)
            Else
                strAtNoWk = strAtNo
            End If

            ' Each member gets its own lookup by AtNo; the same strWhereSql then limits the UPDATE
            ' to that row.
            strSql = fnGetSelectSQL(strAtNoWk, , True, strWhereSql)
            If strSql <> "" Then
                objDst = fnCreateDynaset(strSql, objAdp, mstrTABLE_NAME)
            Else
                ' Err.Number is 0 on this jump, so Update returns 0 and logs code 0.
                GoTo ErrorHandler
            End If


            ' The null-conditional makes a missing DataTable compare as Nothing, which If treats
            ' as False, so that case takes the insert branch.
            If objDst.Tables(strTableName)?.Rows.Count > 0 Then
                ' An existing row gets its RepID, Renewal and the file columns whose paths exist;
                ' the first failing member stops the loop and the negative code is returned.
                iResult = fnUpdateDBFile(objTmp, strTableName, strWhereSql)

                If iResult < 0 Then
                    lngRet = -iResult
                    GoTo Exit_Handle
                End If
            Else
                iResult = CInt(fnInsertDBFile(objTmp, strTableName))

                If iResult < 0 Then
                    lngRet = -iResult
                    GoTo Exit_Handle
                End If
            End If

            ' Counts members written; members skipped by the AtNo filter are not counted.
            lngCount = lngCount + 1
            If blnSelected = True Then
                Exit For
            End If
        Next

        ' Returns 0 when strAtNo is given and no member has that AtNo.
        Update = lngCount

        Exit Function
Exit_Handle:
        Update = -lngRet

        LogErrA(lngRet, "DB", "clsRepListObject:Update Method", False)

        Exit Function
' Runtime errors return -Err.Number; members written before the error stay written.
ErrorHandler:
        Update = -Err.Number
        LogErrA(Err.Number, "DB", "clsRepListObject:Update Method " & Err.Description, False)

    End Function
    '========================================================================================
    ' 処理概要(Overview)：クリア
    '
    ' 補足(Notes)       ：
    '
    ' 作成(Created)     : 　2010/08
    ' 修正(Update)      :
    '========================================================================================
    Public Sub DeleteAllCollection()

        Dim iResult As Integer

        ' Empties the collection through fnRemoveMember; its result is discarded, so a failure is
        ' not reported to the caller.
        iResult = fnRemoveMember(mCol)
    End Sub
    '========================================================================================
    ' 処理概要(Overview)：対応小業種管理マスタデータをCSV形式にしてインポート
    '
    ' 補足(Notes)       ：
    '
    '
    ' 作成(Created)     : 2018/09
    ' 修正(Update)      :
    '========================================================================================
    Public Function GetFileInport(ByRef strFileName As String) As Integer

        ' 変数定義：
        Dim intFileNum As Short
        ' Short counters limit the file to 32767 lines; more would overflow intRows.
        Dim intRows As Short
        Dim intRow As Short
        Dim intCol As Short
        Dim lngRet As Integer
        Dim lngRtn As Integer
        Dim ary() As String

        Dim aryData() As String
        Dim stKey As String
        Dim objDst As DataSet
        Dim objAdp As OleDbDataAdapter
        Dim objDB As Object
        Dim objRepList As clsRepListObject
        Dim strErrMsg As String = ""

        Dim aryCol() As String

        Dim strSql As String
        Dim strWhereSql As String = ""

        objAdp = New OleDbDataAdapter

        On Error GoTo ErrorHandler

        ary = Nothing
        aryCol = Nothing

        ' A missing file jumps to ErrorHandler with lngRet 0, so the function returns 0 after
        ' logging.
        If VB.Len(Dir(strFileName)) <= 0 Then
            strErrMsg = strFileName & "無し"
            GoTo ErrorHandler
        End If

        ' The whole file is read into memory first; ary is 1-based and its element 0 stays empty.
        intFileNum = FreeFile
        FileOpen(intFileNum, strFileName, OpenMode.Input)

        intRows = 0
        Do While Not EOF(intFileNum)
            intRows = intRows + 1
            ' ReDim Preserve grows the array by one element per line, copying it each time.
            ReDim Preserve ary(intRows)
            ary(intRows) = LineInput(intFileNum)
        Loop
        FileClose(intFileNum)
        intFileNum = 0

        intCol = 0
        For intRow = 1 To intRows

            aryData = Split(ary(intRow), ",")

            lngRtn = CheckSplitData(ary(intRow), 5, aryCol, ",")
            intCol = intCol + 1

            ' Lines whose first field is not numeric are skipped but still counted in intCol.
            If IsNumeric(aryCol(0)) Then

                ' Find reloads the collection with the rows whose AtNo equals the first field; its
                ' result is not checked.
                lngRtn = Find(aryCol(0))
                objRepList = New clsRepListObject
                objRepList.Key = CStr(intCol)
                ' The first field becomes the new RepID and also, in fnGetSelectSQL below, the
                ' AtNo filter of the UPDATE.
                objRepList.RepID = Val(aryCol(0))

                strSql = fnGetSelectSQL(aryCol(0), , True, strWhereSql)
                If strSql = "" Then
                    GoTo ErrorHandler
                End If
                objDB = fnCreateDynaset(strSql, objAdp, mstrTABLE_NAME)

                ' fnUpdateDB binds RepID, the file parameters from the new object's paths and
                ' Renewal as the current time for every row with that AtNo.
                lngRtn = fnUpdateDB(objRepList, mstrTABLE_NAME, strWhereSql)
                If lngRtn < 0 Then
                    ' The transaction-lock code is mapped to glngERR_LOCK_TRN; any other failure
                    ' passes its own code through. Both stop the import at this line.
                    If -lngRtn = OERROR_TRANSLOCK Then
                        lngRet = glngERR_LOCK_TRN 'LOCK_ERR
                        GoTo ErrorHandler
                    Else
                        lngRet = -lngRtn
                        GoTo ErrorHandler
                    End If
                End If

                objRepList = Nothing
            End If
            ' The return value is the number of lines read, counting skipped lines. A failed
            ' update returns its negated error code; any other failure leaves the return value at 0.
            lngRtn = intCol
        Next

        ' Skipped lines are counted too, so a three-line file returns 3 even when only one line
        ' was written.
        Return lngRtn

ErrorHandler:

        LogErrA(IIf(Err.Number <> 0, Err.Number, lngRet), "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strErrMsg, False)

        ' Closes the input file when an error interrupted the reading loop.
        If intFileNum <> 0 Then
            FileClose(intFileNum)
        End If
        ' Only failures with a recorded code set a negative result; others leave the function's
        ' default value.
        If lngRet <> 0 Then
            GetFileInport = -lngRet
        End If

    End Function
End Class

''' <summary>
''' tbl_RepListObjectsTxt の一覧（clsZalviNixDB.RepListObjectsTxts の型。メンバーは使われない）
''' </summary>
Public Class clsRepListObjectTxts : End Class
