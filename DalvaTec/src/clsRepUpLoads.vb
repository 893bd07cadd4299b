' Keeps an in-memory collection of clsRepUpLoad records read from tbl_RepUpload and writes them
' back to that table. Find and FindList build a SELECT with fnGetSelectSQL or fnGetSelectSQLList
' and fill a DataSet through fnCreateDynaset. They then empty the collection with fnRemoveMember
' and refill it through fnAddDBData, keyed by 1-based position strings. Update walks the
' collection and runs an UPDATE or an INSERT for each record, depending on whether its AtNo
' already exists; both are bound by fnSetDBPara on the shared global connection, which is opened
' and closed around each statement. Failures are logged through LogErrA and returned to callers as
' negative numbers.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

Public Class clsRepUpLoads
    Implements System.Collections.IEnumerable

    Private mlngLastID As Long
    ''' <summary>
    ''' VB Collection of clsRepUpLoad objects, created in New. Find and FindList replace its
    ''' contents, while Update and GetFileInport read from it. Because its keys are strings, Item
    ''' accepts either a 1-based position or a key.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Used both as the SQL table name and as the DataTable name passed to fnCreateDynaset, so
    ''' fnAddDBData and Update can find the loaded rows under Tables(mstrTABLE_NAME).
    ''' </summary>
    Private Const mstrTABLE_NAME As String = "tbl_RepUpload"

    'クラス名      ：clsRepUpLoads
    '
    '   機能            引き数            戻り値        備考
    'LastID
    'Add                        clsRepUploadオブジェクト
                               'variant                ｷｰ(文字列)
    'Item                        clsRepUploadオブジェクト
    '                           variant
    'Count                    long
    ''GetEnumerator            IEnumerator
    'Delete     long            long                    ﾚｺｰﾄﾞの削除
    'DeleteLogID long          int                     ﾚｺｰﾄﾞの削除 20230225
    'Find       string          long                    ﾚｺｰﾄﾞの検索
    'FindList   string          long                    ﾚｺｰﾄﾞの検索
    'Update     string          int                     ﾚｺｰﾄﾞの更新
    'GetMaxRepID                long
    'DeleteAllCollection        None
    'GetFileInport string       int                     ﾚｺｰﾄﾞの挿入(INPORT)

    'プロパティー名           ：LastID
    'プロパティーの型         ：Long
    'プロパティーのアクセス   ：Read-Only
    '機能                     ：最終のレコード挿入オートナンバー取得
    '備考                     ：
    Public ReadOnly Property LastID() As Long
        Get
            LastID = mlngLastID
        End Get
    End Property

    'メソッド名   ：Add()
    '
    '   機能           ：コレクションへレコード追加
    '   引き数     型          IN/OUT   必須   機能
    '   sKey          String      IN
    '   戻り値     型
    '                clsRepUpLoad
    Public Function Add(Optional ByRef sKey As String = "") As clsRepUpLoad
        Dim objNewMember As New clsRepUpLoad

        ' Key is stored on the object even when empty, so the object's Key and its collection key
        ' can differ.
        objNewMember.Key = sKey

        '引数として渡されたキー値がヌルストリングの場合
        If Len(sKey) = 0 Then
            ' With no key, the member can be reached only by position or by enumeration.
            mCol.Add(objNewMember)
        Else
            ' A key already present in mCol makes Collection.Add raise an error, and Add has no
            ' handler, so that error reaches the caller.
            mCol.Add(objNewMember, sKey)
        End If
        ' The returned object is the same instance held in mCol, so fields the caller sets on it
        ' are what Update later writes.
        Add = objNewMember
        objNewMember = Nothing

    End Function

    'プロパティー名     ：Item()
    '
    '   機能             ：コレクションの要素を参照
    '   引き数     型          IN/OUT    必須  機能
    '   vntIndexKey      Variant    IN
    '
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepUpLoad
        Get
            ' A number is taken as a 1-based position and a string as a key. After Find,
            ' fnAddDBData has keyed records "1", "2", …, so Item(1) and Item("1") return the same
            ' record. An unknown key or an out-of-range position raises an error.
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    'プロパティー名     ：Count
    '
    '   機能            ：コレクションの要素数
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    'メソッド名     ：GetEnumerator
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates mCol directly, so For Each over this class yields clsRepUpLoad objects in
        ' collection order.
        GetEnumerator = mCol.GetEnumerator()
    End Function

    'メソッド名   ：Remove
    '
    '   機能           ：コレクションの要素を削除
    '   引き数     型          IN/OUT    必須  機能
    '   vntIndexKey   Variant   IN        ○
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)

    End Sub

    '   機能           ：コレクションオブジェクト生成
    Private Sub Class_Initialize_Renamed()

        '基底コレクション生成
        mCol = New Collection

    End Sub
    Public Sub New()
        MyBase.New()
        ' mCol has to exist before any other member runs, because every method works on it without
        ' checking for Nothing.
        Class_Initialize_Renamed()
    End Sub

    '   機能           ：基底コレクションオブジェクトの解放
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing

    End Sub


    '-----------------------------------------------------------------------------------------
    '　以下、クラス標準関数
    '--------------------------------------------------------------------------------------
    '   引き数     型          IN/OUT   必須   機能
    '   lngAtID     Long      IN

    Public Function Delete(ByRef lngAtID As Long) As Integer
        Dim lngIReturn As Integer
        Dim lngDelete As Integer
        Dim strWhereSql As String
        Dim strSql As String
        Dim strWork As String

        strWhereSql = ""

        On Error GoTo ErrorHandler
        ' An AtNo of zero leaves at once, and the return stays 0, which is the same value a delete
        ' that matched no rows gives.
        If lngAtID = 0 Then Exit Function

        ' fnGetSelectSQL is called here only to build the filter through its ByRef strWhereSql;
        ' the SELECT text itself is just tested for emptiness. For example, 12 yields " WHERE
        ' AtNo = 12", with blnUpDate True.
        strSql = fnGetSelectSQL(CStr(lngAtID), , , , , , , , , True, strWhereSql)

        If Not strSql = "" Then
            ' fnDeleteDB returns the number of rows deleted, or -1 when the command fails.
            lngDelete = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
        Else
            lngIReturn = 1
            LogErrA(-lngIReturn, "DB", "clsRepUploads:Delete Method DeleteNG:" & lngAtID)
            GoTo ERROR_Exit
        End If

        Delete = lngDelete
        Exit Function


ERROR_Exit:
        ' lngIReturn is 1 on this path, so Delete returns -1.
        Delete = -lngIReturn

        LogErrA(-lngIReturn, "DB", "clsRepUploads:Delete Method")

        Exit Function

' A runtime error returns minus the error number and calls ResetTrans after logging.
ErrorHandler:

        lngIReturn = Err.Number
        LogErrA(-lngIReturn, "DB", "clsRepUploads:Delete Method" & Err.Description)
        strWork = Err.Description
        Delete = -lngIReturn
        Call ResetTrans()
    End Function
    Public Function DeleteLogID(ByRef lngLogID As Long) As Integer
        Dim lngIReturn As Integer
        Dim lngDelete As Integer
        Dim strWhereSql As String
        Dim strWork As String

        strWhereSql = ""

        On Error GoTo ErrorHandler

        ' The filter is built directly rather than through fnGetSelectSQL, so an ID of zero is not
        ' rejected here and deletes rows whose AtNo is 0.
        strWhereSql = " WHERE AtNo = " & lngLogID

        If Not strWhereSql = "" Then
            lngDelete = fnDeleteDB(mstrTABLE_NAME, strWhereSql)
            ' Each deletion is logged with code 0, whatever row count fnDeleteDB returned.
            LogErrA(0, "DB", "clsRepUploads:Delete Method Delete:" & lngLogID)
        Else
            lngIReturn = 1
            LogErrA(-lngIReturn, "DB", "clsRepUploads:Delete Method DeleteNG:" & lngLogID)
            GoTo ERROR_Exit
        End If

        ' The row count from fnDeleteDB: 0 when nothing matched, -1 on failure.
        DeleteLogID = lngDelete
        Exit Function


ERROR_Exit:
        DeleteLogID = -lngIReturn

        LogErrA(-lngIReturn, "DB", "clsRepUploads:Delete Method")

        Exit Function

ErrorHandler:

        lngIReturn = Err.Number
        LogErrA(-lngIReturn, "DB", "clsRepUploads:Delete Method" & Err.Description)
        strWork = Err.Description
        DeleteLogID = -lngIReturn
        Call ResetTrans()
    End Function
    '   引き数     型          IN/OUT   必須   機能
    '   strAtNo     String      IN
    '   strRepID   　String     IN
    '   strYear     String      IN
    '   strMonth    String      IN
    '   strDay      String      IN
    '   strSDate      String      IN
    '   strEDate      String      IN
    '   strType      String      IN
    '   strUserID      String      IN

    Public Function Find(Optional ByVal strAtNo As String = "", _
                            Optional ByVal strRepID As String = "", _
                            Optional ByVal strYear As String = "", _
                            Optional ByVal strMonth As String = "", _
                            Optional ByVal strDay As String = "", _
                            Optional ByVal strSDate As String = "", _
                            Optional ByVal strEDate As String = "", _
                            Optional ByVal strType As String = "", _
                            Optional ByVal strUserID As String = "") As Integer

        Dim lngIReturn As Integer
        Dim lngFind As Integer
        Dim strWhereSql As String
        Dim strSql As String
        Dim dst As New DataSet
        Dim adpt As New OleDbDataAdapter

        strWhereSql = ""

        On Error GoTo ErrorHandler

ReTry:
        ' Every non-blank argument becomes one ANDed condition, and blank ones are left out. With
        ' no arguments at all, the whole table is selected. blnUpDate is omitted, so it is False.
        strSql = fnGetSelectSQL(strAtNo, strRepID, strYear, strMonth, strDay, strSDate, strEDate, strType, strUserID, , strWhereSql)

        If Not strSql = "" Then
            ' The result table is named after tbl_RepUpload, because that is the name fnAddDBData
            ' reads from.
            dst = fnCreateDynaset(strSql, adpt, mstrTABLE_NAME)
        Else
            lngIReturn = glngERR_MAKE_SQL
            GoTo Error_Exit
        End If

        ' The old contents are cleared before loading. If clearing reports a nonzero result, Find
        ' returns -glngERR_DELT_COL without loading anything.
        lngFind = fnRemoveMember(mCol)
        If Not lngFind = 0 Then
            lngIReturn = glngERR_DELT_COL
            GoTo Error_Exit
        End If

        lngFind = fnAddDBData(dst)

        ' On a load failure, the partly filled collection is emptied again, so callers never see a
        ' partial result. Negating twice passes the code through unchanged: fnAddDBData returning
        ' -13 makes Find return -13.
        If Not lngFind >= 0 Then
            Call fnRemoveMember(mCol)
            lngIReturn = -lngFind
            GoTo Error_Exit
        End If
        ' Number of records now in mCol; 0 when nothing matched, in which case the collection is
        ' empty.
        Find = lngFind

        Exit Function


Error_Exit:
        Find = -lngIReturn

        LogErrA(-lngIReturn, "DB", "clsRepUpload:Find Method")

        Exit Function

ErrorHandler:
        ' A runtime error returns minus the error number, and the collection may hold whatever was
        ' loaded before the error.
        LogErrA(Err.Number, "DB", "clsRepUpload:Find Method" & Err.Description)
        Find = -Err.Number
    End Function

    '   引き数     型          IN/OUT   必須   機能
    '   strAtNo     String      IN
    '   strRepID   　String     IN
    '   strYear     String      IN
    '   strMonth    String      IN
    '   strDay      String      IN
    '   strSDate      String      IN
    '   strEDate      String      IN
    '   strType      String      IN
    '   strUserID      String      IN

    Public Function FindList(Optional ByVal strAtNo As String = "", _
                            Optional ByVal strRepID As String = "", _
                            Optional ByVal strYear As String = "", _
                            Optional ByVal strMonth As String = "", _
                            Optional ByVal strDay As String = "", _
                            Optional ByVal strSDate As String = "", _
                            Optional ByVal strEDate As String = "", _
                            Optional ByVal strType As String = "", _
                            Optional ByVal strUserID As String = "") As Integer

        Dim lngIReturn As Integer
        Dim lngFind As Integer
        Dim strWhereSql As String
        Dim strSql As String
        Dim dst As New DataSet
        Dim adpt As New OleDbDataAdapter

        strWhereSql = ""

        On Error GoTo ErrorHandler

ReTry:
        ' Builds a LEFT JOIN with tbl_repuploadusers, so each upload row appears once for every
        ' linked user row, and once with null Log columns when it has none.
        strSql = fnGetSelectSQLList(strAtNo, strRepID, strYear, strMonth, strDay, strSDate, strEDate, strType, strUserID, , strWhereSql)

        If Not strSql = "" Then
            dst = fnCreateDynaset(strSql, adpt, mstrTABLE_NAME)
        Else
            lngIReturn = glngERR_MAKE_SQL
            GoTo Error_Exit
        End If

        lngFind = fnRemoveMember(mCol)
        If Not lngFind = 0 Then
            lngIReturn = glngERR_DELT_COL
            GoTo Error_Exit
        End If

        ' blnList True makes fnAddDBData read the joined Log columns. Records are keyed by
        ' position, so repeated AtNo values from the join do not clash in mCol.
        lngFind = fnAddDBData(dst, True)

        If Not lngFind >= 0 Then
            Call fnRemoveMember(mCol)
            lngIReturn = -lngFind
            GoTo Error_Exit
        End If
        ' Counts joined rows, so one upload shared with three users adds 3 to this count.
        FindList = lngFind

        Exit Function


Error_Exit:
        FindList = -lngIReturn

        LogErrA(-lngIReturn, "DB", "clsRepUpload:Find Method")

        Exit Function

ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepUpload:Find Method" & Err.Description)
        FindList = -Err.Number
    End Function
    Private Function fnGetLastID() As Long
        Dim lngReturn As Long
        Dim lngIReturn As Integer
        Dim strSql As String
        Dim dst As New DataSet
        Dim adpt As New OleDbDataAdapter
        Dim dr As DataRow

        lngReturn = 0
        Try
            ' MAX over an empty table gives a single row with a null value.
            strSql = "SELECT MAX(ATNO) AS MAXID FROM tbl_RepUpload"

            If Not strSql = "" Then
                ' The result is stored under the DataTable name tmp_LastID, which the lines below
                ' read.
                dst = fnCreateDynaset(strSql, adpt, "tmp_LastID")
            Else
                lngIReturn = glngERR_MAKE_SQL
            End If


            If Not dst Is Nothing Then
                If dst.Tables("tmp_LastID").Rows.Count > 0 Then
                    For Each dr In dst.Tables("tmp_LastID").Rows
                        ' Prefixing "" turns a null MAXID into "", which Val converts to 0; an
                        ' empty table therefore yields 0, the same as an error does.
                        lngReturn = Val("" & dr.Item("MAXID"))
                        ' The aggregate query gives one row, and only that first row is read.
                        Exit For
                    Next
                End If
            End If
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepoUpLoads:fnGetLastID Method" & ex.GetHashCode & "//" & ex.Message)
        End Try
        fnGetLastID = lngReturn
    End Function

    '   引き数     型          IN/OUT   必須   機能
    '   objDst       DataSet      IN
    '   blnList      Boolean      IN
    Private Function fnAddDBData(ByRef objDst As DataSet, Optional ByVal blnList As Boolean = False) As Integer
        Dim lngReturn As Integer
        Dim dr As DataRow
        Dim objWork As clsRepUpLoad
        Dim strWork As String
        Dim strTable As String

        strWork = ""
        strTable = Trim(mstrTABLE_NAME)

        On Error GoTo ErrorHandler

        ' If the DataSet has no table with this name, an error is raised, and the handler returns
        ' minus its number.
        For Each dr In objDst.Tables(strTable).Rows

            objWork = New clsRepUpLoad

            ' The counter is raised before the Add, so collection keys start at "1" and follow the
            ' query's ORDER BY.
            lngReturn = lngReturn + 1
            ' The object's Key holds the AtNo text, while its collection key is the row position,
            ' so the two differ.
            objWork.Key = Trim("" & dr.Item("AtNo"))
            ' Numeric columns go through Val after "" concatenation, so a null becomes 0 and a
            ' null text column becomes "".
            objWork.AtNo = Val("" & dr.Item("AtNo"))
            objWork.userid = Trim("" & dr.Item("userid"))
            objWork.username = Trim("" & dr.Item("username"))
            objWork.RepID = Trim("" & dr.Item("RepID"))
            objWork.RepAtID = Val("" & dr.Item("RepAtID"))
            objWork.RepName = Trim("" & dr.Item("RepName"))
            ' Dates are kept as text in the pattern year/month/day followed by 24-hour time.
            objWork.UpLoadDate = VB6.Format(dr.Item("UpLoadDate"), "yyyy/MM/dd HH:mm:ss")
            strWork = Trim("" & dr.Item("DntFileName"))
            ' Full-width backslashes are turned into ASCII ones, so a stored "C:＼data＼a.dnt" is
            ' read as "C:\data\a.dnt".
            If strWork.IndexOf("＼") >= 0 Then
                objWork.DntFileName = strWork.Replace("＼", "\")
            Else
                objWork.DntFileName = strWork
            End If
            objWork.CSVFileName = Trim("" & dr.Item("CSVFileName"))
            objWork.ImgFileName = Trim("" & dr.Item("ImgFileName"))
            objWork.AddedResult = Val("" & dr.Item("AddedResult"))
            objWork.PaperSize = Val("" & dr.Item("PaperSize"))
            objWork.PaperDir = Val("" & dr.Item("PaperDir"))
            objWork.XAxis = Val("" & dr.Item("XAxis"))
            objWork.YAxis = Val("" & dr.Item("YAxis"))
            objWork.Comments = Trim("" & dr.Item("Comments"))
            objWork.Renewal = VB6.Format(dr.Item("Renewal"), "yyyy/MM/dd HH:mm:ss")
            If blnList Then
                objWork.LogAtNo = Val("" & dr.Item("LogAtNo"))
                objWork.LogUserID = Trim("" & dr.Item("Loguserid"))
                objWork.LogUserName = Trim("" & dr.Item("Logusername"))
                ' An upload without a joined user row has a null, and so empty, Loguserid. In that
                ' case the uploader is used instead, with LogAtNo 0, so every record ends up with
                ' a LogUserID.
                If objWork.LogUserID = "" Then
                    objWork.LogAtNo = 0
                    objWork.LogUserID = objWork.userid
                    objWork.LogUserName = objWork.username
                End If
            Else
                ' Outside list mode, the Log fields always mirror the uploader.
                objWork.LogAtNo = 0
                objWork.LogUserID = objWork.userid
                objWork.LogUserName = objWork.username
            End If
            ' The key is the position string, for example "3" for the third row, not the AtNo.
            mCol.Add(objWork, VB6.Format(lngReturn))

            objWork = Nothing
        Next

        ' Number of rows added; 0 when the table is empty.
        fnAddDBData = lngReturn

        Exit Function

' Records added before the failing row remain in mCol; Find and FindList clear them afterwards.
ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepUpload:fnAddDBData Method" & Err.Description)
        fnAddDBData = -Err.Number
    End Function

    '   引き数     型          IN/OUT   必須   機能
    '   lngAtNo      Integer      IN

    Private Function fnGetDeleteSQL(ByVal lngAtNo As Integer) As String
        Dim strReturn As String

        On Error GoTo ErrorHandler

        strReturn = "DELETE FROM tbl_RepUpload WHERE"

        ' For example, 7 gives "DELETE FROM tbl_RepUpload WHERE AtNo = 7".
        strReturn = strReturn & " AtNo = " & lngAtNo

        fnGetDeleteSQL = strReturn


        Exit Function

ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepUpload:fnGetDeleteSQL Method" & Err.Description)

        fnGetDeleteSQL = ""
    End Function
    Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "", _
                                    Optional ByVal strRepID As String = "", _
                                    Optional ByVal strYear As String = "", _
                                    Optional ByVal strMonth As String = "", _
                                    Optional ByVal strDay As String = "", _
                                    Optional ByVal strSDate As String = "", _
                                    Optional ByVal strEDate As String = "", _
                                    Optional ByVal strType As String = "", _
                                    Optional ByVal strUserID As String = "", _
                                    Optional ByVal blnUpDate As Boolean = False, _
                                    Optional ByRef strWhereSql As String = "") As String

        Dim strWork As String
        Dim strFrom As String
        Dim strEnd As String
        Dim strSql As String

        strWork = ""

        On Error GoTo ErrorHandler

        strSql = "SELECT * FROM tbl_RepUpload"

        If blnUpDate Then
            strFrom = " = "
            strEnd = ""
        Else
            strFrom = " like "
            strEnd = "%"
        End If

        ' Each criterion puts " AND " in front only when strWork already holds text, so the first
        ' condition has no leading AND.
        If Not Trim(strAtNo) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' Val makes the value numeric: "12" gives 12, "12abc" gives 12, and "abc" gives 0.
            strWork = strWork & " AtNo = " & Val(strAtNo)
        End If

        If Not Trim(strRepID) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' Single quotes are doubled so the value stays inside the literal: O'Neil becomes
            ' 'O''Neil'.
            strWork = strWork & " RepID = '" & Replace(strRepID, "'", "''") & "'"
        End If
        If Not Trim(strUserID) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " UserID = '" & Replace(strUserID, "'", "''") & "'"
        End If
        If Not Trim(strType) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' strType filters on AddedResult as a number.
            strWork = strWork & " AddedResult = " & Val(strType)
        End If


        ' Month and day are added only inside the year branch, so a month or day given without a
        ' year adds no condition.
        If Not Trim(strYear) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " YEAR(UpLoadDate) = " & Val(strYear)

            If Not Trim(strMonth) = "" Then
                strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
                strWork = strWork & " MONTH(UpLoadDate) = " & Val(strMonth)
            End If

            If Not Trim(strDay) = "" Then
                strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
                strWork = strWork & " DAY(UpLoadDate) = " & Val(strDay)
            End If
        End If

        ' When both dates are valid, UpLoadDate is compared with midnight of each day, so a time
        ' later than midnight on the end day falls outside the range; callers pass the day after the
        ' last day they want. A valid start date alone
        ' matches that whole day. An end date alone adds no filter.
        If IsDate(strSDate) And IsDate(strEDate) Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " CDATE(UpLoadDate) >= #" & VB6.Format(DateValue(strSDate), "yyyy/MM/dd") & "# AND CDATE(UpLoadDate) <= #" & VB6.Format(DateValue(strEDate), "yyyy/MM/dd") & "#"
        ElseIf IsDate(strSDate) And Not IsDate(strEDate) Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " CDATE(UpLoadDate) >= #" & VB6.Format(DateValue(strSDate), "yyyy/MM/dd") & "# AND CDATE(UpLoadDate) < #" & VB6.Format(DateValue(strSDate).AddDays(1), "yyyy/MM/dd") & "# "
        End If

        ' strWhereSql is returned ByRef, so Delete, Update and GetFileInport can reuse exactly the
        ' filter the SELECT was built with. With no criteria it stays empty.
        strWhereSql = IIf(Len(strWork) > 0, " WHERE " & strWork, "")
        ' fnAddDBData numbers records in this order, so Item(1) is the first record by RepID and
        ' then by upload time.
        strSql = strSql & strWhereSql & " ORDER BY RepID, UploadDate "
        fnGetSelectSQL = strSql

        Exit Function

ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepUpload:fnGetSelectSQL Method" & Err.Description)
        fnGetSelectSQL = ""
    End Function
    Private Function fnGetSelectSQLList(Optional ByVal strAtNo As String = "", _
                                Optional ByVal strRepID As String = "", _
                                Optional ByVal strYear As String = "", _
                                Optional ByVal strMonth As String = "", _
                                Optional ByVal strDay As String = "", _
                                Optional ByVal strSDate As String = "", _
                                Optional ByVal strEDate As String = "", _
                                Optional ByVal strType As String = "", _
                                Optional ByVal strUserID As String = "", _
                                Optional ByVal blnUpDate As Boolean = False, _
                                Optional ByRef strWhereSql As String = "") As String

        Dim strWork As String
        Dim strFrom As String
        Dim strEnd As String
        Dim strSql As String

        strWork = ""

        On Error GoTo ErrorHandler

        strSql = "SELECT * FROM tbl_RepUpload"

        ' The aliases match the column names fnAddDBData reads, including LogUserID, LogUsername
        ' and LogAtNo, which come from tbl_repuploadusers.
        strSql = " SELECT tbl_repupload.AtNo As ATNo, "
        strSql = strSql & " tbl_repupload.userid AS UserID, "
        strSql = strSql & " tbl_repupload.username	As UserName, "
        strSql = strSql & " tbl_repupload.RepID AS RepID, "
        strSql = strSql & " tbl_repupload.RepAtID AS RepAtID, "
        strSql = strSql & " tbl_repupload.RepName AS RepName, "
        strSql = strSql & " tbl_repupload.UpLoadDate AS UpLoadDate, "
        strSql = strSql & " tbl_repupload.DntFileName AS DntFileName, "
        strSql = strSql & " tbl_repupload.CSVFileName AS CSVFileName, "
        strSql = strSql & " tbl_repupload.ImgFileName AS ImgFileName, "
        strSql = strSql & " tbl_repupload.PaperSize AS PaperSize, "
        strSql = strSql & " tbl_repupload.PaperDir AS PaperDir, "
        strSql = strSql & " tbl_repupload.XAxis AS XAxis,  "
        strSql = strSql & " tbl_repupload.YAxis AS YAxis, "
        strSql = strSql & " tbl_repupload.AddedResult As AddedResult,"
        strSql = strSql & " tbl_repupload.Comments as Comments, "
        strSql = strSql & " tbl_repupload.Renewal	as Renewal, "
        strSql = strSql & " tbl_repuploadusers.userid	As LogUserID, "
        strSql = strSql & " tbl_repuploadusers.username	AS LogUsername,"
        strSql = strSql & " tbl_repuploadusers.AtNo	AS LogAtNo"
        strSql = strSql & " FROM(tbl_repupload)"
        strSql = strSql & " LEFT JOIN tbl_repuploadusers "
        ' Links each upload to its user rows through UploadLogID.
        strSql = strSql & " ON tbl_repupload.AtNo = tbl_repuploadusers.UploadLogID"

        If blnUpDate Then
            strFrom = " = "
            strEnd = ""
        Else
            strFrom = " like "
            strEnd = "%"
        End If

        If Not Trim(strAtNo) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " tbl_repupload.AtNo = " & Val(strAtNo)
        End If

        If Not Trim(strRepID) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' RepID goes through Val here, so it is compared as a number: "0042" gives 42.
            strWork = strWork & " tbl_repupload.RepID = " & Val(strRepID)
        End If
        If Not Trim(strUserID) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' Matches either the uploader or any linked user. The OR is wrapped in parentheses so
            ' it cannot override the surrounding ANDs.
            strWork = strWork & " (tbl_repupload.userid = '" & Replace(strUserID, "'", "''") & "' or tbl_repuploadusers.userid ='" & Replace(strUserID, "'", "''") & "')"
        End If
        If Not Trim(strType) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " AddedResult = " & Val(strType)
        End If


        ' Only year and month narrow the query here; strDay is not used.
        If Not Trim(strYear) = "" Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            strWork = strWork & " YEAR(UpLoadDate) = " & Val(strYear)

            If Not Trim(strMonth) = "" Then
                strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
                strWork = strWork & " MONTH(UpLoadDate) = " & Val(strMonth)
            End If
        End If

        If IsDate(strSDate) And IsDate(strEDate) Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' The bounds are written as quoted text in year/month/day form, not as # date
            ' literals.
            strWork = strWork & " UpLoadDate >= '" & VB6.Format(DateValue(strSDate), "yyyy/MM/dd") & "' AND UpLoadDate <= '" & VB6.Format(DateValue(strEDate), "yyyy/MM/dd") & "'"
        ElseIf IsDate(strSDate) And Not IsDate(strEDate) Then
            strWork = IIf(Not Trim(strWork) = "", strWork & " AND ", strWork)
            ' A start date alone covers that single day: from the start date up to, but not
            ' including, the next day.
            strWork = strWork & " UpLoadDate >= '" & VB6.Format(DateValue(strSDate), "yyyy/MM/dd") & "' AND UpLoadDate < '" & VB6.Format(DateValue(strSDate).AddDays(1), "yyyy/MM/dd") & "' "
        End If

        strWhereSql = IIf(Len(strWork) > 0, " WHERE " & strWork, "")
        strSql = strSql & strWhereSql & " ORDER BY RepID, UploadDate "
        fnGetSelectSQLList = strSql

        Exit Function

ErrorHandler:
        LogErrA(Err.Number, "DB", "clsRepUpload:fnGetSelectSQL Method" & Err.Description)
        fnGetSelectSQLList = ""
    End Function
    '   引き数     型          IN/OUT   必須   機能
    '   strTableName      String      IN
    '   strWhereSql       String      IN

    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim lngIReturn As Long
        Dim strSql As String
        Dim strWork As String

        strSql = ""
        strWork = ""

        ' With no global connection object, OpenDB is called with the global path and file before
        ' use.
        If gobjDBConnetction Is Nothing Then
            lngIReturn = OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        Try
            ' The connection is opened and closed for each call. Opening a connection that is
            ' already open throws, which lands in the Catch block and returns -1.
            gobjDBConnetction.Open()

            ' An empty strWhereSql deletes every row of the table.
            strSql = " DELETE FROM " & strTableName & " "
            strSql = strSql & strWhereSql

            Dim cmd As New OleDbCommand(strSql, gobjDBConnetction)

            ' The result is the number of rows affected by the DELETE.
            fnDeleteDB = cmd.ExecuteNonQuery()

            gobjDBConnetction.Close()
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepUploads:fnDelete Method" & ex.GetHashCode & "//" & ex.Message)
            fnDeleteDB = -1
            gobjDBConnetction.Close()
        End Try

    End Function

    '   引き数     型          IN/OUT   必須   機能
    '   objTmp      clsRepUpLoad
    '   strTableName String               IN
    '   strWhereSql  String               IN
    Private Function fnUpdateDB(ByRef objTmp As clsRepUpLoad, _
                                ByVal strTableName As String, _
                                ByVal strWhereSql As String) As Integer
        Dim lngReturn As Long
        Dim strSql As String
        Dim strSetSQL As String
        Dim strParm As String

        strSql = ""
        strSetSQL = ""
        strParm = ""

        Try


            strSql = " UPDATE " & strTableName & " "
            ' AtNo is not in the SET list, so the key never changes. OleDb binds parameters by
            ' position, so fnSetDBPara has to add them in exactly this order.
            strSetSQL = "SET userid = @userid, username = @username, RepID = @RepID, RepAtID = @RepAtID, RepName = @RepName, UpLoadDate = @UpLoadDate, DntFileName = @DntFileName, CSVFileName = @CSVFileName, ImgFileName = @ImgFileName, AddedResult = @AddedResult, PaperSize = @PaperSize, PaperDir = @PaperDir, XAxis = @XAxis, YAxis = @YAxis, Comments = @Comments, Renewal = @Renewal"


            ' strWhereSql selects the target rows, for example " WHERE  AtNo = 12".
            strSql = strSql & strSetSQL & strWhereSql
            lngReturn = fnSetDBPara(objTmp, strSql)
            ' Rows updated: 0 when no row matched, -1 on failure.
            fnUpdateDB = lngReturn


        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepUploads:fnUpdateDB Method" & ex.GetHashCode & "//" & ex.Message)
            fnUpdateDB = -1
        End Try

    End Function
    '   引き数     型          IN/OUT   必須   機能
    '   objTmp      clsRepUpLoad
    '   strTableName String               IN
    Private Function fnInsertDB(ByRef objTmp As clsRepUpLoad, _
                                ByVal strTableName As String) As Long

        Dim strSql As String
        Dim strFieldName As String
        Dim strValue As String

        strSql = ""
        strFieldName = ""
        strValue = ""

        Try

            strSql = " INSERT INTO " & strTableName & " "
            ' AtNo is not listed, so its value comes from the table itself. The column order
            ' matches the parameter order in fnSetDBPara.
            strFieldName = " (userid, username, RepID, RepAtID, RepName, UpLoadDate, DntFileName, CSVFileName,ImgFileName, AddedResult, PaperSize, PaperDir, XAxis, YAxis, Comments, Renewal) "
            strValue = " VALUES( @userid, @username, @RepID, @RepAtID, @RepName, @UpLoadDate, @DntFileName, @CSVFileName, @ImgFileName, @AddedResult, @PaperSize, @PaperDir, @XAxis, @YAxis, @Comments, @Renewal) "

            strSql = strSql & strFieldName & strValue
            ' Returns the rows inserted, or -1 on failure.
            fnInsertDB = fnSetDBPara(objTmp, strSql)


        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepUploads:fnInsertDB Method" & ex.GetHashCode & "//" & ex.Message)
            fnInsertDB = -1
        End Try

    End Function
    '   引き数     型          IN/OUT   必須   機能
    '   objTmp      clsRepUpLoad
    '   strSql      String
    Private Function fnSetDBPara(ByVal objTmp As clsRepUpLoad, ByRef strSql As String) As Long
        Dim lngIReturn As Long

        If gobjDBConnetction Is Nothing Then
            lngIReturn = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            ' A failed Open is only logged. The command below then fails on the closed connection,
            ' and -1 is returned.
            gobjDBConnetction.Open()
        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepUpload:fnSetDBPara Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try

        Try
            Dim cmd As New OleDbCommand(strSql, gobjDBConnetction)

            cmd.Parameters.AddWithValue("@userid", objTmp.userid)
            cmd.Parameters.AddWithValue("@username", objTmp.username)
            cmd.Parameters.AddWithValue("@RepID", objTmp.RepID)
            cmd.Parameters.AddWithValue("@RepAtID", objTmp.RepAtID)
            ' RepName is stored with one trailing space added; fnAddDBData trims it off when
            ' reading.
            cmd.Parameters.AddWithValue("@RepName", objTmp.RepName & " ")
            Dim prm As OleDbParameter
            ' With Option Strict Off, the date text is compared with gstrNULL_DATE. Any value not
            ' greater than it is stored as CDate(gstrNULL_DATE), so blank dates also get that
            ' fixed value.
            If objTmp.UpLoadDate > gstrNULL_DATE Then
                prm = New OleDbParameter("@UpLoadDate", OleDbType.Date)
                prm.Value = objTmp.UpLoadDate
                cmd.Parameters.Add(prm)
            Else
                prm = New OleDbParameter("@UpLoadDate", OleDbType.Date)
                prm.Value = CDate(gstrNULL_DATE)
                cmd.Parameters.Add(prm)
            End If

            cmd.Parameters.AddWithValue("@DntFileName", objTmp.DntFileName)
            cmd.Parameters.AddWithValue("@CSVFileName", objTmp.CSVFileName)
            cmd.Parameters.AddWithValue("@ImgFileName", objTmp.ImgFileName)
            cmd.Parameters.AddWithValue("@AddedResult", objTmp.AddedResult)
            cmd.Parameters.AddWithValue("@PaperSize", objTmp.PaperSize)
            cmd.Parameters.AddWithValue("@PaperDir", objTmp.PaperDir)
            cmd.Parameters.AddWithValue("@XAxis", objTmp.XAxis)
            cmd.Parameters.AddWithValue("@YAxis", objTmp.YAxis)
            cmd.Parameters.AddWithValue("@Comments", objTmp.Comments)
            prm = New OleDbParameter("@Renewal", OleDbType.Date)
            ' Renewal is always set to the current time, and objTmp.Renewal is ignored.
            prm.Value = Now
            cmd.Parameters.Add(prm)

            Dim nRx As Integer
            nRx = cmd.ExecuteNonQuery()
            ' Rows affected by the INSERT or UPDATE.
            fnSetDBPara = nRx

        Catch ex As Exception
            Call LogErrA(-1, "DB", "fnSetDBPara Method" & ex.GetHashCode & "//" & ex.Message, True)
            fnSetDBPara = -1
        End Try

        Try
            gobjDBConnetction.Close()

        Catch ex As Exception
            Call LogErrA(-1, "DB", "clsRepUpload:fnSetDBPara Method Close()" & ex.GetHashCode & "//" & ex.Message, True)
            ' A failed Close turns the result into -1, even after the statement itself succeeded.
            fnSetDBPara = -1
        End Try


    End Function

    '   引き数     型          IN/OUT   必須   機能
    '   strAtNo         string      IN

    Public Function Update(Optional ByVal strAtNo As String = "") As Integer
        Dim lngReturn As Integer
        Dim lngIReturn As Integer
        Dim strSql As String
        Dim strSqlKey As String
        Dim dst As New DataSet
        Dim adpt As OleDbDataAdapter
        Dim objTmp As clsRepUpLoad
        Dim strWork As String
        Dim strTable As String
        Dim blnFindKey As Boolean
        Dim dtbWork As DataTable

        strSqlKey = ""
        blnFindKey = False
        adpt = New OleDbDataAdapter

        strTable = Trim(mstrTABLE_NAME)

        On Error GoTo ErrorHandler

        ' Records are written in collection order. Each one is committed on its own, so a failure
        ' part way leaves the earlier records already written.
        For Each objTmp In mCol

            ' When strAtNo is given, records with a different AtNo are skipped. The first match
            ' sets blnFindKey, which ends the loop after that record.
            If Not Trim(strAtNo) = "" Then
                If Not VB6.Format(objTmp.AtNo) = Trim(strAtNo) Then GoTo Next_Key
                blnFindKey = True
            End If

            If Trim(strAtNo) = "" Then
                strWork = objTmp.AtNo
            Else
                strWork = strAtNo
            End If

            ' Builds the key filter for this record. A new record with AtNo 0 gives " WHERE  AtNo
            ' = 0", which finds no row and so leads to an insert.
            strSql = fnGetSelectSQL(strWork, , , , , , , , , True, strSqlKey)



            If Not strSql = "" Then
                dst = fnCreateDynaset(strSql, adpt, mstrTABLE_NAME)
            Else
                GoTo ErrorHandler
            End If

            dtbWork = dst.Tables(strTable)
            If Not dtbWork Is Nothing Then

                ' An existing row is updated; a missing row or a missing table leads to an insert.
                If dtbWork.Rows.Count > 0 Then
                    lngIReturn = fnUpdateDB(objTmp, strTable, strSqlKey)
                    ' A successful update jumps past the insert result check, straight to
                    ' counting.
                    If Not lngIReturn < 0 Then GoTo Next_Read

                    ' fnUpdateDB returns -1 on failure, so lngReturn becomes 1 and Update returns
                    ' -1.
                    lngReturn = -lngIReturn
                    GoTo Error_Exit
                Else
                    lngIReturn = fnInsertDB(objTmp, strTable)
                End If
            Else
                lngIReturn = fnInsertDB(objTmp, strTable)
            End If
            If lngIReturn < 0 Then
                lngReturn = -lngIReturn
                GoTo Error_Exit
            End If

Next_Read:

            ' Counts the records written, whether by update or by insert.
            lngReturn = lngReturn + 1

Next_Key:
            If blnFindKey Then Exit For
        Next

        ' Returns 0 when the collection is empty or no record matches strAtNo.
        Update = lngReturn


        Exit Function

Error_Exit:

        ' The negative result of the failed write; records earlier in the loop stay written.
        Update = -lngReturn

        LogErrA(lngReturn, "DB", "clsRepUpload:Update Method")

        Exit Function

ErrorHandler:
        Update = -Err.Number

        LogErrA(Err.Number, "DB", "clsRepUpload:Update Method " & Err.Description)
    End Function

    Public Function GetMaxRepID() As Long
        Dim lngReturn As Long
        Dim lngIReturn As Integer
        Dim strWork As String
        Dim dst As New DataSet
        Dim adpt As New OleDbDataAdapter
        Dim drw As DataRow
        Dim strSQL As String
        Dim strTable As String

        strWork = ""

        On Error GoTo ErrorHandler

        ' Returns the highest AtNo in the table, in the same way as fnGetLastID.
        strSQL = "SELECT MAX(AtNo) As MaxID FROM tbl_RepUpload"

        If Not strSQL = "" Then
            dst = fnCreateDynaset(strSQL, adpt, "tbl_RepUpload_Tmp")
        Else
            lngIReturn = glngERR_MAKE_SQL
            GoTo Error_Exit
        End If

        strTable = Trim("tbl_RepUpload_Tmp")
        With dst.Tables(strTable)
            For Each drw In .Rows
                ' The aggregate gives one row. A null maximum, as on an empty table, becomes 0
                ' through "" and Val.
                lngReturn = Val("" & drw.Item("MaxID"))
            Next
        End With
        dst = Nothing

        GetMaxRepID = lngReturn

        Exit Function

Error_Exit:

        GetMaxRepID = -lngIReturn

        LogErrA(-lngIReturn, "DB", "clsRepUpLoads:GetMaxRepID Method")

        Exit Function

ErrorHandler:

        LogErrA(Err.Number, "DB", "clsRepUpLoads:GetMaxRepID Method" & Err.Description)

        GetMaxRepID = -Err.Number
    End Function
    Public Sub DeleteAllCollection()
        Dim intReturn As Integer

        ' The result of fnRemoveMember is discarded, so a failure to clear is not reported.
        intReturn = fnRemoveMember(mCol)

    End Sub
    ''' <summary>
    ''' For each CSV line whose first field is numeric, updates the row with that AtNo. RepID is set
    ''' to the same number, and the other columns come from a new clsRepUpLoad that has only Key and
    ''' RepID set. Returns the number of lines read, including skipped ones. On error it returns
    ''' minus the error code.
    ''' </summary>
    Public Function GetFileInport(ByRef strFileName As String) As Integer
        Dim strKey As String
        Dim strWork As String
        Dim lngIReturn As Integer
        Dim lngReturn As Integer
        Dim rtnWork As Integer
        Dim nFileNumber As Short
        Dim nEnd As Short
        Dim nInx As Short
        Dim strLine() As String
        Dim strSplitWork() As String
        Dim lngResult As Integer
        Dim objTmp As Object
        Dim adpt As New OleDbDataAdapter
        Dim objWork As clsRepUpLoad
        Dim strSqlKey As String
        Dim strMessage As String
        Dim strSql As String

        strKey = ""
        strSqlKey = ""

        On Error GoTo ErrorHandler

        strLine = Nothing
        strSplitWork = Nothing

        ' Dir returns an empty string when the file is missing. The handler then returns -53.
        If Len(Dir(strFileName, FileAttribute.Normal)) <= 0 Then
            strMessage = strFileName & "無し"
            lngReturn = 53
            GoTo ErrorHandler
        End If

        nFileNumber = FreeFile()
        FileOpen(nFileNumber, strFileName, OpenMode.Input)
        '項目内容を配列にセット
        nEnd = 0
        ' Lines are stored from index 1, and index 0 stays unused. ReDim Preserve grows the array
        ' by one element for each line read.
        While EOF(nFileNumber) = False
            nEnd = nEnd + 1
            ReDim Preserve strLine(nEnd)
            strLine(nEnd) = LineInput(nFileNumber)
        End While

        'ファイル閉じる
        FileClose(nFileNumber)
        ' The file is closed before any database work. Resetting the number to 0 stops the handler
        ' from closing it a second time.
        nFileNumber = 0
        lngResult = 0

        For nInx = 1 To nEnd
            ' The line is split on every comma, so a quoted field that contains a comma is split
            ' too.
            strSplitWork = Split(strLine(nInx), ",")

            rtnWork = CheckSplitData(strLine(nInx), 5, strSplitWork, ",")

            ' Every line is counted, including header or non-numeric lines that are skipped below.
            lngResult = lngResult + 1

            ' Only lines whose first field is numeric are written, so a text header line is passed
            ' over.
            If IsNumeric(strSplitWork(0)) Then
                ' Find replaces the collection's contents with this record, which is the base, so
                ' the columns the line does not hold keep their values.
                lngIReturn = Find(strSplitWork(0))
                ' A positive count means the record exists, and its first loaded record is used;
                ' otherwise a blank clsRepUpLoad is used.
                If lngIReturn > 0 Then objWork = mCol.Item(1) Else objWork = New clsRepUpLoad
                ' Key is not in the UPDATE column list, so the line index is never written to the
                ' table.
                objWork.Key = nInx
                ' RepID takes the same number that selects the row: a line starting "15," updates
                ' AtNo 15 with RepID 15.
                objWork.RepID = Val(strSplitWork(0))
                strSql = fnGetSelectSQL(strSplitWork(0), , , , , , , , , True, strSqlKey)
                If strSql = "" Then GoTo ErrorHandler
                objTmp = fnCreateDynaset(strSql, adpt, mstrTABLE_NAME)
                ' With no row for that AtNo, the update affects 0 rows and the line is still
                ' counted.
                lngIReturn = fnUpdateDB(objWork, mstrTABLE_NAME, strSqlKey)

                If lngIReturn < 0 Then
                    ' fnUpdateDB returns -1 on failure, so this compares 1 with OERROR_TRANSLOCK.
                    If -lngIReturn = OERROR_TRANSLOCK Then
                        lngReturn = glngERR_LOCK_TRN
                        GoTo ErrorHandler
                    End If
                    lngReturn = -lngIReturn
                    GoTo ErrorHandler
                End If
                objWork = Nothing
            End If
        Next

        GetFileInport = lngResult

        Exit Function

ErrorHandler:
        ' A code set on an earlier path is kept; otherwise the runtime error number is used.
        If lngReturn = 0 Then lngReturn = Err.Number
        ' Closes the input file only when the error happened while it was still open.
        If nFileNumber > 0 Then FileClose(nFileNumber)

        LogErrA(Err.Number, "FILE", "clsWorkClasses.fnWorkClassInitialize Method" & Err.Description & "==" & strMessage)

        GetFileInport = -lngReturn

    End Function


End Class
