Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Holds clsUser objects in a keyed VB Collection. Find and fnAddDBData fill it from tbl_user.
''' Update and GetFileInport write its members back through parameterised INSERT or UPDATE
''' statements. Keys are user IDs, so adding the same ID twice raises an error from Collection.Add.
''' </summary>
Public Class clsUsers
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Created by Class_Initialize_Renamed from New. Find and FindMaxID clear it through
    ''' fnRemoveMember before use. Members loaded from the database are keyed by trimmed UserID,
    ''' while members added through Add use whatever key the caller passes.
    ''' </summary>
    Private mCol As Collection
    Private mlngResultFailCount As Integer
    Private mlngResultTotalCount As Integer
    ''' <summary>
    ''' Used as the SQL target in Update, Find, Delete and the insert/update builders, and as the
    ''' name under which the DataSet table is read back. fnGetSelectSQL, fnGetDeleteSQL,
    ''' fnGetSelectMasteUIDSQL and fnGetSelectSQLMaxID write tbl_user literally, so renaming the
    ''' table means changing those strings as well.
    ''' </summary>
    Private Const mstrTABLE_NAME As String = "tbl_user"
    ''' <summary>
    ''' Raised once by GetFileInport, after the whole file is read and before any row is processed.
    ''' It carries the number of lines read, including the header line.
    ''' </summary>
    Public Event UsersGetCount(ByVal lngTotalCount As Long)
    Public Event UserReadCnt(ByVal lngCnt As Long, ByVal strUserID As String, ByVal strUserName As String)

    ''' <summary>
    ''' Creates an empty clsUser and records sKey on it. The caller fills in the fields on the
    ''' returned object.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsUser
        'create a new object
        Dim objNewMember As clsUser
        objNewMember = New clsUser

        'set the properties passed into the method
        objNewMember.Key = sKey

        ' With an empty key the member is stored without a collection key, so it can only be
        ' reached by index or enumeration. A non-empty key that already exists makes
        ' Collection.Add throw.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        ' Clearing the local does not affect the returned object, because Add already holds the
        ' reference.
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' Passes the argument straight to the VB Collection. A numeric value is treated as a 1-based
    ''' index and a string as a key. An unknown key or an out-of-range index throws.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsUser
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
    ''' Enumerates in insertion order. Update and GetFileInport walk mCol the same way.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        'this property allows you to enumerate
        'this collection with the For...Each syntax
        GetEnumerator = mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Same index-or-key rules as Item. A missing key or index throws.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)
        mCol.Remove(vntIndexKey)
    End Sub

    'クラスの初期化
    '******************************************
    '機能 : クラスの初期化
    '戻り値 : 
    '機能説明 : 
    '備考 : 
    '******************************************
    Private Sub Class_Initialize_Renamed()
        '内部的にCollectionオブジェクトを生成します。
        mCol = New Collection
    End Sub

    '新規作成
    '******************************************
    '機能 : 新規作成
    '戻り値 : 
    '機能説明 : 
    '備考 : 
    '******************************************
    Public Sub New()
        ' Class_Initialize_Renamed must run here so that mCol exists before Add, Find or Update.
        ' Without it every member would hit a null reference.
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    '後処理
    '******************************************
    '機能 : 後処理
    '戻り値 : 
    '機能説明 : 
    '備考 : 
    '******************************************
    Private Sub Class_Terminate_Renamed()
        'コレクションオブジェクトを解放します。
        mCol = Nothing
    End Sub

    Public Function ResultFailCount() As Integer
        ResultFailCount = mlngResultFailCount
    End Function

    Public Function ResultTotalCount() As Integer
        ResultTotalCount = mlngResultTotalCount
    End Function

    ''' <summary>
    ''' Builds a query on the given criteria, replaces the collection with the matching rows and
    ''' returns how many were loaded. It returns 0 when nothing matches and a negative code on
    ''' failure. blnOneTarget=False gives prefix matching: Find("12") runs SELECT * FROM tbl_user
    ''' WHERE userid like '12%' ORDER BY userid. blnOneTarget=True gives exact equality.
    ''' strDescription filters the Comments column. The arguments are passed in fnGetSelectSQL's
    ''' order, where ShopCode comes before Department.
    ''' </summary>
    Public Function Find(Optional ByVal strUserID As String = "", Optional ByVal strUserName As String = "", Optional ByVal strDepartment As String = "", Optional ByVal strDescription As String = "", Optional ByVal strShopCode As String = "", Optional ByVal blnOneTarget As Boolean = False) As Integer
        Dim intErrCode As Integer
        Dim strSQL As String
        Dim intRtn As Integer '変更20060824
        Dim objDBDyna As DataSet
        Dim objAdpt As OleDbDataAdapter

        '取得⇒DataSet
        '該当データ編集⇒collection

        objDBDyna = New DataSet
        objAdpt = New OleDbDataAdapter

        ' Any runtime error from here on lands at ErrorHandler, which returns the negated
        ' Err.Number.
        On Error GoTo ErrorHandler

        '該当のレコード件数取得
        strSQL = fnGetSelectSQL(strUserID, strUserName, strShopCode, strDepartment, strDescription, blnOneTarget)
        If strSQL <> "" Then
            ' The result is read as a DataSet whose table is named mstrTABLE_NAME; fnAddDBData
            ' looks it up by that name.
            objDBDyna = fnCreateDynaset(strSQL, objAdpt, mstrTABLE_NAME)
        Else
            intErrCode = glngERR_MAKE_SQL
            GoTo ErrCodeHandler
        End If

        '変更20060824(メモリーリークの対応)
        '前データがあった場合クリア
        intRtn = fnRemoveMember(mCol)
        ' Any non-zero result from fnRemoveMember is treated as failure and reported as
        ' -glngERR_DELT_COL.
        If intRtn <> 0 Then
            intErrCode = glngERR_DELT_COL
            GoTo ErrCodeHandler
        End If

        '変更20060824

        'DataSetをCollectionに移送
        'UPGRADE_WARNING: オブジェクト パラメータを渡す際にプロキシ オブジェクトを変更するのは正しくない場合があります。 プロキシ オブジェクトは、COM コンポーネントへの ByRef パラメータとして渡される場合にのみ、ヒープに保存された値を更新します。
        intRtn = fnAddDBData(objDBDyna, Trim(mstrTABLE_NAME))
        ' Both branches return intRtn. A negative code from fnAddDBData passes through unchanged,
        ' and zero or more is the row count.
        If intRtn < 0 Then
            Find = intRtn
            Exit Function
        End If
        Find = intRtn

        Exit Function

' Error constants are positive, so they are negated here to keep every failure result below zero.
ErrCodeHandler:
        Find = 0 - intErrCode

        Call LogErrA(0 - intErrCode, "DB", "clsUsers:Find Method", False)

        Exit Function

' Err.Description is appended directly after the method name with no separator.
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsUsers:Find Method" & Err.Description, False)
        Find = 0 - Err.Number

    End Function

    ''' <summary>
    ''' Copies every row of table strTbl in objDst into new clsUser objects and returns the number
    ''' added. objDst is late-bound, so Tables and Rows are resolved at run time. If an error occurs
    ''' partway through, the rows added before it stay in mCol and the result is the negated
    ''' Err.Number.
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As Object, ByVal strTbl As String) As Integer
        '処理概要：DB情報をオブジェクトに移送

        Dim objDBRow As DataRow
        Dim i As Integer
        Dim objTmp As clsUser

        On Error GoTo ErrorHandler

        For Each objDBRow In objDst.Tables(strTbl).Rows
            objTmp = New clsUser

            ' The counter starts at 0, so an empty table returns 0.
            i = i + 1

            ' Prefixing "" turns a DBNull column into an empty string before Trim, so missing
            ' values become "" rather than raising.
            objTmp.Key = Trim("" & objDBRow.Item("UserID"))
            objTmp.UserID = Trim("" & objDBRow.Item("UserID"))
            objTmp.UserName = Trim("" & objDBRow.Item("UserName"))
            objTmp.Department = Trim("" & objDBRow.Item("Department"))
            objTmp.Comments = Trim("" & objDBRow.Item("Comments"))
            objTmp.Password = Trim("" & objDBRow.Item("pwd")) 'PasswordからPwdに変更2017/2
            objTmp.EmployNo = Trim("" & objDBRow.Item("EmployNo"))
            ' Renewal is converted to text in the fixed pattern yyyy/MM/dd HH:mm:ss instead of
            ' being trimmed.
            objTmp.Renewal = VB6.Format(objDBRow.Item("Renewal"), "yyyy/MM/dd HH:mm:ss")
            objTmp.ShopCode = Trim("" & objDBRow.Item("ShopCode"))
            objTmp.UserAddress = Trim("" & objDBRow.Item("UserAddress"))
            objTmp.TelNo = Trim("" & objDBRow.Item("TelNo"))
            objTmp.MailAddress = Trim("" & objDBRow.Item("MailAddress"))
            objTmp.Kana = Trim("" & objDBRow.Item("Kana"))
            objTmp.JobType = Trim("" & objDBRow.Item("JobType"))
            objTmp.SpareStr = Trim("" & objDBRow.Item("SpareStr"))
            objTmp.SpareStr2 = Trim("" & objDBRow.Item("SpareStr2"))
            ' Val reads only the leading numeric part. An empty or non-numeric value gives 0, and
            ' "3abc" gives 3.
            objTmp.Spare1 = Val("" & objDBRow.Item("Spare1"))
            objTmp.Spare2 = Val("" & objDBRow.Item("Spare2"))
            objTmp.Sex = Val("" & objDBRow.Item("Sex"))

            ' The trimmed UserID is the collection key. A second row with the same trimmed ID
            ' raises an error, which is handled at ErrorHandler.
            mCol.Add(objTmp, Trim(objTmp.UserID))
            objTmp = Nothing

        Next

        fnAddDBData = i

        Exit Function

ErrorHandler:

        Call LogErrA(Err.Number, "DB", "clsUsers:fnAddDBData Method" & Err.Description) '変更20060824
        fnAddDBData = 0 - Err.Number '変更20060824

    End Function

    ''' <summary>
    ''' Builds a DELETE for one user. The Integer parameter means a text argument is converted
    ''' first: under Option Strict Off, "0012" arrives as 12 and is written as userid = '12',
    ''' without zero padding.
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal intUserID As Integer) As String
        '処理概要：DELETE文のSQLを作成
        On Error GoTo ErrorHandler

        fnGetDeleteSQL = "DELETE FROM tbl_user WHERE"
        fnGetDeleteSQL = fnGetDeleteSQL & " userid = '" & VB6.Format(intUserID) & "'" '変更20090105

        Exit Function

ErrorHandler:

        Call LogErrA(Err.Number, "DB", "clsUsers:fnGetDeleteSQL Method" & Err.Description) '変更20060824
        fnGetDeleteSQL = ""

    End Function

    ''' <summary>
    ''' Joins one condition per non-blank criterion with AND, doubling single quotes in each value.
    ''' blnUpDate=True gives "column = 'value'". False gives "column like 'value%'", a prefix match.
    ''' The WHERE part is also returned through strWhereSql, so Update, Delete and GetFileInport can
    ''' reuse the same filter in their own statements. If every criterion is blank, there is no
    ''' WHERE clause and every row is selected, ordered by userid.
    ''' </summary>
    Private Function fnGetSelectSQL(Optional ByVal strUserID As String = "", Optional ByVal strUserName As String = "", Optional ByVal strShopCode As String = "", Optional ByVal strDepartment As String = "", Optional ByVal strComments As String = "", Optional ByVal blnUpDate As Boolean = False, Optional ByRef strWhereSql As String = "") As String
        '処理概要：検索用SQLを作成
        Dim strWhere As String
        Dim strWorkEqual As String
        Dim strWorkPer As String

        On Error GoTo ErrorHandler

        strWhere = ""
        fnGetSelectSQL = "SELECT * FROM tbl_user"

        If blnUpDate Then
            strWorkEqual = " = "
            strWorkPer = ""
        Else
            strWorkEqual = " like "
            strWorkPer = "%"
        End If

        If Trim(strUserID) <> "" Then
            ' " AND " is added only once a previous condition exists, so the first condition has
            ' no leading operator.
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            ' Trim decides only whether a criterion is used; the value itself is not trimmed. For
            ' example, O'Neil becomes 'O''Neil'.
            strWhere = strWhere & " userid " & strWorkEqual & " '" & Replace(strUserID, "'", "''") & strWorkPer & "'" '変更20060824
        End If
        If Trim(strUserName) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " UserName " & strWorkEqual & " '" & Replace(strUserName, "'", "''") & strWorkPer & "'" '変更20080516
        End If
        If Trim(strDepartment) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " department " & strWorkEqual & " '" & Replace(strDepartment, "'", "''") & strWorkPer & "'" '変更20080516
        End If
        If Trim(strComments) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " Comments " & strWorkEqual & " '" & Replace(strComments, "'", "''") & strWorkPer & "'" '変更20080516
        End If
        If Trim(strShopCode) <> "" Then
            strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
            strWhere = strWhere & " ShopCode " & strWorkEqual & " '" & Replace(strShopCode, "'", "''") & strWorkPer & "'"
        End If
        ' strWhereSql is either " WHERE ..." or empty. Callers check for empty to detect that no
        ' criterion was given.
        strWhereSql = IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
        fnGetSelectSQL = fnGetSelectSQL & strWhereSql & " ORDER BY userid"

        Exit Function

ErrorHandler:

        Call LogErrA(Err.Number, "DB", "clsUsers:fnGetSelectSQL Method" & Err.Description) '変更20060824
        fnGetSelectSQL = ""

    End Function

    ''' <summary>
    ''' Updates every column of the rows selected by strWhereSql from objTmp and returns the
    ''' affected-row count, or -1 on failure. strWhereSql comes from fnGetSelectSQL in exact-match
    ''' mode. If it is empty, the statement has no WHERE and applies to all rows.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsUser, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim lngRetCode As Long
        Dim strSQL As String
        Dim strWk1 As String 'データ情報
        Dim strWk2 As String

        'データの存在チェックをする(クラスのみでなくDBからチェックしても不整合？)

        'UPDATE分SQL生成

        Try

            'UPDATESQLの生成
            strSQL = ""
            strSQL = " UPDATE " & Trim(strTableName) & " "
            strWk1 = ""

            ' OLE DB binds @-named placeholders by position, not by name. This SET list therefore
            ' has to stay in the same order as the 18 parameters added in fnSetDBPara. The WHERE
            ' clause carries its values inline, so it adds no parameters.
            strWk1 = " SET userid= @userid, " & _
                           " username= @username, " & _
                           " department= @department, " & _
                           " Comments= @Comments, " & _
                           " Pwd= @Pwd, " & _
                           " EmployNo= @EmployNo, " & _
                           " Renewal= @Renewal, " & _
                           " ShopCode= @ShopCode, " & _
                           " UserAddress = @UserAddress, " & _
                           " TelNo = @TelNo, " & _
                           " MailAddress = @MailAddress, " & _
                           " Kana = @Kana, " & _
                           " JobType = @JobType, " & _
                           " SpareStr  = @SpareStr, " & _
                           " SpareStr2  = @SpareStr2, " & _
                           " Spare1 = @Spare1, " & _
                           " Spare2 = @Spare2, " & _
                           " Sex = @Sex "


            strSQL = strSQL & strWk1 & strWhereSql

            ' Execute the SQL statement to the connected database
            lngRetCode = fnSetDBPara(objTmp, strSQL)

            ' fnSetDBPara returns a Long, which is narrowed to Integer here.
            fnUpdateDB = CInt(lngRetCode)


        Catch e As Exception
            'エラー情報をログに出力
            Call LogErrA(-1, "DB", "clsLogs:fnUpdateDB Method" & e.GetHashCode & "//" & e.Message)
            fnUpdateDB = -1
        End Try


    End Function

    ''' <summary>
    ''' Inserts one row built from objTmp and returns the affected-row count, or -1 on failure.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsUser, ByVal strTableName As String) As Long
        Dim lngRetCode As Long
        Dim strSQL As String
        Dim strWk1 As String 'データ情報
        Dim strWk2 As String

        'データの存在チェックをする(クラスのみでなくDBからチェックしても不整合？なし？)

        'INSERT分SQL生成


        Try

            'INSERTSQLの生成
            strSQL = "insert into " & Trim(strTableName) & ""
            ' The column list and the VALUES placeholders use the same order as the parameters
            ' added in fnSetDBPara; all three must change together.
            strWk1 = " (userid,username,department,Comments,Pwd,EmployNo,Renewal, "
            strWk1 = strWk1 & "ShopCode,UserAddress,TelNo,MailAddress,Kana,JobType,"
            strWk1 = strWk1 & "SpareStr,SpareStr2,Spare1,Spare2,Sex) "
            strWk2 = " values(@userid,@username,@department,@Comments,@Pwd,@EmployNo,@Renewal, "
            strWk2 = strWk2 & "@ShopCode,@UserAddress,@TelNo,@MailAddress,@Kana,@JobType,"
            strWk2 = strWk2 & "@SpareStr,@SpareStr2,@Spare1,@Spare2,@Sex)"
            strSQL = strSQL & strWk1 & strWk2

            lngRetCode = fnSetDBPara(objTmp, strSQL)

            fnInsertDB = lngRetCode

        Catch e As Exception
            'エラー情報をログに出力
            Call LogErrA(-1, "DB", "clsUsers:fnInsertDB Method" & e.GetHashCode & "//" & e.Message)
            fnInsertDB = -1
        End Try

    End Function

    '作成日：2017/02/25
    Private Function fnSetDBPara(ByVal objTmp As clsUser, ByRef strSql As String) As Long
        ' Runs strSql with objTmp's fields bound as parameters and returns ExecuteNonQuery's row
        ' count, or -1. If no connection object exists, OpenDB is called first. The connection is
        ' opened before the command and closed after it.
        Dim lngTmp As Long
        Dim rtn As Integer
        If gobjDBConnetction Is Nothing Then
            lngTmp = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            ' A failure to open is only logged. The command is still attempted, and its own
            ' failure then sets the -1 result.
            gobjDBConnetction.Open()
        Catch e As Exception
            Call LogErrA(-1, "DB", "clsUser:fnSetDBPara Method OpenDB" & e.GetHashCode & "//" & e.Message, True)
        End Try

        Try

            Dim cmd As New OleDbCommand(strSql, gobjDBConnetction)

            cmd.Parameters.AddWithValue("@userid", objTmp.UserID)
            cmd.Parameters.AddWithValue("@username", objTmp.UserName)
            cmd.Parameters.AddWithValue("@department", objTmp.Department & "") 'OraParameterから変更
            cmd.Parameters.AddWithValue("@Comments", objTmp.Comments & "") 'OraParameterから変更
            cmd.Parameters.AddWithValue("@Pwd", objTmp.Password & "")
            cmd.Parameters.AddWithValue("@EmployNo", objTmp.EmployNo & "")
            ' Renewal is always bound to the current time (Now), so the stored timestamp is the
            ' moment of the write, whatever objTmp.Renewal holds.
            Dim prmRenewal As New OleDbParameter("@Renewal", OleDbType.Date)
            prmRenewal.Value = Now()
            cmd.Parameters.Add(prmRenewal)
            ' "+" with strings concatenates, so ShopCode, SpareStr and SpareStr2 are stored with
            ' one trailing space. fnAddDBData trims them on read, so loaded objects do not show
            ' the space.
            cmd.Parameters.AddWithValue("@ShopCode", objTmp.ShopCode + " ")
            cmd.Parameters.AddWithValue("@UserAddress", objTmp.UserAddress & "")
            cmd.Parameters.AddWithValue("@TelNo", objTmp.TelNo & "")
            cmd.Parameters.AddWithValue("@MailAddress", objTmp.MailAddress & "")
            cmd.Parameters.AddWithValue("@Kana", objTmp.Kana & "")
            cmd.Parameters.AddWithValue("@JobType", objTmp.JobType & "")
            cmd.Parameters.AddWithValue("@SpareStr", objTmp.SpareStr + " ")
            cmd.Parameters.AddWithValue("@SpareStr2", objTmp.SpareStr2 + " ")
            cmd.Parameters.AddWithValue("@Spare1", objTmp.Spare1)
            cmd.Parameters.AddWithValue("@Spare2", objTmp.Spare2)
            cmd.Parameters.AddWithValue("@Sex", objTmp.Sex)

            ' ExecuteNonQuery returns the number of affected rows. An UPDATE whose WHERE matches
            ' nothing therefore returns 0, not an error.
            rtn = cmd.ExecuteNonQuery()
            fnSetDBPara = rtn

        Catch e As Exception
            'エラー情報をログに出力
            Call LogErrA(-1, "DB", "clsUser:fnSetDBPara Method" & e.GetHashCode & "//" & e.Message, True)
            fnSetDBPara = -1
        End Try

        ' Closing is in its own Try so it is attempted even after a failed command. A failed close
        ' overrides the result with -1.
        Try
            'Close Access database.
            gobjDBConnetction.Close()
        Catch e As Exception
            'エラー情報をログに出力
            Call LogErrA(-1, "DB", "clsUsers:fnSetDBPara Method Close()" & e.GetHashCode & "//" & e.Message, True)
            fnSetDBPara = -1
        End Try

    End Function

    ''' <summary>
    ''' Writes collection members back to tbl_user and returns how many were written, or a negative
    ''' code. For each member it queries the exact userid, then runs UPDATE if a row exists and
    ''' INSERT otherwise. With strUserID given, only the member whose UserID equals Trim(strUserID)
    ''' is processed, and the loop stops after it; if none matches, the result is 0. Processing
    ''' stops at the first failed write, and rows already written stay written.
    ''' </summary>
    Public Function Update(Optional ByVal strUserID As String = "") As Integer
        Dim intErrCode As Integer
        Dim intRtn As Integer
        Dim intUpdateCnt As Integer
        Dim objDBDyna As Object
        Dim objAdpt As OleDbDataAdapter
        Dim objTbl As DataTable
        '一時保存用
        Dim wkclsUser As clsUser
        Dim strWhereSql As String
        Dim strWhere As String
        Dim strSelSQL As String
        Dim blnFnOut As Boolean

        objAdpt = New OleDbDataAdapter
        strWhereSql = ""

        On Error GoTo Update_ErrorHandler '変更20060824

        '全件(collection）
        For Each wkclsUser In mCol

            '引数がある場合
            If Trim(strUserID) <> "" Then
                '該当の値かを確認する（１レコード更新）
                If wkclsUser.UserID = Trim(strUserID) Then
                    '値が存在したら

                    '処理続行設定
                    blnFnOut = True
                Else
                    '処理続行なし
                    GoTo LoopCouuntUp
                End If
            End If

            ' With no argument each member's own ID is used. Otherwise the argument is used as
            ' passed.
            If Trim(strUserID) = "" Then
                strWhere = wkclsUser.UserID
            Else
                strWhere = strUserID
            End If


            'SELECT文の設定
            '変更20060824
            strSelSQL = fnGetSelectSQL(strWhere, "", "", "", "", True, strWhereSql)
            '変更20060824

            If strSelSQL <> "" Then
                ' The DataSet comes back late-bound; its table is read by name below.
                objDBDyna = fnCreateDynaset(strSelSQL, objAdpt, Trim(mstrTABLE_NAME)) '変更20060824
            Else
                'NO DATAはやめ
                GoTo Update_ErrorHandler

            End If

            'データの存在チェック
            objTbl = objDBDyna.Tables(Trim(mstrTABLE_NAME))
            ' The row count from the exact-match SELECT decides between UPDATE and INSERT.
            ' strWhereSql from that same call targets the UPDATE at the same ID.
            If objTbl.Rows.Count > 0 Then
                '存在したら

                'UPDATE文発行(関数)
                intRtn = fnUpdateDB(wkclsUser, Trim(mstrTABLE_NAME), strWhereSql) '変更20060824
            Else
                '存在しなかったら

                'INSERT文発行(関数)
                '全件取得したときのCollection側値前提
                intRtn = fnInsertDB(wkclsUser, Trim(mstrTABLE_NAME))

            End If


            ' A negative write result is turned into a positive code, and ErrorHandler negates it
            ' back. For example, -1 from fnUpdateDB gives intErrCode 1, and Update returns -1.
            If intRtn < 0 Then
                intErrCode = 0 - intRtn
                GoTo ErrorHandler
            End If
            intUpdateCnt = intUpdateCnt + 1

' Reached both after a processed member and when a non-matching member is skipped. Only a
' processed target sets blnFnOut.
LoopCouuntUp:
            '１レコード更新の場合は抜ける
            If blnFnOut = True Then
                Exit For
            End If

        Next

        Update = intUpdateCnt

        Exit Function

ErrorHandler:
        Update = 0 - intErrCode


        Call LogErrA(intErrCode, "DB", "clsUsers:Update Method")

        Exit Function

Update_ErrorHandler:
        Update = 0 - Err.Number

        Call LogErrA(Err.Number, "DB", "clsUsers:Update Method " & Err.Description) '変更20060824

    End Function

    'コレクション全解放
    Public Sub DeleteAllCollection()
        ' The result of fnRemoveMember is discarded, so a failure to clear goes unreported here.
        Dim i As Integer

        i = fnRemoveMember(mCol)

    End Sub

    ''' <summary>
    ''' Counts tbl_user rows with this exact userid and Privilege = 1. An empty ID skips the query
    ''' and falls through into ErrorHandler with intErrCode still 0, so the result is 0 and a log
    ''' entry is written. If the query returns no row, the result also stays 0.
    ''' </summary>
    Friend Function CheckMasterUID(ByVal strUserID As String) As Integer

        Dim intErrCode As Integer
        Dim objDBDyna As DataSet
        Dim strSQL As String
        Dim objAdpt As OleDbDataAdapter
        Dim strTmpTbl As String

        '取得⇒DataSet

        objDBDyna = New DataSet
        strTmpTbl = ""
        objAdpt = New OleDbDataAdapter

        On Error GoTo CheckMasterUID_ErrorHandler

        '該当のレコード件数取得

        If strUserID = "" Then
            'UserID未設定の場合
        Else
            strSQL = fnGetSelectMasteUIDSQL(strUserID)
            ' Name under which fnCreateDynaset's table is read back.
            strTmpTbl = "tmp_Usr_MasterUID"

            If strSQL <> "" Then
                objDBDyna = fnCreateDynaset(strSQL, objAdpt, strTmpTbl)
            Else
                intErrCode = glngERR_MAKE_SQL
                GoTo ErrorHandler
            End If

            If objDBDyna.Tables(strTmpTbl).Rows.Count > 0 Then
                ' The CNT value goes through ToString and Val, so a null or non-numeric value
                ' becomes 0.
                CheckMasterUID = Val("" & objDBDyna.Tables(strTmpTbl).Rows(0).Item("CNT").ToString)
            End If

            Exit Function

        End If

ErrorHandler:
        CheckMasterUID = 0 - intErrCode

        Call LogErrA(0 - intErrCode, "DB", "clsUsers:CheckMasterUID Method", False)

        Exit Function

CheckMasterUID_ErrorHandler:

        Call LogErrA(Err.Number, "DB", "clsUsers:CheckMasterUID Method" & Err.Description) '変更20060824
        CheckMasterUID = 0 - Err.Number '変更20060824

    End Function

    ''' <summary>
    ''' strUserID is ByRef but is not changed. Its quotes are doubled only in the returned text.
    ''' </summary>
    Private Function fnGetSelectMasteUIDSQL(ByRef strUserID As String) As String
        On Error GoTo GetSelectMasteUIDSQL_ErrorHandler
        fnGetSelectMasteUIDSQL = "SELECT COUNT(*) AS CNT FROM tbl_user"
        fnGetSelectMasteUIDSQL = fnGetSelectMasteUIDSQL & " WHERE userid = '" & Replace(strUserID, "'", "''") & "' AND Privilege = 1 "

        Exit Function

GetSelectMasteUIDSQL_ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsUsers:fnGetSelectMasteUIDSQL Method" & Err.Description) '変更20060824
        fnGetSelectMasteUIDSQL = ""
    End Function

    ''' <summary>
    ''' Returns the largest userid in tbl_user converted by Val. For example, a text ID "0012" gives
    ''' 12, and an empty table, whose MAX is null, gives 0. mCol is also cleared, so after a
    ''' successful call the collection is empty.
    ''' </summary>
    Public Function FindMaxID() As Integer
        'Find用ではない


        Dim intErrCode As Integer
        Dim strSQL As String
        Dim intRtn As Integer
        Dim objDBDyna As Object
        Dim objAdpt As OleDbDataAdapter
        Dim strTmpTbl As String


        '取得⇒DataSet
        '該当データ編集⇒collection
        strTmpTbl = ""

        objAdpt = New OleDbDataAdapter

        On Error GoTo FindMaxID_ErrorHandler

        'ワークテーブル作成(作成）
        strTmpTbl = "tmp_MaxID"


        strSQL = fnGetSelectSQLMaxID()
        If strSQL <> "" Then
            objDBDyna = fnCreateDynaset(strSQL, objAdpt, strTmpTbl)
        Else
            intErrCode = glngERR_MAKE_SQL
            GoTo ErrorHandler
        End If

        intRtn = fnRemoveMember(mCol)
        If intRtn <> 0 Then
            intErrCode = glngERR_DELT_COL
            GoTo ErrorHandler

        End If


        If objDBDyna.Tables(strTmpTbl).Rows.Count > 0 Then
            FindMaxID = Val("" & objDBDyna.Tables(strTmpTbl).Rows(0).Item("MaxID").ToString)
        End If

        ' Only a negative stored maximum reaches this branch. With no runtime error pending,
        ' Err.Number is 0, so the result becomes 0.
        If FindMaxID < 0 Then GoTo FindMaxID_ErrorHandler

        Exit Function

ErrorHandler:
        FindMaxID = 0 - intErrCode

        Call LogErrA(0 - intErrCode, "DB", "clsUsers:FindMaxID Method", False)

        Exit Function

FindMaxID_ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsUsers:FindMaxID Method" & Err.Description, False)
        FindMaxID = 0 - Err.Number

    End Function

    Private Function fnGetSelectSQLMaxID() As String


        On Error GoTo ErrorHandler
        'SQL文変更20060824
        fnGetSelectSQLMaxID = "SELECT MAX(userID) as MaxID FROM tbl_user"

        Exit Function

ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsUsers:fnGetSelectSQLMaxID Method" & Err.Description) '変更20060824
        fnGetSelectSQLMaxID = "" '変更20060824

    End Function


    ''' <summary>
    ''' Imports users from a comma-separated text file. Each line becomes an insert or an update of
    ''' tbl_user, and the result is the number of data lines processed. The first line is skipped.
    ''' Each later line whose first field is numeric has that field turned into a zero-padded user
    ''' ID and is then looked up with Find. A new clsUser is added if no row exists. Fields 1 to 10
    ''' are copied into the object, which is written with fnInsertDB or fnUpdateDB. If the file is
    ''' missing, nothing is read and the result stays 0 after logging.
    ''' </summary>
    Public Function GetFileInport(ByRef strFileName As String, ByRef objUpUsers As clsUsers,
                                    ByRef objSysLogs As clsSysLogs, ByVal intUserIDColLen As Integer) As Integer
        'クラス移行20060824

        '-------------------------------------------------------------------------------------
        ' データ取り込みファイルの取り込み
        '-------------------------------------------------------------------------------------
        Dim intFNo As Short
        Dim strErrFileName As String
        Dim inti As Short
        Dim intj As Short
        Dim intk As Short
        Dim strInBuf() As String
        Dim strWKInBuf() As String
        Dim intDelErr As Integer
        Dim blnErrDbFlg As Boolean
        Dim intErrCode As Integer
        Dim intRtn As Integer
        Dim strReadChar As String
        Dim strWorkSQL As String
        Dim objTmp As clsUser

        Dim lngReadCount As Long
        Dim blnFg As Boolean
        Dim objDst As Object
        Dim objAdpt As OleDbDataAdapter
        Dim strWhereSql As String
        Dim strWriteData As String

        '上位SYSとのインターフェース
        strErrFileName = ""
        objTmp = Nothing
        objAdpt = New OleDbDataAdapter

        strWhereSql = ""
        blnFg = False

        strReadChar = ""

        lngReadCount = 0

        ''/変更20060824
        'All Or Nothing方式なのでエラー時にテーブルデータを初期化する

        GetFileInport = 0

        On Error GoTo FileInput_ErrorHandler

        '--->データユーザーIDの桁数を、データ項目数に取り込むように変更する
        '使用するファイルは、システム設定>>マスタバックアップ　で取得したファイル
        'ファイルのレイアウトは
        'データ行数,0
        'UserID,UserName,Kana,EmployNo,事業所,注釈1,パスワード,住所,電話番号,Eメール
        '|
        '|50ユーザー
        '-->
        'UserIDを6桁にするときは、field(0)を6桁にして￥マスタバックアップ０００２ファイル
        'を読み込む。
        'field(0)は6桁で指定すれば、他の8ユーザーデータは６桁のfield(0)を持つデータを
        '指定されたサーバーから取得するので、１回の読込で、ユーザより取り込みの画面の
        'ユーザーIDを変えることで、クライアントユーザーのUserIDの値を変更できる。
        'また、ほかのパソコンに行く時にユーザーIDのケタ数を変更して、別のテーブルに
        'データをより込んだり、ファイルを作成できる。２０１０年５月２日確認

        Dim intUserColLen As Integer

        'UserColLen=4
        intUserColLen = intUserIDColLen
        ' IDs are never narrower than 4 characters, whatever width the caller passes.
        If intUserColLen < 4 Then
            intUserColLen = 4
        End If


        strWKInBuf = Nothing
        strInBuf = Nothing

        'ファイル存在チェック
        If My.Computer.FileSystem.FileExists(strFileName) = False Then
            strErrFileName = strFileName & "無し"
        Else
            ' LineInput returns each line without its line terminator.
            intFNo = FreeFile()
            FileOpen(intFNo, strFileName, OpenMode.Input)

            inti = 0
            'INPUT文元
            strInBuf = Nothing

            Do While Not EOF(intFNo)
                inti = inti + 1
                ' The array grows by one per line, starting at index 1, so index 0 stays unused.
                ReDim Preserve strInBuf(inti)
                '取込件数カウントを更新します。
                strInBuf(inti) = LineInput(intFNo)
            Loop

            ' intFNo is reset to 0 after closing, so the handler's FileClose is skipped once the
            ' file is already closed.
            FileClose(intFNo)
            intFNo = 0

            'All Or Nothing方式なのでエラー時にテーブルデータを初期化する（データの取込件数を表示）
            RaiseEvent UsersGetCount(CLng(inti))


            '件数繰り返し
            intj = 0

            ' LBound is 0 and the lines start at 1, so starting at LBound+2 skips the first line
            ' of the file. A file with only that line processes nothing and returns 0.
            For intk = LBound(strInBuf) + 2 To UBound(strInBuf)

                lngReadCount = 20

                intRtn = CheckSplitData(strInBuf(intk), lngReadCount, strWKInBuf, ",") '変更20060824

                ' Counts every data line, including those skipped below because their first field
                ' is not numeric.
                intj = intj + 1

                blnErrDbFlg = False

                intErrCode = 2

                '数値項目チェック

                If IsNumeric(strWKInBuf(0)) Then

                    strReadChar = ""

                    'レコードセット
                    '中身がなかったらデータを追加

                    '変更20060824
                    '変更20060824

                    strWriteData = Right(("000000") & Val(strWKInBuf(0)), intUserColLen)

                    ' The exact-match lookup also replaces mCol with the matching row, so the loop
                    ' below searches at most that row plus any new object.
                    intRtn = Find(strWriteData, , , , , True) '変更20060824
                    If intRtn < 0 Then GetFileInport = intRtn : GoTo FileInput_ErrorHandler

                    blnFg = False

                    ' Find returns 0 when no row has this ID, which marks the line as a new user.
                    If intRtn = 0 Then
                        blnFg = True
                    End If


                    If blnFg = True Then
                        objTmp = New clsUser
                        ' The object's Key property gets the line counter, but its collection key
                        ' is the formatted UserID.
                        objTmp.Key = intj

                        objTmp.UserID = strWriteData
                        mCol.Add(objTmp, VB6.Format(objTmp.UserID))
                    End If


                    ' mCol holds either the row loaded by Find or the object just added, so this
                    ' loop finds the object with strWriteData and exits with objTmp pointing at
                    ' it.
                    For Each objTmp In mCol

                        '変更20070326

                        If objTmp.UserID = strWriteData Then

                            'エラーに対してデータを更新するためファイルのデータをクラスにセット
                            objTmp.UserID = strWriteData
                            objTmp.UserName = Trim(strWKInBuf(1)) 'フィールドが足りないのでとりあえず1をセット
                            objTmp.Kana = Trim(strWKInBuf(2))
                            objTmp.EmployNo = Trim(strWKInBuf(3))
                            objTmp.Department = Trim(strWKInBuf(4))
                            objTmp.Comments = Trim(strWKInBuf(5)) 'コメント
                            'パスワードセキュリティー対応 2018/03/13
                            If IsNumeric(strWKInBuf(6)) Then
                                objTmp.Password = Trim(strWKInBuf(6))
                            Else
                                objTmp.Password = ""
                            End If
                            '--->このあたりからデータ項目が足らない件を対応する
                            objTmp.UserAddress = Trim(strWKInBuf(7))
                            objTmp.TelNo = Trim(strWKInBuf(8))
                            objTmp.MailAddress = Trim(strWKInBuf(9))
                            ' Val makes a non-numeric Sex field 0.
                            objTmp.Sex = Val(strWKInBuf(10))
                            '<---
                            Exit For
                        End If
                    Next

                    If blnErrDbFlg = False Then

                        'blnFg=0の時(新規登録時）新規データセットを確認せず、権限マスタに登録したデータを戻す（レコードセットの中身が見れないため）
                        strWorkSQL = fnGetSelectSQL(strWriteData, "", "", "", "", True, strWhereSql)
                        objDst = fnCreateDynaset(strWorkSQL, objAdpt, strWhereSql)

                        If blnFg = True Then
                            '追加の場合
                            intRtn = fnInsertDB(objTmp, mstrTABLE_NAME)
                        Else

                            ' A failed update is logged below with the file name, line index and
                            ' ID, and the loop moves on to the next line rather than stopping.
                            intRtn = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql) '変更20060824
                            If intRtn < 0 Then

                                'テーブルがロックされている場合
                                If -intRtn = OERROR_TRANSLOCK Then
                                    intDelErr = glngERR_LOCK_TRN
                                Else
                                    intDelErr = -intRtn
                                End If
                                Call LogErr(0, enmSysLogType.enmInportUser, intDelErr, , "UserInport(UpDate) //FileName=" + strFileName + _
                                 "=" + CStr(intk) + " //UserID=" + strWriteData)

                            End If

                        End If

                    ElseIf blnFg = False Then

                        '参照SQLを作成
                        strWorkSQL = fnGetDeleteSQL(strWriteData)
                        'DELETE文実行
                        intRtn = fnExecSQL(strWorkSQL)
                        If intRtn < 0 Then

                            'テーブルがロックされている場合
                            If -intRtn = OERROR_TRANSLOCK Then
                                intDelErr = glngERR_LOCK_TRN
                            Else
                                intDelErr = -intRtn
                            End If
                            Call LogErr(0, enmSysLogType.enmInportUser, 0, , "UserInport(Delete) //FileName=" + strFileName + _
                             "=" + CStr(intk) + " //UserID=" + strWriteData)
                        Else
                            Call LogErr(0, enmSysLogType.enmInportUser, -1, , "UserInport(Delete) //FileName=" + strFileName + _
                              "=" + CStr(intk) + " //UserID=" + strWriteData)

                        End If

                    End If

                    objTmp = Nothing

                End If
                ' The running line count becomes the result. For example, a header plus three data
                ' lines returns 3.
                intRtn = intj

            Next

            GetFileInport = intRtn

            Exit Function

        End If

' Reached by runtime errors, by a failed Find (with GetFileInport already set to Find's code), and
' by falling through when the file is missing. In that last case strErrFileName carries the file
' name.
FileInput_ErrorHandler:

        Call LogErr(0 - Err.Number, enmSysLogType.enmInportUser, -1, , strErrFileName & "//" & Err.Description)
        If intFNo > 0 Then FileClose(intFNo)

    End Function 'UserInport

    ''' <summary>
    ''' Deletes the rows whose userid exactly equals strUserID and returns the deleted-row count,
    ''' which is 0 when nothing matches, or a negative code. A blank ID leaves strWhereSql empty, so
    ''' no DELETE is issued and the result is -1.
    ''' </summary>
    Public Function Delete(ByVal strUserID As String) As Integer

        Dim intErrCode As Integer
        Dim intRtn As Integer
        Dim strWork As String
        Dim strSQL As String
        Dim strWhereSql As String


        On Error GoTo ErrorHandler

        strWhereSql = "" '変更20060824

        strSQL = fnGetSelectSQL(strUserID, "", "", "", "", True, strWhereSql)

        '変更20060824
        If strSQL <> "" And strWhereSql <> "" Then
            intRtn = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
        Else
            ' Code 1 leads to CONTINUE1, which returns -1 and writes a second, generic log entry.
            intErrCode = 1
            Call LogErrA(-intErrCode, "DB", "clsUsers:Delete Method DeleteNG:" & strUserID, False)
            GoTo CONTINUE1
        End If
        '変更20060824

        Delete = intRtn

        Exit Function

CONTINUE1:

        Delete = 0 - intErrCode

        Call LogErrA(0 - intErrCode, "DB", "clsUsers:Delete Method", False)

        Exit Function

ErrorHandler:

        intErrCode = Err.Number
        Call LogErrA(0 - intErrCode, "DB", "clsUsers:Delete Method" & Err.Description) '変更20060824
        strWork = Err.Description
        Delete = 0 - intErrCode

        ' ResetTrans runs only on the runtime-error path, not when the ID is blank or fnDeleteDB
        ' returns -1.
        Call ResetTrans() '変更20060824

    End Function

    ''' <summary>
    ''' Runs DELETE FROM [table] followed by the given WHERE text, which carries values inline with
    ''' quotes already doubled. It returns the affected-row count, or -1 on any exception. If no
    ''' connection object exists, OpenDB is called first.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim strSql As String
        Dim strWk1 As String 'データ情報
        Dim lngTmp As Long

        strWk1 = ""

        If gobjDBConnetction Is Nothing Then
            lngTmp = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            'Open Access database.
            gobjDBConnetction.Open()

            strSql = ""
            ' The square brackets quote the table name as the Access/Jet SQL dialect requires.
            strSql = " DELETE FROM [" & Trim(strTableName) & "] "
            strSql = strSql & strWhereSql

            Dim cmd As New OleDbCommand(strSql, gobjDBConnetction)
            Dim rtn As Integer
            rtn = cmd.ExecuteNonQuery()

            fnDeleteDB = rtn

            'Close Access database.
            gobjDBConnetction.Close()

        Catch e As Exception
            'エラー情報をログに出力
            Call LogErrA(-1, "DB", "clsUsers:fnDelete Method" & e.GetHashCode & "//" & e.Message)
            fnDeleteDB = -1
            ' The connection is closed in the Catch as well, so a failure while executing still
            ' releases it. OleDbConnection.Close does nothing if the connection was never opened.
            gobjDBConnetction.Close()
        End Try

    End Function

End Class
