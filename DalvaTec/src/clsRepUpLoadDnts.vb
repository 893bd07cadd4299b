' Keeps an in-memory VB Collection of clsRepUpLoadDnt records and moves them to and from the
' tbl_RepUpLoadDnt table through OleDb. Find builds a SELECT with fnGetSelectSQL, loads rows with
' fnCreateDynaset, empties the collection and refills it through fnAddDBData. Update walks the
' collection and, per item, updates the row with that AtNo or inserts a new one, pulling image
' files into the SQL with LOAD_FILE. Delete and DeleteLogID run through fnDeleteDB, and
' GetFileInport reads a text file line by line and writes each numeric-keyed line with a
' parameterized UPDATE. Each database helper opens the shared global connection gobjDBConnetction,
' runs one command and closes it again, so it expects that connection closed on entry, and public
' methods report failure as a negative number after logging it with LogErrA.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Exposes the items by position or key, by count and by For Each, and adds the table's load, save,
''' delete and import operations on top of them.
''' </summary>
Public Class clsRepUpLoadDnts
	Implements System.Collections.IEnumerable
	
	'=========================================================
	'主な処理：RepUpLoadDntテーブル-ユーザテーブルにデータを処理
	'作成：20070306
	'備考：取得したデータをコレクションで処理する
	'=========================================================
	
	'---------------------------------------------------------
	'定数
	'---------------------------------------------------------
	'テーブル名
	Private Const mstrTABLE_NAME As String = "tbl_RepUpLoadDnt"
	
	'---------------------------------------------------------
	'その他のプロパティ型変数定義
	' 内部プロパティ型変数定義
	'---------------------------------------------------------
	Private mlngLastID As Long
	
	'-----プロパティセット
	' LastID
	' 最後のID
	Public ReadOnly Property LastID() As Long
		Get
			LastID = mlngLastID
		End Get
	End Property
	
	
	'---------------------------------------------------------
	'内部変数定義
	'---------------------------------------------------------
	Private mCol As Collection
	
	'-----コレクションへの追加
	Public Function Add(Optional ByRef sKey As String = "") As clsRepUpLoadDnt
		' Creates an empty item, stores it under sKey when one is given and returns it for the
		' caller to fill; a key already in the collection makes Collection.Add raise an error
		' before anything is returned.
		Dim objNewMember As clsRepUpLoadDnt
		objNewMember = New clsRepUpLoadDnt
		
		'set the properties passed into the method
		objNewMember.Key = sKey
		' An empty key stores the item unkeyed, so it can then be reached only by position or by
		' enumeration.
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
	''' The VB Collection treats a numeric argument as a 1-based position and a string as a key, so
	''' Item(1) and Item("1") can be different items; after Find they are the same, because
	''' fnAddDBData keys rows by their row number as text.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepUpLoadDnt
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
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		'this property allows you to enumerate
		'this collection with the For...Each syntax
		GetEnumerator = mCol.GetEnumerator
	End Function
	
	
	
	Public Sub Remove(ByRef vntIndexKey As Object)
		'used when removing an element from the collection
		'vntIndexKey contains either the Index or Key, which is why
		'it is declared as a Variant
		'Syntax: x.Remove(xyz)
		
		
		mCol.Remove(vntIndexKey)
	End Sub
	
	
	''' <summary>
	''' Runs from New, so mCol exists before any other member runs; every member here assumes it is
	''' not Nothing.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		'creates the collection when this class is created
		mCol = New Collection
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Terminate_Renamed()
		'destroys collection when this class is terminated
		mCol = Nothing
	End Sub
	
	
	'------------------------------------------------------------------------------
	'機能：データを削除
	'
	'パラメータ説明　：　strAtID - 削除キー
	'
	'戻り値　Long型  0以上: 削除件数
	'               1: 削除データ無し　?: その他の処理エラー
	'機能説明　：　データを削除する
	'------------------------------------------------------------------------------
	Function Delete(Optional ByRef strAtID As String = "") As Integer
		Dim strWhereSql As String
		Dim strSql As String
		Dim lngErrors As Integer
		
		Const strFunctionName = "Delete", lngModule = 999
		
		strWhereSql = ""
		
		On Error GoTo DeleteErr
		
		' Called only for its WHERE text: with blnUpDate True and strAtID "5", strWhereSql becomes
		' " WHERE  AtNo = 5"; an empty strAtID yields no WHERE at all, so the DELETE covers every
		' row of the table.
		strSql = fnGetSelectSQL(strAtID,  , , True, strWhereSql)
		
		' An empty SQL string means fnGetSelectSQL hit an error and has already logged it.
		If strSql <> "" Then
			Delete = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
		Else
			' With lngErrors at -1, DeleteExit returns 1 and logs code 1.
			lngErrors = -1
			Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Delete Method DeleteNG:" & strAtID)
			GoTo DeleteExit
		End If
		
		Exit Function
		
' Runtime errors return the negated Err.Number; ResetTrans is called only on this path, not after
' a normal delete.
DeleteErr: 
		lngErrors = Err.Number
		Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Delete Method" & Err.Description)
		
		Dim strErrDesc As String
		strErrDesc = Err.Description
		Delete = -lngErrors
		
		Call ResetTrans()
		Exit Function
		
DeleteExit: 
		Delete = -lngErrors
		
		Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Delete Method")
		
	End Function
	
	
	'------------------------------------------------------------------------------
	'機能：データを削除
	'
	'パラメータ説明　：　lngLogID - 削除キー
	'
	'戻り値　Long型  0以上: 削除件数
	'               1: 削除データ無し　?: その他の処理エラー
	'機能説明　：　データを削除する
	'------------------------------------------------------------------------------
	Function DeleteLogID(ByRef lngLogID As Long) As Integer
		Dim strWhereSql As String
		Dim lngErrors As Integer
		
		Const strFunctionName = "Delete", lngModule = 999
		
		strWhereSql = ""
		
		On Error GoTo DeleteErr
		
		' The key goes straight into the condition as a number, e.g. 12 gives " WHERE AtNo = 12",
		' without passing through fnGetSelectSQL.
		strWhereSql = " WHERE AtNo = " & lngLogID
		
		If strWhereSql <> "" Then
			DeleteLogID = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
			' The log entry is written with code 0 whatever fnDeleteDB returned, including -1.
			Call LogErrA(0, "DB", "clsRepUpLoadDnts:Delete Method Delete:" & lngLogID)
		Else
			lngErrors = -1
			Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Delete Method DeleteNG:" & lngLogID)
			GoTo DeleteExit
		End If
		
		Exit Function
		
DeleteErr: 
		lngErrors = Err.Number
		Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Delete Method" & Err.Description)
		
		Dim strErrDesc As String
		strErrDesc = Err.Description
		DeleteLogID = -lngErrors
		
		Call ResetTrans()
		Exit Function
		
DeleteExit: 
		DeleteLogID = -lngErrors
		
		Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Delete Method")
		
	End Function
	
	
	'------------------------------------------------------------------------------
	'機能：データを検索してコレクションにセットする
	'
	'戻り値　Long型　取得件数、エラー時はマイナス値
	'------------------------------------------------------------------------------
	Function Find(Optional ByVal strAtNo As String = "", Optional ByVal strUpID As String = "", Optional ByVal strRepID As String = "") As Integer
		' Returns the number of items loaded or a negative error code. The collection is emptied
		' only after the SELECT has been built and loaded, so an empty SQL string or an error
		' raised while loading leaves the earlier items in place.
		Dim strWhereSql As String
		Dim strSql As String
		Dim lngErrors As Integer
		Dim lRet As Integer
		Dim lngRecCount As Integer
		
		Dim objDAdapter As New OleDbDataAdapter
		Dim objDst As New DataSet
		Dim lngCnt As Integer
		
		Const strFunctionName = "FindTemp", lngModule = 999
		
		On Error GoTo FindErr
		
		' Blank arguments add no condition, so Find() with none loads every row, ordered by RepID
		' then UpID; filled ones go through Val, so " 7 " and "7" both match 7.
		strWhereSql = ""
		
		'検索条件のWhere文
		strSql = fnGetSelectSQL(strAtNo, strUpID, strRepID, False, strWhereSql)
		
		'ユーザーテーブルからデータを抽出
		If strSql <> "" Then
			'RecordSetの取得
			objDst = fnCreateDynaset(strSql, objDAdapter, mstrTABLE_NAME)
		Else
			lngErrors = enmErrorCd.enmDBCreateDyn_Err
			GoTo FindExit
		End If
		
		'既存コレクション削除
		lRet = fnRemoveMember(mCol)
		' Any result other than enmGetCol_Success from fnRemoveMember stops before rows are added,
		' and Find returns the negated enmRmvCol_Failure.
		If lRet <> enmErrorCd.enmGetCol_Success Then
			lngErrors = enmErrorCd.enmRmvCol_Failure
			GoTo FindExit
		End If
		
		'取得したデータをコレクションにセット
		lngCnt = fnAddDBData(objDst)
		If lngCnt < 0 Then
			lngErrors = -lngCnt
			GoTo FindExit
		Else
			Find = lngCnt
		End If
		
		Exit Function
		
' Runtime errors raised anywhere above return the negated Err.Number directly, skipping the
' FindExit log entry.
FindErr: 
		Call LogErrA(Err.Number, "DB", "clsRepUpLoadDnts:Find Method" & Err.Description)
		Find = -Err.Number
		Exit Function
		
FindExit: 
		Find = -lngErrors
		Call LogErrA(-lngErrors, "DB", "clsRepUpLoadDnts:Find Method")
	End Function
	
	''' <summary>
	''' Reads MAX(ATNO) into a scratch table named tmp_LastID and returns it, or 0 when the table is
	''' empty: the NULL maximum concatenates with "" to an empty string and Val("") is 0. Errors are
	''' logged and also leave 0.
	''' </summary>
	Private Function fnGetLastID() As Long
		'******************************************************************************
		'機能：   最後のIDを返す
		'
		'戻り値：   最後のID  データ無しのときは 0
		'******************************************************************************
		Const cstrTempTable As String = "tmp_LastID"
		Dim strWhereSql As String
		Dim strSql As String
		Dim objDr As DataRow
		Dim objDst As New DataSet
		Dim objDAdapter As New OleDbDataAdapter
		Dim lRet As Integer
		
		fnGetLastID = 0
		
		Try
			'最後のIDの取得
			strSql = "SELECT MAX(ATNO) AS MAXID FROM tbl_RepUpLoadDnt"
			
			If strSql <> "" Then
				objDst = fnCreateDynaset(strSql, objDAdapter, cstrTempTable)
			Else
				lRet = enmErrorCd.enmDBCreateDyn_Err
			End If
			
			If Not objDst Is Nothing Then
				If objDst.Tables(cstrTempTable).Rows.Count > 0 Then
					For	Each objDr In objDst.Tables(cstrTempTable).Rows
						fnGetLastID = Val("" & objDr("MAXID"))
						Exit For
					Next 
				End If
			End If
			
		Catch ex As Exception
			LogErrA(-1, "DB", "clsRepoUpLoadDnts:fnGetLastID Method" & ex.GetHashCode & "//" & ex.Message)
		End Try
		
		
	End Function
	
	'------------------------------------------------------------------------------
	'機能：取得したデータをコレクションにセットする
	'
	'戻り値：セットした件数、エラー時はマイナス値
	'------------------------------------------------------------------------------
	Private Function fnAddDBData(ByRef objDst As DataSet, Optional ByVal blnList As Boolean = False) As Integer
		' Appends one item per row of the table named by mstrTABLE_NAME, keyed by a running
		' counter as text ("1", "2", ...); the collection has to be empty first or those keys
		' collide and the add raises an error, which is why Find empties it beforehand.
		Dim objDr As DataRow
		Dim objTmp As clsRepUpLoadDnt
		Dim objTmpObj As Object
		Dim intCnt As Integer
		Dim strTableName As String
		
		strTableName = Trim(mstrTABLE_NAME)
		On Error GoTo fnAddDBDataErr
		
		For	Each objDr In objDst.Tables(strTableName).Rows
			objTmp = New clsRepUpLoadDnt
			
			intCnt = intCnt + 1
			
			' The item's own Key holds the AtNo text, while the collection key below is the row
			' counter, so the two differ in general.
			objTmp.Key = Trim("" & objDr("AtNo"))
			' Val turns a NULL or non-numeric column into 0 instead of failing.
			objTmp.AtNo = Val("" & objDr("AtNo"))
			objTmp.UpID = Val("" & objDr("UpID"))
			objTmp.RepID = Val("" & objDr("RepID"))
			
			objTmpObj = objDr("DntImg")
			' A NULL image column leaves the property untouched rather than assigning an empty
			' array.
			If Not objTmpObj Is Nothing AndAlso Not IsDBNull(objTmpObj) Then
				objTmp.DntImg = CType(objDr("DntImg"), Byte())
			End If
			
			objTmpObj = objDr("DntImgJpeg")
			If Not objTmpObj Is Nothing AndAlso Not IsDBNull(objTmpObj) Then
				objTmp.DntImgJpeg = CType(objDr("DntImgJpeg"), Byte())
			End If
			
			objTmp.Renewal = VB6.Format(objDr("Renewal"), "yyyy/MM/dd HH:mm:ss")
			
			' With three rows the keys are "1", "2" and "3", matching their positions.
			mCol.Add(objTmp, VB6.Format(intCnt))
			objTmp = Nothing
		Next 
		
		fnAddDBData = intCnt
		Exit Function
		
' Items added before the failing row stay in the collection while the method returns the negated
' Err.Number.
fnAddDBDataErr: 
		LogErrA(Err.Number, "DB", "clsRepUpLoadDnts:fnAddDBData Method" & Err.Description)
		fnAddDBData = -Err.Number
	End Function
	
	'------------------------------------------------------------------------------
	'機能：削除用SQLを作成する
	'
	'戻り値：DELETE文
	'------------------------------------------------------------------------------
	Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String
		
		' Builds "DELETE FROM tbl_RepUpLoadDnt WHERE AtNo = n" for one key, or returns an empty
		' string after logging on error.
		On Error GoTo CheckUseridErr
		
		fnGetDeleteSQL = "DELETE FROM tbl_RepUpLoadDnt WHERE"
		fnGetDeleteSQL = fnGetDeleteSQL & " AtNo = " & lngAtNo
		
		Exit Function
		
CheckUseridErr: 
		Call LogErrA(Err.Number, "DB", "clsRepUpLoadDnst:fnGetDeleteSQL Method" & Err.Description)
		fnGetDeleteSQL = ""
	End Function
	
	'------------------------------------------------------------------------------
	'機能：データ取得用SQLを作成する
	'
	'戻り値　String
	'------------------------------------------------------------------------------
	Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "", Optional ByVal strUpID As String = "", Optional ByVal strRepID As String = "", Optional ByVal blnUpDate As Boolean = False, Optional ByRef strWhereSql As String = "") As String
		' Builds "SELECT * FROM tbl_RepUpLoadDnt" with AND-joined equality tests on AtNo, UpID and
		' RepID, handing the WHERE part back through ByRef strWhereSql so Delete, Update and
		' GetFileInport can reuse it in their own statements. Example: strAtNo "3" and strRepID
		' "9" give strWhereSql " WHERE  AtNo = 3 AND  RepID = 9", and the return value adds "
		' ORDER BY RepID, UpID ".
		Dim strEQ As String
		Dim strWildCard As String
		Dim strSql As String
		Dim strWhere As String
		
		strWhere = ""
		
		On Error GoTo fnGetSelectSQLErr
		
		'SELECT文作成
		strSql = "SELECT * FROM tbl_RepUpLoadDnt"
		
		If blnUpDate = True Then
			strEQ = " = "
			strWildCard = ""
		Else
			strEQ = " like "
			strWildCard = "%"
		End If
		
		If Trim(strAtNo) <> "" Then
			' " AND " is put in only when a condition is already present, so the first condition
			' never starts with it.
			strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
			' Val makes non-numeric text such as "abc" into 0, so the test becomes AtNo = 0 rather
			' than an error.
			strWhere = strWhere & " AtNo = " & Val(strAtNo)
		End If
		
		If Trim(strUpID) <> "" Then
			strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
			strWhere = strWhere & " UpID = " & Val(strUpID)
		End If
		
		If Trim(strRepID) <> "" Then
			strWhere = IIf(Trim(strWhere) <> "", strWhere & " AND ", strWhere)
			strWhere = strWhere & " RepID = " & Val(strRepID)
		End If
		
		''-----抽出条件が無し→全権のSELECT作成
		strWhereSql = IIf(Len(strWhere) > 0, " WHERE " & strWhere, "")
		
		fnGetSelectSQL = strSql & strWhereSql & " ORDER BY RepID, UpID "
		
		Exit Function
		
fnGetSelectSQLErr: 
		Call LogErrA(Err.Number, "DB", "clsRepUpLoadDnts:fnGetSelectSQL Method" & Err.Description)
		' Callers test for this empty string to detect failure.
		fnGetSelectSQL = ""
	End Function
	
	'------------------------------------------------------------------------------
	'機能：データを削除する
	'
	'パラメータ説明　：　strTableName - テーブル名
	'　　　　　　　　　strWhereSql - 抽出条件SQL
	'
	'戻り値　Long型　削除件数、エラー時は -1
	'------------------------------------------------------------------------------
	Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
		' Runs DELETE FROM the given table followed by whatever WHERE text is passed, so an empty
		' strWhereSql removes all rows; returns the ExecuteNonQuery count, or -1 on any exception.
		Dim lngRet As Long
		Dim strMsg As String
		Dim strSql As String
		Dim lngLastID As Long
		strSql = ""
		strMsg = ""
		
		'データベースオープンされていない場合
		If gobjDBConnetction Is Nothing Then
			' OpenDB is called only when the global connection is Nothing; the connection is then
			' opened here and closed after the one command.
			lngRet = OpenDB(gstrDbPath, gstrDbFile)
		End If
		
		Try
			' OleDbConnection.Open throws when the connection is already open, which lands in
			' Catch and makes the result -1.
			gobjDBConnetction.Open()
			
			strSql = " DELETE FROM " & strTableName & " "
			strSql = strSql & strWhereSql
			Dim objCmd As OleDbCommand = New OleDbCommand(strSql, gobjDBConnetction)
			Dim iTmp As Integer = objCmd.ExecuteNonQuery
			fnDeleteDB = iTmp
			gobjDBConnetction.Close()
		Catch ex As Exception
			LogErrA(-1, "DB", "clsRepUpLoadDnts:fnDelete Method" & ex.GetHashCode & "//" & ex.Message)
			fnDeleteDB = -1
			' Closing also runs on the failure path so the shared connection is not left open for
			' the next helper.
			gobjDBConnetction.Close()
		End Try
	End Function
	
	'------------------------------------------------------------------------------
	'機能：データを更新する
	'
	'戻り値　Long型
	'
	'機能説明　：ユーザーデータを更新する
	'------------------------------------------------------------------------------
	Private Function fnUpdateDB(ByRef objTmp As clsRepUpLoadDnt, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
		' The SET list follows the order UpID, RepID, DntImg, DntImgText, DntImgJpeg, Renewal in
		' which fnSetDBPara adds its parameters; OleDb binds parameters by their order of
		' addition, so changing either order alone shifts values into the wrong columns. The WHERE
		' text appended after it carries no parameters.
		Dim lngRet As Long
		Dim strSql As String
		Dim strSqlStart As String
		Dim strSqlEnd As String
		
		strSql = ""
		strSqlStart = ""
		strSqlEnd = ""
		
		Try
			strSqlStart = " UPDATE " & strTableName & " "
			strSqlEnd = "SET UpID = @UpID, RepID = @RepID, DntImg = @DntImg, DntImgText = @DntImgText, DntImgJpeg = @DntImgJpeg, Renewal = @Renewal"
			
			strSql = strSqlStart & strSqlEnd & strWhereSql
			
			lngRet = fnSetDBPara(objTmp, strSql)
			fnUpdateDB = CType(lngRet, Integer)
		Catch ex As Exception
			LogErrA(-1, "DB", "clsRepUpLoadDnts:fnUpdateDB Method" & ex.GetHashCode & "//" & ex.Message)
			fnUpdateDB = -1
		End Try
	End Function
	
	'------------------------------------------------------------------------------
	'機能：データを追加する
	'
	'戻り値：追加件数、エラー時は -1
	'------------------------------------------------------------------------------
	Private Function fnInsertDB(ByRef objTmp As clsRepUpLoadDnt, ByVal strTableName As String) As Long
		' Builds a six-column INSERT bound by fnSetDBPara in the same column order; AtNo is not in
		' the list, so it is not written here.
		Dim lngRet As Long
		Dim strSql As String
		Dim strSqlStart As String
		Dim strSqlEnd As String
		
		strSql = ""
		strSqlStart = ""
		strSqlEnd = ""
		
		Try
			strSqlStart = " INSERT INTO " & strTableName & " "
			strSqlEnd = " (UpID, RepID, DntImg, DntImgText, DntImgJpeg, Renewal) "
			strSqlEnd = strSqlEnd & " VALUES( @UpID, @RepID, @DntImg, @DntImgText, @DntImgJpeg, @Renewal) "
			
			strSql = strSqlStart & strSqlEnd
			
			lngRet = fnSetDBPara(objTmp, strSql)
			fnInsertDB = lngRet
		Catch ex As Exception
			LogErrA(-1, "DB", "clsRepUpLoadDnts:fnInsertDB Method" & ex.GetHashCode & "//" & ex.Message)
			fnInsertDB = -1
		End Try
	End Function

    '------------------------------------------------------------------------------
    '機能：SQLを実行する
    '
    '戻り値：処理件数、エラー時は -1
    '------------------------------------------------------------------------------
    Private Function fnExecuteSql(ByVal objTmp As clsRepUpLoadDnt, ByRef strSql As String) As Long
        ' Runs a statement whose only placeholders are, in this order, RepID, UpID and Renewal,
        ' the order fnInsertDBFile and fnUpdateDBFile write them in; image data reaches the
        ' database through LOAD_FILE in the SQL text instead of parameters.
        Dim lngRet As Long
        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile)
        End If
        
        Try
            ' A failed Open is only logged and execution goes on to the command.
            gobjDBConnetction.Open()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepListObject:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try
        Try
            Dim objCmd As OleDbCommand = New OleDbCommand(strSql, gobjDBConnetction)
            objCmd.Parameters.AddWithValue("@RepID", objTmp.RepID)
            objCmd.Parameters.AddWithValue("@UpID", objTmp.UpID)
            Dim prmRenewal As OleDbParameter = New OleDbParameter("@Renewal", OleDbType.Date)
            ' Renewal is stamped with the current time, not the item's Renewal value.
            prmRenewal.Value = Now()
            objCmd.Parameters.Add(prmRenewal)
            Dim intCnt As Integer = objCmd.ExecuteNonQuery
            fnExecuteSql = intCnt
        Catch ex As Exception
            LogErrA(-1, "DB", "fnExecuteSql Method" & ex.GetHashCode & "//" & ex.Message, True)
            fnExecuteSql = -1
        End Try
        Try
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepListObject:fnExecuteSql Method Close()" & ex.GetHashCode & "//" & ex.Message, True)
            ' A failed Close turns the result into -1 even when the command itself succeeded.
            fnExecuteSql = -1
        End Try
    End Function

    '------------------------------------------------------------------------------
    '機能：ファイルを読み込んでデータを追加する
    '
    '戻り値　Long型
    '------------------------------------------------------------------------------
    Private Function fnInsertDBFile(ByRef objTmp As clsRepUpLoadDnt, ByVal strTableName As String) As Long
        ' Inserts a row whose image columns are filled from the files named by DntFileName and
        ' JpgFileName.
        Dim lngRet As Long
        Dim strSql As String
        Dim strSqlStart As String
        Dim strSqlEnd As String
        Dim strSqlFile As String
        
        strSql = ""
        strSqlStart = ""
        strSqlEnd = ""
        strSqlFile = ""
        
        Dim strQuote As String
        strQuote = ControlChars.Quote
        
        Try
            ' A missing file, or an empty file name, leaves that image column out of the statement
            ' instead of failing. The file is read by LOAD_FILE inside the SQL, with its path
            ' placed between double quotes as text, escaped by fnSqlPath.
            If System.IO.File.Exists(objTmp.DntFileName) = True Then
                strSqlEnd = "DntImg "
                strSqlFile = " LOAD_FILE(" & strQuote & fnSqlPath(objTmp.DntFileName) & strQuote & ")"
            End If
            
            If System.IO.File.Exists(objTmp.JpgFileName) = True Then
                ' Separators are added only when an earlier image entry exists, so a lone JPEG
                ' gives just "DntImgJpeg " with no leading comma.
                If strSqlEnd.Length > 0 Then
                    strSqlEnd = strSqlEnd & ", "
                End If
                If strSqlFile.Length > 0 Then
                    strSqlFile = strSqlFile & ", "
                End If
                strSqlEnd = strSqlEnd & "DntImgJpeg "
                strSqlFile = strSqlFile & " LOAD_FILE(" & strQuote & fnSqlPath(objTmp.JpgFileName) & strQuote & ")"
            End If
            
            strSqlStart = " INSERT INTO " & strTableName & " "
            ' With both files present the column list becomes " (RepID, UpID ,DntImg , DntImgJpeg
            ' , Renewal)"; with neither it is " (RepID, UpID , Renewal)" and the values " VALUES(
            ' @RepID, @UpID , @Renewal)".
            strSqlEnd = " (RepID, UpID " & IIf(strSqlEnd.Length > 0, "," & strSqlEnd, "") & ", Renewal)"
            strSqlEnd = strSqlEnd & " VALUES( @RepID, @UpID " & IIf(strSqlFile.Length > 0, "," & strSqlFile, "") & ", " & "@" & "Renewal)"
            
            strSql = strSqlStart & strSqlEnd
            
            ' The placeholders stay RepID, UpID, Renewal in that order whatever files were found,
            ' matching the order fnExecuteSql binds them.
            lngRet = fnExecuteSql(objTmp, strSql)
            fnInsertDBFile = lngRet
            
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUpLoadDnts:fnInsertDBFile Method" & ex.GetHashCode & "//" & ex.Message)
            fnInsertDBFile = -1
        End Try
    End Function

    '------------------------------------------------------------------------------
    '機能：パラメータを設定してSQLを実行する
    '
    '戻り値：処理件数、エラー時は -1
    '------------------------------------------------------------------------------
    Private Function fnSetDBPara(ByVal objTmp As clsRepUpLoadDnt, ByRef strSql As String) As Long
        ' Binds, in order, UpID, RepID, DntImg, DntImgText, DntImgJpeg and Renewal, the order
        ' fnUpdateDB and fnInsertDB use in their SQL text.
        Dim lngRet As Long
        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile)
        End If
        
        Try
            gobjDBConnetction.Open()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUpLoadDnts:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try
        Try
            Dim objCmd As OleDbCommand = New OleDbCommand(strSql, gobjDBConnetction)
            
            objCmd.Parameters.AddWithValue("@UpID", objTmp.UpID)
            objCmd.Parameters.AddWithValue("@RepID", objTmp.RepID)
            objCmd.Parameters.AddWithValue("DntImg", objTmp.DntImg)
            ' DntImgText is always written as an empty string.
            objCmd.Parameters.AddWithValue("DntImgText", "")
            objCmd.Parameters.AddWithValue("@DntImgJpeg", OleDbType.LongVarBinary).Value = objTmp.DntImgJpeg
            
            Dim prmRenewal As OleDbParameter = New OleDbParameter("@Renewal", OleDbType.Date)
            prmRenewal.Value = Now()
            objCmd.Parameters.Add(prmRenewal)
            Dim intCnt As Integer = objCmd.ExecuteNonQuery
            fnSetDBPara = intCnt
        Catch ex As Exception
            LogErrA(-1, "DB", "fnSetDBPara Method" & ex.GetHashCode & "//" & ex.Message, True)
            fnSetDBPara = -1
        End Try
        Try
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUpLoadDnts:fnSetDBPara Method Close()" & ex.GetHashCode & "//" & ex.Message, True)
            ' As in fnExecuteSql, a Close failure overrides a successful count with -1.
            fnSetDBPara = -1
        End Try
        
    End Function

    '------------------------------------------------------------------------------
    '機能：ファイルを読み込んでデータを更新する
    '
    '戻り値　Long型
    '------------------------------------------------------------------------------
    Private Function fnUpdateDBFile(ByRef objTmp As clsRepUpLoadDnt, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        ' Updates the matched rows with the item's RepID and UpID, a fresh Renewal and, for each
        ' image file that exists, its content via LOAD_FILE; a missing file leaves that image
        ' column unchanged.
        Dim lngRet As Long
        Dim strSql As String
        Dim strSqlStart As String
        Dim strSqlEnd As String
        Dim strSqlFile As String
        
        strSql = ""
        strSqlStart = ""
        strSqlEnd = ""
        strSqlFile = ""
        
        Dim strQuote As String
        strQuote = ControlChars.Quote
        
        Try
            'ファイル名の設定
            If System.IO.File.Exists(objTmp.DntFileName) = True Then
                strSqlFile = "DntImg = LOAD_FILE(" & strQuote & fnSqlPath(objTmp.DntFileName) & strQuote & ")"
            End If
            If System.IO.File.Exists(objTmp.JpgFileName) = True Then
                If strSqlFile.Length > 0 Then
                    strSqlFile = strSqlFile & ", "
                End If
                strSqlFile = strSqlFile & "DntImgJpeg = LOAD_FILE(" & strQuote & fnSqlPath(objTmp.JpgFileName) & strQuote & ")"
            End If

            strSqlStart = " UPDATE " & strTableName & " "
            ' The three parameters come first in the SET list so their order stays fixed; with
            ' only the JPEG present the list ends ", Renewal = @Renewal,DntImgJpeg =
            ' LOAD_FILE(...)".
            strSqlEnd = "SET RepID = @RepID, UpID = @UpID, Renewal = @Renewal"
            'ファイルが設定されているときは追加
            If strSqlFile.Length > 0 Then
                strSqlEnd = strSqlEnd & "," & strSqlFile
            End If
            strSql = strSqlStart & strSqlEnd & strWhereSql
            
            'SQL実行
            lngRet = fnExecuteSql(objTmp, strSql)
            
            fnUpdateDBFile = CType(lngRet, Integer)
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUpLoadDnts:fnUpdateDB Method" & ex.GetHashCode & "//" & ex.Message)
            fnUpdateDBFile = -1
        End Try
        
    End Function

    '------------------------------------------------------------------------------
    '機能：全アカウント、キーを指定すると一件更新する
    '
    '戻り値：処理件数、エラー時はマイナス値
    '------------------------------------------------------------------------------
    Public Function Update(Optional ByVal strAtNo As String = "") As Integer
        ' Writes collection items back to the table: each item, or only the one whose AtNo equals
        ' strAtNo, is looked up by AtNo, and an existing row is updated while a missing one is
        ' inserted, both from the item's image files. Returns the number of items written or a
        ' negative error code.
        Dim booUpDateFLG As Boolean
        Dim intCntUp As Integer
        Dim strSql As String
        Dim strTmpID As String
        Dim strTableName As String
        Dim objDAdapter As New OleDbDataAdapter
        Dim objDst As New DataSet
        Dim objTmp As clsRepUpLoadDnt
        Dim lRet As Integer
        Dim lngErrors As Integer
        Dim strWhereSql As String
        
        strWhereSql = ""

        On Error GoTo fnUpDateErr
        
        strTableName = Trim(mstrTABLE_NAME)
        
        For	Each objTmp In mCol
            'UPDATE対象の抽出条件
            If Trim(strAtNo) <> "" Then
                ' The match compares text, so strAtNo "007" never matches AtNo 7 while "7" does.
                If VB6.Format(objTmp.AtNo) <> Trim(strAtNo) Then
                    GoTo NxtID
                End If
                booUpDateFLG = 1
            End If
            
            'UPDATE対象条件
            If Trim(strAtNo) = "" Then
                ' Without a key, each item's own AtNo selects the row it is checked against.
                strTmpID = objTmp.AtNo
            Else
                strTmpID = strAtNo
            End If
            
            '検索条件のWhere文
            strSql = fnGetSelectSQL(strTmpID, , , True, strWhereSql)
            
            If strSql <> "" Then
                ' The query only checks whether the row exists; its data is not copied into the
                ' item.
                objDst = fnCreateDynaset(strSql, objDAdapter, mstrTABLE_NAME)
            Else
                GoTo fnUpDateErr
            End If
            
            Dim objDT As DataTable
            objDT = objDst.Tables(strTableName)
            If Not objDT Is Nothing Then
                If objDT.Rows.Count > 0 Then
                    ' The UPDATE reuses the WHERE that fnGetSelectSQL produced for the same AtNo.
                    lRet = fnUpdateDBFile(objTmp, strTableName, strWhereSql)
                    If lRet < 0 Then
                        lngErrors = -lRet
                        GoTo fnUpDateExit
                    End If
                Else
                    lRet = fnInsertDBFile(objTmp, strTableName)
                End If
            Else
                lRet = fnInsertDBFile(objTmp, strTableName)
            End If
            ' A negative result stops the loop; items already written stay written.
            If lRet < 0 Then lngErrors = -lRet : GoTo fnUpDateExit
            
            'レコード更新件数ｶｳﾝﾄ処理
            intCntUp = intCntUp + 1
NxtID: 
            ' With a key, the loop ends right after the matching item; with none, every item is
            ' visited.
            If booUpDateFLG = True Then
                Exit For
            End If
        Next 
        
        Update = intCntUp
        
        Exit Function
        
fnUpDateErr: 
        Update = -Err.Number
        LogErrA(Err.Number, "DB", "clsRepUpLoadDnts:Update Method " & Err.Description)
        Exit Function
        
fnUpDateExit: 
        Update = -lngErrors
        LogErrA(lngErrors, "DB", "clsRepUpLoadDnts:Update Method")
    End Function
    
    '------------------------------------------------------------------------------
    '機能：コレクションを空にする
    '
    '機能説明：コレクションを空にする
    '------------------------------------------------------------------------------
    Public Sub DeleteAllCollection()
        ' Empties only the collection; the table is untouched and the result of fnRemoveMember is
        ' not used.
        Dim lRet As Integer
        lRet = fnRemoveMember(mCol)
    End Sub

    '------------------------------------------------------------------------------
    '機能：データインポート
    '
    'パラメータ説明　：　strFileName - 取込みファイル名
    '
    '戻り値　Long型　処理した行数、エラー時は 0
    '
    '機能説明　：　データのインポートを行う
    '機能説明　：　ファイルが存在しないのは、データなしではなく、エラーとする
    '------------------------------------------------------------------------------
    Function GetFileInport(ByRef strFileName As String) As Integer

        ' Reads a text file and, for each line whose first field is numeric, loads the row with
        ' that AtNo and writes it back with fnUpdateDB. Returns the number of lines handled, or 0
        ' when it leaves through the error label, because no value is assigned on that path.
        Const strFunctionName = "GetInputData", lngModule = 999
        
        Dim strErrMsg As String
        strErrMsg = ""
        
        Dim objDAdapter As New OleDbDataAdapter
        Dim objDst As Object
        
        Dim objTmp As clsRepUpLoadDnt
        
        Dim strCsvLine() As String
        Erase strCsvLine
        Dim strColData() As String

        Dim intFileNo As Short, shtLine As Short, shtFieldMax As Short
        Dim lngRet As Integer

        Dim strSplitData() As String

        Dim lngErrors As Integer

        Dim strWhere As String = ""
        Dim strSql As String

        Dim strTmpData() As String
        Erase strTmpData
        Dim shtCnt As Integer
        Dim j As Short

        Dim lngCntUp As Integer         'レコード更新件数ｶｳﾝﾄ

        Dim shtCntDp As Short
        Dim lngRecCountAll As Integer

        On Error GoTo GetFileInportErr

        ' Dir returns an empty string for a missing file, so a missing file is handled as an error
        ' and its name goes into the log message.
        If Len(Dir(strFileName)) <= 0 Then
            strErrMsg = strFileName & "無し"
            GoTo GetFileInportErr
        End If

        'strFIleNameから それぞれのFild Nameをセットする
        intFileNo = FreeFile()
        FileOpen(intFileNo, strFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
        j = 0
        ' Lines are stored from index 1, leaving index 0 unused; a three-line file gives j = 3 and
        ' strCsvLine(1) to (3). An empty file gives j = 0, the loop below does nothing and 0 is
        ' returned.
        Do Until EOF(intFileNo)
            j = j + 1
            ReDim Preserve strCsvLine(j)
            strCsvLine(j) = LineInput(intFileNo)
        Loop
        FileClose(intFileNo)
        intFileNo = 0

        shtCntDp = 0

        For shtLine = 1 To j
            strColData = Split(strCsvLine(shtLine), ",")

            '-----分けたデータをセット
            lngRet = CheckSplitData(strCsvLine(shtLine), 5, strTmpData)

            ' Every line is counted, numeric or not; the count becomes the item key and, at the
            ' end, the return value.
            shtCntDp = shtCntDp + 1

            '----新ID判断用のデータが数字かをチェック
            If IsNumeric(strTmpData(0)) Then
                ' The first field is the search key, and Find replaces the whole collection with
                ' the rows for that AtNo, so the collection's earlier contents are lost during an
                ' import.
                lngRet = Find(strTmpData(0))
                ' The found row is the base, so the columns the line does not hold keep their values.
                If lngRet > 0 Then objTmp = mCol.Item(1) Else objTmp = New clsRepUpLoadDnt
                objTmp.Key = CStr(shtCntDp)
                ' The same first field that served as the AtNo key is also written into RepID.
                objTmp.RepID = Val(strTmpData(0))

                'データを取得して、データベースに存在するか判断
                strSql = fnGetSelectSQL(strTmpData(0),  , , True, strWhere)

                If strSql = "" Then
                    GoTo GetFileInportErr
                Else
                    objDst = fnCreateDynaset(strSql, objDAdapter, mstrTABLE_NAME)
                End If

                'DBのUpdate処理
                lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhere)
                If lngRet < 0 Then
                    ' A lock error is mapped to glngERR_LOCK_TRN and other errors keep their own
                    ' code; both leave through the error label, so the return value is still 0.
                    If -lngRet = OERROR_TRANSLOCK Then
                        lngErrors = glngERR_LOCK_TRN
                        GoTo GetFileInportErr
                    Else
                        lngErrors = -lngRet
                        GoTo GetFileInportErr
                    End If
                End If

                objTmp = Nothing
            End If
            ' After a full pass lngErrors equals the line count, e.g. 3 for a three-line file.
            lngErrors = shtCntDp
        Next
        GetFileInport = lngErrors

        Exit Function


GetFileInportErr:
        Call LogErrA(Err.Number, "FILE", "clsRepUpLoadDnts.fnWorkClassInitialize Method" & Err.Description & "==" & strErrMsg)
        ' intFileNo is reset to 0 after a normal close, so only a failure while reading closes the
        ' file here.
        If intFileNo > 0 Then FileClose(intFileNo)

    End Function
End Class
