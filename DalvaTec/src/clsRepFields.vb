' Keeps an in-memory collection of clsRepField objects in step with the rows of tbl_RepField. Find
' builds a SELECT with fnGetSelectSQL, empties the collection and refills it from the result
' through fnAddDBData. Update, GetFileInport and GetCsvFileInport write objects back by first
' querying for a row with the same RepAtID and FIndexNo, then calling fnUpdateDB when one exists
' or fnInsertDB when none does; both bind the object's values through fnSetDBPara. Delete and
' DeleteData remove rows through fnDeleteDB, Delete reusing the WHERE text that fnGetSelectSQL
' hands back by reference. Writes run on the shared global connection gobjDBConnetction, which is
' created through OpenDB when it is Nothing and is opened and closed around each statement; public
' methods return a count on success and a negative number on failure, logging through LogErrA.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsRepFields
    Implements IEnumerable

    'local variable to hold collection
    Private mCol As Collection
    ''' <summary>
    ''' Table name passed to the delete, update and insert helpers. It is also the name of the
    ''' DataTable looked up in the datasets that fnCreateDynaset returns.
    ''' </summary>
    Private Const mstrTABLE_NAME As String = "tbl_RepField"

    '@**************************************************************************@
    '@     FunctionName:Add()
    '@     Summary:Add Record
    '@     Parameters    In: Key
    '@                   Out: clsRepField
    '@     Return: clsRepField
    '@*************************************************************************@
    Public Function Add(Optional ByRef sKey As String = "") As clsRepField

        'create a new object
        Dim objNewMember As clsRepField
        objNewMember = New clsRepField

        'set the properties passed into the method

        objNewMember.Key = sKey
        ' An empty key adds the object without a key, so it can then be reached only by position
        ' or by enumeration. A key already in the collection makes Collection.Add raise an error
        ' to the caller.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' vntIndexKey is either a 1-based position or a string key. A missing key or an out-of-range
    ''' position raises from the collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepField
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
    ''' Yields the held objects in insertion order. After Find, that is the ORDER BY RepAtID,
    ''' FIndexNo of the query.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

        GetEnumerator = mCol.GetEnumerator

    End Function

    ''' <summary>
    ''' Removes the object from memory only; the table row stays. Delete removes both.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key to the collection,
        'this is why it is declared as a Variant
        'Syntax: x.Remove(xyz)

        mCol.Remove(vntIndexKey)

    End Sub

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' Creating the collection in the constructor means mCol exists before any other member runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    '@**************************************************************************@
    '@     FunctionName:Delete()
    '@     Summary:Delete Member in Data Base
    '@     Parameters  In: vntIndexKey
    '@                 Out: L_OK,L_NG
    '@    Return: long 
    '@*************************************************************************@
    Public Function Delete(ByRef vntIndexKey As Object) As Integer

        Dim lngErrNo As Integer
        Dim lngExitCode As Integer
        Dim lngReturnValue As Integer
        Dim strDBError As String
        Dim strSql As String
        Dim strWhereSql As String
        Dim strError As String
        Dim strKey As String

        strWhereSql = ""

        On Error GoTo ErrorHandler

        ' The member is looked up first, so an index or key that is not in the collection raises
        ' and goes to ErrorHandler. Its AtNo is passed with the exact-match flag set, which makes
        ' fnGetSelectSQL fill strWhereSql: AtNo 42 gives " WHERE  AtNo = 42". That text then
        ' becomes the DELETE condition.
        strSql = fnGetSelectSQL(mCol.Item(vntIndexKey).AtNo, , , , , , True, strWhereSql)

        If strSql <> "" Then
            lngExitCode = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
            ' A negative result from fnDeleteDB is returned unchanged, and the member stays in the
            ' collection.
            If lngExitCode < 0 Then
                Delete = lngExitCode
                Exit Function
            End If
        Else
            lngErrNo = 1
            Call LogErrA(-lngErrNo, "DB", "clsRepFields:Delete Method DeleteNG:" & vntIndexKey, False)
            GoTo EXIT_FUNCTION
        End If

        ' The member leaves memory only after the database step did not fail. A delete that
        ' matched zero rows still removes it and returns 0.
        mCol.Remove(vntIndexKey)

        Delete = lngExitCode
        Exit Function

' Reached only when fnGetSelectSQL returned an empty string. lngErrNo is 1 there, so the result is
' -1.
EXIT_FUNCTION:
        Delete = -lngErrNo
        Call LogErrA(-lngErrNo, "DB", "clsRepFields:Delete Method", False)
        Exit Function

' A runtime error returns the negated error number. ResetTrans is called only on this path.
ErrorHandler:
        lngErrNo = Err.Number
        Call LogErrA(-lngErrNo, "DB", "clsRepFields:Delete Method" & Err.Description, False)
        strDBError = Err.Description
        Delete = -lngErrNo

        Call ResetTrans()
    End Function

    '@**************************************************************************@
    '@     FunctionName:DeleteData()
    '@     Summary:Delete Member in Data Base
    '@     Parameters  In: strRepID
    '@                 Out: L_OK,L_NG
    '@    Return: long 
    '@*************************************************************************@
    Public Function DeleteData(ByRef strRepID As String) As Integer

        Dim lngErrNo As Integer
        Dim lngExitCode As Integer
        Dim lngReturnValue As Integer
        Dim strDBError As String
        Dim strWhereSql As String
        Dim strError As String

        strWhereSql = ""

        On Error GoTo ErrorHandler

        ' Val decides the outcome. Empty or non-numeric text such as "abc" gives 0, and the
        ' function returns 0 through EXIT_FUNCTION without touching the database. "12" gives the
        ' condition " WHERE RepAtID = 12", which removes every row with that RepAtID.
        If Val(strRepID) = 0 Then
            lngErrNo = 0
        Else
            strWhereSql = " WHERE RepAtID = " & CStr(Val(strRepID))
            If strWhereSql <> "" Then
                lngExitCode = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
            Else
                lngErrNo = 1
                Call LogErrA(-lngErrNo, "DB", "clsRepFields:DeleteData Method DeleteNG:" & strRepID, False)
                GoTo EXIT_FUNCTION
            End If

            ' Returns the number of rows deleted, or -1 when fnDeleteDB fails. The in-memory
            ' collection is left as it was.
            DeleteData = lngExitCode
            Exit Function
        End If

EXIT_FUNCTION:
        DeleteData = -lngErrNo
        Call LogErrA(-lngErrNo, "DB", "clsRepFields:Delete Method", False)
        Exit Function

ErrorHandler:
        lngErrNo = Err.Number
        Call LogErrA(-lngErrNo, "DB", "clsRepFields:Delete Method" & Err.Description, False)
        strDBError = Err.Description
        DeleteData = -lngErrNo

        Call ResetTrans()
    End Function

    '@**************************************************************************@
    '@     FunctionName:Find()
    '@     Summary:Search record
    '@     Parameters    In: 
    '@                    Out:
    '@ 
    '@*************************************************************************@
    Public Function Find( _
                          Optional ByVal strAtNo As String = "", _
                          Optional ByVal strRepAtID As String = "", _
                          Optional ByVal strFIndexNo As String = "", _
                          Optional ByVal strFieldName As String = "", _
                          Optional ByVal strLinkTableID As String = "", _
                          Optional ByVal blnOutput As Boolean = False) As Integer

        Dim strSql As String
        Dim lngReturnValue As Integer
        Dim lngExitCode As Integer
        Dim lngErrNum As Integer
        Dim dyn As New DataSet
        Dim odap As New OleDb.OleDbDataAdapter

        On Error GoTo ErrorHandler

        ' Every empty argument adds no condition, so Find() with no arguments selects the whole
        ' table. The exact-match flag is False here.
        strSql = fnGetSelectSQL(strAtNo, strRepAtID, strFIndexNo, strFieldName, strLinkTableID, blnOutput, False)

        If strSql <> "" Then
            ' fnAddDBData later reads the table named mstrTABLE_NAME from this dataset.
            dyn = fnCreateDynaset(strSql, odap, mstrTABLE_NAME)
        Else
            lngErrNum = glngERR_MAKE_SQL
            GoTo EXIT_FUNCTION
        End If
        ' The collection is cleared only after the SQL text was built, so an empty SQL string
        ' leaves the previous contents in place. A non-zero result from fnRemoveMember falls
        ' through to EXIT_FUNCTION with glngERR_DELT_COL.
        lngExitCode = fnRemoveMember(mCol)
        If lngExitCode <> 0 Then
            lngErrNum = glngERR_DELT_COL
        Else
            ' The result is the number of rows loaded (0 when nothing matched) or the negative
            ' code from fnAddDBData.
            lngExitCode = fnAddDBData(dyn)
            If Not lngExitCode < 0 Then
                Find = lngExitCode
            Else
                Find = lngExitCode
            End If
            Exit Function
        End If
' Reached after a failed SQL build or a failed clear. It returns the negated error constant.
EXIT_FUNCTION:
        Find = -lngErrNum
        Call LogErrA(-lngErrNum, "DB", "clsRepField:Find Method", False)
        Exit Function

ErrorHandler:

        ' Runtime errors, such as those raised while running the query, return the negated error
        ' number.
        Call LogErrA(Err.Number, "DB", "clsRepField:Find Method" & Err.Description, False)
        Find = -Err.Number

    End Function

    '@**************************************************************************@
    '@     FunctionName:fnAddDBData()
    '@     Summary:Get Search Rec to Data Set
    '@     Parameters    In: DataSet
    '@                   Out: long
    '@     Return: long 
    '@*************************************************************************@
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer

        Dim datarow As DataRow
        Dim objTmp As clsRepField
        Dim lngCount As Integer
        Dim strTableName As String

        ' The DataTable is looked up by this name. If the dataset has no such table, Tables
        ' returns Nothing and reading Rows raises into ErrorHandler.
        strTableName = Trim(mstrTABLE_NAME)

        On Error GoTo ErrorHandler

        For Each datarow In objDst.Tables(strTableName).Rows
            objTmp = New clsRepField
            lngCount = lngCount + 1
            ' Concatenating with Nothing turns each column into a string. A DBNull column
            ' therefore becomes an empty string, which Val maps to 0 and Trim keeps empty.
            objTmp.Key = Trim(CStr(Nothing & datarow("AtNo")))
            objTmp.AtNo = Val(Nothing & datarow("AtNo"))
            objTmp.RepAtID = Val(Nothing & datarow("RepAtID"))
            objTmp.FIndexNo = Val(Nothing & datarow("FIndexNo"))

            objTmp.FieldName = Trim(CStr(Nothing & datarow("FieldName")))
            ' The numeric column value is cast directly to enmDBDataType.
            objTmp.DataType = CType(Val(Nothing & datarow("DataType")), enmDBDataType)
            objTmp.ColNum = Val(Nothing & datarow("ColNum"))

            objTmp.ColHeader = Trim(CStr(Nothing & datarow("ColHeader")))
            objTmp.FindKey = Val(Nothing & datarow("FindKey"))
            objTmp.ViewField = Val(Nothing & datarow("ViewField"))

            objTmp.SumData = Val(Nothing & datarow("SumData"))
            objTmp.LinkTableID = Val(Nothing & datarow("LinkTableID"))
            objTmp.LinkTable = Trim(CStr(Nothing & datarow("LinkTable")))

            objTmp.LinkField = Trim(CStr(Nothing & datarow("LinkField")))
            objTmp.LinkFieldNo = Val(Nothing & datarow("LinkFieldNo"))
            objTmp.LinkOrderNo = Val(Nothing & datarow("LinkOrderNo"))

            objTmp.X1 = Val(Nothing & datarow("x1"))
            objTmp.X2 = Val(Nothing & datarow("x2"))
            objTmp.Y1 = Val(Nothing & datarow("y1"))
            objTmp.Y2 = Val(Nothing & datarow("y2"))

            objTmp.ExcelRange = Trim(CStr(Nothing & datarow("ExcelRange")))
            objTmp.Comments = Trim(CStr(Nothing & datarow("Comments")))

            objTmp.PrintComment = Trim(CStr(Nothing & datarow("PrintComment")))

            objTmp.ItemType = Trim(CStr(Nothing & datarow("ItemType")))
            objTmp.ItemOption = Trim(CStr(Nothing & datarow("ItemOption")))
            objTmp.ItemName = Trim(CStr(Nothing & datarow("ItemName")))
            objTmp.LinkRecNo = Val(Nothing & datarow("LinkRecNo"))

            ' Renewal is kept as text in year/month/day hour:minute:second form.
            objTmp.Renewal = VB6.Format(datarow("Renewal"), "yyyy/MM/dd HH:mm:ss")

            ' Keyed by the AtNo text: AtNo 42 gives the key "42", so Item("42") and Delete("42")
            ' reach it. A repeated AtNo makes Add raise and ends the load in ErrorHandler, with
            ' the rows before it already in the collection.
            mCol.Add(objTmp, VB6.Format(objTmp.AtNo))
            objTmp = Nothing
        Next

        ' lngCount counts the rows added, so an empty result returns 0 rather than an error.
        fnAddDBData = lngCount
        Exit Function

        'Error Proc
ErrorHandler:

        Call LogErrA(Err.Number, "DB", "clsRepField:fnAddDBData Method" & Err.Description, False)
        ' The negated error number keeps failures below zero, and Find passes that value straight
        ' back.
        fnAddDBData = -Err.Number

    End Function

    '@**************************************************************************@
    '@     FunctionName:fnGetDeleteSQL()
    '@     Summary:Get Delete SQL
    '@     Parameters    In: Key(No)
    '@                   Out: string
    '@     Return: String
    '@*************************************************************************@
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String
        ' Builds a literal delete for one AtNo: 7 gives "DELETE FROM tbl_RepField WHERE AtNo = 7".
        Dim strSql As String
        On Error GoTo ErrorHandler
        strSql = "DELETE FROM tbl_RepField WHERE"
        strSql = strSql & " AtNo = " & CStr(lngAtNo)
        fnGetDeleteSQL = strSql
        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepField:fnGetDeleteSQL Method" & Err.Description, False)
        fnGetDeleteSQL = ""
    End Function

    '@**************************************************************************@
    '@     FunctionName:fnGetSelectSQL()
    '@     Summary:Get Search SQL
    '@     Parameters    In: Condition
    '@                   Out: search SQL
    '@     Return: String
    '@*************************************************************************@
    Private Function fnGetSelectSQL( _
                                Optional ByVal strAtNo As String = "", _
                                Optional ByVal strRepAtID As String = "", _
                                Optional ByVal strFIndexNo As String = "", _
                                Optional ByVal strFieldName As String = "", _
                                Optional ByVal strLinkTableID As String = "", _
                                Optional ByVal blnOutput As Boolean = False, _
                                Optional ByVal blnUpDate As Boolean = False, _
                                Optional ByRef strWhereSql As String = "") As String

        Dim strEQ As String
        Dim strL As String
        Dim strSql As String
        Dim strWhere As String

        strWhere = ""

        On Error GoTo ErrorHandler

        ' The base query. The conditions are appended below and the fixed ordering is added at the
        ' end.
        strSql = "SELECT * FROM tbl_RepField"
        If blnUpDate Then
            strEQ = " = "
            strL = ""
        Else
            strEQ = " like "
            strL = "%"
        End If

        ' Each non-empty argument adds one condition, and the IIf puts " AND " in front only when
        ' a condition is already present. Numeric arguments go through Val, so "12" gives 12 and
        ' "abc" gives 0 instead of failing.
        If Trim(strAtNo) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " AtNo = " & CStr(Val(strAtNo))
        End If

        If Trim(strRepAtID) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " RepAtID = " & CStr(Val(strRepAtID))
        End If

        If Trim(strFIndexNo) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " FIndexNo = " & CStr(Val(strFIndexNo))
        End If

        If Trim(strFieldName) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            ' FieldName is the only text condition. Doubling single quotes keeps the value inside
            ' the quoted literal: a'b is written as 'a''b'.
            strWhere = strWhere & " FieldName = '" & Replace(strFieldName, "'", "''") & "'"
        End If

        If Trim(strLinkTableID) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " LinkTableID = " & CStr(Val(strLinkTableID))
        End If

        ' blnOutput limits the result to rows whose SumData is 1.
        If blnOutput = True Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " SumData = 1"
        End If

        ' strWhereSql is returned by reference so callers can reuse the same condition for DELETE
        ' or UPDATE. With strRepAtID "5" and strFIndexNo "3", strWhereSql becomes " WHERE  RepAtID
        ' = 5 AND  FIndexNo = 3" and the full text becomes "SELECT * FROM tbl_RepField WHERE
        ' RepAtID = 5 AND  FIndexNo = 3 ORDER BY RepAtID, FIndexNo ". With no conditions,
        ' strWhereSql is empty.
        strWhereSql = IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
        strSql = strSql & strWhereSql & " ORDER BY RepAtID, FIndexNo "

        fnGetSelectSQL = strSql
        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepField:fnGetSelectSQL Method" & Err.Description, False)
        ' An empty string is the failure signal that each caller checks.
        fnGetSelectSQL = ""

    End Function

    '@**************************************************************************@
    '@     FunctionName:fnDeleteDB()
    '@     Summary:Delete Member in Data Base
    '@     Parameters  In: strTableName,strWhereSql
    '@                 Out: deleted rows,L_NG
    '@    Return: long 
    '@*************************************************************************@
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer

        Dim lngRetValue As Integer
        Dim lngRet As Long
        Dim strSql As String
        Dim strCriteria As String

        strSql = ""
        strCriteria = ""

        ' When the shared connection does not exist yet, OpenDB is asked to create it. If it is
        ' still missing afterwards, the Open call below throws and the Catch returns -1.
        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            gobjDBConnetction.Open()
            ' strWhereSql is appended as given, so an empty condition deletes every row of the
            ' table. " WHERE RepAtID = 12" gives " DELETE FROM tbl_RepField  WHERE RepAtID = 12".
            strSql = " DELETE FROM " & strTableName & " "

            strSql = strSql & strWhereSql

            Dim cmd As New OleDb.OleDbCommand(strSql, gobjDBConnetction)
            Dim intRowCount As Integer = cmd.ExecuteNonQuery()

            ' ExecuteNonQuery returns the affected row count, which becomes the result; it is 0
            ' when nothing matched.
            fnDeleteDB = intRowCount
            gobjDBConnetction.Close()

        Catch ex As System.Exception
            ' Any failure returns -1 and closes the connection again.
            Call LogErrA(-1, "DB", "clsRepFields:fnDelete Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnDeleteDB = -1
            gobjDBConnetction.Close()
        End Try

    End Function

    '@**************************************************************************@
    '@     FunctionName:fnUpdateDB()
    '@     Summary:Update Member of Data Base
    '@     Parameters  In: clsRepField
    '@                 Out: L_OK,RL_NG
    '@    Return: long 
    '@*************************************************************************@
    Private Function fnUpdateDB(ByRef objTmp As clsRepField, ByVal strTableName As String, ByVal strWhereSql As String) As Integer

        Dim lngRetValue As Long
        Dim strSql As String
        Dim strCriteria As String
        Dim strField As String

        strSql = ""
        strCriteria = ""
        strField = ""

        Try

            ' The SET list must keep its 26 placeholders in the same order in which fnSetDBPara
            ' adds parameters, because OLE DB binds parameters by position, not by name. The WHERE
            ' text holds literal values, so it adds no placeholders. AtNo is not in the list and
            ' so is never changed.
            strSql = " UPDATE " & strTableName & " "
            strField = "SET RepAtID = @RepAtID, FIndexNo = @FIndexNo, FieldName = @FieldName, DataType = @DataType, ColNum = @ColNum, ColHeader = @ColHeader, FindKey = @FindKey,  ViewField = @ViewField,  SumData = @SumData,  LinkTableID = @LinkTableID, LinkTable = @LinkTable, LinkField = @LinkField, LinkFieldNo = @LinkFieldNo, LinkOrderNo = @LinkOrderNo, x1 = @x1, x2 = @x2, y1 = @y1, y2 = @y2, Comments = @Comments, Renewal = @Renewal, ExcelRange = @ExcelRange, PrintComment = @PrintComment, ItemType = @ItemType, ItemOption = @ItemOption, ItemName = @ItemName, LinkRecNo = @LinkRecNo"

            strSql = strSql & strField & strWhereSql
            lngRetValue = fnSetDBPara(objTmp, strSql)

            ' Returns the affected row count from fnSetDBPara, or -1.
            Return CInt(lngRetValue)

        Catch ex As System.Exception
            Call LogErrA(-1, "DB", "clsRepFields:fnUpdateDB Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnUpdateDB = -1
        End Try

    End Function

    '@**************************************************************************@
    '@     FunctionName:fnInsertDB()
    '@     Summary:Insert Member to Data Base
    '@     Parameters  In: clsRepField
    '@                 Out: L_OK,RL_NG
    '@    Return: long 
    '@*************************************************************************@
    Private Function fnInsertDB(ByRef objTmp As clsRepField, ByVal strTableName As String) As Long

        Dim lngRetValue As Long
        Dim strSql As String
        Dim strCriteria As String
        Dim strField As String

        strSql = ""
        strCriteria = ""
        strField = ""

        Try

            ' The column list and the VALUES placeholders follow the same 26-item order as
            ' fnSetDBPara. AtNo is not in the column list, so this insert never supplies it.
            strSql = " INSERT INTO " & strTableName & " "
            strField = " (RepAtID, FIndexNo, FieldName, DataType, ColNum, ColHeader, FindKey, ViewField, SumData, LinkTableID, LinkTable, LinkField, LinkFieldNo, LinkOrderNo, x1, x2, y1, y2, Comments, Renewal, ExcelRange, PrintComment, ItemType, ItemOption, ItemName, LinkRecNo)"
            strCriteria = " VALUES( @RepAtID, @FIndexNo, @FieldName, @DataType, @ColNum, @ColHeader, @FindKey, @ViewField, @SumData, @LinkTableID, @LinkTable, @LinkField, @LinkFieldNo, @LinkOrderNo, @x1, @x2, @y1, @y2, @Comments, @Renewal, @ExcelRange, @PrintComment, @ItemType, @ItemOption, @ItemName, @LinkRecNo) "

            strSql = strSql & strField & strCriteria
            lngRetValue = fnSetDBPara(objTmp, strSql)

            fnInsertDB = lngRetValue

        Catch ex As System.Exception
            Call LogErrA(-1, "DB", "clsRepFields:fnInsertDB Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnInsertDB = -1
        End Try

    End Function

    '@**************************************************************************@
    '@     FunctionName:fnSetDBPara()
    '@     Summary:Setting parameter list
    '@     Parameters    In: clsRepField,strSql
    '@                   Out: long
    '@     Return: long 
    '@*************************************************************************@
    Private Function fnSetDBPara(ByVal objTmp As clsRepField, _
                            ByRef strSql As String) As Long

        Dim lngRet As Long
        Dim cmd As OleDb.OleDbCommand

        ' The shared connection is opened for this one statement and closed at the end.
        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        Try
            ' An open failure is only logged. The command below then runs on the unopened
            ' connection, fails, and returns -1 through its Catch.
            gobjDBConnetction.Open()
        Catch ex As System.Exception
            Call LogErrA(-1, "DB", "clsRepField:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try

        Try
            cmd = New OleDb.OleDbCommand(strSql, gobjDBConnetction)

            ' Parameters are added in exactly the order of the placeholders in both the UPDATE and
            ' the INSERT text. Moving a line here or there assigns values to the wrong columns.
            cmd.Parameters.AddWithValue("@RepAtID", objTmp.RepAtID)
            cmd.Parameters.AddWithValue("@FIndexNo", objTmp.FIndexNo)

            cmd.Parameters.AddWithValue("@FieldName", objTmp.FieldName)
            cmd.Parameters.AddWithValue("@DataType", objTmp.DataType)
            cmd.Parameters.AddWithValue("@ColNum", objTmp.ColNum)

            cmd.Parameters.AddWithValue("@ColHeader", objTmp.ColHeader)
            cmd.Parameters.AddWithValue("@FindKey", objTmp.FindKey)
            cmd.Parameters.AddWithValue("@ViewField", objTmp.ViewField)

            cmd.Parameters.AddWithValue("@SumData", objTmp.SumData)
            cmd.Parameters.AddWithValue("@LinkTableID", objTmp.LinkTableID)
            ' Appending an empty string turns a Nothing string into "", so the parameter carries
            ' text instead of no value.
            cmd.Parameters.AddWithValue("@LinkTable", objTmp.LinkTable & "")

            cmd.Parameters.AddWithValue("@LinkField", objTmp.LinkField & "")
            cmd.Parameters.AddWithValue("@LinkFieldNo", objTmp.LinkFieldNo)
            cmd.Parameters.AddWithValue("@LinkOrderNo", objTmp.LinkOrderNo)

            cmd.Parameters.AddWithValue("@x1", objTmp.X1)
            cmd.Parameters.AddWithValue("@x2", objTmp.X2)
            cmd.Parameters.AddWithValue("@y1", objTmp.Y1)
            cmd.Parameters.AddWithValue("@y2", objTmp.Y2)

            cmd.Parameters.AddWithValue("@Comments", objTmp.Comments & "")

            ' Renewal is always stamped with the current time as an OLE DB Date, whatever the
            ' object's own Renewal holds.
            Dim p As New OleDb.OleDbParameter("@Renewal", OleDb.OleDbType.Date)
            p.Value = Now
            cmd.Parameters.Add(p)

            cmd.Parameters.AddWithValue("@ExcelRange", objTmp.ExcelRange)

            cmd.Parameters.AddWithValue("@PrintComment", objTmp.PrintComment & "")

            cmd.Parameters.AddWithValue("@ItemType", objTmp.ItemType & "")
            cmd.Parameters.AddWithValue("@ItemOption", objTmp.ItemOption & "")
            cmd.Parameters.AddWithValue("@ItemName", objTmp.ItemName & "")

            cmd.Parameters.AddWithValue("@LinkRecNo", objTmp.LinkRecNo)

            ' Affected row count: 1 for an insert, and the number of rows matched by the WHERE
            ' condition for an update.
            Dim i As Integer = cmd.ExecuteNonQuery()

            fnSetDBPara = i
        Catch ex As System.Exception
            Call LogErrA(-1, "DB", "fnSetDBPara Method" & ex.GetHashCode & "//" & ex.Message, True)
            fnSetDBPara = -1
        End Try

        ' The close runs whether or not the command succeeded. A failure here sets the result to
        ' -1 even after a good execute.
        Try
            gobjDBConnetction.Close()
        Catch ex As System.Exception
            Call LogErrA(-1, "DB", "clsRepField:fnSetDBPara Method Close()" & ex.GetHashCode & "//" & ex.Message, True)
            fnSetDBPara = -1
        End Try

    End Function

    '@**************************************************************************@
    '@     FunctionName:Update()
    '@     Summary:Update record
    '@     Parameters    In: 
    '@                    Out:
    '@ 
    '@*************************************************************************@
    Public Function Update(Optional ByVal strRepAtID As String = "") As Integer

        Dim blnKey As Boolean
        Dim lngErrNum As Integer
        Dim lngCount As Integer
        Dim lngReturnValue As Integer
        Dim dyn As New DataSet
        Dim objTmp As clsRepField
        Dim objTable As DataTable
        Dim strReKey As String
        Dim strSql As String
        Dim strWhereSql As String
        Dim odap As New OleDb.OleDbDataAdapter

        strWhereSql = ""

        On Error GoTo ErrorHandler

        ' With strRepAtID empty, every held object is saved in collection order. With a value,
        ' objects with a different RepAtID are skipped and the loop ends after the first match, so
        ' only one object is saved. For example, RepAtIDs 3, 5, 5 with strRepAtID "5" save only
        ' the second object and return 1.
        For Each objTmp In mCol

            If Trim(strRepAtID) <> "" Then

                ' The comparison is on text. RepAtID 5 formats as "5", so " 5 " matches after
                ' Trim, but "05" does not.
                If VB6.Format(objTmp.RepAtID) = Trim(strRepAtID) Then
                    blnKey = True
                Else
                    Continue For
                End If

            End If

            If Trim(strRepAtID) = "" Then
                strReKey = objTmp.RepAtID
            Else
                strReKey = strRepAtID
            End If

            ' Each object is matched on RepAtID and FIndexNo with exact comparison, and
            ' strWhereSql receives that condition for the update.
            strSql = fnGetSelectSQL("", CStr(objTmp.RepAtID), CStr(objTmp.FIndexNo), , , False, True, strWhereSql)

            If strSql <> "" Then
                dyn = fnCreateDynaset(strSql, odap, mstrTABLE_NAME)
            Else
                GoTo ErrorHandler

            End If
            objTable = dyn.Tables(Trim(mstrTABLE_NAME))
            ' An existing row is updated with the same condition, which changes every row sharing
            ' that RepAtID and FIndexNo. No row, or no table in the dataset, means an insert.
            If Not objTable Is Nothing Then
                If objTable.Rows.Count > 0 Then
                    lngReturnValue = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                    If lngReturnValue < 0 Then
                        lngErrNum = -lngReturnValue
                        GoTo EXIT_FUNCTION
                    End If
                Else
                    lngReturnValue = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
            Else
                lngReturnValue = fnInsertDB(objTmp, mstrTABLE_NAME)
            End If
            ' A negative write result stops the loop and returns the negated code through
            ' EXIT_FUNCTION. Objects already written stay written.
            If lngReturnValue < 0 Then
                lngErrNum = -lngReturnValue
                GoTo EXIT_FUNCTION
            End If
            lngCount = lngCount + 1

            If blnKey Then
                Exit For
            End If
        Next

        ' The number of objects written.
        Update = lngCount


        Exit Function

EXIT_FUNCTION:

        Update = -lngErrNum
        Call LogErrA(lngErrNum, "DB", "clsRepField:Update Method", False)
        Exit Function

ErrorHandler:
        ' A runtime error returns the negated error number and logs its description.
        Update = -Err.Number
        Call LogErrA(Err.Number, "DB", "clsRepField:Update Method " & Err.Description, False)

    End Function

    '@**************************************************************************@
    '@     FunctionName:DeleteAllCollection()
    '@     Summary:Delete Collection
    '@     Parameters    In: 
    '@                    Out:
    '@ 
    '@*************************************************************************@
    Public Sub DeleteAllCollection()
        ' Empties only the in-memory collection. The return code of fnRemoveMember is discarded.
        Dim lngRetValue As Integer
        lngRetValue = fnRemoveMember(mCol)
    End Sub

    '@**************************************************************************@
    '@     FunctionName:GetFileInport()
    '@     Summary:Import Data to Data Base
    '@     Parameters    In: Rep.ID
    '@                    Out:
    '@ 
    '@*************************************************************************@
    Public Function GetFileInport(ByRef strFileName As String, ByRef lngRepAtID As Long, ByRef strRepID As String) As Integer
        Dim intFileNo As Short
        Dim intCCount As Short
        Dim intRowCount As Short
        Dim intWrtLine As Short
        Dim lngErrNum As Integer
        Dim intRet As Integer
        Dim adap As New OleDb.OleDbDataAdapter
        Dim vntWork As Object
        Dim objTmp As clsRepField
        Dim strBuf() As String
        Dim str As String
        Dim strMsg As String
        Dim strBufSplit() As String
        Dim strSplit() As String
        Dim strResultSql As String
        Dim strWhereSql As String

        strMsg = ""
        strWhereSql = ""

        On Error GoTo ErrorHandler


        strBuf = Nothing
        strBufSplit = Nothing

        ' A missing file jumps to ErrorHandler with the file name in the log text and returns -1.
        If Len(Dir(strFileName)) <= 0 Then
            strMsg = strFileName & "無し"
            GoTo ErrorHandler
        End If
        intFileNo = FreeFile()
        FileOpen(intFileNo, strFileName, OpenMode.Input)
        intRowCount = 0

        ' All lines are read into strBuf from index 1 upward, leaving index 0 empty, and the file
        ' is closed before any parsing. intRowCount is a Short, so a file with more than 32767
        ' lines overflows and ends in ErrorHandler.
        While (Not EOF(intFileNo))
            intRowCount = intRowCount + 1

            ReDim Preserve strBuf(intRowCount)
            strBuf(intRowCount) = LineInput(intFileNo)

        End While
        FileClose(intFileNo)
        intFileNo = 0

        intWrtLine = 0

        For intCCount = 1 To intRowCount

            strSplit = Split(strBuf(intCCount), ",")
            ' Fields are then read from strBufSplit starting at index 1, up to index 22, with
            ' index 17 not read.
            intRet = CheckSplitData(strBuf(intCCount), 23, strBufSplit, ",")

            ' intWrtLine counts every line, including skipped ones. It becomes both the item key
            ' and the return value.
            intWrtLine = intWrtLine + 1

            ' Lines whose first field is not numeric, such as a heading line, are skipped without
            ' being stored.
            If IsNumeric(strBufSplit(1)) Then
                str = CStr(Val(strBufSplit(1)))

                objTmp = New clsRepField
                objTmp.Key = CStr(intWrtLine)
                ' RepAtID comes from the argument, not from the file. LinkTableID, LinkOrderNo and
                ' LinkRecNo are not set here, so they are written as whatever a new clsRepField
                ' holds.
                objTmp.RepAtID = lngRepAtID
                objTmp.FIndexNo = Val(strBufSplit(1))
                objTmp.FieldName = strBufSplit(2)
                ' CInt raises on non-numeric text, which ends the import with -1.
                objTmp.DataType = CInt(strBufSplit(3))
                objTmp.ColNum = Val(strBufSplit(4))
                objTmp.ColHeader = strBufSplit(5)
                objTmp.FindKey = Val(strBufSplit(6))
                objTmp.ViewField = Val(strBufSplit(7))
                objTmp.SumData = Val(strBufSplit(8))
                objTmp.LinkTable = strBufSplit(9)
                objTmp.LinkField = strBufSplit(10)
                objTmp.LinkFieldNo = Val(strBufSplit(11))
                ' File fields 12 to 15 come in X1, Y1, X2, Y2 order, while the table stores x1,
                ' x2, y1, y2.
                objTmp.X1 = Val(strBufSplit(12))
                objTmp.Y1 = Val(strBufSplit(13))
                objTmp.X2 = Val(strBufSplit(14))
                objTmp.Y2 = Val(strBufSplit(15))
                objTmp.Comments = strBufSplit(16)
                objTmp.ExcelRange = strBufSplit(18)
                objTmp.PrintComment = strBufSplit(19)
                objTmp.ItemType = strBufSplit(20)
                objTmp.ItemOption = strBufSplit(21)
                objTmp.ItemName = strBufSplit(22)

                ' Keyed by line number. If the collection already holds that key, Add raises and
                ' the import ends with -1.
                mCol.Add(objTmp, VB6.Format(objTmp.Key))

                ' Looks for an existing row with this RepAtID and FIndexNo, and strWhereSql
                ' receives the exact-match condition for fnUpdateDB.
                strResultSql = fnGetSelectSQL(, CStr(lngRepAtID), str, , , False, True, strWhereSql)

                If strResultSql = "" Then
                    GoTo ErrorHandler
                End If

                vntWork = fnCreateDynaset(strResultSql, adap, mstrTABLE_NAME)
                ' vntWork is late bound. An existing row is updated, otherwise the line is
                ' inserted. Writes happen line by line, so a later failure leaves the earlier
                ' lines saved.
                If Not vntWork.Tables(mstrTABLE_NAME) Is Nothing Then
                    If vntWork.Tables(mstrTABLE_NAME).Rows.Count > 0 Then
                        intRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                        If intRet < 0 Then
                            lngErrNum = -intRet
                            GoTo ErrorHandler
                        End If
                    Else
                        intRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                    End If
                Else
                    intRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
                If intRet < 0 Then
                    lngErrNum = -intRet
                    GoTo ErrorHandler
                End If

                objTmp = Nothing
            End If
            intRet = intWrtLine
        Next
        ' Returns the number of lines read, not the number saved.
        GetFileInport = intWrtLine
        Exit Function

ErrorHandler:
        ' Every failure returns -1 and closes the file if it is still open. intFileNo is set to 0
        ' after the normal close, so a later error does not close the file twice.
        LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strMsg, False)
        If intFileNo > 0 Then FileClose(intFileNo)
        GetFileInport = -1
        Exit Function
    End Function


    '@**************************************************************************@
    '@     FunctionName:GetCsvFileInport()
    '@     Summary:Import Data to Data Base
    '@     Parameters    In: Rep.ID
    '@                    Out:
    '@ 
    '@*************************************************************************@
    Public Function GetCsvFileInport(ByRef strFileName As String, ByRef lngRepAtID As Long, ByRef strRepID As String, _
                                      ByVal lngLinkRecNo As Long) As Integer

        Dim intRowCount As Short
        Dim adap As New OleDb.OleDbDataAdapter
        Dim lngReturnValue As Integer, lngErrNum As Integer
        Dim vntWork As Object
        Dim objTmp As clsRepField
        Dim strMsg As String
        Dim strBufSplit() As String
        Dim strBuf() As String
        Dim objCsvHeaders As clsCsvDatas
        Dim objCsvDatas As clsCsvDatas
        Dim objCsvData As clsCsvData
        Dim objDatavalue As clsDataValue
        Dim strSql As String
        Dim strWhereSql As String

        strMsg = ""
        strWhereSql = ""

        On Error GoTo ErrorHandler


        strBufSplit = Nothing
        strBuf = Nothing

        ' A missing file is reported the same way as in GetFileInport and returns -1.
        If Len(Dir(strFileName)) <= 0 Then
            strMsg = strFileName & "無し"
            GoTo ErrorHandler
        End If

        objCsvHeaders = Nothing
        objCsvDatas = Nothing

        lngReturnValue = fnGetCsvFileData(strFileName, objCsvHeaders, objCsvDatas)

        intRowCount = 0
        ' Only objCsvDatas is read. If it is still Nothing after fnGetCsvFileData, For Each
        ' raises an error and the import returns -1.
        For Each objCsvData In objCsvDatas

            ' intRowCount counts every record, stored or not. It becomes the key for the record
            ' and, at the end, the return value.
            intRowCount = (intRowCount + 1)

            objTmp = New clsRepField
            objTmp.Key = CStr(intRowCount)

            For Each objDatavalue In objCsvData.DataValues
                ' Each value is placed by its IndexNo; index 18 and any index outside 1 to 23 are
                ' ignored. Index 1 only causes RepAtID to be taken from the argument, so the
                ' file's own value there is never used.
                Select Case objDatavalue.IndexNo
                    Case 1 'Rep.No
                        objTmp.RepAtID = lngRepAtID
                    Case 2 'Column Loop No
                        objTmp.FIndexNo = Val(objDatavalue.DataValue)
                    Case 3 'Field Name
                        objTmp.FieldName = objDatavalue.DataValue
                    Case 4 'Data Type
                        objTmp.DataType = Val(objDatavalue.DataValue)
                    Case 5 'Column Number
                        objTmp.ColNum = Val(objDatavalue.DataValue)
                    Case 6 'Column Name
                        objTmp.ColHeader = objDatavalue.DataValue
                    Case 7 'Key
                        objTmp.FindKey = Val(objDatavalue.DataValue)
                    Case 8 'ViewField
                        objTmp.ViewField = Val(objDatavalue.DataValue)
                    Case 9 'SumData
                        objTmp.SumData = Val(objDatavalue.DataValue)
                    Case 10 'LinkTable
                        objTmp.LinkTable = objDatavalue.DataValue
                    Case 11 'LinkField
                        objTmp.LinkField = objDatavalue.DataValue
                    Case 12 'LinkFieldNo
                        objTmp.LinkFieldNo = Val(objDatavalue.DataValue)
                    Case 13 'x1
                        objTmp.X1 = Val(objDatavalue.DataValue)
                    Case 14 'y1
                        objTmp.Y1 = Val(objDatavalue.DataValue)
                    Case 15 'x2
                        objTmp.X2 = Val(objDatavalue.DataValue)
                    Case 16 'y2
                        objTmp.Y2 = Val(objDatavalue.DataValue)
                    Case 17 'Comments
                        objTmp.Comments = objDatavalue.DataValue
                    Case 19 'Excel Range
                        objTmp.ExcelRange = objDatavalue.DataValue
                    Case 20 ' PrintComments
                        objTmp.PrintComment = objDatavalue.DataValue
                    Case 21 'Item Type
                        objTmp.ItemType = objDatavalue.DataValue
                    Case 22 'Item Option
                        objTmp.ItemOption = objDatavalue.DataValue
                    Case 23 'Item Name
                        objTmp.ItemName = objDatavalue.DataValue
                End Select
            Next
            ' A record is stored only with FIndexNo above 0, a non-empty FieldName and a non-empty
            ' ColHeader; other records are counted but dropped. And evaluates all three parts.
            If objTmp.FIndexNo > 0 And objTmp.FieldName.Length > 0 And objTmp.ColHeader.Length > 0 Then

                ' Marks the record whose FIndexNo equals lngLinkRecNo. With lngLinkRecNo 4, the
                ' record with FIndexNo 4 gets LinkRecNo 4 and the others keep their default; a
                ' value of 0 marks none.
                If objTmp.FIndexNo = lngLinkRecNo And lngLinkRecNo <> 0 Then
                    objTmp.LinkRecNo = objTmp.FIndexNo
                End If

                ' Keyed by FieldName, so two records with the same field name make Add raise. The
                ' import then ends with -1, after the earlier records were already written.
                mCol.Add(objTmp, objTmp.FieldName)

                ' Same exact-match lookup on RepAtID and FIndexNo as in the line-based import. The
                ' returned condition drives the update.
                strSql = fnGetSelectSQL(, CStr(lngRepAtID), CStr(objTmp.FIndexNo), , , False, True, strWhereSql)

                If strSql <> "" Then
                    vntWork = fnCreateDynaset(strSql, adap, mstrTABLE_NAME)
                Else
                    GoTo ErrorHandler
                End If

                If Not vntWork.Tables(mstrTABLE_NAME) Is Nothing Then
                    If vntWork.Tables(mstrTABLE_NAME).Rows.Count > 0 Then
                        lngReturnValue = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                        If lngReturnValue < 0 Then
                            lngErrNum = -lngReturnValue
                            GoTo ErrorHandler
                        End If
                    Else
                        lngReturnValue = fnInsertDB(objTmp, mstrTABLE_NAME)
                    End If
                Else
                    lngReturnValue = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
                If lngReturnValue < 0 Then
                    lngErrNum = -lngReturnValue
                    GoTo ErrorHandler
                End If

            End If
            objTmp = Nothing
        Next
        ' Returns the number of records read, including those dropped by the check above.
        GetCsvFileInport = intRowCount
        Exit Function

ErrorHandler:
        LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strMsg, False)
        ' Every failure, whether a missing file, a parse error, a duplicate key or a failed write,
        ' returns -1.
        GetCsvFileInport = -1
        Exit Function
    End Function

End Class
