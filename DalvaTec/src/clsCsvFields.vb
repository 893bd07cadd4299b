' Keeps an in-memory collection of CSV field-definition records and keeps it in step with the
' tbl_CsvField table through OleDb. Find clears the collection, reads the matching rows through
' fnGetSelectSQL and fnCreateDynaset, and refills it in fnAddDBData. Update and both import
' methods look up each record by CsvAtID and FIndexNo, then call fnUpdateDB or fnInsertDB; both of
' those share fnSetDBPara to build and run the parameterised command. Delete and DeleteData build
' a WHERE clause and pass it to fnDeleteDB. Every write uses the shared connection
' gobjDBConnetction, which is opened and closed around each command.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

Public Class clsCsvFields
    Implements System.Collections.IEnumerable
    '
    '------------------------------------------
    'CSVデータ定義クラス：モジュール
    'Table : tbl_CsvField
    '------------------------------------------
    '作成日：2004/04/05
    'データベースアクセスクラス
    'CSVデータ定義クラスモジュール
    '------------------------------------------------------------------------------
    Const mstrTABLE_NAME = "tbl_CsvField"

    ''' <summary>
    ''' Holds the clsCsvField items. After Find they are keyed by the AtNo text, after an import by
    ''' a running item number, and after Add by the caller's key. New creates the collection, so
    ''' every member assumes it is not Nothing.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Creates a blank clsCsvField and stores it under sKey. With an empty key the item can only be
    ''' reached by position. A key already in the collection makes Collection.Add raise an error,
    ''' and nothing is added.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsCsvField
        Dim objNewMember As clsCsvField
        objNewMember = New clsCsvField
        objNewMember.Key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If
        Add = objNewMember
        objNewMember = Nothing
    End Function
    ''' <summary>
    ''' An integer argument selects by 1-based position and a string selects by key, following VB
    ''' Collection rules. An unknown key or position raises an error that is not caught here.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsCsvField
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
    ''' Lets callers use For Each on this class directly. Items come out in the order they were
    ''' added.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub
    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub
    ''' <summary>
    ''' Deletes from the table the row whose AtNo equals that of the collection item at vntIndexKey,
    ''' then drops the item from the collection. Returns the number of rows deleted, or a negative
    ''' error code.
    ''' </summary>
    Public Function Delete(ByRef vntIndexKey As Object) As Integer
        '
        Dim lngRet As Integer
        Dim lngRetSel As Integer
        Dim lngRetDel As Integer
        Dim strRet As String
        Dim strWhereSql As String = ""
        Dim strSql As String

        On Error GoTo ErrorHandler

        ' fnGetSelectSQL is used only for its ByRef WHERE output. For an item with AtNo 12,
        ' strWhereSql becomes " WHERE  AtNo = 12". A key that is not in the collection makes
        ' mCol.Item raise, and the method ends in ErrorHandler.
        strSql = fnGetSelectSQL(mCol.Item(vntIndexKey).AtNo, "", "", "", "", True, strWhereSql)

        If strSql <> "" Then
            lngRetDel = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
        Else
            lngRet = 1
            Call LogErrA(-lngRet, "DB", "clsCsvFields:Delete Method DeleteNG:" & vntIndexKey, False)
            GoTo ErrorConditionHandler
        End If

        ' fnDeleteDB returns -1 on failure and otherwise the number of rows affected. A delete
        ' that matches zero rows still returns 0, so the item is removed from the collection
        ' anyway.
        If lngRetDel >= 0 Then mCol.Remove(vntIndexKey)

        Delete = lngRetDel
        Exit Function
ErrorConditionHandler:
        Delete = -lngRet
        Call LogErrA(-lngRet, "DB", "clsCsvFields:Delete Method", False)
        Exit Function
' Runtime errors return the negated error number and call ResetTrans after logging.
ErrorHandler:
        lngRet = Err.Number
        Call LogErrA(-lngRet, "DB", "clsCsvFields:Delete Method" & Err.Description, False)
        strRet = Err.Description
        Delete = -lngRet
        Call ResetTrans()
        Exit Function
    End Function
    ''' <summary>
    ''' Deletes every row whose RepID text equals strRepID. Returns the number of rows removed, or
    ''' zero or a negative value when nothing is attempted.
    ''' </summary>
    Public Function DeleteData(ByRef strRepID As String) As Integer
        '
        Dim lngRet As Integer
        Dim lngRetSel As Integer
        Dim lngRetDel As Integer
        Dim strRet As String
        Dim strWhereSql As String = ""
        Dim strSql As String

        On Error GoTo ErrorHandler

        ' Val yields 0 for "0", an empty string or text that does not start with a digit. Those
        ' inputs reach ErrorConditionHandler with lngRet 0, so the method logs and returns 0
        ' without deleting anything.
        If Val(strRepID) = 0 Then
            lngRet = 0
            GoTo ErrorConditionHandler
        Else
            ' RepID is compared as quoted text. Apostrophes are doubled, so O'1 becomes 'O''1'.
            strWhereSql = " WHERE RepID = '" & Replace(strRepID, "'", "''") & "'"
        End If


        If strWhereSql <> "" Then
            lngRetDel = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
        Else
            lngRet = 1
            Call LogErrA(-lngRet, "DB", "clsCsvFields:DeleteData Method DeleteNG:" & strRepID, False)
            GoTo ErrorConditionHandler
        End If


        DeleteData = lngRetDel
        Exit Function
ErrorConditionHandler:
        DeleteData = -lngRet
        Call LogErrA(-lngRet, "DB", "clsCsvFields:Delete Method", False)
        Exit Function
ErrorHandler:
        lngRet = Err.Number
        Call LogErrA(-lngRet, "DB", "clsCsvFields:Delete Method" & Err.Description, False)
        strRet = Err.Description
        DeleteData = -lngRet
        Call ResetTrans()
        Exit Function
    End Function
    '
    Public Function Find(Optional ByVal strAtNo As String = "", _
                       Optional ByVal strCsvAtID As String = "", _
                       Optional ByVal strFIndexNo As String = "", _
                       Optional ByVal strFieldName As String = "", _
                       Optional ByVal strOutput_SumData As String = "") As Integer
        '---------------------------------------------------------------------
        'DBよりデータ情報を読んでコレクションにセットする
        'In strAtNo:        アイテムNo
        '   strCsvAtID:     CSVデータ定義マスタKey
        '   strFIndexNo     データ項目番号
        '   strFieldName    データフィールド名
        '   strOutput_SumData 出力データ
        'Out: fnOpenDynaset Or fnAddDBData()
        '---------------------------------------------------------------------
        Dim lngRet As Integer
        ' Reloads the collection from the table using the non-empty filters. On success it returns
        ' the number of rows loaded; on failure it returns a negative code. The old items are
        ' removed first, so a failed load can leave the collection empty.
        Dim objDst As New DataSet
        Dim objDad As New OleDb.OleDbDataAdapter
        Dim strSql As String

        On Error GoTo ErrorHandler

        'Create DATASET
        strSql = fnGetSelectSQL(strAtNo, strCsvAtID, strFIndexNo, strFieldName, strOutput_SumData, False)
        If strSql <> "" Then
            objDst = fnCreateDynaset(strSql, objDad, mstrTABLE_NAME)
        Else
            'ERROR EXIT
            lngRet = glngERR_MAKE_SQL
            GoTo ErrorConditionHandler
        End If

        'Remove Collection
        lngRet = fnRemoveMember(mCol)
        ' A nonzero result from fnRemoveMember counts as failure. Control then falls past End If
        ' into ErrorConditionHandler, and Find returns -glngERR_DELT_COL.
        If lngRet Then
            lngRet = glngERR_DELT_COL
        Else
            ' fnAddDBData returns either a row count or a negated error number. A negative value
            ' is flipped back so that ErrorConditionHandler can negate it once more for the
            ' caller.
            lngRet = fnAddDBData(objDst)
            If lngRet < 0 Then
                lngRet = -lngRet
                GoTo ErrorConditionHandler
            End If
            Find = lngRet
            Exit Function
        End If

ErrorConditionHandler:
        Find = -lngRet
        Call LogErrA(-lngRet, "DB", "clsCsvField:Find Method", False)
        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsCsvField:Find Method" & Err.Description, False)
        Find = -Err.Number
    End Function
    '
    '
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer
        '--------------------------------------------------------------------
        'Function Name  : fnAddDBData
        'Parameter      :In: objDst    (Datasetへの参照が必要なので...
        'Return         :number of record
        'Create         : 2004/04/05
        'Comment        : make Collection
        '--------------------------------------------------------------------
        Dim objDtr As DataRow
        Dim objTmp As clsCsvField
        Dim lngRecCount As Integer
        Dim strTblName As String

        ' Rows are read from the DataSet table named after mstrTABLE_NAME. This must match the
        ' table name that Find passed to fnCreateDynaset.
        strTblName = Trim(mstrTABLE_NAME)
        On Error GoTo ErrorHandler
        ' データのレコード数をカウント
        For Each objDtr In objDst.Tables(strTblName).Rows
            objTmp = New clsCsvField
            lngRecCount = lngRecCount + 1
            With objTmp
                ' Prefixing vbNullString turns each column value into a string before Trim or Val
                ' reads it. Numeric columns go through Val, so text that is not numeric becomes 0.
                .Key = Trim(vbNullString & objDtr.Item("AtNo"))
                .AtNo = Val(vbNullString & objDtr.Item("AtNo"))
                .CsvAtID = Val(vbNullString & objDtr.Item("CsvAtID"))
                .FIndexNo = Val(vbNullString & objDtr.Item("FIndexNo"))
                .FieldName = Trim(vbNullString & objDtr.Item("FieldName"))
                .DataType = Val(vbNullString & objDtr.Item("DataType"))
                .ColNum = Val(vbNullString & objDtr.Item("ColNum"))
                .ColHeader = Trim(vbNullString & objDtr.Item("ColHeader"))
                .FindKey = Val(vbNullString & objDtr.Item("FindKey"))
                .ViewField = Val(vbNullString & objDtr.Item("ViewField"))
                .SumData = Val(vbNullString & objDtr.Item("SumData"))
                .ExcelRange = Trim(vbNullString & objDtr.Item("ExcelRange"))
                .Comments = Trim(vbNullString & objDtr.Item("Comments"))
                .PrintComment = Trim(vbNullString & objDtr.Item("PrintComment"))
                ' Renewal is stored as formatted text such as 2004/04/05 09:30:00, not as a date.
                .Renewal = VB6.Format(objDtr.Item("Renewal"), "yyyy/MM/dd HH:mm:ss")
            End With
            ' The collection key is the numeric AtNo formatted as text. If two rows share an AtNo,
            ' Add raises an error, the handler returns -Err.Number, and the rows already added
            ' stay in the collection.
            mCol.Add(objTmp, VB6.Format(objTmp.AtNo), )
            objTmp = Nothing
        Next
        ' The explicit Return keeps the success path from falling into ErrorHandler.
        Return lngRecCount
ErrorHandler:
        '	End of Method fnAddDBData
        Call LogErrA(Err.Number, "DB", "clsCsvField:fnAddDBData Method" & Err.Description, False)
        fnAddDBData = -Err.Number
    End Function
    ''' <summary>
    ''' Builds a delete statement for one AtNo; for 7 it gives "DELETE FROM tbl_CsvField WHERE AtNo
    ''' = 7".
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String
        On Error GoTo ErrorHandler
        Dim strSql As String
        '-----------------------------------------------------------------------------------------
        strSql = "DELETE FROM tbl_CsvField WHERE"
        strSql = strSql & " AtNo = " & CStr(lngAtNo)
        fnGetDeleteSQL = strSql
        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsCsvField:fnGetDeleteSQL Method" & Err.Description, False)
        fnGetDeleteSQL = ""
    End Function
    ''' <summary>
    ''' Builds a SELECT on tbl_CsvField with one equality test per non-blank filter. It also hands
    ''' back the WHERE part alone through strWhereSql, so callers can reuse the same filter for
    ''' UPDATE or DELETE. For strCsvAtID "3" and strFIndexNo "5", strWhereSql becomes " WHERE
    ''' CsvAtID = 3 AND  FIndexNo = 5".
    ''' </summary>
    Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "", _
                                 Optional ByVal strCsvAtID As String = "", _
                                 Optional ByVal strFIndexNo As String = "", _
                                 Optional ByVal strFieldName As String = "", _
                                 Optional ByVal strSumData As String = "", _
                                 Optional ByVal blnUpDate As Boolean = False, _
                                 Optional ByRef strWhereSql As String = "") As String
        Dim strCnd As String
        Dim strOpe As String
        Dim strSql As String
        Dim strWhere As String = ""
        On Error GoTo ErrorHandler
        '-----------------------------------------------------------------------------------------
        strSql = "SELECT * FROM tbl_CsvField"
        If blnUpDate = True Then
            strCnd = " = "
            strOpe = ""
        Else
            strCnd = " like "
            strOpe = "%"
        End If

        If Trim(strAtNo) <> "" Then
            ' AND is added only once a condition is already present. The first non-blank filter
            ' therefore starts the clause without a leading AND.
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " AtNo = " & Val(strAtNo)
        End If
        If Trim(strCsvAtID) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " CsvAtID = " & Val(strCsvAtID)
        End If
        If Trim(strFIndexNo) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " FIndexNo = " & Val(strFIndexNo)
        End If
        If Trim(strSumData) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " SumData = " & Val(strSumData)
        End If
        If Trim(strFieldName) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            ' FieldName is the only filter compared as quoted text, with apostrophes doubled. The
            ' numeric filters pass through Val, so a filter of "abc" becomes "= 0".
            strWhere = strWhere & " FieldName = '" & Replace(strFieldName, "'", "''") & "'"
        End If
        ' If every filter is blank, strWhereSql is cleared. The SELECT then covers the whole
        ' table, and any caller reusing strWhereSql gets no WHERE clause.
        If Len(strWhere) > 0 Then
            strWhereSql = " WHERE " & strWhere
        Else
            strWhereSql = ""
        End If
        ' The ORDER BY is added to the SELECT only, never to strWhereSql, so reusing strWhereSql
        ' in UPDATE or DELETE stays valid.
        strSql = strSql & strWhereSql & " ORDER BY AtNo, FIndexNo "
        fnGetSelectSQL = strSql
        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsCsvField:fnGetSelectSQL Method" & Err.Description, False)
        fnGetSelectSQL = ""
    End Function
    ''' <summary>
    ''' Runs DELETE FROM strTableName followed by strWhereSql on the shared connection. Returns the
    ''' rows affected, or -1 after logging an exception. An empty strWhereSql deletes every row.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim lngRet As Long
        Dim strSql As String = ""
        Dim strMsg As String = ""

        ' The shared connection is created through OpenDB only when it is still Nothing. Either
        ' way it is opened here and closed again before returning.
        If gobjDBConnetction Is Nothing Then lngRet = OpenDB(gstrDbPath, gstrDbFile, False)

        Try
            gobjDBConnetction.Open()
            strSql = " DELETE FROM " & strTableName & " "
            strSql &= strWhereSql
            Dim com As New OleDb.OleDbCommand(strSql, gobjDBConnetction)
            Dim nRet As Integer
            nRet = com.ExecuteNonQuery()
            ' ExecuteNonQuery gives the number of rows deleted, so 0 means the filter matched
            ' nothing.
            fnDeleteDB = nRet
            gobjDBConnetction.Close()

        Catch exc As Exception
            Call LogErrA(-1, "DB", "clsCsvFields:fnDelete Method" & exc.GetHashCode & "//" & exc.Message, False)
            fnDeleteDB = -1
            gobjDBConnetction.Close()
        End Try
        Exit Function
    End Function
    ''' <summary>
    ''' Runs an UPDATE that writes every column except AtNo from objTmp to all rows matching
    ''' strWhereSql. Returns the rows affected, or -1.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsCsvField, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        '================================================================================================
        'DBの更新。データが存在すればUpdate.無ければInsert
        'Ver.2 ORG の dbfnUpdateDB(..)経由をSQLパラメータ形式に変更
        '================================================================================================
        Dim lngRet As Long
        Dim strSql As String = ""
        Dim strSql2 As String = ""
        Dim strSql3 As String = ""

        Try
            ''''''''''''''''''''''''''''''''''''''''''''
            'using OleConnection
            ''''''''''''''''''''''''''''''''''''''''''''
            strSql = " UPDATE " & strTableName & " "
            strSql2 = "SET CsvAtID = @CsvAtID, FIndexNo = @FIndexNo, FieldName = @FieldName, DataType = @DataType, ColNum = @ColNum, ColHeader = @ColHeader, FindKey = @FindKey, " & _
                                " ViewField = @ViewField, " & _
                                " SumData = @SumData, " & _
                                " Comments = @Comments, " & _
                                "Renewal = @Renewal, " & _
                                "ExcelRange = @ExcelRange, PrintComment = @PrintComment"
            ' strWhereSql holds literal values, not placeholders, so the only parameters are the
            ' thirteen SET placeholders that fnSetDBPara fills.
            strSql = strSql & strSql2 & strWhereSql
            lngRet = fnSetDBPara(objTmp, strSql)
            Return lngRet

        Catch exc As Exception
            Call LogErrA(-1, "DB", "clsCsvFields:fnUpdateDB Method" & exc.GetHashCode & "//" & exc.Message, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row from objTmp. AtNo is not in the column list, so the insert does not supply
    ''' it. Returns the rows affected, or -1.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsCsvField, ByVal strTableName As String) As Long
        Dim lngRet As Long
        Dim strSql As String = ""
        Dim strSql2 As String = ""
        Dim strSql3 As String = ""

        Try
            ''''''''''''''''''''''''''''''''''''''''''''
            'using OleDbConnection
            ''''''''''''''''''''''''''''''''''''''''''''
            strSql = " INSERT INTO " & strTableName & " "
            strSql2 = " (CsvAtID, FIndexNo, FieldName, DataType, ColNum, ColHeader, FindKey, ViewField, SumData, Comments, Renewal, ExcelRange, PrintComment)"
            strSql3 = " VALUES( @CsvAtID, @FIndexNo, @FieldName, @DataType, @ColNum, @ColHeader, @FindKey, @ViewField, @SumData, @Comments, @Renewal, @ExcelRange, @PrintComment) "
            strSql = strSql & strSql2 & strSql3

            lngRet = fnSetDBPara(objTmp, strSql)
            Return lngRet

        Catch exc As Exception
            Call LogErrA(-1, "DB", "clsCsvFields:fnInsertDB Method" & exc.GetHashCode & "//" & exc.Message, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Binds objTmp's values to the placeholders in strSql, runs the statement on the shared
    ''' connection, and returns the rows affected or -1.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsCsvField, ByRef strSql As String) As Long
        'Ver.2
        If gobjDBConnetction Is Nothing Then
            Dim lngRet As Long = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Dim lResult As Long

        ''''''''''''''''''''''''''''''''''''''''''''
        'using OleDbConnection
        ''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' A failed Open is only logged. ExecuteNonQuery then fails on the unopened connection,
            ' and the result becomes -1.
            gobjDBConnetction.Open()
        Catch exc As Exception
            Call LogErrA(-1, "DB", "clsCsvField:fnSetDBPara Method OpenDB" & exc.GetHashCode & "//" & exc.Message, True)
        End Try

        Try
            Dim cmd As New OleDbCommand(strSql, gobjDBConnetction)

            ' OleDb matches these parameters by position, not by name. Their order must match the
            ' placeholder order in both the UPDATE in fnUpdateDB and the INSERT in fnInsertDB;
            ' reordering one list without the others writes values into the wrong columns.
            cmd.Parameters.AddWithValue("@CsvAtID", objTmp.CsvAtID)
            cmd.Parameters.AddWithValue("@FIndexNo", objTmp.FIndexNo)
            cmd.Parameters.AddWithValue("@FieldName", objTmp.FieldName)
            cmd.Parameters.AddWithValue("@DataType", objTmp.DataType)
            cmd.Parameters.AddWithValue("@ColNum", objTmp.ColNum)
            cmd.Parameters.AddWithValue("@ColHeader", objTmp.ColHeader)
            cmd.Parameters.AddWithValue("@FindKey", objTmp.FindKey)
            cmd.Parameters.AddWithValue("@ViewField", objTmp.ViewField)
            cmd.Parameters.AddWithValue("@SumData", objTmp.SumData)
            'EXCEL_F6 字数制限 Comment&PrintComment
            cmd.Parameters.AddWithValue("@Comments", objTmp.Comments & " ")
            '更新日時
            Dim param As New OleDbParameter("@Renewal", OleDbType.Date)
            ' Renewal is always written as the current time, whatever value objTmp.Renewal holds.
            param.Value = Now
            cmd.Parameters.Add(param)
            cmd.Parameters.AddWithValue("@ExcelRange", objTmp.ExcelRange)
            ' Comments and PrintComment are sent with a trailing space appended, so an empty value
            ' is stored as a single space.
            cmd.Parameters.AddWithValue("@PrintComment", objTmp.PrintComment & " ")

            Dim nRet As Integer
            nRet = cmd.ExecuteNonQuery
            lResult = nRet

        Catch exc As Exception
            Call LogErrA(-1, "DB", "fnSetDBPara Method" & exc.GetHashCode & "//" & exc.Message, True)
            lResult = -1
        End Try

        Try
            ' A failure to close also sets the result to -1, even if the statement itself
            ' succeeded.
            gobjDBConnetction.Close()
        Catch exc As Exception
            Call LogErrA(-1, "DB", "clsCsvField:fnSetDBPara Method Close()" & exc.GetHashCode & "//" & exc.Message, True)
            lResult = -1
        End Try

        Return lResult
    End Function
    '
    '
    Public Function Update(Optional ByVal strCsvAtID As String = "") As Integer
        ' Writes collection items to the table, updating the row with the same CsvAtID and
        ' FIndexNo or inserting one if none exists. Returns how many items were written. With
        ' strCsvAtID given, only the first item with that CsvAtID is written.
        Dim objTmp As clsCsvField
        Dim objDst As New DataSet
        Dim objDad As New OleDb.OleDbDataAdapter
        Dim strUpdate As String
        Dim objTable As DataTable
        Dim strWhereSql As String = ""
        Dim strSql As String
        Dim blnFind As Boolean
        Dim lngRet As Integer
        Dim lngCount As Integer
        ' データのレコード数をカウント

        On Error GoTo ErrorHandler

        For Each objTmp In mCol
            '
            If Trim(strCsvAtID) <> "" Then
                ' Compares as text. An item with CsvAtID 3 matches " 3 " once trimmed but not
                ' "03". Items that do not match jump to NextItem without being written.
                If VB6.Format(objTmp.CsvAtID) <> Trim(strCsvAtID) Then
                    GoTo NextItem
                Else
                    blnFind = True
                End If
            End If
            '
            If Trim(strCsvAtID) = "" Then
                strUpdate = objTmp.CsvAtID
            Else
                strUpdate = strCsvAtID
            End If

            ' Existence is checked by the pair CsvAtID and FIndexNo. The WHERE clause it returns
            ' is reused for the UPDATE, so every row sharing that pair is overwritten.
            strSql = fnGetSelectSQL(, objTmp.CsvAtID, objTmp.FIndexNo, , , True, strWhereSql)

            If strSql <> "" Then
                objDst = fnCreateDynaset(strSql, objDad, mstrTABLE_NAME)
            Else
                GoTo ErrorHandler
            End If

            objTable = objDst.Tables(Trim(mstrTABLE_NAME))
            If Not objTable Is Nothing Then
                If objTable.Rows.Count > 0 Then
                    lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                    If lngRet >= 0 Then
                        GoTo CountUp
                    Else
                        lngRet = -lngRet
                        GoTo ErrorConditionHandler
                    End If
                Else
                    lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
            Else
                lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
            End If
            If lngRet < 0 Then
                lngRet = -lngRet
                GoTo ErrorConditionHandler
            End If

CountUp:
            lngCount = lngCount + 1
NextItem:
            ' For items {3/1, 3/2, 4/1}, Update("3") writes only 3/1 and returns 1, Update("4")
            ' returns 1, and Update("") writes all three and returns 3.
            If blnFind = True Then Exit For
        Next
        Update = lngCount

        Exit Function

ErrorConditionHandler:
        Update = -lngRet
        Call LogErrA(lngRet, "DB", "clsCsvField:Update Method", False)
        Exit Function
ErrorHandler:
        Update = -Err.Number
        Call LogErrA(Err.Number, "DB", "clsCsvField:Update Method " & Err.Description, False)
    End Function
    '
    Public Sub DeleteAllCollection()
        ' Empties the collection without touching the table; the result of fnRemoveMember is
        ' discarded.
        Dim lngRet As Integer
        lngRet = fnRemoveMember(mCol)
    End Sub
    ''' <summary>
    ''' Reads a comma-separated file line by line, adds each line whose first field is numeric to
    ''' the collection, and upserts it under CsvAtID lngCsvAtID. Returns the number of lines read,
    ''' or -1 on any failure, including a missing file.
    ''' </summary>
    Public Function GetFileInport(ByRef strFileName As String, ByRef lngCsvAtID As Long, ByRef strCsvCode As String) As Integer
        '
        Dim lngRet As Integer
        Dim strErrMsg As String = ""
        Dim i As Short
        Dim w As Short
        Dim j As Short
        Dim objData As Object
        Dim objTmp As clsCsvField
        Dim strAtNo As String
        Dim lngRecCount As Short
        Dim strRec() As String = Nothing
        Dim strSplitData() As String = Nothing
        Dim strLineData() As String
        Dim strSql As String
        Dim objDad As New OleDb.OleDbDataAdapter
        Dim strWhereSql As String = ""

        On Error GoTo InErrorHandler

        'Read File & Analyze
        If Len(Dir(strFileName)) <= 0 Then
            'Handle not existing file...
            strErrMsg = strFileName & "無し"
        Else
            ' The whole file is read into memory before any line is parsed, and the file handle is
            ' closed before any database work starts.
            j = FreeFile()
            FileOpen(j, strFileName, OpenMode.Input)
            i = 0
            While Not EOF(j)
                i = i + 1
                ' ReDim Preserve grows the array by one per line, so lines sit in indexes 1 to i
                ' and index 0 stays unused. The counters are Short, so more than 32767 lines
                ' overflows into the handler.
                ReDim Preserve strRec(i)
                strRec(i) = LineInput(j)
            End While
            FileClose(j)
            j = 0

            ' データのレコード数をカウント
            lngRecCount = 0
            For w = 1 To i
                strLineData = Split(strRec(w), ",")
                'Field数は２３とする
                lngRet = CheckSplitData(strRec(w), 23, strSplitData, ",")
                lngRecCount = lngRecCount + 1
                ' A first field that is not numeric, such as a header line, skips the line.
                ' lngRecCount still counts it.
                If IsNumeric(strSplitData(1)) = True Then
                    strAtNo = Val(strSplitData(1))
                    objTmp = New clsCsvField
                    ' The key is the line's position in the file. The collection must not already
                    ' hold that key, or Collection.Add raises an error and the import stops with
                    ' -1.
                    objTmp.Key = lngRecCount
                    objTmp.CsvAtID = lngCsvAtID
                    objTmp.FIndexNo = Val(strSplitData(1))
                    objTmp.FieldName = strSplitData(2)
                    ' DataType uses CInt, so non-numeric text in field 3 raises an error and ends
                    ' the import. The other numeric fields use Val and fall back to 0.
                    objTmp.DataType = CInt(strSplitData(3))
                    objTmp.ColNum = Val(strSplitData(4))
                    objTmp.ColHeader = strSplitData(5)
                    objTmp.FindKey = Val(strSplitData(6))
                    objTmp.ViewField = Val(strSplitData(7))
                    objTmp.SumData = Val(strSplitData(8))
                    objTmp.Comments = strSplitData(16)
                    objTmp.ExcelRange = strSplitData(18)  '2010/2013年２対応
                    objTmp.PrintComment = strSplitData(19)

                    mCol.Add(objTmp, VB6.Format(objTmp.Key))
                    'Add New Record
                    strSql = fnGetSelectSQL(, lngCsvAtID, strAtNo, , , True, strWhereSql)

                    ' Looks up an existing row by lngCsvAtID and the line's FIndexNo, then updates
                    ' it or inserts a new one. Earlier lines stay written if a later one fails.
                    If strSql <> "" Then
                        objData = fnCreateDynaset(strSql, objDad, mstrTABLE_NAME)
                    Else
                        GoTo InErrorHandler
                    End If
                    If Not objData.Tables(mstrTABLE_NAME) Is Nothing Then
                        If objData.Tables(mstrTABLE_NAME).Rows.Count > 0 Then
                            lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                            If lngRet >= 0 Then
                                GoTo CountUp
                            Else
                                GetFileInport = -lngRet
                                GoTo InErrorHandler
                            End If
                        Else
                            lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                        End If
                    Else
                        lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                    End If
                    If lngRet < 0 Then GoTo InErrorHandler
CountUp:
                    objTmp = Nothing
                End If
                lngRet = lngRecCount
            Next
            ' Returns every line read, not only those written. One header line plus three data
            ' lines returns 4.
            GetFileInport = lngRecCount
            Exit Function
        End If

        'エラー処理
InErrorHandler:
        ' A missing file also arrives here, with strErrMsg naming the file and no runtime error
        ' set.
        Call LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strErrMsg, False)
        If j > 0 Then FileClose(j)
        GetFileInport = -1
    End Function
    ''' <summary>
    ''' Imports field definitions that fnGetCsvFileData parses into objDatas. Each item is mapped by
    ''' IndexNo into a clsCsvField and upserted under lngCsvAtID. Returns the number of parsed
    ''' items, or -1.
    ''' </summary>
    Public Function GetCsvFileInport(ByRef strFileName As String, ByRef lngCsvAtID As Long, ByRef strCsvCode As String) As Integer
        '
        Dim lngRet As Integer
        Dim strErrMsg As String = ""
        Dim i As Short
        Dim objData As Object
        Dim objTmp As clsCsvField
        Dim strRec() As String = Nothing
        Dim strSplitData() As String = Nothing
        Dim strSql As String
        Dim objDad As New OleDb.OleDbDataAdapter
        Dim strWhereSql As String = ""
        '
        Dim objDatas As clsCsvDatas
        Dim objData2 As clsCsvDatas
        Dim objItem As clsCsvData
        Dim objValue As clsDataValue
        '
        On Error GoTo InErrorHandler

        'Read File & Analyze
        If Len(Dir(strFileName)) <= 0 Then
            'Handle not existing file...
            strErrMsg = strFileName & "無し"
        Else

            '
            objData2 = Nothing
            objDatas = Nothing
            ' objDatas is filled through the ByRef argument. If it stays Nothing, the For Each
            ' below raises an error that ends in the handler.
            lngRet = fnGetCsvFileData(strFileName, objData2, objDatas)

            'ADD NEW DATA
            i = 0
            For Each objItem In objDatas
                i = i + 1
                objTmp = New clsCsvField
                'Read............................
                objTmp.Key = i
                For Each objValue In objItem.DataValues
                    '
                    Select Case objValue.IndexNo
                        Case 1
                            'CSVデータ定義マスタKey
                            objTmp.CsvAtID = lngCsvAtID
                        Case 2
                            objTmp.FIndexNo = Val(objValue.DataValue)
                        Case 3
                            objTmp.FieldName = objValue.DataValue
                        Case 4
                            objTmp.DataType = Val(objValue.DataValue)
                        Case 5
                            objTmp.ColNum = Val(objValue.DataValue)
                        Case 6
                            objTmp.ColHeader = objValue.DataValue
                        Case 7
                            objTmp.FindKey = Val(objValue.DataValue)
                        Case 8
                            objTmp.ViewField = Val(objValue.DataValue)
                        Case 9
                            objTmp.SumData = Val(objValue.DataValue)
                        Case 10
                            objTmp.Comments = objValue.DataValue
                        Case 11
                            objTmp.ExcelRange = objValue.DataValue '2010/2013年２対応
                        Case 12
                            objTmp.PrintComment = objValue.DataValue
                        Case Else
                    End Select
                    '
                Next
                'Add item
                If objTmp.FIndexNo > 0 And objTmp.FieldName.Length > 0 And objTmp.ColHeader.Length > 0 Then

                    ' An item is kept and written only if FIndexNo is above 0 and both FieldName
                    ' and ColHeader are non-empty. The item number is still used as the collection
                    ' key.
                    mCol.Add(objTmp, VB6.Format(objTmp.Key))
                    'Add New Record
                    strSql = fnGetSelectSQL(, lngCsvAtID, objTmp.FIndexNo, , , True, strWhereSql)

                    If strSql <> "" Then
                        objData = fnCreateDynaset(strSql, objDad, mstrTABLE_NAME)
                    Else
                        GoTo InErrorHandler
                    End If
                    If Not objData.Tables(mstrTABLE_NAME) Is Nothing Then
                        If objData.Tables(mstrTABLE_NAME).Rows.Count > 0 Then
                            lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                            If lngRet >= 0 Then
                                GoTo CountUp
                            Else
                                GetCsvFileInport = -lngRet
                                GoTo InErrorHandler
                            End If
                        Else
                            lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                        End If
                    Else
                        lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                    End If
                    If lngRet < 0 Then GoTo InErrorHandler
                End If
' Skipped items also reach this label, so they are released and counted in i like written ones.
CountUp:
                objTmp = Nothing
            Next
            ' The total includes skipped items. Five parsed items, two of them incomplete, still
            ' return 5.
            GetCsvFileInport = i
            Exit Function
        End If

        'エラー処理
InErrorHandler:
        ' Runtime errors and a missing file both end here and return -1. Rows already written
        ' before a failure stay in the table.
        Call LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strErrMsg, False)
        GetCsvFileInport = -1
    End Function
End Class
