' Keeps an in-memory, keyed collection of report-definition records that mirrors the tbl_RepList
' table, and moves those records between the table, the collection and import files. Find clears
' the collection and refills it from a SELECT built by fnGetSelectSQL. Update walks the collection
' and, for each member, looks up the row by RepAtID, then updates or inserts it through fnUpdateDB
' or fnInsertDB; both of those bind their values in fnSetDBPara. The two import methods read a
' comma-separated file, get a table name and number from fnCheckTableFile, add one record to the
' collection and write it the same update-or-insert way. All writes go through the shared
' gobjDBConnetction, which is opened before and closed after each statement, so callers cannot
' rely on it staying open.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Enumerable wrapper around a VB Collection; For Each over an instance yields the stored
''' clsRepList members in the order they were added.
''' </summary>
Public Class clsRepLists
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Keys depend on the path that filled the collection: Find stores each member under its
    ''' RepAtID text, the imports under RepID text, and Add under the caller's key. Collection.Add
    ''' raises an error for a key already present, so the paths can collide; for example, RepAtID 3
    ''' and RepID "3" both give the key "3".
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Table read and written by the SQL in this class, and also the DataSet table name Find loads
    ''' into. fnGetDeleteSQL, fnGetSelectSQL and GetMaxRepID spell tbl_RepList literally, so
    ''' changing this constant does not change those statements.
    ''' </summary>
    Private Const mstrTABLE_NAME As String = "tbl_RepList"

    ''' <summary>
    ''' Creates an empty member whose only set value is Key and appends it to the collection without
    ''' touching the database. An empty key stores it unkeyed, so it can be reached only by
    ''' position. A key already in the collection makes Collection.Add raise an error, and no member
    ''' is returned.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsRepList
        Dim objNewMember As clsRepList
        Dim lngRetVal As Long
        Dim strTmpDataBaseName As String
        Dim strTmpTableName As String
        Dim strMsgText(5) As String
        Dim blnCheckDataBase As Boolean

        objNewMember = New clsRepList

        'set the properties passed into the method
        objNewMember.Key = sKey

        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        ' The function result already holds the reference, so clearing the local does not affect
        ' what the caller receives.
        objNewMember = Nothing
    End Function

    ''' <summary>
    ''' VB Collection looks up by key when vntIndexKey is a String and by 1-based position
    ''' otherwise. After Find, the member with RepAtID 12 is Item("12"), while Item(12) is the
    ''' twelfth member. A missing key, or an index outside 1 to Count, raises an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepList

        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    ''' <summary>
    ''' Number of members now held in memory, not the number of rows in the table.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        'this property allows you to enumerate
        'this collection with the For...Each syntax

        GetEnumerator = mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes from the collection only; the tbl_RepList row is left untouched. A key or position
    ''' that is not present raises an error to the caller.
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
    ''' The collection is built here, so mCol exists before any Add, Find or import runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    ''' <summary>
    ''' Runs when the garbage collector finalizes the instance and only drops the collection
    ''' reference; nothing is written back to the database.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Deletes every tbl_RepList row whose RepID text equals strRepID and returns the number of
    ''' rows removed, or -1 when fnDeleteDB fails. The Val gate treats an argument without a
    ''' non-zero numeric prefix as nothing to delete: "", "abc" and "0" return 0 without a query,
    ''' while "12" builds WHERE RepID = '12'. The gate tests only the numeric prefix and the quoted
    ''' text is the whole argument, so "12b" passes and matches RepID '12b'. The collection is not
    ''' changed.
    ''' </summary>
    Public Function DeleteData(ByRef strRepID As String) As Integer
        'DB delete
        'This method is used in Delete DB

        Dim strTmpWhereSql As String = ""
        Dim blnRetBool As Boolean
        Dim lngRetVal As Integer
        Dim strMsgText As String

        On Error GoTo ErrorHandler

        If Val(strRepID) = 0 Then
            lngRetVal = 0
            GoTo ErrorExit
        Else
            'Edit WHERE sql
            strTmpWhereSql = " WHERE RepID = '" & Replace(strRepID, "'", "''") & "'"
            If Not strTmpWhereSql = "" Then
                'Delete DB
                lngRetVal = fnDeleteDB(mstrTABLE_NAME, strTmpWhereSql)
            Else
                'set Msg text
                lngRetVal = -1

                Call LogErrA(-(lngRetVal), "DB", "clsRepLists:DeleteData Method DeleteNG:" & strRepID, False)

                GoTo ErrorExit
            End If

            ' The value from fnDeleteDB is returned unchanged: rows affected (0 when nothing
            ' matched) or -1.
            DeleteData = lngRetVal
            Exit Function
        End If

' Reached from the zero gate, where lngRetVal is 0, so the result is 0 and a log entry is still
' written.
ErrorExit:
        'set return Value
        DeleteData = -(lngRetVal)

        Call LogErrA(-(lngRetVal), "DB", "clsRepFields:Delete Method", False)
        Exit Function

' A runtime error returns the negated error number; ResetTrans is called only on this path.
ErrorHandler:
        lngRetVal = Err.Number
        Call LogErrA(-(lngRetVal), "DB", "clsRepFields:Delete Method" & Err.Description, False)
        Dim strErrText As String = Err.Description
        DeleteData = -(lngRetVal)
        Call ResetTrans()
    End Function

    ''' <summary>
    ''' Loads the collection from tbl_RepList and returns the number of members loaded. Each
    ''' non-blank argument adds an equality filter, a blank one adds none, and rows are ordered by
    ''' RepID. The collection is cleared first, so on success it holds exactly the matching rows,
    ''' each keyed by its RepAtID text. Failures return a negative code: -glngERR_MAKE_SQL,
    ''' -glngERR_DELT_COL, a negative from fnAddDBData, or the negated runtime error number.
    ''' Example: Find(, , "tbl_RepData_3") runs SELECT * FROM tbl_RepList WHERE  RepTableName
    ''' ='tbl_RepData_3' ORDER BY RepID.
    ''' </summary>
    Public Function Find(Optional ByVal strRepAtID As String = "", Optional ByVal strRepID As String = "", Optional ByVal strTableName As String = "", Optional ByVal strPaperSize As String = "", Optional ByVal strPaperType As String = "", Optional ByVal strRepCode As String = "") As Integer
        Dim strSql As String
        Dim lngRetVal As Integer
        Dim lngEndNum As Integer
        Dim DR As OleDbDataReader
        Dim objdst As DataSet = New DataSet
        Dim objCmd As OleDbCommand
        Dim objDa As OleDbDataAdapter = New OleDbDataAdapter
        Dim strTmpWhereSql As String = ""

        On Error GoTo ErrorHandler

        'set SelectSQL
        strSql = fnGetSelectSQL(strRepAtID, strRepID, strTableName, strPaperSize, strPaperType, strRepCode, False, strTmpWhereSql)

        'SQL->DataSet
        If (Not strSql = "") Then
            ' The DataSet table is named mstrTABLE_NAME because fnAddDBData reads
            ' objDst.Tables(mstrTABLE_NAME); the two names must stay equal.
            objdst = fnCreateDynaset(strSql, objDa, mstrTABLE_NAME)
        Else
            ' An empty SQL string is fnGetSelectSQL's failure signal. Find then returns
            ' -glngERR_MAKE_SQL before the collection is cleared, so the old members are kept.
            lngEndNum = glngERR_MAKE_SQL
            GoTo ErrorExit
        End If

        'remove Collection
        lngRetVal = fnRemoveMember(mCol)

        ' A nonzero result from fnRemoveMember aborts with -glngERR_DELT_COL before any row is
        ' added.
        If Not lngRetVal = 0 Then
            lngEndNum = glngERR_DELT_COL
        Else

            'Add Data in Collection
            lngRetVal = fnAddDBData(objdst)

            ' A negative from fnAddDBData is passed straight back, and rows converted before the
            ' failure stay in the collection. A result of 0 means no row matched, which leaves the
            ' collection empty.
            If lngRetVal < 0 Then
                Find = lngRetVal
                Exit Function
            End If

            objdst = Nothing

            'Normal exit Function
            Find = lngRetVal
            Exit Function
        End If

ErrorExit:
        'set return Value
        Find = -(lngEndNum)

        Call LogErrA(-(lngEndNum), "DB", "clsRepList:Find Method", False)
        Exit Function

' Runtime errors return the negated Err.Number; by then the collection may already be cleared.
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepList:Find Method" & Err.Description, False)
        Find = -Err.Number
    End Function

    ''' <summary>
    ''' Converts each row of the loaded DataSet table into a clsRepList, adds it to mCol, and
    ''' returns the row count or the negated error number. Every field goes through "" &amp; value,
    ''' which turns a DBNull into an empty string. Text fields are then trimmed and numeric fields
    ''' passed through Val, so a null PaperSize becomes 0.
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer
        Dim objTmp As clsRepList
        Dim objDR As DataRow
        Dim lngRetVal As Integer
        Dim strTmpBuff As String = ""
        Dim strTmpData As String = ""
        Dim strTmpTableName As String

        strTmpTableName = Trim(mstrTABLE_NAME)
        On Error GoTo ErrorHandler

        For Each objDR In objDst.Tables(strTmpTableName).Rows
            objTmp = New clsRepList
            lngRetVal = lngRetVal + 1

            'Add Member Data
            objTmp.Key = Trim("" & objDR("RepAtID"))
            objTmp.RepAtID = Val("" & objDR("RepAtID"))
            objTmp.RepID = Trim("" & objDR("RepID"))
            objTmp.RepCode = Trim("" & objDR("RepCode"))
            objTmp.ReportName = Trim("" & objDR("ReportName"))
            objTmp.RepTableName = Trim("" & objDR("RepTableName"))
            strTmpData = objTmp.RepTableName

            strTmpBuff = Trim("" & objDR("LORRALORFormatFileName"))
            ' Path fields may contain the full-width backslash "＼". Each one is replaced with the
            ' ASCII "\" so the value works as a file-system path; for example, "Rep＼a.pdf" becomes
            ' "Rep\a.pdf". The same step repeats for each path and folder field below.
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.LORRALORFormatFileName = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.LORRALORFormatFileName = strTmpBuff
            End If

            strTmpBuff = Trim("" & objDR("PDFFormatFileName"))
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.PDFFormatFileName = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.PDFFormatFileName = strTmpBuff
            End If

            strTmpBuff = Trim("" & objDR("DntOutputFolder"))
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.DntOutputFolder = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.DntOutputFolder = strTmpBuff
            End If

            strTmpBuff = Trim("" & objDR("CsvOutputFolder"))
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.CsvOutputFolder = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.CsvOutputFolder = strTmpBuff
            End If

            strTmpBuff = Trim("" & objDR("ExcelPrintFormatFile"))
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.ExcelPrintFormatFile = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.ExcelPrintFormatFile = strTmpBuff
            End If

            strTmpBuff = Trim("" & objDR("TiffFormatFileName"))
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.TiffFormatFileName = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.TiffFormatFileName = strTmpBuff
            End If

            strTmpBuff = Trim("" & objDR("AxisFormatFile"))
            If strTmpBuff.IndexOf("＼") >= 0 Then
                objTmp.AxisFormatFile = strTmpBuff.Replace("＼", "\")
            Else
                objTmp.AxisFormatFile = strTmpBuff
            End If


            objTmp.PaperSize = Val("" & objDR("PaperSize"))
            objTmp.PaperType = Val("" & objDR("PaperType"))
            objTmp.XAxis = Val("" & objDR("XAxis"))
            objTmp.YAxis = Val("" & objDR("YAxis"))
            objTmp.Comments = Trim("" & objDR("Comments"))
            ' Renewal is kept as text in "yyyy/MM/dd HH:mm:ss" form, not as a Date. It is not
            ' written back, because fnSetDBPara stamps Renewal with the current time.
            objTmp.Renewal = VB6.Format(objDR("Renewal"), "yyyy/MM/dd HH:mm:ss")
            objTmp.LinkRecNoFieldName = Trim("" & objDR("LinkRecNoFieldName"))
            objTmp.LinkRecFIndexNo = Val("" & objDR("LinkRecFIndexNo"))

            'Add Member 
            mCol.Add(objTmp, VB6.Format(objTmp.RepAtID, ""))

            objTmp = Nothing
        Next

        'END
        fnAddDBData = lngRetVal
        Exit Function

ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepList:fnAddDBData Method" & Err.Description, False)
        fnAddDBData = -Err.Number
    End Function

    ''' <summary>
    ''' Builds a delete on an AtNo column for the literal table tbl_RepList; for example, 5 gives
    ''' "DELETE FROM tbl_RepList WHERE AtNo = 5". A runtime error yields "".
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String

        On Error GoTo ErrorHandler

        fnGetDeleteSQL = "DELETE FROM tbl_RepList WHERE"
        fnGetDeleteSQL = fnGetDeleteSQL & " AtNo = " & lngAtNo

        Exit Function
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepList:fnGetDeleteSQL Method" & Err.Description, False)
        fnGetDeleteSQL = ""
    End Function

    ''' <summary>
    ''' Builds "SELECT * FROM tbl_RepList", a WHERE of equality tests joined with AND (one per
    ''' non-blank argument), and ORDER BY RepID. The WHERE part alone also comes back through
    ''' strWhereSql, so Update and the imports can reuse it in an UPDATE aimed at the rows the
    ''' SELECT found. Numeric columns get Val of the argument; text columns get the argument in
    ''' quotes with apostrophes doubled. Example: strAtNo "4" and strRepID "A'1" give " WHERE
    ''' RepAtID = 4 AND  RepID = 'A''1'". With all arguments blank, strWhereSql is "" and every row
    ''' is selected.
    ''' </summary>
    Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "", Optional ByVal strRepID As String = "", Optional ByVal strTableName As String = "", Optional ByVal strPaperSize As String = "", Optional ByVal strPaperType As String = "", Optional ByVal strRepCode As String = "", Optional ByVal blnUpDate As Boolean = False, Optional ByRef strWhereSql As String = "") As String
        Dim strTmpSql As String
        Dim strTmpWhereSql As String = ""
        Dim strTmpSW1 As String
        Dim strTmpSW2 As String

        On Error GoTo ErrorHandler

        'Make SELECT Sql
        strTmpSql = "SELECT * FROM tbl_RepList"

        'SW Make fnGetSelectSQL dual use.
        '0=SELECT, 1=UPDATE
        If blnUpDate = True Then
            'UpdateSQL
            strTmpSW1 = " = "
            strTmpSW2 = ""
        Else
            'SelectSQL
            strTmpSW1 = " like "
            strTmpSW2 = "%"
        End If

        'Edit Where sql
        'AtNo
        If Not Trim(strAtNo) = "" Then
            ' " AND " is prepended only once an earlier condition exists, so the first condition
            ' has no leading connector; the same pattern repeats for each column below.
            strTmpWhereSql = IIf(Not Trim(strTmpWhereSql) = "", strTmpWhereSql & " AND ", strTmpWhereSql)
            ' Val keeps the SQL numeric even for bad input: "abc" becomes RepAtID = 0.
            strTmpWhereSql = strTmpWhereSql & " RepAtID = " & Val(strAtNo)
        End If

        'TableName
        If Not Trim(strTableName) = "" Then
            strTmpWhereSql = IIf(Not Trim(strTmpWhereSql) = "", strTmpWhereSql & " AND ", strTmpWhereSql)
            ' Blankness is tested on the trimmed argument, but the untrimmed value goes inside the
            ' quotes, so " x" matches only " x".
            strTmpWhereSql = strTmpWhereSql & " RepTableName ='" & Replace(strTableName, "'", "''") & "'"
        End If

        'RepID
        If Not Trim(strRepID) = "" Then
            strTmpWhereSql = IIf(Not Trim(strTmpWhereSql) = "", strTmpWhereSql & " AND ", strTmpWhereSql)
            strTmpWhereSql = strTmpWhereSql & " RepID = '" & Replace(strRepID, "'", "''") & "'"
        End If

        'RepCode
        If Not Trim(strRepCode) = "" Then
            strTmpWhereSql = IIf(Not Trim(strTmpWhereSql) = "", strTmpWhereSql & " AND ", strTmpWhereSql)
            strTmpWhereSql = strTmpWhereSql & " RepCode = '" & Replace(strRepCode, "'", "''") & "'"
        End If

        'PaperSize
        If Not Trim(strPaperSize) = "" Then
            strTmpWhereSql = IIf(Not Trim(strTmpWhereSql) = "", strTmpWhereSql & " AND ", strTmpWhereSql)
            strTmpWhereSql = strTmpWhereSql & " PaperSize = " & Val(strPaperSize)
        End If

        'PaperType
        If Not Trim(strPaperType) = "" Then
            strTmpWhereSql = IIf(Not Trim(strTmpWhereSql) = "", strTmpWhereSql & " AND ", strTmpWhereSql)
            strTmpWhereSql = strTmpWhereSql & " PaperType = " & Val(strPaperType)
        End If

        'Create Where Sql
        strWhereSql = IIf(Len(strTmpWhereSql) > 0, " WHERE " & strTmpWhereSql, "")

        ' The ORDER BY sets the order in which Find adds members to the collection.
        strTmpSql = strTmpSql & strWhereSql & " ORDER BY RepID "

        fnGetSelectSQL = strTmpSql
        Exit Function
' Callers test for an empty string as the failure signal.
ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepList:fnGetSelectSQL Method" & Err.Description, False)
        fnGetSelectSQL = ""
    End Function

    ''' <summary>
    ''' Runs DELETE FROM strTableName followed by strWhereSql, both inserted as given, and returns
    ''' rows affected or -1. The WHERE must be complete and already escaped, as DeleteData supplies
    ''' it; an empty one would delete every row. OpenDB runs only when no connection object exists.
    ''' The connection must be closed on entry, because opening an open connection throws and the
    ''' Catch returns -1. It is closed on both paths.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim strSql As String
        Dim lngRtnVal As Long
        Dim strTmpFileName As String = ""
        Dim strTmpPass As String = ""
        Dim PicByteArray() As Byte

        If gobjDBConnetction Is Nothing Then
            lngRtnVal = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            gobjDBConnetction.Open()
            'Make SQL
            strSql = " DELETE FROM " & strTableName & " "
            strSql = strSql & strWhereSql

            Dim Cmd1 As OleDbCommand = New OleDbCommand(strSql, gobjDBConnetction)
            Dim intRtn As Integer = Cmd1.ExecuteNonQuery()

            fnDeleteDB = intRtn

            gobjDBConnetction.Close()

        Catch objException As Exception
            ' エラー処理
            Call LogErrA(-1, "DB", "clsRepLists:fnDelete Method" & objException.GetHashCode & "//" & objException.Message, False)
            fnDeleteDB = -1 ' 失敗
            gobjDBConnetction.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds an UPDATE over 19 columns of strTableName with the caller's WHERE, passes it to
    ''' fnSetDBPara, and returns rows affected or -1. RepAtID is not in the SET list, so the WHERE
    ''' alone decides which rows change, and their RepAtID is kept.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsRepList, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim strSql As String
        Dim lngRtnVal As Long
        Dim strTmpFileName As String = ""
        Dim strTmpPass As String = ""
        Dim PicByteArray() As Byte

        Dim strSetSql As String = ""

        Try

            'Make SQL
            strSql = " UPDATE " & strTableName & " "

            ' OleDb binds parameters by position, not by name. The placeholder order here must
            ' therefore match the order of the parameters added in fnSetDBPara, and the INSERT
            ' column list must use the same order.
            strSetSql = "SET RepID = @RepID, RepCode = @RepCode, ReportName = @ReportName, RepTableName = @RepTableName, LORRALORFormatFileName = @LORRALORFormatFileName, PDFFormatFileName = @PDFFormatFileName, TiffFormatFileName = @TiffFormatFileName, DntOutputFolder = @DntOutputFolder, CsvOutputFolder = @CsvOutputFolder, PaperSize = @PaperSize, PaperType = @PaperType, XAxis = @XAxis, YAxis = @YAxis, ExcelPrintFormatFile = @ExcelPrintFormatFile, AxisFormatFile = @AxisFormatFile, Comments = @Comments, Renewal = @Renewal, LinkRecNoFieldName = @LinkRecNoFieldName, LinkRecFIndexNo = @LinkRecFIndexNo "

            strSql = strSql & strSetSql
            strSql = strSql & strWhereSql

            lngRtnVal = fnSetDBPara(objTmp, strSql)
            fnUpdateDB = lngRtnVal

        Catch objException As Exception
            ' エラー処理
            Call LogErrA(-1, "DB", "clsRepLists:fnUpdateDB Method" & objException.GetHashCode & "//" & objException.Message, False)

            fnUpdateDB = -1    ' 失敗
        End Try

    End Function

    ''' <summary>
    ''' Inserts one row with the same 19 columns, in the same order as fnUpdateDB, through
    ''' fnSetDBPara. Returns 1 on success or -1. RepAtID is not among the columns, so this path
    ''' never writes the member's RepAtID.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsRepList, ByVal strTableName As String) As Long

        Dim strSql As String
        Dim lngRtnVal As Long
        Dim strTmpFileName As String = ""
        Dim strTmpPass As String = ""
        Dim PicByteArray() As Byte
        Dim strSetSql As String = ""
        Dim strInsValue As String = ""

        Try


            'Make SQL
            strSql = " INSERT INTO " & strTableName & " "
            strSetSql = " (RepID, RepCode, ReportName, RepTableName, LORRALORFormatFileName, PDFFormatFileName, TiffFormatFileName, DntOutputFolder, CsvOutputFolder, PaperSize, PaperType, XAxis, YAxis, ExcelPrintFormatFile, AxisFormatFile, Comments, Renewal,LinkRecNoFieldName, LinkRecFIndexNo) "

            strInsValue = " VALUES( @RepID, @RepCode, @ReportName, @RepTableName, @LORRALORFormatFileName, @PDFFormatFileName, @TiffFormatFileName, @DntOutputFolder, @CsvOutputFolder, @PaperSize, @PaperType, @XAxis, @YAxis, @ExcelPrintFormatFile, @AxisFormatFile, @Comments, @Renewal, @LinkRecNoFieldName, @LinkRecFIndexNo)"


            strSql = strSql & strSetSql & strInsValue

            lngRtnVal = fnSetDBPara(objTmp, strSql)
            fnInsertDB = lngRtnVal

        Catch objException As Exception
            ' エラー処理
            Call LogErrA(-1, "DB", "clsRepLists:fnInsertDB Method" & objException.GetHashCode & "//" & objException.Message, False)

            fnInsertDB = -1    ' 失敗
        End Try

    End Function

    ''' <summary>
    ''' Opens the shared connection if needed, binds the member's values in placeholder order,
    ''' executes, then closes the connection; returns rows affected or -1. A failure to open is only
    ''' logged, and the command is still attempted, so it then fails into the second Catch. A
    ''' failure to close also makes the result -1, even after a successful execute. strSql is not
    ''' modified.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsRepList, ByRef strSql As String) As Long

        Dim lngRtnVal As Long
        Dim strTmpFileName As String = ""
        Dim strTmpPass As String = ""
        Dim PicByteArray() As Byte

        ' OpenDB runs only when no connection object exists yet; an existing but closed connection
        ' is opened below instead.
        If gobjDBConnetction Is Nothing Then
            lngRtnVal = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try

            '接続OK→接続済み確認
            If gobjDBConnetction.State = ConnectionState.Open Then
                ''すでに設定済み
            Else
                gobjDBConnetction.Open()
            End If

        Catch objException As Exception
            Call LogErrA(-1, "DB", "clsRepList:fnSetDBPara Method OpenDB" & objException.GetHashCode & "//" & objException.Message, True)
        End Try

        Try

            ''接続済み
            Dim Cmd1 As OleDbCommand = New OleDbCommand(strSql, gobjDBConnetction)
            Cmd1.Parameters.AddWithValue("@RepID", objTmp.RepID)
            Cmd1.Parameters.AddWithValue("@RepCode", objTmp.RepCode)
            Cmd1.Parameters.AddWithValue("@ReportName", objTmp.ReportName)
            Cmd1.Parameters.AddWithValue("@RepTableName", objTmp.RepTableName)
            Cmd1.Parameters.AddWithValue("@LORRALORFormatFileName", objTmp.LORRALORFormatFileName)
            Cmd1.Parameters.AddWithValue("@PDFFormatFileName", objTmp.PDFFormatFileName)
            Cmd1.Parameters.AddWithValue("@TiffFormatFileName", objTmp.TiffFormatFileName)
            Cmd1.Parameters.AddWithValue("@DntOutputFolder", objTmp.DntOutputFolder)
            Cmd1.Parameters.AddWithValue("@CsvOutputFolder", objTmp.CsvOutputFolder)
            Cmd1.Parameters.AddWithValue("@PaperSize", objTmp.PaperSize)
            Cmd1.Parameters.AddWithValue("@PaperType", objTmp.PaperType)
            Cmd1.Parameters.AddWithValue("@XAxis", objTmp.XAxis)
            Cmd1.Parameters.AddWithValue("@YAxis", objTmp.YAxis)
            ' Appending "" turns a Nothing property into an empty string, so the parameter always
            ' carries a value.
            Cmd1.Parameters.AddWithValue("@ExcelPrintFormatFile", objTmp.ExcelPrintFormatFile & "")
            Cmd1.Parameters.AddWithValue("@AxisFormatFile", objTmp.AxisFormatFile & "")
            Cmd1.Parameters.AddWithValue("@Comments", objTmp.Comments & "")

            'date declare
            Dim objDataParam As System.Data.OleDb.OleDbParameter
            Dim intRtn As Integer

            ' The typed Date parameter carries Now(), so every insert or update stamps Renewal
            ' with the current local time and ignores the member's own Renewal text.
            objDataParam = _
                New System.Data.OleDb.OleDbParameter("@Renewal", System.Data.OleDb.OleDbType.Date)

            objDataParam.Value = Now()
            Cmd1.Parameters.Add(objDataParam)
            ' Because binding is positional, these two values fill the 18th and 19th placeholders,
            ' LinkRecNoFieldName and LinkRecFIndexNo, whatever names are passed here.
            Cmd1.Parameters.AddWithValue("@Comments", objTmp.LinkRecNoFieldName & "")
            Cmd1.Parameters.AddWithValue("@YAxis", objTmp.LinkRecFIndexNo)

            intRtn = Cmd1.ExecuteNonQuery()


            ' ExecuteNonQuery returns the rows affected, for example 0 when an UPDATE's WHERE
            ' matched nothing. The callers here treat 0 as success.
            fnSetDBPara = intRtn
        Catch objException As Exception
            ' エラー処理
            Call LogErrA(-1, "DB", "fnSetDBPara Method" & objException.GetHashCode & "//" & objException.Message, True)

            fnSetDBPara = -1    ' 失敗

        End Try

        ' The close runs whether or not the command succeeded, leaving the shared connection
        ' closed for the next statement.
        Try
            ''Close
            gobjDBConnetction.Close()


        Catch objException As Exception
            Call LogErrA(-1, "DB", "clsRepList:fnSetDBPara Method Close()" & objException.GetHashCode & "//" & objException.Message, True)
            fnSetDBPara = -1    ' 失敗

        End Try


    End Function

    ''' <summary>
    ''' Writes the collection back to tbl_RepList and returns the number of members written, or a
    ''' negative code. Each member is looked up by its RepAtID: an existing row is updated through
    ''' that same WHERE, otherwise the member is inserted. A non-blank strRepAtID writes only the
    ''' member whose RepAtID text matches, then stops; if none matches, 0 is returned. A failed
    ''' write stops the loop and returns -1, without reporting how many members were already
    ''' written.
    ''' </summary>
    Public Function Update(Optional ByVal strRepAtID As String = "") As Integer
        'update members
        Dim blnFindKey As Boolean
        Dim strMsg As String
        Dim objMembers As clsRepList
        Dim lngRetVal As Integer
        Dim Ct As Integer
        Dim objdst As DataSet = New DataSet

        Dim objDa As OleDbDataAdapter = New OleDbDataAdapter
        Dim strKey As String
        Dim strEditSql As String
        Dim strTmpWhereSql As String = ""
        Dim strTmpTableName As String = ""
        Dim strTmpTableName2 As String = ""

        On Error GoTo ErrorHandler

        'Fix TableName
        strTmpTableName = Trim(mstrTABLE_NAME) & "_Temp"
        'Fetch Data
        For Each objMembers In mCol

            ' Example: with strRepAtID "5", members are skipped until one whose RepAtID formats as
            ' "5"; blnFindKey then ends the loop after that member.
            If Not Trim(strRepAtID) = "" Then

                If Not VB6.Format(objMembers.RepAtID, "") = Trim(strRepAtID) Then
                    GoTo NextRec
                Else
                    blnFindKey = True
                End If

            End If

            'make SQL
            If Trim(strRepAtID) = "" Then
                strKey = objMembers.RepAtID
            Else
                strKey = strRepAtID
            End If

            ' With blnUpDate True, the ByRef strTmpWhereSql returns the WHERE, e.g. " WHERE
            ' RepAtID = 5". fnUpdateDB reuses it, so the UPDATE hits the same row the SELECT
            ' counted.
            strEditSql = fnGetSelectSQL(strKey, "", "", "", "", "", True, strTmpWhereSql)
            'SQL->DataSet
            If Not strEditSql = "" Then
                objdst = fnCreateDynaset(strEditSql, objDa, strTmpTableName)
            Else
                GoTo ErrorHandler
            End If

            'Data Count Chk
            If Not objdst.Tables(strTmpTableName) Is Nothing Then

                If objdst.Tables(strTmpTableName).Rows.Count > 0 Then

                    'make data
                    lngRetVal = fnUpdateDB(objMembers, mstrTABLE_NAME, strTmpWhereSql)
                    ' A -1 from fnUpdateDB becomes Ct = 1, so Update returns -1 and logs code 1.
                    If lngRetVal >= 0 Then
                        GoTo NextAdd
                    Else
                        Ct = -lngRetVal
                        GoTo ErrorExit
                    End If
                Else
                    lngRetVal = fnInsertDB(objMembers, mstrTABLE_NAME)
                End If

            Else
                lngRetVal = fnInsertDB(objMembers, mstrTABLE_NAME)
            End If
NextAdd:
            If lngRetVal < 0 Then
                Ct = -lngRetVal
                GoTo ErrorExit
            End If
            ' Ct counts members written, whether updated or inserted; an update that affected 0
            ' rows still counts.
            Ct = Ct + 1
NextRec:
            If blnFindKey Then
                Exit For
            End If

        Next 'Fetch Data

        'END
        Update = Ct
        Exit Function

' Here Ct holds the error magnitude, not the count.
ErrorExit:
        Update = -Ct 'Return Error No
        Call LogErrA(Ct, "DB", "clsRepList:Update Method", False)
        Exit Function

' Runtime errors return the negated error number.
ErrorHandler:
        Update = -Err.Number
        Call LogErrA(Err.Number, "DB", "clsRepList:Update Method " & Err.Description, False)

    End Function

    ''' <summary>
    ''' Clears only the in-memory collection; no rows are deleted, and fnRemoveMember's result is
    ''' discarded.
    ''' </summary>
    Public Sub DeleteAllCollection()
        Dim lngRetBuff As Integer

        'remove Collection
        lngRetBuff = fnRemoveMember(mCol)

    End Sub

    ''' <summary>
    ''' Imports one report definition from a comma-separated file and returns field 17 of the
    ''' imported line, or -1 on failure. The file is read whole and closed first. Lines whose first
    ''' field is not numeric, such as a header, are skipped; the first numeric line is imported and
    ''' ends the loop. Importing gets a table name and RepAtID from fnCheckTableFile, adds the
    ''' record keyed by RepID, updates the tbl_RepList row with that RepID or inserts one, and
    ''' copies three format files into strCopyToFolder. strRepID and strNewTableName return the
    ''' values used.
    ''' </summary>
    Public Function GetFileInport(ByRef strFileName As String, ByVal strDBPath As String, ByRef objRmData As clsZalviNixDB, ByRef strRepID As String, ByRef strNewTableName As String, ByVal strCopyToFolder As String) As Integer

        Dim blnMap As Boolean
        Dim strMap As String = ""
        Dim intFileNo As Short
        Dim Ix As Short
        Dim num As Short
        Dim c As Short
        Dim blnEnd As Boolean
        Dim objTmp() As clsRepList
        Dim objDa As OleDbDataAdapter = New OleDbDataAdapter
        Dim strDir As String
        Dim strDir2 As String
        Dim strBuff() As String
        Dim lngRetVal As Integer
        Dim lngRetBuff As Long
        Dim objdst As Object
        Dim objCmd As OleDbCommand
        Dim strSql As String
        Dim strMsg As String = ""
        Dim strFilesPath As String
        Dim strTmpWhereSql As String = ""

        Dim strOldFile As String = ""
        Dim strNewFile As String = ""

        Dim strReportPath As String = ""
        Dim strTmpTableName As String

        Dim objRepList As clsRepList
        Dim objRepList2 As clsRepList

        Dim lngOldRepID As Long = 0
        Dim strCsvdata() As String
        Dim strSplitBuff() As String
        Dim lngArrayMax As Long

        On Error GoTo ErrorHandler

        strBuff = Nothing
        lngArrayMax = Nothing
        strCsvdata = Nothing

        ' Dir returns "" when the file is absent. Control then falls past End If into
        ' ErrorHandler, which logs the message and returns -1.
        If (Len(Dir(strFileName)) <= 0) Then
            strMsg = strFileName & "無し"
        Else

            ' GetDirectoryName drops the trailing separator, and both copy paths are built by
            ' plain concatenation. Stored file names therefore need a leading separator: folder
            ' "C:\in" and name "\a.lor" give "C:\in\a.lor". The same applies to strCopyToFolder.
            strReportPath = Path.GetDirectoryName(strFileName)

            'Open
            intFileNo = FreeFile()
            ' The file is closed before any database work, and intFileNo is reset to 0 so the
            ' handler does not close it again.
            FileOpen(intFileNo, strFileName, OpenMode.Input)

            num = Nothing
            Do While EOF(intFileNo) = False
                num = num + 1
                ' Lines are stored from index 1, and the array grows by one per line. num is a
                ' Short, so a file of more than 32767 lines overflows and ends in ErrorHandler.
                ReDim Preserve strBuff(num)
                strBuff(num) = LineInput(intFileNo)
            Loop
            FileClose(intFileNo)
            intFileNo = 0

            Ix = Nothing


            For c = 1 To num
                'Counting
                strSplitBuff = Split(strBuff(c), ",", -1, CompareMethod.Binary)

                'CHeck FileFormat
                lngRetVal = CheckSplitData(strBuff(c), 20, strCsvdata, ",")

                Ix = Ix + 1
                strRepID = Trim(strCsvdata(0))
                ' Example: a header line "RepID,RepCode,..." fails IsNumeric, is skipped, and only
                ' advances Ix.
                If IsNumeric(strRepID) = True Then
                    'get Data
                    strNewTableName = Trim(strCsvdata(3))
                    ' fnCheckTableFile may replace strNewTableName with a generated tbl_RepData_n
                    ' name and returns the number stored as RepAtID. It also calls Find, which
                    ' clears and reloads the collection before the record is added below.
                    lngRetBuff = fnCheckTableFile(strDBPath, objRmData, strNewTableName)

                    objRepList = New clsRepList
                    ' The record's Key is the line counter as text (e.g. "2" for the second line);
                    ' it is not the collection key.
                    objRepList.Key = Ix
                    objRepList.RepID = strRepID
                    objRepList.RepAtID = lngRetBuff
                    objRepList.RepCode = strCsvdata(1)
                    objRepList.ReportName = strCsvdata(2)
                    objRepList.RepTableName = strNewTableName
                    objRepList.LORRALORFormatFileName = strCsvdata(4)
                    objRepList.PDFFormatFileName = strCsvdata(5)
                    objRepList.DntOutputFolder = strCsvdata(6)
                    objRepList.CsvOutputFolder = strCsvdata(7)
                    objRepList.PaperSize = strCsvdata(8)
                    objRepList.PaperType = strCsvdata(9)
                    objRepList.XAxis = strCsvdata(10)
                    objRepList.YAxis = strCsvdata(11)
                    objRepList.Comments = strCsvdata(12)
                    ' Field 13 is not read; fields 14 to 16 map to the Excel, axis and TIFF format
                    ' names.
                    objRepList.ExcelPrintFormatFile = strCsvdata(14)
                    objRepList.AxisFormatFile = strCsvdata(15)
                    objRepList.TiffFormatFileName = strCsvdata(16)

                    ' Field 17 is only returned to the caller; it is not stored on the record.
                    lngOldRepID = Val(strCsvdata(17))

                    objRepList.LinkRecFIndexNo = Val(strCsvdata(18))
                    objRepList.LinkRecNoFieldName = Trim(strCsvdata(19))

                    'add Item
                    mCol.Add(objRepList, VB6.Format(objRepList.RepID, ""))

                    '==========================
                    strSql = fnGetSelectSQL("", strRepID, "", "", "", "", True, strTmpWhereSql)
                    '==========================


                    If strSql = "" Then
                        GoTo ErrorHandler
                    End If

                    '==========================
                    objdst = fnCreateDynaset(strSql, objDa, mstrTABLE_NAME)
                    '==========================

                    If Not objdst.Tables(mstrTABLE_NAME) Is Nothing Then

                        If objdst.Tables(mstrTABLE_NAME).Rows.Count > 0 Then

                            lngRetVal = fnUpdateDB(objRepList, mstrTABLE_NAME, strTmpWhereSql)
                            If lngRetVal >= 0 Then
                                GoTo NextAddData
                            Else
                                ' lngRetBuff receives the error magnitude, but the handler returns
                                ' -1 regardless.
                                lngRetBuff = -(lngRetVal)
                                GoTo ErrorHandler
                            End If

                        Else
                            lngRetVal = fnInsertDB(objRepList, mstrTABLE_NAME)
                        End If

                    Else
                        lngRetVal = fnInsertDB(objRepList, mstrTABLE_NAME)
                    End If
NextAddData:
                    ' Insert failures also go to ErrorHandler and return -1; the record stays in
                    ' the collection.
                    If lngRetVal < 0 Then
                        GoTo ErrorHandler
                    End If

                    'copy file
                    'copy LORRALOR File
                    strOldFile = strReportPath & objRepList.LORRALORFormatFileName
                    strNewFile = strCopyToFolder & objRepList.LORRALORFormatFileName
                    ' A file is copied only when both resolved paths stay inside their folders and
                    ' the source exists, so names such as "..\x.lor" are refused. An existing
                    ' target is overwritten. Copy errors end in ErrorHandler after the row was
                    ' already written.
                    If fnIsInFolder(strReportPath, strOldFile) AndAlso fnIsInFolder(strCopyToFolder, strNewFile) AndAlso IO.File.Exists(strOldFile) = True Then
                        System.IO.File.Copy(strOldFile, strNewFile, True)
                    End If

                    'copy PDF File
                    strOldFile = strReportPath & objRepList.PDFFormatFileName
                    strNewFile = strCopyToFolder & objRepList.PDFFormatFileName
                    If fnIsInFolder(strReportPath, strOldFile) AndAlso fnIsInFolder(strCopyToFolder, strNewFile) AndAlso IO.File.Exists(strOldFile) = True Then
                        System.IO.File.Copy(strOldFile, strNewFile, True)
                    End If

                    'TiffFormatFileName
                    strOldFile = strReportPath & objRepList.TiffFormatFileName
                    strNewFile = strCopyToFolder & objRepList.TiffFormatFileName
                    If fnIsInFolder(strReportPath, strOldFile) AndAlso fnIsInFolder(strCopyToFolder, strNewFile) AndAlso IO.File.Exists(strOldFile) = True Then
                        System.IO.File.Copy(strOldFile, strNewFile, True)
                    End If

                    'remove object
                    objRepList = Nothing

                    ' Only the first numeric line is imported; any later lines were read but are
                    ' not processed.
                    Exit For

                    'data chk
                Else
                    lngRetVal = Ix

                End If

            Next

            'END
            Return lngOldRepID

        End If

' Every failure path ends here with -1, including the missing file; a still-open file number is
' closed first.
ErrorHandler:
            ' Logging error
            Call LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strMsg, False)
            If intFileNo > 0 Then FileClose(intFileNo)
            Return -1
    End Function

    ''' <summary>
    ''' Imports one report definition like GetFileInport, with these differences. fnGetCsvFileData
    ''' is called on the file first. Only indexes 0 to 16 (except 13) are read, so the link fields
    ''' stay unset. No format files are copied. The result is the RepAtID from fnCheckTableFile.
    ''' Failures, including a missing file, return -1.
    ''' </summary>
    Public Function GetFileInportCsv(ByRef strFileName As String, ByVal strDBPath As String, ByRef objRmData As clsZalviNixDB, ByRef strRepID As String, ByRef strNewTableName As String) As Integer

        Dim blnMap As Boolean
        Dim strMap As String = ""
        Dim intFileNo As Short
        Dim Ix As Short
        Dim num As Short
        Dim c As Short
        Dim blnEnd As Boolean
        Dim objTmp() As clsRepList
        Dim objDa As OleDbDataAdapter = New OleDbDataAdapter
        Dim strDir As String
        Dim strDir2 As String
        Dim strBuff() As String
        Dim lngRetVal As Integer
        Dim lngRetBuff As Long
        Dim objdst As Object
        Dim objCmd As OleDbCommand
        Dim strSql As String
        Dim strMsg As String = ""
        Dim strFilesPath As String
        Dim strTmpWhereSql As String = ""

        Dim objMstrCsv As clsCsvDatas
        Dim objCsv As clsCsvDatas

        Dim strReportPath As String = ""
        Dim strTmpTableName As String

        Dim objRepList As clsRepList
        Dim objRepList2 As clsRepList

        Dim lngOldRepID As Long = 0
        Dim strCsvdata() As String
        Dim strSplitBuff() As String
        Dim lngArrayMax As Long

        On Error GoTo ErrorHandler

        strBuff = Nothing
        lngArrayMax = Nothing
        strCsvdata = Nothing


        If (Len(Dir(strFileName)) <= 0) Then
            strMsg = strFileName & "無し"
        Else

            'Read CSV put Mstr 
            objCsv = Nothing
            objMstrCsv = Nothing
            Call fnGetCsvFileData(strFileName, objCsv, objMstrCsv)


            'Open
            intFileNo = FreeFile()
            FileOpen(intFileNo, strFileName, OpenMode.Input)

            num = Nothing
            Do While EOF(intFileNo) = False
                num = num + 1
                ReDim Preserve strBuff(num)
                strBuff(num) = LineInput(intFileNo)
            Loop
            FileClose(intFileNo)
            intFileNo = 0

            Ix = Nothing


            For c = 1 To num
                'Counting
                strSplitBuff = Split(strBuff(c), ",", -1, CompareMethod.Binary)

                'CHeck FileFormat
                lngRetVal = CheckSplitData(strBuff(c), 18, strCsvdata, ",")

                Ix = Ix + 1
                strRepID = Trim(strCsvdata(0))
                If IsNumeric(strRepID) = True Then
                    'get Data
                    strNewTableName = Trim(strCsvdata(3))
                    lngRetBuff = fnCheckTableFile(strDBPath, objRmData, strNewTableName)

                    objRepList = New clsRepList
                    objRepList.Key = Ix
                    objRepList.RepID = strRepID
                    objRepList.RepAtID = lngRetBuff
                    objRepList.RepCode = strCsvdata(1)
                    objRepList.ReportName = strCsvdata(2)
                    ' This is the untrimmed field as read, not strNewTableName, so a tbl_RepData_n
                    ' name generated by fnCheckTableFile is not stored on the record.
                    objRepList.RepTableName = strCsvdata(3)
                    objRepList.LORRALORFormatFileName = strCsvdata(4)
                    objRepList.PDFFormatFileName = strCsvdata(5)
                    objRepList.DntOutputFolder = strCsvdata(6)
                    objRepList.CsvOutputFolder = strCsvdata(7)
                    objRepList.PaperSize = strCsvdata(8)
                    objRepList.PaperType = strCsvdata(9)
                    objRepList.XAxis = strCsvdata(10)
                    objRepList.YAxis = strCsvdata(11)
                    objRepList.Comments = strCsvdata(12)
                    objRepList.ExcelPrintFormatFile = strCsvdata(14)
                    objRepList.AxisFormatFile = strCsvdata(15)
                    objRepList.TiffFormatFileName = strCsvdata(16)

                    'add Item
                    mCol.Add(objRepList, VB6.Format(objRepList.RepID, ""))

                    '==========================
                    strSql = fnGetSelectSQL("", strRepID, "", "", "", "", True, strTmpWhereSql)
                    '==========================


                    If strSql = "" Then
                        GoTo ErrorHandler
                    End If

                    '==========================
                    objdst = fnCreateDynaset(strSql, objDa, mstrTABLE_NAME)
                    '==========================

                    If Not objdst.Tables(mstrTABLE_NAME) Is Nothing Then

                        If objdst.Tables(mstrTABLE_NAME).Rows.Count > 0 Then

                            lngRetVal = fnUpdateDB(objRepList, mstrTABLE_NAME, strTmpWhereSql)
                            If lngRetVal >= 0 Then
                                GoTo NextAddData
                            Else
                                lngRetBuff = -(lngRetVal)
                                GoTo ErrorHandler
                            End If

                        Else
                            lngRetVal = fnInsertDB(objRepList, mstrTABLE_NAME)
                        End If

                    Else
                        lngRetVal = fnInsertDB(objRepList, mstrTABLE_NAME)
                    End If
NextAddData:
                    If lngRetVal < 0 Then GoTo ErrorHandler


                    'remove object
                    objRepList = Nothing

                    Exit For

                    'data chk
                Else
                    lngRetVal = Ix

                End If

            Next

            'END
            Return lngRetBuff

        End If

' Same handler as GetFileInport: logs, closes any open file number, and returns -1.
ErrorHandler:
            ' Logging error
            Call LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strMsg, False)
            If intFileNo > 0 Then FileClose(intFileNo)
            Return -1
    End Function

    ''' <summary>
    ''' Returns True when strTarget, after "." and ".." segments are resolved, lies inside strBase;
    ''' case is ignored. A trailing separator is added to the base so "C:\out" does not accept
    ''' "C:\output\a.pdf". A blank base means the current directory, and any path the framework
    ''' rejects returns False. Example: base "C:\out" and target "C:\out\..\x.pdf" resolve to
    ''' "C:\x.pdf", giving False.
    ''' </summary>
    Private Function fnIsInFolder(ByVal strBase As String, ByVal strTarget As String) As Boolean
        Try
            Dim strBaseDir As String = strBase
            If Trim(strBaseDir) = "" Then
                strBaseDir = "."
            End If
            Dim strFullBase As String = Path.GetFullPath(strBaseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim strFullTarget As String = Path.GetFullPath(strTarget)
            Return strFullTarget.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chooses the report table name and the number returned as RepAtID for an import. If
    ''' strDBPath\&lt;strNewTable&gt;.mdb does not exist, the name becomes tbl_RepData_(max RepAtID
    ''' + 1). If it exists, numbers from max + 1 upward are tried until a tbl_RepData_n.mdb file is
    ''' missing or the number reaches 1000. Find is then called on the chosen name, which clears and
    ''' reloads the collection. Example: max RepAtID 7 and no sales.mdb give tbl_RepData_8 and, when
    ''' no row names it, a result of 8.
    ''' </summary>
    Private Function fnCheckTableFile(ByVal strDBPath As String, ByRef objRmData As clsZalviNixDB, ByRef strNewTable As String) As Long

        Dim lngTable As Integer
        Dim lngTbl As Integer
        Dim intMax As Integer
        Dim lngRetVal As Long
        Dim lngRetBuff As Long
        Dim strDummy() As String = Nothing
        Dim objCls As clsInfoTable
        Dim intRetNo As Integer = 0
        Dim blnTmp As Boolean
        Dim strTmpTableName As String = ""
        Dim strTmpDatabase As String
        Dim blnFound As Boolean = False
        Dim strDatabase As String

        'database name
        strDatabase = strDBPath & "\" & strNewTable & ".mdb"


        lngRetVal = GetMaxRepID()

        ' blnTmp records whether the named database file is absent; it decides both the naming
        ' branch and which result is returned.
        If IO.File.Exists(strDatabase) = False Then
            blnTmp = True
        Else
            blnTmp = False

        End If

        If blnTmp = True Then
            '存在しない
            lngTable = 0
            For Each objCls In objRmData.InfoTables
                lngRetBuff = CheckSplitData(objCls.TableName, 3, strDummy, "_")

                If lngTable < Val(strDummy(2)) Then
                    lngTable = Val(strDummy(2))

                End If
            Next objCls

            lngRetVal = GetMaxRepID()

            lngTable = lngRetVal + 1

            'make tbl_RepData_xx
            strNewTable = "tbl_RepData_" & lngTable

        Else
            'ある
            intRetNo = lngRetVal
            ' Example: max 7, with sales.mdb and tbl_RepData_8.mdb present but tbl_RepData_9.mdb
            ' absent, gives tbl_RepData_9 and a result of 9. If every file up to
            ' tbl_RepData_1000.mdb exists, the name ends as tbl_RepData_1000.
            Do
                intRetNo = intRetNo + 1
                'make tbl_RepData_xx
                strNewTable = "tbl_RepData_" & intRetNo

                'database name
                strTmpDatabase = strDBPath & "\" & strNewTable & ".mdb"

                If IO.File.Exists(strTmpDatabase) = False Then
                    strDatabase = strTmpDatabase
                    blnFound = True
                End If

                If intRetNo = 1000 Or blnFound = True Then
                    Exit Do
                End If


            Loop

        End If

        'レポートグループテーブル登録
        lngRetBuff = Find(, , strNewTable)
        ' Find returns the number of rows already using the name, and max + 1 is returned only for
        ' an absent-file name with no rows. Otherwise intRetNo is returned. On the absent-file
        ' path it stays 0, e.g. when tbl_RepList already has rows naming tbl_RepData_8.
        If lngRetBuff = 0 And blnTmp = True Then
            lngRetVal = lngRetVal + 1
        Else
            lngRetVal = intRetNo
        End If

        Return lngRetVal

    End Function

    ''' <summary>
    ''' Returns the largest RepAtID in tbl_RepList, or a negative code on error. An empty table
    ''' gives a NULL MAX, which "" &amp; value and Val turn into 0. The result loads into a DataSet
    ''' table named tbl_RepList_Tmp, which the loop below reads back by that same name.
    ''' </summary>
    Public Function GetMaxRepID() As Long

        Dim lngRtnVal As Long
        Dim lngRtnCode As Long
        Dim lngEndNum As Integer
        Dim objDR As DataRow
        Dim objDa As OleDbDataAdapter
        Dim objCmd As OleDbCommand
        Dim strSql As String

        Dim objTmp As clsRepList
        Dim objdst As DataSet = New DataSet
        Dim strTmpTableName As String = ""

        Dim strMaxBuff As String
        Dim lngMaxID As Long

        objDa = New OleDbDataAdapter

        On Error GoTo ErrorHandler

        strSql = "SELECT MAX(RepAtID) As MaxID FROM tbl_RepList"

        If Not strSql = "" Then
            objdst = fnCreateDynaset(strSql, objDa, mstrTABLE_NAME & "_Tmp")
        Else
            lngEndNum = glngERR_MAKE_SQL
            GoTo ErrorExit
        End If

        strTmpTableName = Trim(mstrTABLE_NAME & "_Tmp")
        'Fetch Data
        For Each objDR In objdst.Tables(strTmpTableName).Rows
            lngMaxID = Val("" & objDR("MaxID"))

        Next 'Fetch Data

        objdst = Nothing

        GetMaxRepID = lngMaxID

        Exit Function

ErrorExit:
        'set return Value
        GetMaxRepID = -(lngEndNum)

        Call LogErrA(-(lngEndNum), "DB", "clsRepLists:GetMaxRepID Method", False)
        Exit Function

ErrorHandler:
        Call LogErrA(Err.Number, "DB", "clsRepLists:GetMaxRepID Method" & Err.Description, False)
        'set return Value
        GetMaxRepID = -Err.Number
    End Function

    ''' <summary>
    ''' Counts the rows in the named table. A blank name, or a table fnSearchTable does not report,
    ''' gives 0. The name is concatenated into the SQL unquoted, which is why the fnSearchTable
    ''' check runs before the query. An exception is logged, and the count read so far, normally 0,
    ''' is returned.
    ''' </summary>
    Private Function fnFindDataCount(Optional ByVal strTableName As String = "") As Long
        Dim lngRetVal As Long
        Dim strSql As String
        Dim DR As OleDbDataReader
        Dim objCmd As OleDbCommand
        Dim objdst As DataSet = New DataSet
        Dim objDr2 As DataRow
        Dim objDa As OleDbDataAdapter
        Dim dateMiddleDt As Date
        Dim lngRtnVal As Integer
        Dim lngCount As Long
        Dim strTmpTableName As String = ""
        Dim strTmpUketsukeNo As String
        Dim strTmp As String
        Dim strUketsukeYmd As String

        dateMiddleDt = CDate(gstrZERO_DATE)

        objDa = New OleDbDataAdapter
        lngCount = 0
        'arg table name not find return 0
        If Trim(strTableName) = "" Then
            fnFindDataCount = lngCount
            Exit Function
        Else

            Try
                'table search
                If fnSearchTable(strTableName) = False Then
                    fnFindDataCount = 0
                    Exit Function
                End If

                strSql = "SELECT COUNT(*) AS CNT FROM " & strTableName

                If Not strSql = "" Then
                    objdst = fnCreateDynaset(strSql, objDa, "qry_Count")
                Else
                    lngRtnVal = glngERR_MAKE_SQL
                End If

                If Not objdst Is Nothing Then
                    ' COUNT(*) returns a single row, and its CNT value goes through Val, so a null
                    ' becomes 0.
                    If objdst.Tables("qry_Count").Rows.Count > 0 Then
                        For Each objDr2 In objdst.Tables("qry_Count").Rows
                            lngCount = Val("" & objDr2("CNT"))
                        Next
                    End If
                End If

            Catch objException As Exception
                ' エラー処理
                Call LogErrA(-1, "DB", "clsSysLogs:FindMaxDay Method" & objException.GetHashCode & "//" & objException.Message, False)

                fnFindDataCount = 0    ' 失敗
            End Try

            fnFindDataCount = lngCount

        End If

    End Function

End Class
