' Loads the distinct values of one column of tbl_RepToCsvData into a keyed collection of
' clsRepToCsvDataDist items. Find builds the SELECT DISTINCT text with fnGetSelectSQL and fills a
' DataSet through fnCreateDynaset under the name tbl_RepToCsvData_Tmp. It then calls
' fnRemoveMember on the collection, and fnAddDBData numbers each returned value from 1. Item,
' Count, Remove and enumeration all work on the same inner Collection, which the constructor
' creates before any other call can use it. Failures come back as negative numbers instead of
' exceptions.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Collections.Generic
Public Class clsRepToCsvDataDist
	Public Key As String
	Public DesIndex As Integer
	Public DistinctData As String
End Class

Public Class clsRepToCsvDataDists
	Implements System.Collections.IEnumerable
	
	Private mCol As Collection
	
	Private Const mstrTABLE_NAME As String = "tbl_RepToCsvData"  'Table Name in DB
	
	''' <summary>
	''' sKey is used both as the item's Key field and as the collection key, so a duplicate key
	''' makes Collection.Add raise an error; no handler is set, so that error reaches the caller.
	''' </summary>
	Public Function Add(Optional ByRef sKey As String = "") As clsRepToCsvDataDist
		
		Dim objNewMember As clsRepToCsvDataDist
		objNewMember = New clsRepToCsvDataDist
		objNewMember.Key = sKey
		mCol.Add(objNewMember, sKey)
		'Return the object created
		Add = objNewMember
		objNewMember = Nothing
		
	End Function
	
	''' <summary>
	''' vntIndexKey may be a 1-based position or the string key given at insertion; members loaded
	''' by Find have the keys "1", "2" and so on.
	''' </summary>
	Public Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepToCsvDataDist
		Get
			Item = mCol.Item(vntIndexKey)
		End Get
	End Property
	
	Public ReadOnly Property Count() As Integer
		Get
			Count = mCol.Count()
		End Get
	End Property
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		Return mCol.GetEnumerator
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
	
	Public Function Find(ByVal strFindKey As String, ByVal strWhereField As String, ByVal strWhereKey As String, ByVal lngDataType As modVeldeBexEnum.enmDBDataType) As Integer
		
		'------------------------
		' Purpose
		'   Find a recode using WHERE = Keys
		' Argument
		'   FindKey       - The Serch keyn
		'   ColName       - fields name or string for WHERE syntax
		'   ColKey        - Key string for WHERE syntax
		'   DataType      - fields dataypes
		' Return
		'   >0            - Number of recodes found in table
		'   <0            - Found but function error
		'------------------------
		
		Dim lngErrNum As Integer
		Dim lngRow As Integer
		Dim lngRt As Integer
		Dim strSQL As String
		Dim dst As New DataSet
		Dim objAdp As New OleDb.OleDbDataAdapter
		
		' Any runtime error jumps to ErrorHandler, which returns the error number negated.
		On Error GoTo ErrorHandler
		strSQL = fnGetSelectSQL(strFindKey, strWhereField, strWhereKey, lngDataType)
		If strSQL <> "" Then
			dst = fnCreateDynaset(strSQL, objAdp, "tbl_RepToCsvData_Tmp")
		Else
			lngErrNum = glngERR_MAKE_SQL
			GoTo ErrorExit
		End If
		' Existing members go through fnRemoveMember before the new rows are added; a nonzero
		' result stops with glngERR_DELT_COL and no rows are loaded.
		lngRt = fnRemoveMember(mCol)
		If lngRt <> 0 Then lngErrNum = glngERR_DELT_COL : GoTo ErrorExit
		lngRow = fnAddDBData(dst, "tbl_RepToCsvData_Tmp", strFindKey)
		' A negative value means fnAddDBData failed part way; fnRemoveMember is called again on
		' the partly filled collection and the negative code is passed on.
		If lngRow < 0 Then
			Call fnRemoveMember(mCol)
			Find = lngRow
			Exit Function
		End If
		Find = lngRow
		Exit Function
		
' Codes set before this label are positive, so the caller receives, for example, -glngERR_MAKE_SQL
' when no SQL could be built.
ErrorExit: 
		Find = -lngErrNum
		gobjLogging.ErrLog(-lngErrNum, "DB", "clsNodes:Find Method", Nothing)
		Exit Function
		
ErrorHandler: 
		gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:Find Method" & Err.Description, Nothing)
		Find = -Err.Number
		
	End Function
	
	Private Function fnAddDBData(ByRef objDst As Object, ByVal strTbl As String, ByVal strFindKey As String) As Integer
		
		'+++PROCESS+++
		' 1. Add objects from Dataset to collection
		' 2. Return the number of records
		'+++------+++
		
		Dim intCnt As Integer
		Dim rowData As System.Data.DataRow
		Dim objData As clsRepToCsvDataDist
		
		On Error GoTo ErrorHandler
		' Only column 0 of each row is read. With three rows A, B and C, the members get Key and
		' DesIndex 1, 2 and 3 and collection keys "1", "2" and "3", and 3 is returned; an empty
		' result returns 0.
		For	Each rowData In objDst.Tables(strTbl).Rows
			objData = New clsRepToCsvDataDist
			intCnt = intCnt + 1
			objData.Key = intCnt
			objData.DesIndex = intCnt
			objData.DistinctData = rowData.Item(0).ToString()
			mCol.Add(objData, VB6.Format(intCnt))
			objData = Nothing
		Next rowData
		fnAddDBData = intCnt
		Exit Function
		
ErrorHandler: 
		gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnAddDBData Method" & Err.Description, Nothing)
		fnAddDBData = -Err.Number
	End Function
	
	Private Function fnGetSelectSQL(ByVal strFindKey As String, ByVal strWhereField As String, ByVal strWhereKey As String, ByVal lngWhereKeyDataType As modVeldeBexEnum.enmFieldType) As String
		
		Dim strSQL As String
		Dim strWhere As String = ""
		
		On Error GoTo ErrorHandler
		
		If strWhereField.Length > 0 Then
			' Numeric-like types insert the key unquoted and reject non-numeric text. Text doubles
			' single quotes, so a'b becomes 'a''b'. Dates are wrapped in # and rejected if invalid
			' or already containing #. Any other type leaves strWhere empty, so no WHERE clause is
			' added.
			Select Case lngWhereKeyDataType
				Case modVeldeBexEnum.enmFieldType.enmAutoNo, modVeldeBexEnum.enmFieldType.enmNumeric, modVeldeBexEnum.enmFieldType.enmDecimel, modVeldeBexEnum.enmFieldType.enmCheck
					If Not IsNumeric(strWhereKey) Then Return ""
					strWhere = " WHERE " & strWhereField & " = " & strWhereKey & " "
				Case modVeldeBexEnum.enmFieldType.enmText
					strWhere = " WHERE " & strWhereField & " = '" & Replace(strWhereKey, "'", "''") & "' "
				Case modVeldeBexEnum.enmFieldType.enmDateTime
					If Not IsDate(strWhereKey) OrElse strWhereKey.IndexOf("#"c) >= 0 Then Return ""
					strWhere = " WHERE " & strWhereField & " = #" & strWhereKey & "# "
			End Select
		Else
			strWhere = " "
		End If
		' For strFindKey FieldName, field AtNo, key 5 and a numeric type, this yields SELECT
		' DISTINCT FieldName FROM tbl_RepToCsvData WHERE AtNo = 5  ORDER BY FieldName; strFindKey
		' and strWhereField are inserted as given.
		strSQL = "SELECT DISTINCT " & strFindKey & " FROM tbl_RepToCsvData" & strWhere & " ORDER BY " & strFindKey
		Return strSQL
		
ErrorHandler: 
		gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnGetSelectSQL Method" & Err.Description, Nothing)
		Return ""
	End Function

	''' <summary>
	''' Same call that Find makes before reloading, with its return code ignored.
	''' </summary>
	Public Sub DeleteAllCollection()
		Call fnRemoveMember(mCol)
	End Sub
End Class
