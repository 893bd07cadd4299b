' Keeps an in-memory keyed Collection of clsCsvList records and keeps it in step with the
' tbl_CsvList table. Find builds a SELECT through fnGetSelectSQL and loads the rows with
' fnCreateDynaset. It then calls fnRemoveMember on the collection and refills it through
' fnAddDBData. Update walks the collection, looks each record up by CsvAtID and sends it to
' fnUpdateDB or fnInsertDB, both of which execute through fnSetDBPara on the shared
' gobjDBConnetction. GetFileInport and GetFileInportCsv read a comma-separated definition file
' line by line, add a record per data line keyed by CsvCode, and write each one to the table the
' same way. Failures are mostly logged through LogErrA and returned as a negative number rather
' than thrown.
Imports Microsoft.VisualBasic.Compatibility

Public Class clsCsvLists
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Backing store, created in New. Items are keyed by whatever Add was given, by CsvAtID text
    ''' (fnAddDBData) or by CsvCode (the import methods). A repeated non-empty key makes
    ''' Collection.Add raise an error.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Names the database table in every statement built here, and also the DataSet table that Find
    ''' and the import methods read back after fnCreateDynaset.
    ''' </summary>
    Private Const mstrTABLE_NAME As String = "tbl_CsvList"

    ''' <summary>
    ''' Creates an empty record for the caller to fill and stores sKey both on the object and as its
    ''' collection key. An empty key adds the item unkeyed, so it can then be reached only by
    ''' position.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsCsvList

        Dim objNewMember As clsCsvList
        objNewMember = New clsCsvList

        'set the properties passed into the method
        objNewMember.Key = sKey
        If Len(sKey) = 0 Then
            Call mCol.Add(objNewMember)
        Else
            Call mCol.Add(objNewMember, sKey)
        End If

        Add = objNewMember
        ' Clearing the local does not affect the reference already assigned as the return value.
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' vntIndexKey may be a 1-based position or a string key, as VB Collection accepts; an unknown
    ''' key or out-of-range index raises an error from the Collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsCsvList
        Get
            Item = CType(mCol.Item(vntIndexKey), clsCsvList)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Exposes the Collection's own enumerator so callers can use For Each over the clsCsvList
    ''' items, as Update does internally on mCol.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes by position or key with the same lookup rules as Item.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' The collection must exist before any other member runs; without this call mCol stays Nothing
    ''' and Add, Item, Count and Find would all fail.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub
    'クラス名　：clsCsvLists
    'プロシージャ名：DeleteData
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strCsvID　Input　ackey　値（省略可）　String
    '機能　　　　：CSVリストデータから該当レコードを削除する
    '戻り値　　　：integer　戻り値の説明　正常＝Deleteレコード数　異常エラー番号
    '作成日時　　：2009/11/11　
    Public Function DeleteData(ByRef strCsvID As String) As Integer
        ' Returns the number of rows deleted, 0 when there is nothing to delete, or a negated
        ' error number.
        Dim lngRtn As Integer 'DB関数復帰コード
        Dim intRtnCode As Integer 'プロシージャ復帰コード
        Dim strSql As String ' Deleteするsql

        'エラー時の処理　エラー番号を退避してから
        On Error GoTo DeleteDataError
        Dim strErr As String
        'パラメータチェック
        Dim strWhereSql As String = ""
        ' Val maps an empty or non-numeric ID to 0, which takes the no-delete path: lngRtn is 0, a
        ' log line is written and -0 = 0 is returned. For "12", Str gives " 12", so the clause is
        ' " WHERE CsvAtID =  12 ".
        If Val(strCsvID) = 0 Then

            lngRtn = 0
            GoTo ConstructExit
        Else
            strWhereSql = " WHERE CsvAtID = " & Str(Val(strCsvID)) & " "
        End If

        If strWhereSql <> "" Then
            ' fnDeleteDB returns ExecuteNonQuery's row count, or -1 on any failure, and that value
            ' is returned unchanged.
            intRtnCode = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
        Else
            lngRtn = 1
            LogErrA(-lngRtn, "DB", "clsCsvLists:DeleteData Method DeleteNG:" & strCsvID, False)

            GoTo ConstructExit
        End If
        DeleteData = intRtnCode

        Exit Function
ConstructExit:
        ' Negates the stored code so callers see 0 or a negative value from this exit.
        intRtnCode = -lngRtn
        'ログへ書き込み

        LogErrA(-lngRtn, "DB", "clsCsvFields:Delete Method", False)
        DeleteData = intRtnCode
        Exit Function
DeleteDataError:
        ' Runtime errors are logged and returned negated, and ResetTrans is called before leaving.
        lngRtn = Err.Number
        'ログへ書き込み

        LogErrA(-lngRtn, "DB", "clsCsvFields:Delete Method" & Err.Description, False)
        strErr = Err.Description
        intRtnCode = -lngRtn
        DeleteData = intRtnCode
        ResetTrans()
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：Find
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strCsvAtID　Input　String　値（省略可）　
    '　　　　　　　strCsvCode　Input　String　値（省略可）　
    '　　　　　　　strLinkCode　Input　String　値（省略可）　
    '機能　　　　：CSVリスト情報から該当データを取得する
    '戻り値　　　：Integer　取得成功＝コレクション数　取得失敗＝エラー番号
    '作成日時　　：17/11/2010　
    Public Function Find(Optional ByVal strCsvAtID As String = "", _
        Optional ByVal strCsvCode As String = "", _
        Optional ByVal strLinkCode As String = "") As Integer
        ' Returns the number of records loaded into the collection, or a negative error code.
        Dim lngRtnErr As Integer 'エラーコード
        Dim lngRtn As Integer 'DB関数復帰コード
        Dim intRtnCode As Integer 'プロシージャ復帰コード
        Dim vntRtn As Object ' DB関数復帰コード
        Dim strSql As String '作成したSQL
        Dim obj As New DataSet
        Dim objDtp As New OleDb.OleDbDataAdapter

        'エラー時の処理
        On Error GoTo FindError

        'SQL作成
        strSql = Me.fnGetSelectSQL(strCsvAtID, strCsvCode, strLinkCode)
        ' fnGetSelectSQL returns "" only from its error handler, so an empty string means the SQL
        ' could not be built and glngERR_MAKE_SQL is reported.
        If strSql <> "" Then
            obj = fnCreateDynaset(strSql, objDtp, mstrTABLE_NAME)
        Else
            lngRtnErr = glngERR_MAKE_SQL 'create dynaset error
            GoTo ConstructExit
        End If

        '２．コレクションをリフレッシュ
        lngRtn = fnRemoveMember(mCol)
        ' The collection is passed to fnRemoveMember before it is refilled; any nonzero result
        ' stops the load with glngERR_DELT_COL instead of adding rows on top.
        If lngRtn <> 0 Then
            lngRtnErr = glngERR_DELT_COL 'remove member error
            GoTo ConstructExit
        End If

        ' ５．読み込んだデータを抽出する
        lngRtn = Me.fnAddDBData(obj)
        ' fnAddDBData returns a count or a negated error number. A negative value is flipped into
        ' lngRtnErr and flipped back at ConstructExit, e.g. -13 becomes 13 here and Find returns
        ' -13.
        If lngRtn < 0 Then
            lngRtnErr = -lngRtn
            GoTo ConstructExit
        End If
        obj = Nothing
        'OKの場合は、コレクション数を返す
        Find = lngRtn
        Exit Function
ConstructExit:
        ' Every planned failure in Find arrives here with a positive lngRtnErr and leaves as its
        ' negative.
        Find = -lngRtnErr
        'ログへ書き込み
        LogErrA(-lngRtnErr, "DB", "clsCsvList:Find Method", False)
        Exit Function
FindError:
        ' Unplanned runtime errors are returned as the negated Err.Number, so Find's result is
        ' negative on any failure and never zero.
        LogErrA(Err.Number, "DB", "clsCsvList:Find Method" & Err.Description, False)
        Find = -Err.Number
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnAddDBData
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　objDst　Input　DataSet　Ref(省略可）　Dataset
    '機能　　　　：入力された DBデータから コレクションを 作成する
    '戻り値　　　：integer　戻り値の説明　正常＝コレクション数　異常エラー番号
    '作成日時　　：2009/11/11　
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer
        ' Holds the running count of rows turned into records, returned as the result.
        Dim lngCnt As Integer
        Dim objDtR As DataRow
        Dim objTmp As clsCsvList
        Dim strPath As String
        Dim strTmp As String
        strPath = ""
        strTmp = ""
        'エラー時の処理
        On Error GoTo fnAddDBDataError

        ' Each row of the DataSet table named after mstrTABLE_NAME becomes one clsCsvList, added
        ' to mCol under the text of its numeric CsvAtID. Two rows with the same CsvAtID make
        ' Collection.Add raise, which goes to the error handler.
        For Each objDtR In objDst.Tables(Trim(mstrTABLE_NAME)).Rows

            objTmp = New clsCsvList
            lngCnt = lngCnt + 1
            'キーに番号を設定する

            objTmp.Key = Trim(("" & objDtR("CsvAtID")))
            ' Val yields 0 for an empty or non-numeric CsvAtID.
            objTmp.CsvAtID = Val(("" & objDtR("CsvAtID")))
            objTmp.CsvCode = Trim(("" & objDtR("CsvCode")))
            objTmp.CsvTitle = Trim("" & objDtR("CsvTitle"))
            objTmp.CsvFileName = Trim(("" & objDtR("CsvFileName")))
            objTmp.LinkCode = Trim(("" & objDtR("LinkCode")))

            'CsvOutputFolder":OutputFolder INPUTで読み込められるようにフォルダの区切りを変換する
            strPath = Trim(("" & objDtR("CsvOutputFolder")))
            ' Only full-width backslashes are replaced, so "C:＼out" becomes "C:\out" while an
            ' already ASCII path is stored as read.
            If strPath.IndexOf("＼") >= 0 Then
                objTmp.CsvOutputFolder = strPath.Replace("＼", "\")
            Else
                objTmp.CsvOutputFolder = strPath
            End If
            strPath = Trim(("" & objDtR("ExcelPrintFormatFile")))
            If strPath.IndexOf("＼") >= 0 Then
                objTmp.ExcelPrintFormatFile = strPath.Replace("＼", "\")
            Else
                objTmp.ExcelPrintFormatFile = strPath
            End If
            objTmp.Comments = Trim(("" & objDtR("Comments")))
            ' Renewal is kept as text in a fixed year-first layout, not as a Date.
            objTmp.Renewal = VB6.Format(objDtR("Renewal"), "yyyy/MM/dd HH:mm:ss")

            'コレクションに追加
            mCol.Add(objTmp, VB6.Format(objTmp.CsvAtID, ""))
            objTmp = Nothing
        Next

        ' An empty table yields 0, so Find can return 0 without error.
        fnAddDBData = lngCnt
        Exit Function
fnAddDBDataError:

        LogErrA(Err.Number, "DB", "clsCsvList:fnAddDBData Method" & Err.Description, False)
        ' Errors come back negated so Find can tell them from a count.
        fnAddDBData = -Err.Number
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnGetDeleteSQL
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　lngAtNo　Input　long　Non-NULL　
    '機能　　　　：DELETE文を作成する
    '戻り値　　　：string　作成したSQL文
    '作成日時　　：2009/11/11　
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String
        'エラー時の処理
        On Error GoTo fnGetDeleteSQLError

        ' Builds a delete by AtNo; for 5 the result is "DELETE FROM tbl_CsvList WHERE AtNo = 5".
        ' Returns "" on error.
        Dim strSql As String
        strSql = "DELETE FROM tbl_CsvList WHERE"
        strSql = strSql & " AtNo = " & lngAtNo

        fnGetDeleteSQL = strSql
        Exit Function
fnGetDeleteSQLError:

        LogErrA(Err.Number, "DB", "clsCsvList:fnGetDeleteSQL Method" & Err.Description, False)
        fnGetDeleteSQL = ""
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnGetSelectSQL

    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strWhereSql　Input　String　Ref(省略可）　　
    '機能　　　　：SELECT文を作成する
    '戻り値　　　：string　作成したSQL文
    '作成日時　　：2009/11/11　
    Private Function fnGetSelectSQL(Optional ByVal strCsvAtNo As String = "", _
                            Optional ByVal strCsvCode As String = "", _
                            Optional ByVal strLinkCode As String = "", _
                            Optional ByVal blnUpDate As Boolean = False, _
                            Optional ByRef strWhereSql As String = "") As String
        'SELECT SQL作成
        'WHERE 句作成
        Dim strTermChar As String '条件句の文字列前後のキーワード
        ' Accumulates the AND-joined conditions; it starts empty, so the first condition is added
        ' without a leading AND.
        Dim strTmp As String '検索条件作成文字列のTemp
        Dim strComChar As String

        '置き換えるためのテンプレートになるSQL
        'エラー時の処理一
        On Error GoTo fnGetSelectSQLError
        Dim strSql As String
        'SQL生成
        strSql = "SELECT * FROM tbl_CsvList"


        '検索条件を作成する
        'strCsvAtNo、strCsvCode、strLinkCode で 条件を作成

        If blnUpDate = True Then strTermChar = " = "
        If blnUpDate = False Then strTermChar = " like "
        strComChar = ""
        If blnUpDate = False Then strComChar = "%"


        ' Blank filters are skipped, and each remaining one is joined with AND. Text values have
        ' single quotes doubled, and the ID goes through Str(Val()), so non-numeric input becomes
        ' 0. With "3" and "A'B" the result is "SELECT * FROM tbl_CsvList WHERE  CsvAtID =  3 AND
        ' CsvCode = 'A''B' ORDER BY CSVCode ".
        If Trim(strCsvAtNo) <> "" Then
            strTmp = IIf(Trim(strTmp) <> "", strTmp & " AND ", strTmp)
            strTmp = strTmp & " CsvAtID = " & Str(Val(strCsvAtNo))
        End If
        If Trim(strCsvCode) <> "" Then
            strTmp = IIf(Trim(strTmp) <> "", strTmp & " AND ", strTmp)
            strTmp = strTmp & " CsvCode = '" & Replace(strCsvCode, "'", "''") & "'"
        End If
        If Trim(strLinkCode) <> "" Then
            strTmp = IIf(Trim(strTmp) <> "", strTmp & " AND ", strTmp)
            strTmp = strTmp & " LinkCode = '" & Replace(strLinkCode, "'", "''") & "'"
        End If
        ' strWhereSql is ByRef, so Update and the import methods reuse this exact WHERE for their
        ' UPDATE statement. With no filters it is empty and every row is selected.
        strWhereSql = IIf(Len(strTmp) > 0, " WHERE " & strTmp, "")

        ' Rows come back ordered by CsvCode, which sets the order in which Find fills the
        ' collection.
        strSql = strSql & strWhereSql & " ORDER BY CSVCode "

        fnGetSelectSQL = strSql
        Exit Function
fnGetSelectSQLError:
        LogErrA(Err.Number, "DB", "clsCsvList:fnGetSelectSQL Method" & Err.Description, False)
        ' The empty string is the failure signal every caller checks.
        fnGetSelectSQL = ""
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnDeleteDB
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strTableName　Input　String　Non-NULL　
    '　　　　　　　strWhereSql　Input　String　Non-NULL　
    '機能　　　　：作成したDELETE文でDBを削除する
    '戻り値　　　：Integer　戻り値の説明　正常＝削除件数　異常＝-1　
    '作成日時　　：2009/11/11　
    Private Function fnDeleteDB(strTableName As String, strWhereSql As String) As Integer
        ' Opens the shared connection through OpenDB only when none exists yet.
        Dim lngRtn As Long 'DB関数復帰コード
        Dim strValue As String
        Dim strErr As String
        Dim strSql As String
        strValue = ""

        'OpenDB
        If gobjDBConnetction Is Nothing Then
            'DBオープン
            lngRtn = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        ' The connection is opened for this one statement and closed in both the success and the
        ' failure branch, so no connection is left open afterward.
        Try
            ' データベース作業は何らかの手段で行う
            gobjDBConnetction.Open()
            'コネクションオブジェクトでDelete
            strSql = " DELETE FROM " & strTableName & " "
            ' The WHERE text is appended as given, so the caller is responsible for building and
            ' quoting it.
            strSql += strWhereSql
            'データコマンドドを作成とOpen接続時に開くコネクションオブジェクトを作成
            Dim objDC As New System.Data.OleDb.OleDbCommand(strSql, gobjDBConnetction)

            Dim varReturn As Integer
            varReturn = objDC.ExecuteNonQuery()
            ' Returns the number of rows the DELETE removed, or -1 from the Catch.
            fnDeleteDB = varReturn
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsCsvLists:fnDelete Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnDeleteDB = -1
            gobjDBConnetction.Close()
        End Try
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnUpdateDB
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　objTmp　Input　clsCsvList　Non-NULL　
    '　　　　　　　strTableName　Input　String　Non-NULL　
    '　　　　　　　strWhereSql　Input　String　Non-NULL　
    '機能　　　　：作成したUPDATE文でDBを更新する
    '戻り値　　　：Integer　戻り値の説明　正常＝更新件数　異常＝-1　
    '作成日時　　：2009/11/11　

    Private Function fnUpdateDB(ByRef objTmp As clsCsvList, strTableName As String, strWhereSql As String) As Integer


        Dim lngRtn As Long 'DB関数復帰コード
        Dim strErr As String
        Dim strSql As String
        Dim strSet As String
        Dim strValue As String
        strValue = ""

        Try
            ' OleDb binds placeholders by position, not by name. The SET order here must match the
            ' order fnSetDBPara adds parameters (CsvCode through LinkCode, then Renewal);
            ' reordering either one writes values into the wrong columns.
            strSql = " UPDATE " & strTableName & " "
            strSet = "SET CsvCode = @CsvCode, CsvTitle = @CsvTitle, CsvFileName = @CsvFileName, " & _
                        "CsvOutputFolder = @CsvOutputFolder, Comments = @Comments, ExcelPrintFormatFile = @ExcelPrintFormatFile, LinkCode = @LinkCode, Renewal = @Renewal "
            ' The WHERE from fnGetSelectSQL holds literals only, so it adds no placeholders that
            ' would shift the parameter positions.
            strSql = strSql & strSet & strWhereSql
            lngRtn = fnSetDBPara(objTmp, strSql)
            ' Passes through the affected-row count, or -1 when fnSetDBPara failed.
            fnUpdateDB = lngRtn
        Catch ex As Exception
            LogErrA(-1, "DB", "clsCsvLists:fnUpdateDB Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnUpdateDB = -1
        End Try
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnInsertDB
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　objTmp　Input　clsCsvList　Non-NULL　
    '　　　　　　　strTableName　Input　String　Non-NULL　
    '機能　　　　：作成したINSERT文でDBを作成する
    '戻り値　　　：Long　戻り値の説明　正常＝登録件数　異常＝-1　
    '作成日時　　：2009/11/11　
    Private Function fnInsertDB(ByRef objTmp As clsCsvList, strTableName As String) As Long


        Dim lngRtn As Long 'DB関数復帰コード
        Dim strErr As String
        Dim strSql As String
        Dim strSet As String
        Dim strValue As String
        strValue = ""
        Try
            strSql = " INSERT INTO " & strTableName & " "
            ' The column list follows the same positional order as the parameters added in
            ' fnSetDBPara.
            strSet = " (CsvCode, CsvTitle, CsvFileName, CsvOutputFolder, Comments, ExcelPrintFormatFile, LinkCode, Renewal) "
            strValue = " VALUES( CsvCode, @CsvTitle, @CsvFileName, @CsvOutputFolder, @Comments, @ExcelPrintFormatFile, @LinkCode, @Renewal)"
            strSql = strSql & strSet & strValue
            lngRtn = fnSetDBPara(objTmp, strSql)
            ' Returns the inserted-row count or -1, as fnUpdateDB does.
            fnInsertDB = lngRtn
        Catch ex As Exception
            LogErrA(-1, "DB", "clsCsvLists:fnInsertDB Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnInsertDB = -1
        End Try
    End Function

    'クラス名　：clsCsvLists
    'プロシージャ名：fnSetDBPara
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　objTmp　Input　clsCsvList　Non-NULL　
    '　　　　　　　strSql　Input　String　Non-NULL　
    '機能　　　　：作成したSQL文とパラメータを使用してＤＢを作成する
    '戻り値　　　：Long　戻り値の説明　正常＝処理件数　異常＝-1
    '作成日時　　：2009/11/11　

    Private Function fnSetDBPara(objTmp As clsCsvList, ByRef strSql As String) As Long
        Dim lngRtnCnt As Long 'SQL文実行件数

        'OpenDB
        If gobjDBConnetction Is Nothing Then
            'DBオープン
            lngRtnCnt = OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        Try
            ' Opens the connection only if it is not already open; an open failure is logged and
            ' execution continues, so the statement below then fails and yields -1.
            If gobjDBConnetction.State <> ConnectionState.Open Then
                gobjDBConnetction.Open()
            End If
        Catch ex As Exception
            LogErrA(-1, "DB", "clsCsvList:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try

        ' データベース作業は何らかの手段で行う
        Try
            'コマンドにパラメータのオブジェクトをセットする
            Dim objDC As New System.Data.OleDb.OleDbCommand(strSql, gobjDBConnetction)
            With objDC
                ' Parameters are added in the positional order both UPDATE and INSERT expect.
                ' Appending "" turns a Nothing string into an empty string before binding.
                .Parameters.AddWithValue("@CsvCode", objTmp.CsvCode)
                .Parameters.AddWithValue("@CsvTitle", objTmp.CsvTitle)
                .Parameters.AddWithValue("@CsvFileName", objTmp.CsvFileName)
                .Parameters.AddWithValue("@CsvOutputFolder", objTmp.CsvOutputFolder)
                .Parameters.AddWithValue("@Comments", objTmp.Comments & "")
                .Parameters.AddWithValue("@ExcelPrintFormatFile", objTmp.ExcelPrintFormatFile & "")
                .Parameters.AddWithValue("@LinkCode", objTmp.LinkCode & "")
                'パラメータ型を設定して追加
                Dim varFmTime As New System.Data.OleDb.OleDbParameter( _
                       "@Renewal", System.Data.OleDb.OleDbType.Date)
                ' Renewal is stamped with the current time at write, not taken from the record's
                ' Renewal text.
                varFmTime.Value = Now()
                .Parameters.Add(varFmTime)
            End With

            Dim varReturn As Integer
            varReturn = objDC.ExecuteNonQuery()
            ' ExecuteNonQuery's count is the result on success.
            fnSetDBPara = varReturn

        Catch ex As Exception
            LogErrA(-1, "DB", "fnSetDBPara Method" & ex.GetHashCode & "//" & ex.Message, True)
            fnSetDBPara = -1 '失敗

        End Try

        'DBクローズ
        Try
            ' The connection is closed after every statement. A failed Close also forces the
            ' result to -1, even when the statement itself succeeded.
            gobjDBConnetction.Close()


        Catch ex As Exception
            LogErrA(-1, "DB", "clsCsvList:fnSetDBPara Method Close()" & ex.GetHashCode & "//" & ex.Message, True)
            fnSetDBPara = -1 '失敗

        End Try

    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：Update
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strCsvAtID　Input　String　""　　
    '機能　　　　：CSVリスト情報にコレクションの内容を更新/登録する
    '戻り値　　　：Integer　更新成功＝処理件数　更新失敗＝エラー番号
    '作成日時　　：13/11/2010　
    Public Function Update(Optional ByVal strCsvAtID As String = "") As Integer
        ' Holds the last write result; a negative value ends the loop through UpdateEnd.
        Dim intRtn As Integer '復帰関数
        Dim lngRtn As Integer
        Dim obj As DataSet
        Dim objTmp As clsCsvList
        Dim strIndexKey As String
        Dim strSql As String
        Dim strWhereSql As String
        strWhereSql = ""
        Dim objDtp As New OleDb.OleDbDataAdapter
        Dim strTmpName As String
        strTmpName = ""
        Dim blnExit As Boolean
        Dim lngCnt As Integer
        'エラー時の処理
        On Error GoTo UpdateError

        ' The lookup result is loaded under a separate "_Temp" table name so it is not confused
        ' with the table name Find reads.
        strTmpName = Trim(mstrTABLE_NAME) & "_Temp"
        '作成したコレクションを走査する。
        'テーブルの更新（キーがある場合）
        'テーブルに書き込み（キーがない場合）
        For Each objTmp In mCol
            ' With an ID given, only the item whose CsvAtID text matches is written, and blnExit
            ' stops the loop after it. Skipped items still pass UpdateRoop, so when the match is
            ' third the count returned is 3.
            If Trim(strCsvAtID) <> "" Then
                If VB6.Format(objTmp.CsvAtID, "") <> Trim(strCsvAtID) Then
                    GoTo UpdateRoop 'ブレークする
                Else
                    blnExit = True
                End If
            End If

            If Trim(strCsvAtID) = "" Then
                ' Without an ID, each item is looked up by its own CsvAtID.
                strIndexKey = objTmp.CsvAtID
            Else
                strIndexKey = strCsvAtID
            End If
            'データを取得する
            strSql = Me.fnGetSelectSQL(strIndexKey, "", "", True, strWhereSql)
            If strSql <> "" Then
                obj = fnCreateDynaset(strSql, objDtp, strTmpName)
            Else
                GoTo UpdateError ' update error and return 
            End If

            ' A matching row means the record already exists and is updated in place; no row, or
            ' no lookup table, means it is inserted as new.
            If Not obj.Tables((strTmpName)) Is Nothing Then
                If obj.Tables((strTmpName)).Rows.Count > 0 Then
                    intRtn = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                    If intRtn >= 0 Then

                    Else
                        ' The jump to UpdateEnd then returns intRtn, so a failed update ends with
                        ' -1 from fnUpdateDB.
                        Update = -intRtn
                        GoTo UpdateEnd
                    End If
                Else
                    intRtn = fnInsertDB(objTmp, mstrTABLE_NAME)
                End If
            Else
                intRtn = fnInsertDB(objTmp, mstrTABLE_NAME)
            End If
            ' The same early exit applies when fnInsertDB fails.
            If intRtn < 0 Then GoTo UpdateEnd
UpdateRoop:
            '作成件数
            lngCnt = lngCnt + 1
            If blnExit = True Then
                Exit For
            End If
        Next
        ' Reached when the loop finishes without a failed write.
        Update = lngCnt
        Exit Function
        'Forを抜けるとすぐに関数終了
UpdateEnd:
        ' A failed write returns the negative value from fnUpdateDB or fnInsertDB and logs it.
        Update = intRtn

        'ログへ書き込み
        LogErrA(intRtn, "DB", "clsCsvList:Update Method", False)
        Exit Function
UpdateError:
        ' Runtime errors come back negated.
        Update = -Err.Number
        'ログへ書き込み

        LogErrA(Err.Number, "DB", "clsCsvList:Update Method " & Err.Description, False)

    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：DeleteAllCollection
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '機能　　　　：管理している全部のコレクションを削除する
    '作成日時　　：2009/11/11　
    Public Sub DeleteAllCollection()
        Dim objRtn As Object
        ' The result of fnRemoveMember is ignored, so a failure here is not reported to the
        ' caller.
        objRtn = fnRemoveMember(mCol)
    End Sub

    'Ccsvファイル読み込み処理（CSVチェックプログラムのため読み替え）
    '------------------------------------------------------------------------
    '関数名      :  GetFileInport
    '機能        :  定義ファイルからインポート対象のデータリストを取り込み
    '------------------------------------------------------------------------
    Public Function GetFileInport(ByRef strFileName As String, strDBPath As String, ByRef objRmData As clsZalviNixDB, _
                                  ByRef strCsvCode As String, ByRef strNewTableName As String) As Integer
        Dim strTmp As String
        Dim strWork() As String
        strTmp = ""
        ' intFN stays 0 unless the file was opened, which the error exit relies on before closing
        ' it.
        Dim intFN, intCnt As Short, intMax As Short
        Dim lngRtn As Integer
        Dim VarRtn As Object
        Dim objCsv As clsCsvList
        Dim strCsv() As String
        Dim strSql As String
        Dim objDtp As New OleDb.OleDbDataAdapter
        Dim intCsvCode As Short
        Dim lngCsvAtID As Long
        Dim strWhereSql As String
        strWhereSql = ""
        'エラー時の処理
        On Error GoTo GetFileinputError
        strWork = Nothing
        strCsv = Nothing
        ' Dir returns "" for a missing file. strTmp records the name, and control falls through to
        ' the error label, which logs it and returns -1.
        If Len(Dir(strFileName)) <= 0 Then
            strTmp = strFileName & "無し"
        Else
            ' All lines are read into strWork starting at index 1, growing the array by one
            ' element per line. The file is closed before any record is processed.
            intFN = FreeFile()
            FileOpen(intFN, strFileName, OpenMode.Input)

            intMax = 0 'カウンタリセット
            Do While Not EOF(intFN)
                intMax = intMax + 1
                ReDim Preserve strWork(intMax) '処理件数のみに再定義
                strWork(intMax) = LineInput(intFN)

            Loop
            FileClose(intFN)
            intFN = 0
            intCsvCode = 0
            'フォームページ繰り返し------------------------------------
            For intCnt = 1 To intMax
                ' The line is split on commas, then passed with 18 and the raw text to
                ' CheckSplitData, which receives strCsv ByRef.
                strCsv = Split(strWork(intCnt), ",")
                lngRtn = CheckSplitData(strWork(intCnt), 18, strCsv, ",")
                intCsvCode = intCsvCode + 1
                strCsvCode = Trim(strCsv(0))
                ' A numeric first field marks a data row. The first line without one ends the
                ' import, so a leading header line means nothing is imported and 0 is returned.
                If IsNumeric(strCsvCode) Then

                    ' No（0）,csvコード（1）,csv名称（2）,出力ファイル名（3）,出力フォルダ（4）,ExcelPrintFormatFile（5）,備考（6）
                    'Mdbファイルを追加する

                    strNewTableName = Trim(strCsv(3))
                    ' fnCheckTableFile may replace strNewTableName, which is ByRef and so also
                    ' returned to the caller, and supplies the CsvAtID for this row.
                    lngCsvAtID = fnCheckTableFile(strDBPath, objRmData, strNewTableName)
                    objCsv = New clsCsvList
                    '配列にセット
                    '1件文のレコードを作成する
                    objCsv.Key = CStr(intCsvCode)
                    objCsv.CsvAtID = lngCsvAtID
                    objCsv.CsvCode = strCsv(1)
                    objCsv.CsvTitle = strCsv(2)
                    objCsv.CsvFileName = strCsv(3)
                    objCsv.CsvOutputFolder = strCsv(4)
                    objCsv.ExcelPrintFormatFile = strCsv(5)
                    objCsv.Comments = strCsv(6)
                    'コレクションに追加
                    mCol.Add(objCsv, VB6.Format(objCsv.CsvCode, ""))
                    'DB更新
                    strSql = Me.fnGetSelectSQL("", objCsv.CsvCode, "", True, strWhereSql)
                    If strSql <> "" Then
                        VarRtn = fnCreateDynaset(strSql, objDtp, mstrTABLE_NAME)
                    Else
                        GoTo GetFileinputError ' update error and return 
                    End If
                    ' VarRtn is late-bound, so Tables is resolved at run time on whatever
                    ' fnCreateDynaset returned.
                    If Not VarRtn.Tables((mstrTABLE_NAME)) Is Nothing Then
                        If VarRtn.Tables((mstrTABLE_NAME)).Rows.Count > 0 Then
                            ' Update
                            lngRtn = fnUpdateDB(objCsv, mstrTABLE_NAME, strWhereSql)
                            If lngRtn >= 0 Then
                            Else
                                GetFileInport = -lngRtn
                                GoTo GetFileinputError
                            End If
                        Else
                            'insert
                            lngRtn = fnInsertDB(objCsv, mstrTABLE_NAME)
                        End If
                    Else
                        lngRtn = fnInsertDB(objCsv, mstrTABLE_NAME)
                    End If
                    ' A failed update or insert ends the import with -1.
                    If lngRtn < 0 Then GoTo GetFileinputError
                    objCsv = Nothing
                Else
                    lngRtn = intCsvCode
                    Exit For
                End If

            Next
            ' Returns the CsvAtID of the last imported row. strCsvCode is left holding the first
            ' field of the last line examined.
            GetFileInport = lngCsvAtID

            Exit Function
        End If
GetFileinputError:
        LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & _
        Err.Description & "==" & strTmp, False)
        ' Closes the file only if the error happened while it was open.
        If intFN > 0 Then FileClose(intFN)
        GetFileInport = -1
    End Function
    '------------------------------------------------------------------------
    '関数名      :  GetFileInportCsv
    '機能        :  定義ファイルからインポート対象のデータリストを取り込み
    '------------------------------------------------------------------------
    Public Function GetFileInportCsv(ByRef strFileName As String, strDBPath As String, ByRef objRmData As clsZalviNixDB, _
                                     ByRef strCsvCode As String, ByRef strNewTableName As String) As Integer
        ' intFN stays 0 until the file is opened, which the error exit checks.
        Dim intFN, intCnt As Short, intMax As Short
        Dim strTmp As String
        strTmp = ""
        Dim lngRtn As Integer
        Dim varRtn As Object
        Dim objField As clsCsvList
        Dim objCsv As clsCsvDatas
        Dim objCsv2 As clsCsvDatas
        Dim strCsv() As String
        Dim strWork() As String
        Dim strSql As String
        Dim objDtp As New OleDb.OleDbDataAdapter
        Dim intCsvCode As Short
        Dim lngCsvAtID As Long
        Dim strWhereSql As String
        strWhereSql = ""
        'エラー時の処理
        On Error GoTo GetCsvFileinputError

        strCsv = Nothing
        strWork = Nothing
        If Len(Dir(strFileName)) <= 0 Then
            strTmp = strFileName & "無し"
        Else
            objCsv2 = Nothing
            objCsv = Nothing
            'CSVファイル取り込み
            fnGetCsvFileData(strFileName, objCsv2, objCsv)
            intFN = FreeFile()
            FileOpen(intFN, strFileName, OpenMode.Input)
            intMax = 0 'カウンタリセット
            Do While Not EOF(intFN)
                intMax = intMax + 1

                ' In this method strCsv holds the raw lines and strWork the split fields, the
                ' reverse of GetFileInport.
                ReDim Preserve strCsv(intMax) '処理件数のみに再定義
                strCsv(intMax) = LineInput(intFN)

            Loop
            FileClose(intFN)
            intFN = 0
            intCsvCode = 0
            'フォームページ繰り返し------------------------------------
            For intCnt = 1 To intMax
                strWork = Split(strCsv(intCnt), ",")
                lngRtn = CheckSplitData(strCsv(intCnt), 18, strWork, ",")
                intCsvCode = intCsvCode + 1
                strCsvCode = Trim(strWork(0))
                ' As in GetFileInport, the first line whose first field is not numeric ends the
                ' import.
                If IsNumeric(strCsvCode) Then

                    ' No（0）,csvコード（1）,csv名称（2）,出力ファイル名（3）,出力フォルダ（4）
                    ',ExcelPrintFormatFile（5）,備考（6）
                    'Mdbファイルを追加する

                    strNewTableName = Trim(strWork(3))
                    ' May rename strNewTableName through ByRef and supplies this row's CsvAtID.
                    lngCsvAtID = fnCheckTableFile(strDBPath, objRmData, strNewTableName)
                    objField = New clsCsvList
                    '配列にセット
                    '1件文のレコードを作成する
                    objField.Key = CStr(intCsvCode)
                    objField.CsvCode = strCsvCode
                    objField.CsvAtID = lngCsvAtID
                    objField.CsvCode = strWork(1)
                    objField.CsvTitle = strWork(2)
                    objField.CsvFileName = strWork(3)
                    objField.CsvOutputFolder = strWork(4)
                    objField.ExcelPrintFormatFile = strWork(5)
                    objField.Comments = strWork(6)
                    'コレクションに追加
                    mCol.Add(objField, VB6.Format(objField.CsvCode, ""))
                    'DB更新
                    strSql = Me.fnGetSelectSQL("", objField.CsvCode, "", True, strWhereSql)
                    If strSql <> "" Then
                        varRtn = fnCreateDynaset(strSql, objDtp, mstrTABLE_NAME)
                    Else
                        GoTo GetCsvFileinputError ' update error and return 
                    End If
                    If Not varRtn.Tables((mstrTABLE_NAME)) Is Nothing Then
                        If varRtn.Tables((mstrTABLE_NAME)).Rows.Count > 0 Then
                            ' Update
                            lngRtn = fnUpdateDB(objField, mstrTABLE_NAME, strWhereSql)
                            If lngRtn >= 0 Then
                            Else
                                GetFileInportCsv = -lngRtn
                                GoTo GetCsvFileinputError
                            End If
                        Else
                            'insert
                            lngRtn = fnInsertDB(objField, mstrTABLE_NAME)
                        End If
                    Else
                        lngRtn = fnInsertDB(objField, mstrTABLE_NAME)
                    End If
                    ' A failed write ends the import with -1.
                    If lngRtn < 0 Then GoTo GetCsvFileinputError
                    objField = Nothing
                Else
                    lngRtn = intCsvCode
                    Exit For

                End If

            Next
            ' Returns the CsvAtID of the last imported row, or 0 when the first line was not a
            ' data row.
            GetFileInportCsv = lngCsvAtID
            Exit Function
        End If
GetCsvFileinputError:
        LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & _
        Err.Description & "==" & strTmp, False)
        If intFN > 0 Then FileClose(intFN)
        ' Every failure path, including a missing file, returns -1.
        GetFileInportCsv = -1

    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnCheckTableFile
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strDBPath　Input　String　Non-NULL　
    '　　　　　　　objRmData　Input　clsZalviNixDB　Non-NULL　
    '　　　　　　　strNewTable　Input/Output　String　Non-NULL　
    '機能　　　　：パラメータにより該当データを取得する
    '戻り値　　　：Long　CsvAtID
    Private Function fnCheckTableFile(strDBPath As String, ByRef objRmData As clsZalviNixDB, ByRef strNewTable As String) As Long
        Dim objITs As clsInfoTable
        Dim blnTable As Boolean
        Dim intMax As Integer
        Dim lngRtn As Long
        Dim lngMaxID As Long
        Dim strFile As String
        Dim strKeyWord() As String
        strKeyWord = Nothing
        ' The table is looked for as an .mdb file named after it inside strDBPath.
        strFile = strDBPath & "\" & strNewTable & ".mdb"
        If Not System.IO.File.Exists(strFile) Then
            blnTable = True
        Else
            blnTable = False
        End If
        ' Only when that file is missing is a new table name chosen: GetMaxCsvID plus one, so a
        ' current maximum of 7 gives "tbl_CsvData_8". The scan of InfoTables does not affect the
        ' name, because intMax is overwritten.
        If blnTable = True Then
            intMax = 0
            For Each objITs In objRmData.InfoTables
                lngRtn = CheckSplitData(objITs.TableName, 3, strKeyWord, "_")
                If intMax < Val(strKeyWord(2)) Then
                    intMax = Val(strKeyWord(2))
                End If
            Next
            lngMaxID = GetMaxCsvID()
            intMax = lngMaxID + 1
            strNewTable = "tbl_CsvData_" & intMax
        End If
        ' The returned ID is GetMaxCsvID, plus one when lngRtn is 0. That happens whenever the
        ' file exists and no scan ran, so a maximum of 7 returns 8. After a scan, it depends on
        ' the last CheckSplitData result.
        lngMaxID = GetMaxCsvID()
        '更新なので登録用に作成する場合しかしない
        If lngRtn = 0 Then
            lngMaxID = lngMaxID + 1
        End If
        fnCheckTableFile = lngMaxID
    End Function
    '------------------------------------------------------------------------
    'クラス名　：clsCsvLists
    'プロシージャ名：GetMaxCsvID
    '機能　　　　：AtIDの最大値を取得する 
    '戻り値　　　：Long　正常＝CsvAtIDの最大値　異常＝エラー番号
    '作成日時　　：12/31/2009　
    '------------------------------------------------------------------------
    Public Function GetMaxCsvID() As Long
        Dim lngRtn As Integer 'DB関数復帰コード
        Dim intRtn As Integer 'プロシージャ関数復帰コード
        Dim vntRtn As Object ' DB関数復帰コード
        Dim obj As New DataSet
        Dim objDtp As New OleDb.OleDbDataAdapter
        Dim strSql As String
        Dim objR As DataRow
        Dim lngMaxID As Long
        Dim strTable As String
        strTable = ""
        'エラー時の処理
        On Error GoTo GetMaxCsvIDError

        'SQL生成
        strSql = "SELECT MAX(CsvAtID) As MaxID FROM tbl_CsvList"
        If strSql <> "" Then
            obj = fnCreateDynaset(strSql, objDtp, "tbl_CsvList_Tmp")
        Else
            lngRtn = glngERR_MAKE_SQL 'create dynaset error
            GoTo ConstructExit
        End If
        strTable = Trim("tbl_CsvList_Tmp")
        ' On an empty table MaxID is DBNull; "" & DBNull gives "", and Val turns that into 0.
        For Each objR In obj.Tables((strTable)).Rows
            lngMaxID = Val(("" & objR("MaxID")))
        Next
        obj = Nothing
        GetMaxCsvID = lngMaxID

        'for eachを抜けるとすぐに関数終了
        Exit Function
ConstructExit:
        ' Errors come back negated, so a negative result cannot be mistaken for an ID.
        GetMaxCsvID = -lngRtn
        'ログへ書き込み
        LogErrA(-lngRtn, "DB", "clsCsvLists:GetMaxCsvID Method", False)
        Exit Function
GetMaxCsvIDError:
        LogErrA(Err.Number, "DB", "clsCsvLists:GetMaxCsvID Method" & Err.Description, False)

        GetMaxCsvID = -Err.Number
    End Function
    'クラス名　：clsCsvLists
    'プロシージャ名：fnFindDataCount
    'パラメータ　：Argument1 I/Oパラメータ 値（省略可） データ型
    '　　　　　　　strTableName　Input　String　値（省略可）　
    '機能　　　　：テーブルのレコード数を取得する
    '戻り値　　　：Long　戻り値の説明　正常＝Rec数　異常＝0　
    '作成日時　　：2009/11/11　
    Private Function fnFindDataCount(Optional ByVal strTableName As String = "") As Long
        Dim lngRtn As Integer 'DB関数復帰コード
        Dim intRtn As Integer 'プロシージャ関数復帰コード
        Dim vntRtn As Object ' DB関数復帰コード
        Dim obj As New DataSet
        Dim StartDate As Date = gstrZERO_DATE
        Dim objDtp As New OleDb.OleDbDataAdapter

        Dim objR As DataRow
        Dim lngCount As Long
        Dim strSql As String
        lngCount = 0

        ' A blank name returns 0 without touching the database.
        If Trim(strTableName) = "" Then
            fnFindDataCount = lngCount
            Exit Function
        End If
        Try
            'テーブルが無ければ0件
            If Not (fnSearchTable(strTableName)) Then
                fnFindDataCount = 0
                Exit Function
            End If

            'SQL生成
            strSql = "SELECT COUNT(*) AS CNT FROM " & strTableName

            If strSql <> "" Then
                ' COUNT(*) yields one row, read back from the DataSet table named "qry_Count".
                obj = fnCreateDynaset(strSql, objDtp, "qry_Count")
            Else
                intRtn = glngERR_MAKE_SQL 'create dynaset error
            End If
            If Not (obj Is Nothing) Then
                If obj.Tables(("qry_Count")).Rows.Count > 0 Then
                    For Each objR In obj.Tables(("qry_Count")).Rows
                        lngCount = Val(("" & objR("CNT")))
                    Next
                End If
            End If

        Catch ex As Exception
            LogErrA(-1, "DB", "clsSysLogs:FindMaxDay Method" & ex.GetHashCode & "//" & ex.Message, False)
            fnFindDataCount = 0
        End Try

        ' Reached after success or a caught exception; lngCount stays 0 unless the count row was
        ' read.
        fnFindDataCount = lngCount

    End Function
End Class
