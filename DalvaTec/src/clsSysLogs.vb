' Keeps an in-memory, enumerable collection of clsSysLog records mirrored from the tbl_SysLog
' table and moves data between the two. Find builds a SELECT from optional search fields, loads
' the rows into a DataSet, empties mCol and refills it keyed by the text of each AtID. Update
' walks mCol and, for each member, selects its AtID to choose between a parameterised UPDATE and
' an INSERT. AddLog inserts a fresh entry without touching mCol, and DeleteTermDate deletes rows
' older than a cutoff and then drops the matching members. Reads go through fnCreateDynaset, while
' every write goes through fnSetDBPara, which opens and closes the global connection around one
' command; failures are logged through LogErrA and reported as negative numbers or a zero date
' rather than thrown.
Option Strict Off
Option Explicit On


Imports Microsoft.VisualBasic.Compatibility


''' <summary>
''' For Each over an instance yields the clsSysLog members of mCol in insertion order. Members
''' loaded by Find are keyed by their AtID text, so a given AtID can be held only once, because the
''' VB Collection raises an error on a duplicate key.
''' </summary>
Public Class clsSysLogs
    Implements System.Collections.IEnumerable
    '----------------------------
    ''--クラス名        :clsSysLogs
    ''--機能           :システムログのコレクション
    '''----
    ''メンバー定数宣言
    ''----------------------------
    Private Const mstrTABLE_NAME As String = " tbl_SysLog "

    '----------------------------
    ''--変数名      :FirstDate
    ''--機能説明    :一番古い時間
    '''----
    ''メンバー変数宣言
    ''----------------------------
    Public FirstDate As Date
    ''----------------------------
    ''--変数名      :LastDate
    ''--機能説明    :一番新しい時間
    '''----
    Public LastDate As Date

    ''' <summary>
    ''' Created in the constructor, emptied by fnRemoveMember in Find and DeleteAllCollection,
    ''' pruned by DeleteTermDate and written back member by member by Update; every other member
    ''' assumes it is not Nothing.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Shared adapter handed to fnCreateDynaset by Find, FindMaxDay and CheckLastLogDate; Update
    ''' builds its own local adapter for its per-member checks.
    ''' </summary>
    Private mobjDbAdp As New OleDb.OleDbDataAdapter

    '----------------------------
    ''--機能説明    :コレクションに追加・登録の関数
    ''--引数        :sKey 登録するデータのキー
    '''----
    Public Function Add(ByRef sKey As Object) As clsSysLog
        ' The member is created empty apart from its key; the caller fills the other fields on the
        ' returned reference, which is the same object that sits in mCol.
        Dim objNewMember As New clsSysLog

        objNewMember.Key = CStr(sKey)

        ' When sKey converts to an empty string the member is added without a collection key, so
        ' it can then be reached only by position or enumeration, not by Item(key) or Remove(key).
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, CStr(sKey))
        End If

        Add = objNewMember
        ' Clearing the local drops only this reference; the object stays alive in mCol and in the
        ' return value.
        objNewMember = Nothing

    End Function

    '----------------------------
    ''--機能説明    :コレクションを取り出す関数
    ''--引数        :vntIndexKey 取り出すデータのキー
    '''----
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsSysLog
        Get
            ' A string argument is looked up as a key and a numeric one as a 1-based position in
            ' the VB Collection; an unknown key or an index out of range raises an error instead
            ' of returning Nothing.
            Item = CType(mCol.Item(vntIndexKey), clsSysLog)
        End Get
    End Property

    '----------------------------
    ''--機能説明    :コレクションの数
    '''----
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count

        End Get
    End Property

    '----------------------------
    ''--機能説明    :コレクションの要素を返す関数
    '''----
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Returns the Collection's own enumerator, which is what the For Each loops in Update and
        ' DeleteTermDate walk.
        GetEnumerator = mCol.GetEnumerator

    End Function

    '----------------------------
    ''--機能説明    :コレクションから削除する関数
    ''--引数        :vntIndexKey  削除するデータのキー
    '''----
    Public Sub Remove(ByRef vntIndexKey As Object)
        ' Accepts a key string or a 1-based index; there is no handler here, so an unknown key
        ' raises its error in the caller.
        mCol.Remove(vntIndexKey)

    End Sub

    '----------------------------
    ''--機能説明    :コレクションの初期化
    '''----
    Private Sub Class_Initialize_Renamed()
        ' Must run before any other member touches mCol, which is why the constructor calls it
        ' first.
        mCol = New Collection

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()

    End Sub

    '----------------------------
    ''--機能説明    :コレクションを破棄
    '''----
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing

    End Sub
    Protected Overrides Sub Finalize()
        ' Runs only when the garbage collector finalises the object; it releases the reference to
        ' mCol and does nothing with the database connection.
        Class_Terminate_Renamed()
        MyBase.Finalize()

    End Sub

    '----------------------------
    '''--機能説明    :管理イベント検索関数
    '''--引数        :戻り値  検索件数
    '''                       strAtID:イベントID
    '''                       strUserID:UserID
    '''                       strEventType:イベントタイプ
    '''                       strChecked:確認
    '''                       strEventDate:イベント時間
    '''----
    Public Function Find( _
        Optional ByVal strAtID As String = "", _
        Optional ByVal strUserID As String = "", _
        Optional ByVal strEventType As String = "", _
        Optional ByVal strChecked As String = "", _
        Optional ByVal strEventDate As String = "", _
        Optional ByVal strEventYear As String = "", _
        Optional ByVal strEventMonth As String = "", _
        Optional ByVal strEventDay As String = "", _
        Optional ByVal strSEventDay As String = "", _
        Optional ByVal strEEventDay As String = "", _
        Optional ByVal strType As String = "" _
    ) As Integer
        '----------------------------
        '''--機能説明    ローカル変数定義
        '''----
        Dim dtsTmp As New DataSet           'テンポラリDataSet
        ' Find works in three stages: build the SELECT from the criteria, load the matching rows
        ' into a DataSet, then empty mCol and refill it. With every criterion blank the query
        ' covers the whole table ordered by EventTime. strMessage is passed as the ByRef
        ' strWhereSql of fnGetSelectSQL, so after that call it holds the WHERE clause text.
        Dim strSql As String        'Sql ステートメント
        Dim strMessage As String = ""   'エラーメッセージ
        Dim lngEventNo As Integer
        Dim lngResult As Integer

        'エラーの場合エラー処理へ
        On Error GoTo Err_Renamed

        '----------------------------
        '''--機能説明    Select文準備
        '''----
        strSql = fnGetSelectSQL(strAtID, strEventType, strChecked, strEventDate, strEventYear, strEventMonth, strEventDay, strSEventDay, strEEventDay, strType, False, strMessage)
        '---SQL作成エラーの場合
        If strSql <> "" Then

            '---	CreateDyanaset
            dtsTmp = fnCreateDynaset(strSql, mobjDbAdp, mstrTABLE_NAME)

        Else
            '---	エラー用に戻されたエラーコードもセット
            lngEventNo = glngERR_MAKE_SQL
            ' On an empty SQL string mCol is left as it was and the method returns the negated
            ' code through ExitProc.
            GoTo ExitProc

        End If

        '----------------------------
        '''--機能説明    コレクションからメンバーを削除
        '''----
        lngResult = fnRemoveMember(mCol)
        ' Old members are removed only after the query step, so a failed SQL build keeps the
        ' previous results; if the removal itself fails, the new DataSet is never loaded.
        If lngResult <> 0 Then
            lngEventNo = glngERR_DELT_COL
            GoTo ExitProc
        End If

        '----------------------------
        '''--機能説明    DataSetを作る
        '''----
        lngResult = fnAddDBData(dtsTmp)
        ' fnAddDBData returns the row count or a negated error number, and both branches pass it
        ' on unchanged, so callers must test the sign. Example: 25 rows give 25; a duplicate AtID
        ' key stops the load, returns a negative value and leaves the members added before it in
        ' mCol.
        If lngResult < 0 Then  ' < 0 の場合
            '---	DataSet作成エラーの場合
            Find = lngResult
            Exit Function
        Else
            '----------------------------
            '''--機能説明    件数を返す
            Find = lngResult
            Exit Function
        End If

' Shared exit for stage failures: lngEventNo holds a positive code, so the result is negative and
' the same negated code is logged.
ExitProc:
        '----------------------------
        '''--機能説明    Function からの「抜け」
        Find = -lngEventNo
        ''---- Log に記録
        Call LogErrA(-lngEventNo, "DB", "clsSysLogs:Find Method", False)

        Exit Function

Err_Renamed:
        ' Any runtime error in Find lands here; Err.Number is negated so the result stays below
        ' zero like the other failure paths. Example: error 5 returns -5.
        LogErrA(Err.Number, "DB", "clsSysLogs:Find Method" & Err.Description, False)
        Find = Err.Number * -1
    End Function

    ''' <summary>
    ''' Returns the newest EventTime in the table, or the date from gstrZERO_DATE when no value can
    ''' be read or an exception is caught.
    ''' </summary>
    Public Function FindMaxDay( _
        Optional ByVal strUserID As String = "", _
        Optional ByVal strNodeID As String = "" _
    ) As Date
        Dim dtsTmp As New DataSet           'テンポラリDataSet
        Dim strSql As String        'Sql ステートメント
        Dim lngEventNo As Integer
        Dim dtmLastDay As Date
        Dim drgTmp As DataRow               'DataRow
        Dim dtcTmp As DataColumn            'DataColumn
        ' Set before the Try so that every failure path, including the Catch block, still returns
        ' a usable Date.
        dtmLastDay = CDate(gstrZERO_DATE)

        Try

            '----------------------------
            '''--機能説明    Select文準備
            strSql = fnGetSelectMaxDaySQL()
            '---SQL作成エラーの場合
            If strSql <> "" Then

                '---	CreateDyanaset
                dtsTmp = fnCreateDynaset(strSql, mobjDbAdp, "tmp_MaxDay")

            Else
                '---	エラー用に戻されたエラーコードもセット
                lngEventNo = glngERR_MAKE_SQL

            End If

            '----------------------------
            '''--機能説明    データセットが空でない場合
            If dtsTmp.Tables("tmp_MaxDay").Rows.Count > 0 Then

                ' MAX without GROUP BY yields exactly one row with one column, MAXDAY; the nested
                ' loops overwrite dtmLastDay for each cell, so the last cell read is the value
                ' returned.
                For Each drgTmp In dtsTmp.Tables("tmp_MaxDay").Rows
                    For Each dtcTmp In dtsTmp.Tables("tmp_MaxDay").Columns
                        'エラーの場合のため１行づつＳｅｔする
                        If Not drgTmp.IsNull(dtcTmp) Then
                            dtmLastDay = CType(drgTmp.Item(dtcTmp), System.DateTime)
                        Else
                            ' An empty table still gives that single row, with a NULL MAXDAY, and
                            ' this branch maps it back to the zero date.
                            dtmLastDay = CType((Format(gstrZERO_DATE, "yyyy/MM/dd HH:mm:ss")), System.DateTime)
                        End If
                    Next
                Next

            End If


        Catch exError As Exception
            '----------------------------
            '''--機能説明    エラー処理
            LogErrA(-1, "DB", "clsSysLogs:FindMaxDay Method" & exError.GetHashCode & "//" & exError.Message, False)


        End Try

        '----------------------------
        '''--機能説明    Function からの「抜け」
        FindMaxDay = dtmLastDay


    End Function

    '----------------------------
    '''--機能説明    管理イベントデータセット取得してコレクションに
    '''                    格納する関数 Add メソッドを作ってない
    '''--引数        :objDst:データセットオブジェクト
    '''--戻り値      :データの数,失敗の場合 負数エラー番号
    '''----
    Private Function fnAddDBData(ByRef objDst As Object) As Integer
        '----------------------------
        '''--機能説明    変数定義
        Dim strTableName As String
        'Key
        Dim intCnt As Integer
        ' objDst is late bound under Option Strict Off, so Tables and Rows are resolved at run
        ' time; an object without that table raises an error that goes to Err_Renamed.
        Dim vntTypeKey As Object        'Key 文字列
        Dim typObj As clsSysLog		'イベントアイテムオブジェクト
        ' The table name is read trimmed because mstrTABLE_NAME carries surrounding spaces meant
        ' for SQL concatenation.
        Dim drgTmp As DataRow		    'DataRow
        ' Used only to choose the TypeName label for the member's event type.
        Dim enmType As enmSysLogType        'イベントタイプ

        '----------------------------
        '''--機能説明    テーブル名
        strTableName = Trim(mstrTABLE_NAME)

        '----------------------------
        '''--機能説明    エラーの場合、エラー処理へ
        '''----
        On Error GoTo Err_Renamed

        '----------------------------
        '''--機能説明    データ行ごとの処理
        '''----
        For Each drgTmp In objDst.Tables(strTableName).Rows
            ' A new object per row is needed because mCol keeps a reference to every member added.
            typObj = New clsSysLog
            ' Counted as each row starts, so the total is meaningful only when the loop completes;
            ' on error the count is discarded in favour of the negated error number.
            intCnt += 1
            '----------------------------
            '''--機能説明    データセットからデータを抜き出し
            typObj.AtID = drgTmp.Item("AtID")

            ' Round-trips through a yyyy/MM/dd HH:mm:ss string, which drops fractional seconds.
            ' Example: a time of 12:00:05.750 is stored as 12:00:05.
            typObj.eventtime = CDate(Format(drgTmp.Item("EventTime"), "yyyy/MM/dd HH:mm:ss"))

            ' Val on the string form tolerates NULL and non-numeric values: a NULL concatenated
            ' with an empty string gives an empty string and Val of that is 0, while Val("12abc")
            ' is 12.
            typObj.eventtype = CLng(Val("" & drgTmp.Item("eventtype")))

            typObj.savetime = CDate(Format(drgTmp.Item("SaveTime"), "yyyy/MM/dd HH:mm:ss"))
            typObj.checked = CLng(Val("" & drgTmp.Item("checked")))

            ' Reserved and Comments get the same NULL-to-empty treatment and are trimmed, so the
            ' trailing space that fnSetDBPara appends to Reserved on every write is removed again
            ' on reload.
            typObj.Reserved = Trim("" & drgTmp.Item("Reserved"))

            typObj.Comments = Trim("" & drgTmp.Item("Comments"))

            ' The stored value is narrowed to Integer for the enum test; a value beyond Integer
            ' range raises an overflow handled at Err_Renamed, and a value matching none of the
            ' listed members falls to Case Else.
            enmType = CInt(typObj.eventtype)
            Select Case enmType  'イベントタイプ
                Case enmSysLogType.enmExportAuth  'イベントタイプ=システム認証の場合
                    typObj.TypeName = "認証"

                Case enmSysLogType.enmInportShop   'イベントタイプ=Shop更新の場合
                    typObj.TypeName = "Shop"

                Case enmSysLogType.enmInportUser      'イベントタイプ=認証の場合
                    typObj.TypeName = "ユーザ"

                Case enmSysLogType.enmNodeSync  'イベントタイプ=インポート同期ファイルの場合
                    typObj.TypeName = "同期"

                Case enmSysLogType.enmNormal  'イベントタイプ=情報の場合
                    typObj.TypeName = "正常"

                Case enmSysLogType.enmSystem  'イベントタイプ=システムの場合
                    typObj.TypeName = "システム"

                Case enmSysLogType.enmSystemAcrm  'イベントタイプ=システムACRMの場合
                    typObj.TypeName = "A/C"

                Case enmSysLogType.enmSystemDB  'イベントタイプ=システムDBの場合
                    typObj.TypeName = "DB"

                Case enmSysLogType.enmSystemFrm  'イベントタイプ=システムフォームの場合
                    typObj.TypeName = "Form"

                Case enmSysLogType.enmWatchDoc        'イベントタイプ=WatchDocの場合
                    typObj.TypeName = "WatchDoc"

                Case Else         'イベントタイプ=その他の場合
                    typObj.TypeName = "その他"

            End Select

            '----------------------------
            '''--機能説明    コレクション作成
            typObj.Key = VB6.Format(typObj.AtID)
            ' Keyed by AtID text, so Item("42") finds the row whose AtID is 42; the two Nothing
            ' arguments append at the end. A second row with the same AtID raises a duplicate-key
            ' error that ends the load.
            mCol.Add(typObj, VB6.Format(typObj.AtID), Nothing, Nothing)

            '----------------------------
            '''--機能説明    オブジェクトの解放
            typObj = Nothing

        Next

        ' Reached only when every row of the DataSet was added, so a non-negative result equals
        ' the number of members just loaded.
        fnAddDBData = intCnt
        Exit Function

Err_Renamed:
        LogErrA(Err.Number, "DB", "clsSysLogs:fnAddDBData Method" & Err.Description, False)
        ' Members added before the failing row remain in mCol.
        fnAddDBData = Err.Number * -1
    End Function
    '----------------------------
    ''--機能説明    管理イベントDelete文の準備
    '''--引数        :lngAtID        :AtID
    '''--戻り値      :DeleteSql文
    '''----
    Private Function fnGetDeleteSQL(ByVal lngAtID As Integer) As String
        '----------------------------
        '''--機能説明    エラーの場合エラー処理へ
        On Error GoTo Err_Renamed

        Dim strDeleteSql As String
        '----------------------------
        '''--機能説明    Delete文を準備
        strDeleteSql = "DELETE FROM  tbl_SysLog " & " WHERE"
        ' The id is formatted as a bare number, so no quoting is needed. Example: 42 gives DELETE
        ' FROM  tbl_SysLog  WHERE AtID = 42.
        strDeleteSql = strDeleteSql & " AtID = " & VB6.Format(lngAtID)
        fnGetDeleteSQL = strDeleteSql
        Exit Function

Err_Renamed:
        '----------------------------
        '''--機能説明    Log に記録
        LogErrA(Err.Number, "DB", "clsSysLogs:fnGetDeleteSQL Method" & Err.Description, False)
        ' Callers treat an empty string as a failed build.
        fnGetDeleteSQL = ""
    End Function
    '----------------------------
    ''--機能説明    管理イベントSelect文の準備
    '''--引数        :スクリーン上の文字列
    '''--戻り値      :Sql文
    '''----
    Private Function fnGetSelectSQL( _
        Optional ByVal strAtID As String = "", _
        Optional ByVal strEventType As String = "", _
        Optional ByVal strCheck As String = "", _
        Optional ByVal strEventDate As String = "", _
        Optional ByVal strEventYear As String = "", _
        Optional ByVal strEventMonth As String = "", _
        Optional ByVal strEventDay As String = "", _
        Optional ByVal strSEventDay As String = "", _
        Optional ByVal strEEventDay As String = "", _
        Optional ByVal strType As String = "", _
        Optional ByVal blnUpDate As Boolean = False, _
        Optional ByRef strWhereSql As String = "" _
    ) As String
        ' Two modes: search mode (blnUpDate False) ANDs together every non-blank criterion, while
        ' update mode (True) targets one row by AtID. A clause is prefixed with " AND " only when
        ' strWhere already holds text, so the order is fixed: AtID, EventType, Checked, eventtype,
        ' then the date filters.
        Dim strSelectSql As String
        Dim strOperator As String
        Dim strWhere As String = ""
        Dim strTmp As String
        'エラーの場合エラー処理へ
        On Error GoTo Err_Renamed
        '----------------------------
        '''--機能説明    Select文を準備
        'Select 文
        strSelectSql = "SELECT * FROM " & " tbl_SysLog " & " "
        '----------------------------
        '''--機能説明    検索・更新の判断
        If blnUpDate Then
            strOperator = " = "
            strTmp = ""

        Else
            strOperator = " like "
            strTmp = "%"
        End If

        '----------------------------
        '''--機能説明    Where文を準備
        '-- AtIDの入力がある場合
        If Val(strAtID) >= 0 And blnUpDate = True Then
            ' Only update mode filters by AtID. Val turns a non-numeric or blank text into 0, so
            ' Update's "0" for a new member gives AtID =0; when no row matches, Update inserts.
            strWhere = " AtID =" & CStr(Val(strAtID)) & " "

        End If

        '-- イベントタイプの入力がある場合
        If Trim(strEventType) <> "" Then
            strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
            ' Numeric criteria pass through Val and CStr, so only a number reaches the SQL text.
            ' Example: "3x" becomes EventType = 3.
            strWhere = strWhere & " EventType = " & CStr(Val(strEventType))

        End If

        '-- 確認の入力がある場合
        If Trim(strCheck) <> "" Then
            strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " Checked = " & CStr(Val(strCheck))

        End If

        '-- タイプの入力がある場合
        If Trim(strType) <> "" Then
            strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
            ' When both strEventType and strType are given, two equality tests on the event type
            ' column are ANDed together.
            strWhere = strWhere & " eventtype = " & CStr(Val(strType))

        End If

        '-- イベント時間の入力がある場合
        If blnUpDate = True Then
            If Trim(strEventDate) <> "" Then
                strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
                ' Single quotes inside the text are doubled so the literal stays closed. Example:
                ' O'x is written as 'O''x'.
                strWhere = strWhere & " EventTime = '" & Replace(strEventDate, "'", "''") & "'"

            End If
        Else
            '-- イベント内部用時間準備
            Dim strDateSQL As String
            ' Search mode builds YEAR, MONTH and DAY tests from separate year, month and day
            ' fields; an empty result adds no clause.
            strDateSQL = fnFindDateSQL(strEventYear, strEventMonth, strEventDay)
            '-- イベント内部用時間の入力がある場合
            If Trim(strDateSQL) <> "" Then
                strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
                strWhere = strWhere & strDateSQL

            End If

        End If
        '-- 範囲時間の入力がある場合

        If IsDate(strSEventDay) And IsDate(strEEventDay) Then
            ' With both ends valid dates, the range is inclusive and compares day strings in
            ' yyyy/MM/dd form against CDATE(EventTime).
            strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " CDATE(EventTime) >= '" & _
                                VB6.Format(DateValue(strSEventDay), "yyyy/MM/dd") & _
                                "' AND CDATE(EventTime) <= '" & _
                                VB6.Format(DateValue(strEEventDay), "yyyy/MM/dd") & "'"

        ElseIf (IsDate(strSEventDay) And IsDate(strEEventDay) = False) Then
            strWhere = IIf(Trim((strWhere)) <> "", strWhere & " AND ", strWhere)
            ' With only a valid start day, the filter covers that one day: from the day up to, but
            ' not including, the next day. A valid end with an invalid start adds no range filter.
            strWhere = strWhere & " CDATE(EventTime) >= '" & VB6.Format(DateValue(strSEventDay), "yyyy/MM/dd") & _
                                "' AND CDATE(EventTime) < '" & VB6.Format(DateValue(strSEventDay).AddDays(1), "yyyy/MM/dd") & "' "
        End If
        '-- Where Sql文を保存
        strWhereSql = IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
        ' strWhereSql is ByRef, so the caller also receives the WHERE clause alone; Update reuses
        ' it to aim its UPDATE at the row just checked. Results are always ordered by EventTime.
        strSelectSql = strSelectSql & strWhereSql & " ORDER BY EventTime "
        fnGetSelectSQL = strSelectSql
        Exit Function

Err_Renamed:
        '----------------------------
        '''--機能説明    Log に記録
        LogErrA(Err.Number, "DB", "clsSysLogs:fnGetSelectSQL Method" & Err.Description, False)
        ' An empty string is the failure signal; every caller tests strSql <> "".
        fnGetSelectSQL = ""
    End Function

    '----------------------------
    ''--機能説明    最新イベント時間Select文の準備
    '''--戻り値      :Sql文
    '''----
    Private Function fnGetSelectMaxDaySQL() As String
        Dim strSelectSql As String
        Dim strOperator As String
        Dim strWhere As String = ""
        Dim strTmp As String
        'エラーの場合エラー処理へ
        On Error GoTo Err_Renamed
        '----------------------------
        '''--機能説明    Select文を準備
        'Select 文
        strSelectSql = "SELECT MAX(EventTime) AS MAXDAY FROM " & " tbl_SysLog " & " "
        '----------------------------
        '''--機能説明    検索・更新の判断
        strOperator = " = "
        strTmp = ""

        '-- Where Sql文を保存
        strSelectSql = strSelectSql & IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
        ' strWhere is never filled here, so the result is always SELECT MAX(EventTime) AS MAXDAY
        ' over the whole table with no WHERE clause.
        fnGetSelectMaxDaySQL = strSelectSql
        Exit Function

Err_Renamed:
        '----------------------------
        '''--機能説明    Log に記録
        LogErrA(Err.Number, "DB", "clsSysLogs:fnGetSelectMaxDaySQL Method" & Err.Description, False)
        fnGetSelectMaxDaySQL = ""
    End Function
    '----------------------------
    ''--機能説明    管理イベントUpdate文の実行
    ''              戻り値:更新件数,失敗の場合:-1
    '''--引数        :objTmp:送信対象データオブジェクト
    '''              :strTableName:テーブル名
    '''              :strWhereSql:Where条件文
    '''--戻り値      :更新件数
    '''----
    Private Function fnUpdateDB(ByRef objTmp As clsSysLog, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim Result As Long
        Dim strSql As String = ""
        Dim strMidSql As String = ""
        Dim strLastSql As String = ""
        Try
            '----------------------------
            '''--機能説明    Update文を準備 Start
            strSql = " UPDATE " & strTableName & " "
            ' OleDb binds parameters by position, not by name, so these placeholders must stay in
            ' the order fnSetDBPara adds them: eventtime, eventtype, savetime, checked, Reserved,
            ' Comments. AtID is not in the SET list, so the key column is never changed.
            strMidSql = "SET eventtime = @eventtime, " & _
                        " eventtype = @eventtype, " & _
                        " savetime = @savetime, " & _
                        " checked = @checked, " & _
                        " Reserved = @Reserved, " & _
                        " Comments = @Comments "
            ' strWhereSql already starts with WHERE. Example: UPDATE  tbl_SysLog  SET eventtime =
            ' @eventtime, … Comments = @Comments  WHERE  AtID =42.
            strSql = strSql & strMidSql & strWhereSql
            '----------------------------
            '''--機能説明    Update文を実行
            Result = fnSetDBPara(objTmp, strSql)
            '----------------------------
            '''--機能説明    Update最後件数を返す
            fnUpdateDB = Result
        Catch exError As Exception
            '----------------------------
            '''--機能説明    エラー処理
            LogErrA(-1, "DB", "clsSysLogs:fnUpdate Method" & exError.GetHashCode & "//" & exError.Message, False)
            ' This -1 covers exceptions while building the statement; fnSetDBPara logs its own
            ' execution errors and returns its own -1.
            fnUpdateDB = -1
        End Try

    End Function

    Private Function fnInsertDB(ByRef objTmp As clsSysLog, ByVal strTableName As String) As Long
        Dim Result As Long
        Dim strSql As String = ""
        Dim strMidSql As String = ""
        Dim strLastSql As String = ""
        Try
            '----------------------------
            '''--機能説明    Insert文を準備 Start
            strSql = " INSERT INTO " & strTableName & " "
            ' AtID is left out of the column list, so the new row's AtID is not taken from objTmp;
            ' the in-memory member keeps its previous AtID until a later Find reloads it.
            strMidSql = " (eventtime, eventtype, savetime, checked, Reserved, Comments)"
            ' Placeholder order must match the order in which fnSetDBPara adds parameters, because
            ' OleDb binds by position.
            strLastSql = " VALUES( @eventtime, @eventtype, @savetime, @checked, @Reserved, @Comments)"
            strSql = strSql & strMidSql & strLastSql
            '----------------------------
            '''--機能説明    Insert文を実行
            Result = fnSetDBPara(objTmp, strSql)
            '----------------------------
            '''--機能説明    Insert件数を返す
            fnInsertDB = Result
        Catch exError As Exception
            '----------------------------
            '''--機能説明    エラー処理
            LogErrA(-1, "DB", "clsSysLogs:fnUpdate Method" & exError.GetHashCode & "//" & exError.Message, False)
            fnInsertDB = -1
        End Try

    End Function

    '----------------------------
    '''--機能説明    更新処理関数
    '''--引数        :objTmp:送信対象データオブジェクト
    '''                　strSql：Sql命令
    '''--戻り値      :更新件数,失敗の場合:-1
    '''----
    Private Function fnSetDBPara(ByVal objTmp As clsSysLog, ByRef strSql As String) As Long
        Dim intRecordsAffected As Integer
        '----------------------------
        '''--機能説明    DBの「オープン」
        '''----
        If gobjDBConnetction Is Nothing Then
            ' A missing connection is created through OpenDB first; its return code stays in
            ' lngReturn, so a failed open shows up at Open or ExecuteNonQuery below.
            Dim lngReturn As Long
            lngReturn = OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        Try
            ' Open is attempted on every call; on a connection that is already open it throws, and
            ' that error is logged and passed over so the command still runs.
            gobjDBConnetction.Open()
        Catch exError As Exception
            LogErrA(-1, "DB", "clsSysLogs:fnSetDBPara Method OpenDB" & exError.GetHashCode & "//" & exError.Message, True)

        End Try

        Try
            Dim cmd As New OleDb.OleDbCommand(strSql, gobjDBConnetction)
            Dim parameter As OleDb.OleDbParameter

            ' The two dates are bound with an explicit OleDbType.Date; the other parameters use
            ' AddWithValue, which infers the type from the .NET value.
            parameter = New OleDb.OleDbParameter("@eventtime", OleDb.OleDbType.Date)
            parameter.Value = objTmp.eventtime
            cmd.Parameters.Add(parameter)

            cmd.Parameters.AddWithValue("@eventtype", objTmp.eventtype)  'イベントタイプ

            parameter = New OleDb.OleDbParameter("@savetime", OleDb.OleDbType.Date)
            parameter.Value = objTmp.savetime
            cmd.Parameters.Add(parameter)

            cmd.Parameters.AddWithValue("@checked", objTmp.checked)   '確認
            ' A single space is appended to Reserved on every write; fnAddDBData trims it again on
            ' reload.
            cmd.Parameters.AddWithValue("@Reserved", objTmp.Reserved & " ")   'Reserved
            cmd.Parameters.AddWithValue("@Comments", objTmp.Comments)   'コメント
            ' Returns the affected row count: 1 for a successful insert, and for an UPDATE the
            ' number of rows its WHERE clause matched, which can be 0.
            intRecordsAffected = cmd.ExecuteNonQuery()

            fnSetDBPara = intRecordsAffected
        Catch exError As Exception
            LogErrA(-1, "DB", "clsSysLogs:fnUpdate Method" & exError.GetHashCode & "//" & exError.Message, True)
            fnSetDBPara = -1
        End Try

        Try
            ' The connection is closed after every command, succeeded or not, so each write is its
            ' own open and close; a failure to close replaces the result with -1 even after a
            ' successful command.
            gobjDBConnetction.Close()
        Catch exError As Exception
            LogErrA(-1, "DB", "clsSysLogs:fnSetDBPara Method Close()" & exError.GetHashCode & "//" & exError.Message, True)
            fnSetDBPara = -1
        End Try
    End Function

    '----------------------------
    '''--機能説明    管理イベントUpdate文の実行
    '''                    戻り値:更新件数,失敗の場合:負数エラー番号
    '''--引数        :strAtID:更新するAtID（空の場合全件）
    '''--戻り値      :更新件数
    '''----
    Public Function Update(Optional ByVal strAtID As String = "") As Integer

        ' Becomes True only when strAtID is given and a member with that AtID is reached; once
        ' that member is written the method returns.
        Dim updateBln As Boolean
        Const strTableName As String = mstrTABLE_NAME
        Dim intCount As Integer
        Dim Result As Integer
        Dim dtsCheck As New DataSet
        Dim adpTmp As New OleDb.OleDbDataAdapter
        Dim typEventData As clsSysLog
        Dim strSql As String, strWhereSql As String = ""
        Dim objForm As New Object

        '----------------------------
        '''--機能説明    エラーの場合エラー処理へ
        '''----
        On Error GoTo Err_Renamed

        '----------------------------
        '''--機能説明    コレクションの要素数を数える
        '''----
        intCount = mCol.Count

        ' Each member is written back: a SELECT by its AtID decides between an UPDATE of the
        ' existing row and an INSERT of a new one. With strAtID blank every member is processed;
        ' with it set, non-matching members jump to Quick.
        For Each typEventData In mCol
            '----------------------------
            '''--機能説明    一件だけのUpdateの場合
            '''----
            If Trim(strAtID) <> "" Then
                ' The comparison is on text: VB6.Format(42) is "42" and strAtID is trimmed, so "
                ' 42 " matches while "042" does not.
                If VB6.Format(typEventData.AtID) <> Trim(strAtID) Then
                    GoTo Quick
                Else
                    updateBln = True
                End If
            End If
            Dim strID As String
            ' Both branches yield the AtID as text. Example: AtID 7 gives "7", which
            ' fnGetSelectSQL turns into AtID =7.
            strID = IIf(typEventData.AtID = 0, "0", typEventData.AtID)
            '----------------------------
            '''--機能説明    select実行
            '''----
            strSql = fnGetSelectSQL(strID, "", "", "", "", "", "", "", "", "", True, strWhereSql)
            If strSql <> "" Then

                ' A local adapter is used so the shared mobjDbAdp is left alone; dtsCheck is
                ' replaced on each pass.
                dtsCheck = fnCreateDynaset(strSql, adpTmp, mstrTABLE_NAME)

            Else
                GoTo Err_Renamed
            End If

            '----------------------------
            '''--機能説明    データセットが空でない場合
            Dim dtbTmp As DataTable
            ' Looked up by the trimmed constant, the same way fnAddDBData reads its table.
            dtbTmp = dtsCheck.Tables(Trim(mstrTABLE_NAME))
            ' An existing row with this AtID leads to UPDATE with the WHERE clause just built; no
            ' row leads to INSERT.
            If dtbTmp.Rows.Count > 0 Then
                '----------------------------
                '''--機能説明    更新SQLを実行
                Result = fnUpdateDB(typEventData, mstrTABLE_NAME, strWhereSql)
            Else
                '----------------------------
                '''--機能説明    挿入
                Result = fnInsertDB(typEventData, mstrTABLE_NAME)
            End If
            '----------------------------
            '''--機能説明    更新件数を足す
            '''----
            If Result >= 0 Then
                ' Counts every member whose write did not return a negative value, including an
                ' UPDATE that touched 0 rows. Example: three members with results 1, 0 and -1 give
                ' 2.
                Update = Update + 1
            End If
' Members skipped by the AtID filter arrive here with updateBln still False, so the loop moves on
' to the next one.
Quick:
            If updateBln = True Then
                Exit Function
            End If
        Next
        Exit Function


Err_Renamed:
        ' The error replaces the count gathered so far with the negated error number.
        Update = -Err.Number

        LogErrA(Err.Number, "DB", "clsSysLogs:Update Method " & Err.Description, False)
        If Not objForm Is Nothing Then
            objForm.FormDeth()
            objForm = Nothing
        End If

    End Function

    '----------------------------
    '''--機能説明    西暦年、月、日と
    '''                    イベント時間年、月、日を
    '''                    Between文に変換
    '''--引数        :strYear            イベント年
    '''                       strMonth           イベント月
    '''                       strDate            イベント時間
    '''--戻り値      :String 文:Between 文
    '''----
    Private Function BetweenToDate(ByRef strYear As String, _
                    ByRef strMonth As String, ByRef strDate As String) As String
        Dim intYear As Short
        Dim strFirstDay As String
        Dim strLastDay As String
        Dim strResult As String

        '-- 初期化
        strFirstDay = ""
        strResult = ""

        '-- イベント年の入力がある場合
        intYear = CShort(Val(strYear))
        If intYear > 0 Then

            Dim intMonth As Short
            intMonth = CShort(Val(strMonth))
            '----------------------------
            '''--機能説明    月範囲
            If Not (intMonth >= 1 And intMonth <= 12) Then
                strFirstDay = VB6.Format(DateSerial(intYear, 1, 1), "yyyy/mm/dd")
                ' DateSerial with day 0 gives the day before the first of the following month, so
                ' year intYear + 1, month 1, day 0 is the last day of year intYear; a month
                ' outside 1 to 12 selects this whole-year span.
                strLastDay = VB6.Format(DateSerial(intYear + 1, 1, 0), "yyyy/mm/dd")
                Dim strSql As String
                strSql = " EventDate >= #" & strFirstDay & "# AND EventDate <= #" _
                            & strLastDay & "#"

            End If

        End If
        BetweenToDate = strResult
    End Function


    '----------------------------
    ''--機能説明    西暦年、月、日を条件Sql文に変換
    '''--引数        :strYear 西暦年
    '''              :strMonth 月
    '''              :strDate 日時間
    '''--戻り値      :String 文:Sql文
    '''----
    Private Function fnFindDateSQL(ByRef strYear As String, _
                                   ByRef strMonth As String, _
                                   ByRef strDate As String) As String
        '----------------------------
        '''--機能説明    ローカル変数定義
        Dim strResult As String
        Dim intYear As Short
        Dim intMonth As Short
        Dim intDay As Short
        Dim strDateCheck As String

        strResult = ""

        ' Val makes blank or non-numeric fields 0, and CShort raises an overflow past 32767; with
        ' no handler here, that error goes to fnGetSelectSQL's handler, which returns an empty SQL
        ' string.
        intYear = CShort(Val(strYear))
        intMonth = CShort(Val(strMonth))
        intDay = CShort(Val(strDate))

        ' Only when the three numbers form a real date is an exact-day match built; otherwise each
        ' valid part is tested on its own. Example: month 2 with day 30 is not a real date, so
        ' year Y, month 2, day 30 gives YEAR(eventtime) = Y AND MONTH(eventtime) = 2 AND
        ' DAY(eventtime) = 30.
        strDateCheck = intYear & "/" & intMonth & "/" & intDay
        '----------------------------
        '''--機能説明    西暦年、月、日まで入力する場合
        If IsDate(strDateCheck) Then
            strResult = " YEAR(eventtime) = " & intYear _
                       & " AND MONTH(eventtime) = " & intMonth _
                       & " AND DAY(eventtime) = " & intDay

        Else
            '----------------------------
            '''--機能説明    西暦年の入力がある場合
            If intYear <> 0 Then
                strResult = " YEAR(eventtime) = " & intYear
            End If

            '----------------------------
            '''--機能説明    月の入力がある場合
            If intMonth > 0 And intMonth <= 12 Then
                ' Month and day are added only inside 1 to 12 and 1 to 31, so out-of-range values
                ' are ignored. Example: blank year, month 3, day 40 gives MONTH(eventtime) = 3
                ' alone.
                If strResult <> "" Then
                    strResult = strResult & " AND MONTH(eventtime) = " & intMonth
                Else
                    strResult = strResult & " MONTH(eventtime) = " & intMonth

                End If
            End If
            '----------------------------
            '''--機能説明    日の入力がある場合
            If intDay > 0 And intDay <= 31 Then
                If strResult <> "" Then
                    strResult = strResult & " AND DAY(eventtime) = " & intDay
                Else
                    strResult = strResult & " DAY(eventtime) = " & intDay
                End If

            End If
        End If

        fnFindDateSQL = strResult

    End Function

    '----------------------------
    ''--機能説明    DBなしの場合テンポラリコレクションを解放
    '''----
    Public Sub DeleteAllCollection()

        ' Only the in-memory state is reset: members are removed and both date fields are set to
        ' the OLE Automation zero date; nothing is deleted from the database.
        Call fnRemoveMember(mCol)
        FirstDate = Date.FromOADate(0)
        LastDate = Date.FromOADate(0)

    End Sub

    '----------------------------
    ''--機能説明    一定時間前のデータを削除する
    ''              戻り値:更新件数,失敗の場合:負数エラー番号
    '''--戻り値      :int 型:更新数
    '''              :-1:失敗
    '''              :-2:デットロック
    '''----
    Public Function DeleteTermDate(ByRef intYear As Short, _
                               ByRef intMonth As Short, _
                               ByRef intTermMonth As Short) As Integer
        '----------------------------
        '''--機能説明    エラーの場合、エラー処理へ
        '''----
        On Error GoTo Err_Renamed

        Dim lngResult As Integer        'リターンデータ
        Dim strCondition As String 'リターン条件文
        Dim typTmp As clsSysLog  '削除IDタイプ

        Dim intCount As Integer         'カウンタ

        Dim lngEventNo As Integer       'エラーナンバー
        Dim strErrDetail As String      'エラー詳細
        Dim strDate As String           '文字列切り取り

        strDate = intYear & "/" & intMonth & "/01"
        ' An invalid year and month pair leaves the database alone and returns the default 0, the
        ' same value as a delete that removed no members.
        If Not IsDate(strDate) Then Exit Function
        Dim strYear As String
        Dim strMonth As String
        Dim strDay As String

        '' 指定月から intTermMonth ヶ月前の月の前月末を取得。
        strYear = Year(DateSerial(intYear, intMonth - intTermMonth, 0))
        strMonth = Month(DateSerial(intYear, intMonth - intTermMonth, 0))
        strDay = Day(DateSerial(intYear, intMonth - intTermMonth, 0))

        ' DateSerial with day 0 is the last day of the month before (intMonth - intTermMonth), and
        ' months below 1 roll back into earlier years. Example: intMonth 3 and intTermMonth 6 give
        ' DateSerial(Y, -3, 0), the last day of August of year Y - 1.
        strDate = VB6.Format(DateSerial(intYear, intMonth - intTermMonth, 0), "yyyy/mm/dd")

        '----------------------------
        '''--機能説明    Delete文
        '''----
        Dim strDeleteSql As String
        ' Rows whose EventTime falls strictly before this cutoff are deleted, so rows on the
        ' cutoff day itself are kept.
        strDeleteSql = fnGetDeleteTermDateSQL(strDate)

        '----------------------------
        '''--機能説明    SQL文が正確に作成されれば実行
        '''----
        If strDeleteSql <> "" Then
            ' fnExecSQL returns a negated error number on failure; the OERROR_TRANSLOCK code is
            ' mapped to glngERR_LOCK_TRN and other codes are passed on as positive numbers for
            ' ExitProc to negate.
            lngResult = fnExecSQL(strDeleteSql)
            '----------------------------
            ''--機能説明    SQL文が正常終了した場合
            If lngResult >= 0 Then
                '----------------------------
                '''--機能説明    SQL文が正常終了した場合、該当するデータを
                '''                    コレクションから削除する
                Dim strKey As Object
                For Each typTmp In mCol
                    ' Members are removed only after the database delete succeeded, using the same
                    ' cutoff, so mCol keeps matching the table; the count returned is members
                    ' removed, not rows deleted.
                    If typTmp.eventtime < DateValue(strDate) Then
                        intCount = intCount + 1
                        strKey = typTmp.Key

                        ' The VB Collection enumerator allows the current item to be removed, so
                        ' the loop carries on with the next member.
                        mCol.Remove(strKey)
                    End If

                Next
                ' Returned only on success; a loaded collection with no older members gives 0.
                DeleteTermDate = intCount

            Else
                If -lngResult = OERROR_TRANSLOCK Then  '-- デットロックの場合
                    lngEventNo = glngERR_LOCK_TRN
                Else
                    lngEventNo = -lngResult

                End If
                GoTo ExitProc
            End If
        Else
            lngEventNo = glngERR_MAKE_SQL
            GoTo ExitProc
        End If

        Exit Function
ExitProc:
        '----------------------------
        '''--機能説明    Log に記録
        DeleteTermDate = -lngEventNo
        Call LogErrA(-lngEventNo, "DB", "clsSysLogs:Delete Method", False)

        Exit Function
Err_Renamed:
        ' Runtime errors log the negated number, return it, and then call ResetTrans.
        lngEventNo = Err.Number

        '----------------------------
        '''--機能説明    Log に記録
        Call LogErrA(-lngEventNo, "DB", "clsSysLogs:Delete Method" & Err.Description, False)
        Dim strErrorInfo As String
        strErrorInfo = Err.Description
        DeleteTermDate = -lngEventNo
        '----------------------------
        '''--機能説明    ロールバック開始
        Call ResetTrans()

        Exit Function
    End Function

    '----------------------------
    ''--機能説明    ある日にちより前のデータを削除するSql文の準備
    '''--引数        :strDate 条件日
    '''--戻り値      :String 文:Sql文
    '''              :失敗の場合""
    '''----
    Private Function fnGetDeleteTermDateSQL(ByVal strDate As String) As String
        '----------------------------
        '''--機能説明    エラーの場合、エラー処理へ
        '''----
        On Error GoTo Err_Renamed

        '----------------------------
        '''--機能説明    成功の場合、SQL文を返す
        '''----
        Dim strDeleteSql As String
        strDeleteSql = "DELETE FROM  tbl_SysLog " & " WHERE"

        ' The cutoff is placed between # signs as a date literal and EventTime goes through CDATE
        ' before the comparison. Example: a cutoff S gives DELETE FROM  tbl_SysLog  WHERE
        ' CDATE(EventTime) < #S#.
        strDeleteSql = strDeleteSql & " CDATE(EventTime) < #" _
                                    & strDate & "#"

        fnGetDeleteTermDateSQL = strDeleteSql
        Exit Function

Err_Renamed:
        '----------------------------
        '''--機能説明    Log に記録
        '''----
        LogErrA(Err.Number, "DB", "clsSysLogs:fnGetDeleteSQL Method" & Err.Description, False)
        fnGetDeleteTermDateSQL = ""
    End Function

    '----------------------------
    ''--機能説明    一番最近ログインのデータの日付を取得
    '''--引数        :strUID 指定されるユーザID
    '''--戻り値      :String 文:Sql文
    '''              :失敗の場合""
    '''----
    Private Function fnGetSelectLastDateSQL(Optional ByRef strUID As String = "") As String
        '----------------------------
        '''--機能説明    エラーの場合、エラー処理へ
        '''----
        On Error GoTo Err_Renamed

        '----------------------------
        '''--機能説明    SQL文準備
        '''----
        Dim strLastDateSql As String
        strLastDateSql = "SELECT MAX(eventtime) as LASTDATE FROM " & " tbl_SysLog "
        '----------------------------
        '''--機能説明    ユーザIDが入っている場合
        '''----
        If strUID <> "" Then
            ' A non-blank strUID adds a numeric userid filter through Val, so a non-numeric id
            ' becomes userid = 0.
            strLastDateSql = strLastDateSql & " WHERE userid = " & CStr(Val(strUID))
        End If
        fnGetSelectLastDateSQL = strLastDateSql
        Exit Function

Err_Renamed:
        '----------------------------
        '''--機能説明    Log に記録
        LogErrA(Err.Number, "DB", "clsSysLogs:fnGetDeleteSQL Method" & Err.Description, False)
        fnGetSelectLastDateSQL = ""
    End Function
    '----------------------------
    ''--機能説明    一番最近ログインのデータの日付を取得
    ''機能説明    :検索の呼び出し返事関数
    '''--引数        :strUID 指定されるユーザID
    '''--戻り値      :Date:最新の日付
    '''              :失敗の場合 1899/12/30
    '''----
    Public Function CheckLastLogDate(Optional ByRef strUID As String = "") As Date

        '----------------------------
        '''--機能説明    エラーの場合、エラー処理へ
        '''----
        On Error GoTo Err_Renamed

        '----------------------------
        '''--機能説明    ローカル変数定義
        '''----
        Dim strSql As String            'Sql ステートメント
        Dim lngResult As Integer        'リターンデータ
        Dim strTmpTableName As String  'テンポラリDataSetのテーブル名
        Dim strMessage As String       'エラーメッセージ
        Dim dtsCheck As New DataSet
        '----------------------------
        '''--機能説明    Select文準備
        strSql = fnGetSelectLastDateSQL(strUID)
        ' The result table gets this name so it can be read back by the same name below.
        strTmpTableName = "tmp_Log"
        '----------------------------
        '''--機能説明    CreateDynaset
        If strSql <> "" Then
            dtsCheck = fnCreateDynaset(strSql, mobjDbAdp, strTmpTableName)

        Else
            '----------------------------
            '''--機能説明    失敗の場合、エラー番号をセット
            lngResult = glngERR_MAKE_SQL
            GoTo ExitProc

        End If

        '----------------------------
        '''--機能説明    データセットが空でない場合
        If dtsCheck.Tables(strTmpTableName).Rows.Count > 0 Then
            ' MAX returns one row even when nothing matches; its value is turned into text and
            ' then converted to Date on assignment under Option Strict Off, so a NULL result
            ' becomes an empty string whose conversion raises an error that Err_Renamed turns into
            ' the zero date.
            CheckLastLogDate = Trim("" & dtsCheck.Tables(strTmpTableName).Rows(0).Item("LASTDATE").ToString)
        End If

        Exit Function

ExitProc:
        '----------------------------
        '''--機能説明    Log に記録
        CheckLastLogDate = Date.FromOADate(0)
        ' A failed SQL build returns the zero OLE Automation date and logs the negated code.
        Call LogErrA(-lngResult, "DB", "clsSysLogs:CheckLastLogDate Method", False)

        Exit Function

Err_Renamed:
        lngResult = Err.Number
        Dim strErrDetail As String      'エラー詳細
        '----------------------------
        '''--機能説明    Log に記録
        '''----
        Call LogErrA(-lngResult, "DB", "clsSysLogs:CheckLastLogDate Method" & Err.Description, False)


        strErrDetail = Err.Description
        ' Runtime errors also end with the zero date, so callers test for that value rather than
        ' an error code.
        CheckLastLogDate = Date.FromOADate(0)
    End Function

    ''' <summary>
    ''' Writes one new row straight to the table through fnInsertDB; the entry is not added to mCol,
    ''' so it appears in the collection only after a later Find. The insert result stays local, and
    ''' failures are logged inside fnSetDBPara.
    ''' </summary>
    Public Sub AddLog(ByRef vntType As enmSysLogType, _
                        ByRef lngCheck As Integer, _
                        Optional ByRef strReserved As String = "", _
                        Optional ByRef strComments As String = "")

        Dim Result As Integer        'リターンデータ
        Dim adpTmp As New OleDb.OleDbDataAdapter 'テンポラリ行DataAdapter
        Dim strTable As String
        Dim typTmp As New clsSysLog  '管理イベントタイプ
        strTable = ""

        '----------------------------
        '''--機能説明    フォームのデータを入力
        '''----
        With typTmp
            ' eventtime and savetime come from two separate Now calls, so they can differ
            ' slightly.
            .eventtime = Now
            .eventtype = vntType    'クラスで遮断するのため
            .savetime = Now
            .checked = lngCheck
            .Reserved = strReserved
            ' Comments longer than 200 characters are cut to the first 200; Reserved is written as
            ' given.
            If Len(strComments) > 200 Then
                .Comments = Left(strComments, 200)
            Else
                .Comments = strComments
            End If

        End With

        '----------------------------
        '''--機能説明    データを挿入する
        strTable = Trim(mstrTABLE_NAME)
        ' The trimmed table name is passed because fnInsertDB adds its own spaces around it.
        Result = fnInsertDB(typTmp, strTable)

    End Sub

End Class
