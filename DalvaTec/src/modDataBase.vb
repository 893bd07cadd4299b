Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ADODB
Imports ADOX
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

''' <summary>
''' Gives the program access to Jet .mdb databases through one shared OleDbConnection,
''' gobjDBConnetction, aimed at gstrDbPath\gstrDbFile, along with helpers that build SQL text and
''' ADOX code that builds the schema. OpenDB creates the folder and, when the file is missing, the
''' schema through MDB_CRTDATABASE, whose table builders each append a table to one ADOX Catalog and
''' then add an autoincrement column through fnSetNewAtField. OpenDB leaves the connection closed
''' after a test open, so fnCreateDynaset and fnExecuteSqlOnLine reopen it on each call.
''' Transactions go through the separate late-bound gobjSession, and most routines signal failure by
''' return code rather than by exception.
''' </summary>
Module modDataBase

#Region " Const Value "

    '***** Date Format Conastants *****
    Public Const gstrNO_STRING As String = ""
    ''' <summary>
    ''' These are .NET custom format patterns: yyyy is the four-digit year, MM the month, dd the day
    ''' and HH the 24-hour clock; lower-case mm means minutes, so month and minute must not be
    ''' swapped when a new pattern is added.
    ''' </summary>
    Public Const gstrDATE_FORMAT As String = "yyyy/MM/dd"
    Public Const gstrYEAR_FORMAT As String = "yyyy"
    Public Const gstrYEAR_MONTH_FORMAT As String = "yyyy/MM"
    Public Const gstrYEAR_DAY_FORMAT As String = "yyyy/dd"
    Public Const gstrMONTH_DAY_FORMAT As String = "MM/dd"
    Public Const gstrMONTH_FORMAT As String = "MM"
    Public Const gstrDAY_FORMAT As String = "dd"
    Public Const gstrTIME_FORMAT As String = "yyyy/MM/dd HH:mm:ss"
    Public Const gstrTIME_ONLY_FORMAT As String = "HH:mm:ss"
    Public Const gstrTIME_HHMM_FORMAT As String = "HH:mm"
    ''' <summary>
    ''' Unlike the patterns above, this pair spells the year and day in capitals and uses HH24 and
    ''' MI tokens; fnGetDateString hands gstrORA_DATE_FORMAT to VB6.Format rather than to a .NET
    ''' ToString.
    ''' </summary>
    Public Const gstrORA_TIME_FORMAT As String = "YYYY/MM/DD HH24:MI:SS"
    Public Const gstrORA_DATE_FORMAT As String = "YYYY/MM/DD"

    ''' <summary>
    ''' The first and last second of a day, in the HH:mm:ss shape of gstrTIME_ONLY_FORMAT, so a date
    ''' string followed by these two values spans the whole day inclusively.
    ''' </summary>
    Public Const gstrSTART_TIME As String = "00:00:00"
    Public Const gstrEND_TIME As String = "23:59:59"
    ''' <summary>
    ''' Each value is wrapped in # so it can be concatenated into Jet SQL as a date literal without
    ''' further formatting, the same shape that fnGetDateString produces.
    ''' </summary>
    Public Const gstrZERO_DATE As String = "#2007/07/01#"
    Public Const gstrNULL_DATE As String = "#1999/12/31#"
    Public Const gstrEXPIRE_DATE As String = "#9999/01/01#"

    Public Const gstrTIME_EMP_FORMAT As String = "HH:mm"

    '***** Error Code Constants *****
    Public Const glngPROC_OK As Integer = 0
    Public Const gintTEST_ITEM_MAX As Short = 15

    '***** Action String,Format String... *****
    Public Const gstrCOMBO_SEP As String = ";"
    ''' <summary>
    ''' gstrLIKECHR is appended after the escaped value by fnGetLikeString and fnSetSql, which turns
    ''' LIKE into a starts-with match; % is the ANSI wildcard used through the OLE DB Jet provider.
    ''' </summary>
    Public Const gstrFIXCHR As String = "?"
    Public Const gstrLIKECHR As String = "%"
    Private Const mstrSQL_TERM_STRING As String = ";"
    '***** Data Validation *****
    Public Const gstrDATA_NOTHING As String = ""
    Private Const mstrUS_DATE_FORMAT As String = "m/d/yy"

    '***** Error Message About Initial File *****
    Private Const mstrERR_MAC_INI As String = _
    "定義ファイルにマシンIDが設定されていないか" & vbCrLf & _
    "定義ファイルがありません。管理者に確認してください。"
    Private Const mstrERR_DBI_INI As String = _
    "定義ファイルにDBのパスが設定されていないか" & vbCrLf & _
    "定義ファイルがありません。管理者に確認してください。"

    '***** Various *****
    Public gobjDBConnetction As New OleDbConnection
    ''' <summary>
    ''' Negative result codes. Success is glngPROC_OK (0) in most routines, but OpenDB and OpenRepDb
    ''' report success as glngPROC_OK + 1, so a failure test must use &lt; glngPROC_OK, as
    ''' fnCreateDynasetP does, rather than &lt;&gt; glngPROC_OK.
    ''' </summary>
    Public Const glngERR_SET_INIFILE As Integer = -1 '2007 06 15
    Public Const glngERR_NODATA_UPDATE As Integer = -2     '2007/07/27
    Public Const glngERR_NODATA_FOUND As Integer = -3      '2007/07/27
    '登録操作失敗
    Public Const OERROR_TRANSLOCK As Integer = 3260
    Public Const GcntDB_CHAR As String = "@"
    '**********************************************************************
    '** Data Session *** DataBase
    '**********************************************************************
    '***** Transaction Object
    Public gobjSession As Object
    ''' <summary>
    ''' gobjSession, declared above, and these Object fields are late-bound and are not assigned
    ''' anywhere in this module. CloseDB closes gobjDataBase and gobjSession, and the transaction
    ''' helpers call into gobjSession.
    ''' </summary>
    Public gobjDataBase As Object
    Public gobjRepDataBase As Object
    '*****
    Public gstrMDB As String
    Public gstrCmpMDB As String
    ''' <summary>
    ''' gstrDbPath is the folder and gstrDbFile the file name. OpenDB joins them with a backslash,
    ''' and fnCreateDynaset, fnExecuteSqlOnLine and fnSearchTable pass both whenever they must
    ''' rebuild the shared connection; fnCreateDynasetP uses only gstrDbPath, as the folder for its
    ''' per-table files.
    ''' </summary>
    Public gstrDbPath As String
    Public gstrDbFile As String
    Public glngMaxLimit As Integer   '20060505
    Private mstrWSName As String
    Public gintMachineNo As Short

#End Region

    'データベースに登録するオブジェクトに含まれているデータは全て解放する
    Public Function fnRemoveMember(ByRef objCol As Collection) As Integer
        ' Any error is logged, and the function then returns the negated Err.Number; a normal run
        ' returns glngPROC_OK.
        On Error GoTo Err_Handle
        Dim intCnt As Short
        fnRemoveMember = glngPROC_OK
        ' Count is read once when the loop starts, and removing position 1 shifts the remaining
        ' items down, so the loop empties the 1-based Collection. With 3 items it removes item 1
        ' three times; an empty collection skips the loop.
        For intCnt = 1 To objCol.Count
            objCol.Remove(1)
        Next
        Exit Function
Err_Handle:
        LogErrA(Err.Number, "DBB", "modDatabase.fnRemoveMember Method" & Err.Description, False)
        fnRemoveMember = -Err.Number
    End Function
    '2013/07/22 Add ↓
    Public Function CloseDB() As Integer
        ' Acts only when gobjDataBase is set. It closes the database before the session and then
        ' clears both references, so a second call finds Nothing and simply returns glngPROC_OK.
        ' If a Close fails, the function returns the negated error number, and the lines after the
        ' failure do not run, so both references can stay set.
        On Error GoTo Err_Handle
        CloseDB = glngPROC_OK
        If Not gobjDataBase Is Nothing Then
            gobjDataBase.Close()
            gobjSession.Close()
            gobjDataBase = Nothing
            gobjSession = Nothing
        End If
        Exit Function
Err_Handle:
        LogErrA(Err.Number, "DBB", "modDatabase.CloseDB Method" & Err.Description, False)
        CloseDB = -Err.Number
    End Function
    '2013/07/22 Add ↑
    Public Sub BeginTrans()

        ' On Error Resume Next hides every failure, including gobjSession being Nothing, so the
        ' caller gets no sign that no transaction began; CommitTrans and ResetTrans behave the
        ' same way. All three act only on gobjSession, not on gobjDBConnetction, which the OleDb
        ' readers in this module use.
        On Error Resume Next
        gobjSession.BeginTrans()

    End Sub

    Public Sub CommitTrans()

        On Error Resume Next

        gobjSession.CommitTrans()

    End Sub

    Public Sub ResetTrans()

        On Error Resume Next

        ' fnExecSQL's error path calls this, so a failed statement rolls back whatever gobjSession
        ' has pending.
        gobjSession.Rollback()

    End Sub

    Public Function fnExecSQL(ByRef strSql As String) As Integer
        On Error GoTo DBErr
        '2013/11/26 Add ↓
        Err.Clear()
        On Error GoTo 0
        '2013/11/26 Add ↑
        Exit Function

' Reached only through On Error GoTo DBErr. The result becomes the negated error number and the
' error is logged; the rollback then runs with errors ignored, so it cannot raise a second error
' from inside the handler.
DBErr:
        fnExecSQL = -Err.Number
        LogErrA(Err.Number, "DBB", "modDatabase.fnExecSQL Method" & Err.Description, False)
        On Error Resume Next
        Call ResetTrans()
    End Function

    ''' <summary>
    ''' Runs strSql on the shared connection and returns a new DataSet that holds the rows under the
    ''' trimmed table name, and hands the adapter back through objDataAdp. Any exception is logged
    ''' and Nothing is returned, so callers must test for Nothing before they use the result.
    ''' </summary>
    Public Function fnCreateDynaset(ByRef strSql As String, ByRef objDataAdp As OleDbDataAdapter, ByVal strTableName As String) As Object
        Dim objDst As System.Data.DataSet = New System.Data.DataSet
        Dim RetValADO As Object
        Dim intResult As Integer
        Dim strTable As String = ""

        ' Trim makes " tbl_user " and "tbl_user" name the same DataTable in the returned DataSet.
        strTable = Trim(strTableName)
        Try
            If gobjDBConnetction Is Nothing Then
                intResult = OpenDB(gstrDbPath, gstrDbFile)
            End If
            ' OpenDB always closes the shared connection after its test open, so unless other code
            ' has left it open this branch runs on each call and rebuilds gobjDBConnetction. A
            ' failed rebuild shows up as an exception from Fill, which the Catch turns into
            ' Nothing.
            If gobjDBConnetction.State <> ConnectionState.Open Then
                intResult = OpenDB(gstrDbPath, gstrDbFile)
            End If
            objDataAdp = New System.Data.OleDb.OleDbDataAdapter(strSql, gobjDBConnetction)
            ' Fill opens a closed connection itself and closes it again afterwards, so the shared
            ' connection is left closed, as OpenDB left it.
            objDataAdp.Fill(objDst, strTable)
            RetValADO = objDst

        Catch Ex As Exception
            LogErrA(-1, "DBB", "modDatabase.fnCreateDynaset Method" & Ex.GetHashCode & "//" & Ex.Message, False)
            RetValADO = Nothing
        End Try


        fnCreateDynaset = RetValADO

    End Function

    ''' <summary>
    ''' Works like fnCreateDynaset but uses the caller's own connection to the file
    ''' gstrDbPath\&lt;strTableName&gt;.mdb, opened through OpenRepDb; strTableName names both the
    ''' file and the DataTable. A missing file yields Nothing on both paths: either OpenRepDb
    ''' returns a negative code, or a connection that stays Nothing fails at the State check and the
    ''' exception is caught.
    ''' </summary>
    Public Function fnCreateDynasetP(ByRef strSql As String, _
            ByRef objDataAdp As OleDbDataAdapter, ByVal strTableName As String, _
            ByRef objDbConnection As OleDbConnection) As Object

        Dim objDst As New System.Data.DataSet
        Dim RetValADO As Object
        Dim intResult As Integer
        Dim strTable As String = ""

        strTable = Trim(strTableName)
        Try
            If objDbConnection Is Nothing Then
                ' OpenRepDb assigns a new OleDbConnection through its ByRef argument only when the
                ' file exists, so after this call objDbConnection can still be Nothing.
                intResult = OpenRepDb(gstrDbPath, strTableName, objDbConnection)
            End If
            If objDbConnection.State <> ConnectionState.Open Then
                intResult = OpenRepDb(gstrDbPath, strTableName, objDbConnection)
                ' Success from OpenRepDb is glngPROC_OK + 1, so this test lets 1 through and stops
                ' on -1 and other negative codes before any query runs.
                If intResult < glngPROC_OK Then
                    fnCreateDynasetP = Nothing
                    Exit Function
                End If
            End If
            objDataAdp = New System.Data.OleDb.OleDbDataAdapter(strSql, objDbConnection)
            ' The adapter returned through objDataAdp is tied to the caller's connection, not to
            ' gobjDBConnetction, and Fill reopens that closed connection for the query.
            objDataAdp.Fill(objDst, strTable)
            RetValADO = objDst

        Catch Ex As Exception
            LogErrA(-1, "DBB", "modDatabase.fnCreateDynaset Method" & Ex.GetHashCode & "//" & Ex.Message, False)
            RetValADO = Nothing
        End Try


        fnCreateDynasetP = RetValADO
    End Function

    ''' <summary>
    ''' Test-opens a separate per-table database and returns its connection through objDbConnection
    ''' in a closed state. The result is glngPROC_OK + 1 (1) when the open succeeds, -1 when the
    ''' file is missing or the connection does not reach Open, and the negated hash code of the
    ''' exception when Open or Close throws.
    ''' </summary>
    Friend Function OpenRepDb(ByVal strDbPath As String, ByVal strTableName As String, ByRef objDbConnection As OleDbConnection) As Long
        Dim strDataBasePara As String = ""
        Dim strOpenDataBasePara As String = ""
        Dim blnMakeFlag As Boolean = False
        Dim lngRet As Long = 0

        '######################################################################################
        '##     パラメータ:     <s主な処理内容>
        '##                     データベースをオープンする
        '##
        '##
        '##     戻り値:         正   = 前処理成功　負　＝　エラー情報
        '##
        '######################################################################################


        strDataBasePara = ""
        strOpenDataBasePara = ""

        blnMakeFlag = False
        lngRet = 0

        ' The file name is the table name plus .mdb, so strDbPath "Rep" and strTableName "R01"
        ' give Rep\R01.mdb. An empty strDbPath gives \R01.mdb, which is resolved from the root of
        ' the current drive.
        strDataBasePara = strDbPath & "\" & strTableName & ".mdb"
        gobjLogging.ErrLog(0, "DB", "DB Path :" & strDataBasePara, Nothing)

        ' CreateDirectory also creates any missing parent folders, and an empty path skips the
        ' folder step altogether.
        If strDbPath.Length > 0 Then
            If System.IO.Directory.Exists(strDbPath) = False Then
                System.IO.Directory.CreateDirectory(strDbPath)
            End If
        End If

        'データーベースをオープンする
        strOpenDataBasePara = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDataBasePara & ";Jet OLEDB:Engine Type=5;"
        Try
            ' Unlike OpenDB, this method does not create a missing file: it returns -1 and leaves
            ' objDbConnection unchanged, then closes it in the second Try if one was passed in.
            If (System.IO.File.Exists(strDataBasePara) = False) Then
                lngRet = -1
                Exit Try
            End If
            ' A fresh connection replaces whatever the caller passed in, so after the method
            ' returns the caller's variable points at this new object.
            objDbConnection = New OleDbConnection()
            ' The string names the Jet 4.0 OLE DB provider, and Jet OLEDB:Engine Type=5 selects
            ' the Jet 4.x file format, the same string MDB_CRTDATABASE uses to create files.
            objDbConnection.ConnectionString = strOpenDataBasePara
            objDbConnection.Open()
            If objDbConnection.State = ConnectionState.Open Then
                lngRet = glngPROC_OK + 1
            Else
                lngRet = -1
            End If

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "DBB", "modDatabase.OpenDB Method::" & ex.GetHashCode & "/" & strOpenDataBasePara & "/" & ex.Message, Nothing)
            OpenRepDb = -ex.GetHashCode
            Exit Function
        End Try

        Try
            ' The connection is closed right after the test open, so the caller receives it
            ' closed, and Fill in fnCreateDynasetP reopens it as needed.
            objDbConnection.Close()

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "DBB", "modDatabase.OpenDB Method::" & ex.GetHashCode & "/" & strOpenDataBasePara & "/" & ex.Message, Nothing)
            OpenRepDb = -ex.GetHashCode
            Exit Function
        End Try

        OpenRepDb = lngRet
    End Function

    '/*%C 指定したINSERT文を実行する
    ''-i----------------------------------------------------------------
    ''   i     type  name                description
    ''-------------------------------------------------------------------
    ''         tring  strSqlCmd      実行する文
    '         string strTableName  テーブル名
    ''-oc--------------------------------------------------------------------------
    ''  c               type                 name       description
    ''    function returns
    ''                long                   1                        ok
    ''                long                   0                        error
    ''-r---------------------------------------------------------------------------
    ''
    ''-*/
    Public Function fnExecuteSqlOnLine(ByVal strSqlCmd As String, ByVal strTableName As String) As Integer
        ' Runs one non-query statement on the shared connection and returns 1 on success, or 0
        ' after logging any exception. The affected-row count is discarded, so a statement that
        ' touches no rows still returns 1. strSqlCmd runs as given, so any values inside it must
        ' already be escaped, for example with fnQuoteSqlText.
        Dim objCmd As New OleDbCommand
        Dim intResult As Integer


        Try
            If gobjDBConnetction Is Nothing Then
                intResult = OpenDB(gstrDbPath, gstrDbFile)
            End If
            'コマンドオブジェクトにINSERT文をセット
            objCmd.Connection = gobjDBConnetction
            objCmd.CommandText = strSqlCmd
            'DBはオープンしていたほうがよい
            gobjDBConnetction.Open()
            Dim st As Integer = objCmd.ExecuteNonQuery()
            gobjDBConnetction.Close()
            Return 1

        Catch ex As Exception
            LogErrA(-1, "DBB", "modDatabase.fnExecuteSqlOnLine Method" & ex.GetHashCode & "//" & ex.Message, False)
            Return 0

        Finally
            ' Finally closes the connection again on both paths; closing an OleDbConnection that
            ' is already closed does nothing, so the second close after success is harmless.
            gobjDBConnetction.Close()
        End Try
    End Function

    '**********************************************************************
    '** LIKE Command String
    '**    [[ Return ]]
    '**      Command String
    '**
    '**********************************************************************

    Public Function fnGetLikeString(ByVal strCol As String, ByVal strTable As String, ByVal strData As Object) As String

        ' Builds a single-row probe query: strCol "userid", strTable "tbl_user" and strData "ab"
        ' give SELECT TOP 1 userid FROM tbl_user WHERE userid LIKE 'ab%'. Only strData goes
        ' through fnQuoteSqlText; the column and table names are inserted as given. Any error
        ' returns an empty string.
        On Error GoTo ErrExit

        fnGetLikeString = "SELECT TOP 1 "

        fnGetLikeString = fnGetLikeString & strCol
        fnGetLikeString = fnGetLikeString & " FROM "
        fnGetLikeString = fnGetLikeString & strTable
        fnGetLikeString = fnGetLikeString & " WHERE " & strCol & " LIKE '" & fnQuoteSqlText(strData) & gstrLIKECHR & "'"
        Exit Function

ErrExit:
        fnGetLikeString = gstrNO_STRING

    End Function

    Private Function fnQuoteSqlText(ByVal objValue As Object) As String
        ' Concatenating with "" turns Nothing into an empty string and any other value into its
        ' string form. Doubling each single quote keeps the value inside a '...' SQL literal, so
        ' it's becomes it''s.
        Return ("" & objValue).Replace("'", "''")
    End Function

    ' A file path inside a double-quoted LOAD_FILE literal, where a backslash escapes
    Friend Function fnSqlPath(ByVal strPath As String) As String
        ' Backslashes are doubled first, then each double quote is doubled, so a\b"c becomes
        ' a\\b""c. Neither replacement adds the other's character, so the order of the two does
        ' not change the result.
        Return Replace(Replace(strPath, "\", "\\"), """", """""")
    End Function

    '**********************************************************************
    ' Name          fnGetDateString
    ' Function      Create date String,and return
    ' [[ Parameter ]]
    '   Input       String Date
    '
    '   Output      Data Text
    '   Inout       Nothing
    ' [[ Return ]]
    '      Date String
    '**********************************************************************

    Public Function fnGetDateString(ByVal strDate As String) As String

        ' Text that is not a date returns an empty string rather than raising an error. DateValue
        ' drops any time part before the value is formatted with gstrORA_DATE_FORMAT, and the #
        ' wrapping makes the result a Jet date literal, the same shape as the gstr..._DATE
        ' constants.
        On Error GoTo ErrExit

        If IsDate(strDate) Then
            fnGetDateString = "#" & VB6.Format(DateValue(strDate), gstrORA_DATE_FORMAT) & "#"
        Else
            Return ""
        End If

        Exit Function

ErrExit:
        fnGetDateString = gstrNO_STRING

    End Function

    '**********************************************************************
    ' Name          fnGetTimeString
    ' Function      Create time String,and return
    ' [[ Parameter ]]
    '   Input       String Time
    '
    '   Output      Data Text
    '   Inout       Nothing
    ' [[ Return ]]
    '      Time String
    '**********************************************************************
    Public Function fnGetTimeString(ByVal strTime As String) As String

        ' IsDate accepts any date or time text, so a full date-time passes the test and TimeValue
        ' keeps only its time of day. The & concatenation turns the Date that TimeValue returns
        ' into text, which is then wrapped in #. Text that is not a date returns an empty string,
        ' and a conversion error reaches ErrExit, which gives the same result.
        On Error GoTo ErrExit

        If IsDate(strTime) Then
            fnGetTimeString = "#" & TimeValue("#" & strTime & "#") & "#"
        Else
            Return ""
        End If

        Exit Function

ErrExit:
        fnGetTimeString = gstrNO_STRING

    End Function

    ''' <summary>
    ''' Creates a clsZalviNixDB only when objRMData is Nothing, so an instance the caller passes in
    ''' is kept. Success leaves the default result 0 (glngPROC_OK); a failure is logged and returns
    ''' the negated error number.
    ''' </summary>
    Public Function SetDataInstance(ByRef objRMData As Object) As Integer

        On Error GoTo ErrExit

        If objRMData Is Nothing Then
            objRMData = New clsZalviNixDB
        End If

        Exit Function

ErrExit:
        SetDataInstance = -Err.Number
        LogErrA(Err.Number, "MAIN", "modMain.SetDataInstance Method" & Err.Description, False)
    End Function
    ''' <summary>
    ''' Builds one WHERE condition for strField from strValue, plus strValue2 for date ranges, and
    ''' joins it to strSqlString with AND. An empty value adds nothing and returns strSqlString
    ''' unchanged; an empty strSqlString returns the condition alone. Calls can therefore be
    ''' chained, starting from "" and passing each result into the next call.
    ''' </summary>
    Public Function fnSetSql(ByVal lngDataType As enmFieldType, ByVal strField As String, _
        ByVal strValue As String, ByVal strSqlString As String, Optional ByVal strValue2 As String = "") As String

        fnSetSql = ""

        On Error Resume Next

        Select Case lngDataType
            Case enmFieldType.enmAutoNo
                ' Autonumber, numeric, decimal and check values are inserted unquoted and are not
                ' checked, so strValue must already be a valid number literal such as 12 or -3.5;
                ' for example, strField Qty with 12 gives Qty = 12.
                If strValue <> gstrNO_STRING Then
                    fnSetSql = strField & " = " & strValue
                End If
            Case enmFieldType.enmNumeric
                If strValue <> gstrNO_STRING Then
                    fnSetSql = strField & " = " & strValue
                End If
            Case enmFieldType.enmDecimel
                If strValue <> gstrNO_STRING Then
                    fnSetSql = strField & " = " & strValue
                End If
            Case enmFieldType.enmCheck
                If strValue <> gstrNO_STRING Then
                    fnSetSql = strField & " = " & strValue
                End If
            Case enmFieldType.enmText
                ' Text uses a starts-with match: strField username with value ab gives username
                ' LIKE 'ab%'. Single quotes in the value are doubled, but any % or _ inside the
                ' value still acts as a wildcard.
                If strValue <> gstrNO_STRING Then
                    fnSetSql = strField & " LIKE '" & fnQuoteSqlText(strValue) & gstrLIKECHR & "'"
                End If
            Case enmFieldType.enmDateTime
                ' Two dates give an inclusive range written as quoted strings, field >= 'first'
                ' AND field <= 'second'. A date in strValue with strValue2 empty or not a date
                ' gives an equality test, and any other non-empty strValue falls back to a LIKE
                ' prefix match, as for text.
                If IsDate(strValue) = True And IsDate(strValue2) = True Then
                    fnSetSql = strField & " >= '" & fnQuoteSqlText(strValue) & "'"
                    fnSetSql = fnSetSql & " AND " & strField & " <= '" & fnQuoteSqlText(strValue2) & "'"
                ElseIf IsDate(strValue) = True And IsDate(strValue2) = False Then
                    fnSetSql = strField & " = '" & fnQuoteSqlText(strValue) & "'"
                Else
                    If strValue <> gstrNO_STRING Then
                        fnSetSql = strField & " LIKE '" & fnQuoteSqlText(strValue) & gstrLIKECHR & "'"
                    End If
                End If
            ' An unknown field type adds no condition, so the result is just strSqlString.
            Case Else
        End Select


        ' For example, strSqlString "Qty = 12" plus a text condition gives Qty = 12 AND username
        ' LIKE 'ab%'. Because of On Error Resume Next, an error part-way through leaves whatever
        ' text was built up to that point.
        If strSqlString <> gstrNO_STRING Then
            If fnSetSql <> gstrNO_STRING Then
                fnSetSql = strSqlString & " AND " & fnSetSql
            Else
                fnSetSql = strSqlString
            End If
        End If

    End Function

    ''' <summary>
    ''' Reports whether a table named strTableName exists in the shared database, comparing names
    ''' without regard to case. It reads an ADOX Catalog over a separate ADODB connection opened
    ''' from the same connection string, and it returns False if the search throws.
    ''' </summary>
    Friend Function fnSearchTable(ByVal strTableName As String) As Boolean
        Dim blnRetval As Boolean = False
        Dim objCat As Catalog
        Dim objTBL As ADOX.Table
        Dim intResult As Long
        Dim adoConnection As ADODB.Connection = Nothing

        If gobjDBConnetction Is Nothing Then
            intResult = OpenDB(gstrDbPath, gstrDbFile)
        End If
        Try
            ' The shared connection is opened here only as a check. A failure is logged and the
            ' search still goes ahead, because the catalog reads through its own ADODB connection.
            gobjDBConnetction.Open()
        Catch ex As Exception
            LogErrA(-1, "DB", "modDataBase:fnSearchTable Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try

        Try
            objCat = New Catalog
            adoConnection = New ADODB.Connection
            ' The OleDb connection string uses Jet provider syntax that ADODB also accepts, so the
            ' same string opens the catalog's connection.
            adoConnection.Open(gobjDBConnetction.ConnectionString)
            objCat.ActiveConnection = adoConnection
            For Each objTBL In objCat.Tables
                ' StrConv with vbUpperCase on both sides makes TBL_USER match tbl_user, and the
                ' loop stops at the first match.
                If StrConv(objTBL.Name, vbUpperCase) = StrConv(strTableName, vbUpperCase) Then
                    blnRetval = True
                    Exit For
                End If
            Next
            objCat = Nothing
            fnSearchTable = blnRetval
        Catch ex As Exception
            fnSearchTable = False
        Finally
            ' The ADODB connection is closed only if it reached the open state, so a failed Open
            ' above does not raise a second error here; the shared connection is then closed as
            ' well.
            If adoConnection IsNot Nothing AndAlso adoConnection.State = ObjectStateEnum.adStateOpen Then
                adoConnection.Close()
            End If
            gobjDBConnetction.Close()
        End Try

    End Function

    ''' <summary>
    ''' Accepts only dotted IPv4 text: each part must be non-empty, digits only and no more than
    ''' 255, and there must be exactly four parts. A part of 256 fails the range test, three parts
    ''' pass the loop but fail the UBound check, and leading zeros such as 010 pass because Val
    ''' reads them as 10. Empty input returns False at once.
    ''' </summary>
    Private Function fnCheckSourceIPAddress(ByVal strIPAddress As String) As Boolean

        On Error Resume Next

        Dim strSeparate() As String = Nothing
        Dim intCnt As Integer
        If strIPAddress = gstrNO_STRING Then
            fnCheckSourceIPAddress = False
            Exit Function
        End If

        strSeparate = Split(strIPAddress, ".")
        For intCnt = LBound(strSeparate) To UBound(strSeparate)
            ' Like "*[!0-9]*" is True when any character is not a digit, so signs, spaces and
            ' letters are rejected before the range test matters.
            If strSeparate(intCnt) = "" Or strSeparate(intCnt) Like "*[!0-9]*" Or Val(strSeparate(intCnt)) < 0 Or Val(strSeparate(intCnt)) > 255 Then
                fnCheckSourceIPAddress = False
                Exit Function
            End If
        Next
        ' Split always returns at least one element, so UBound is 3 only when there are exactly
        ' four dot-separated parts.
        If UBound(strSeparate) <> 3 Then
            fnCheckSourceIPAddress = False
            Exit Function
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resolves strHost through DNS and returns the first entry of AddressList as text. That entry
    ''' may be IPv6 or IPv4, depending on the resolver's order. A failed lookup or an empty list
    ''' throws to the caller, because the method has no handler.
    ''' </summary>
    Private Function fnGetIPAddressFromPCName(ByVal strHost As String) As String
        Dim objIPh As System.Net.IPHostEntry
        'This is a diffrent way to get an IPAddress object for a host using
        'the System.Net.Dns class.
        objIPh = System.Net.Dns.GetHostEntry(strHost)
        Return objIPh.AddressList(0).ToString
    End Function

    '2007/06/15
    Public Function MDB_CRTDATABASE(ByVal PistrMakPath As String) As Boolean
        'データベースを作成する
        Dim lngResult As Long
        ' Creates a new Jet database file at PistrMakPath and adds the program's tables one by one
        ' through a single ADOX Catalog. Returns True once Catalog.Create and each builder call
        ' have run without throwing. The builders catch their own errors, so False in practice
        ' comes from Create, for example when the file already exists.
        Dim blnRetval As Boolean = False
        Dim strTable As String
        Dim objCat As Catalog
        Dim strDataBasePara As String
        strDataBasePara = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"
        Try
            'データベース作成
            objCat = New Catalog
            ' Catalog.Create writes the file and opens a connection that becomes the catalog's
            ' ActiveConnection. The builders below append their tables through it, and the Finally
            ' block closes it so the file is not held open.
            objCat.Create(strDataBasePara)

            'Indexテーブルの作成
            strTable = "tbl_log"
            ' Each builder's result overwrites lngResult and none is tested, so a table that fails
            ' to build does not stop the others or change the True result.
            lngResult = fnMakeTable_Log(strTable, objCat, strDataBasePara)
            strTable = "tbl_referror"
            lngResult = fnMakeTable_RefError(strTable, objCat, strDataBasePara)
            strTable = "tbl_reftitle"
            lngResult = fnMakeTable_RefTitle(strTable, objCat, strDataBasePara)
            strTable = "tbl_refupload"
            lngResult = fnMakeTable_RefUpload(strTable, objCat, strDataBasePara)

            strTable = "tbl_repfield"
            lngResult = fnMakeTable_RepField(strTable, objCat, strDataBasePara)
            strTable = "tbl_replist"
            lngResult = fnMakeTable_RepList(strTable, objCat, strDataBasePara)
            strTable = "tbl_replistfile"
            lngResult = fnMakeTable_RepListFile(strTable, objCat, strDataBasePara)
            strTable = "tbl_replistobjects"
            lngResult = fnMakeTable_RepListObjects(strTable, objCat, strDataBasePara)
            strTable = "tbl_replistobjectstxt"
            lngResult = fnMakeTable_RepListObjectsTxt(strTable, objCat, strDataBasePara)

            strTable = "tbl_repupload"
            lngResult = fnMakeTable_RepUpload(strTable, objCat, strDataBasePara)
            strTable = "tbl_repuploaddnt"
            lngResult = fnMakeTable_RepUploadDnt(strTable, objCat, strDataBasePara)
            strTable = "tbl_repuploadusers"
            lngResult = fnMakeTable_RepUploadUsers(strTable, objCat, strDataBasePara)

            strTable = "tbl_syslog"
            lngResult = fnMakeTable_SysLog(strTable, objCat, strDataBasePara)

            strTable = "tbl_user"
            lngResult = fnMakeTable_User(strTable, objCat, strDataBasePara)

            strTable = "tbl_CsvList"
            lngResult = fnMakeTable_CSVList(strTable, objCat, strDataBasePara)

            strTable = "tbl_CsvField"
            lngResult = fnMakeTable_CsvField(strTable, objCat, strDataBasePara)


            strTable = "tbl_RepToCsvData"
            lngResult = fnMakeTable_RepToCsv(strTable, objCat, strDataBasePara)


            ' Reached only when Create and every builder call returned normally.
            blnRetval = True
        Catch ex As Exception
            blnRetval = False
            Return blnRetval
        Finally
            Try
                ' Closing the catalog's connection releases the file. Errors here are ignored, for
                ' example when Create failed and no connection was set. The Return inside the
                ' Catch still runs this Finally first.
                objCat.ActiveConnection.Close()
            Catch ex As Exception
            End Try
        End Try
        objCat = Nothing
        Try
        Catch ex As Exception
        End Try

        Return blnRetval


    End Function

    '**********************************************************************
    '** Set New Auto Numeric Field
    '**    [[ Arguments ]]
    '**          strFieldName                 Database Field Name
    '**
    '**    [[ Return ]]
    '**          Error Code or GLNG_PROC_OK
    '**
    '**********************************************************************
    Private Function fnSetNewAtField(ByVal strDataBasePara As String, ByVal strTable As String, ByVal strField As String, ByRef objCat As Catalog) As Long
        ' Adds an autoincrement Integer column named strField to a table that is already in
        ' objCat, and returns 1, or -1 on any error. The table must already have been appended to
        ' the catalog, which is why each builder calls this only after objCat.Tables.Append.
        Dim objNewField As Column
        Try
            objNewField = New ColumnClass
            objNewField.Name = strField
            objNewField.Type = ADOX.DataTypeEnum.adInteger
            ' ParentCatalog must be set before the provider-specific Autoincrement property
            ' appears in Properties; reading it earlier fails, and the method returns -1.
            objNewField.ParentCatalog = objCat
            objNewField.Properties("Autoincrement").Value = True

            ' Appending to a table that is already in the catalog changes that table in the
            ' database file at once.
            objCat.Tables(strTable).Columns.Append(objNewField, ADOX.DataTypeEnum.adVarWChar)

            fnSetNewAtField = 1

        Catch ex As Exception
            fnSetNewAtField = -1
        End Try
    End Function
    '（使われていないのかな・・）すべてのフィールドがNULLも?
    '2007/06/15
    Private Function fnSetNewNullField(ByVal strDataBasePara As String, ByVal strTable As String, ByVal strField As String) As Long
        Dim objCat As Catalog
        Dim adoConnection As ADODB.Connection
        Dim objNewField As Column

        Try
            ' Does the same work as fnSetNewAtField, but builds its own ADODB connection and
            ' catalog from strDataBasePara instead of receiving a catalog.
            adoConnection = New Connection
            adoConnection.Open(strDataBasePara)
            objCat = New Catalog
            objCat.ActiveConnection = adoConnection

            objNewField = New ColumnClass
            objNewField.Name = strField
            objNewField.Type = ADOX.DataTypeEnum.adInteger
            objNewField.ParentCatalog = objCat
            objNewField.Properties("Autoincrement").Value = True

            objCat.Tables(strTable).Columns.Append(objNewField, ADOX.DataTypeEnum.adVarWChar)

            fnSetNewNullField = 1

        Catch ex As Exception
            fnSetNewNullField = -1
        End Try

    End Function
    '**********************************************************************
    ' Name          fnMakeTable_Log
    ' Function      Create Table,and Append
    ' [[ Parameter ]]
    '   Input       Table
    '   Output      Nothing
    '   Inout       
    ' [[ Return ]]
    '      OK or NG
    '**********************************************************************
    Private Function fnMakeTable_Log(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        ' Defines the tbl_log columns, appends the table to objCat and then adds the AtID
        ' autoincrement column. After the first step the result is 0, 1 or a negated hash code,
        ' but the second step replaces it with fnSetNewAtField's 1 or -1, so callers see only how
        ' the key column went.
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        fnMakeTable_Log = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                'htttp の indexNo　オートナンバー　が該当？
                .Columns.Append("indexNo", ADOX.DataTypeEnum.adInteger)
                '日時、
                .Columns.Append("eventtime", ADOX.DataTypeEnum.adDate)
                '接続者
                .Columns.Append("userid", ADOX.DataTypeEnum.adVarWChar, 20)
                .Columns.Append("username", ADOX.DataTypeEnum.adVarWChar, 40)
                .Columns.Append("department", ADOX.DataTypeEnum.adVarWChar, 40)


                '接続のtid（認証タイプ）が認証レベルに該当？
                '下のnodenameが接続元に該当？
                .Columns.Append("ASvrID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("nodeid", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("nodename", ADOX.DataTypeEnum.adVarWChar, 64)
                .Columns.Append("authtype", ADOX.DataTypeEnum.adInteger)
                '認証結果が認証結果に該当？
                .Columns.Append("authresult", ADOX.DataTypeEnum.adInteger)

                '登録日付
                .Columns.Append("savetime", ADOX.DataTypeEnum.adDate)
                'チェックされているか
                .Columns.Append("checked", ADOX.DataTypeEnum.adInteger)
                'Functionキーか
                .Columns.Append("Functionkey", ADOX.DataTypeEnum.adInteger)
                '出力ファイル名
                .Columns.Append("OutputFile", ADOX.DataTypeEnum.adInteger)
                '備考欄
                .Columns.Append("Reserved", ADOX.DataTypeEnum.adVarWChar, 50)

                ' Every column except the adDate ones is marked nullable, so an insert may leave
                ' those columns out; the date columns keep their default attributes.
                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            ' Appending the table creates it in the file, and the later fnSetNewAtField call needs
            ' this step to have succeeded.
            objCat.Tables.Append(objTable)

            fnMakeTable_Log = 1

        Catch ex As Exception
            fnMakeTable_Log = -ex.GetHashCode

        End Try

        Try
            ' fnSetNewAtField catches its own errors, so this outer Catch only guards the call
            ' itself.
            fnMakeTable_Log = fnSetNewAtField(strDataBasePara, strTable, "AtID", objCat)
        Catch ex As Exception
            fnMakeTable_Log = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_RefError(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Follows the fnMakeTable_Log pattern for a four-column table with an AtID key added last,
        ' and the return value again reflects only fnSetNewAtField.
        fnMakeTable_RefError = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                .Columns.Append("indexNo", ADOX.DataTypeEnum.adInteger)
                'スケジューラ取込フォルダ
                .Columns.Append("ReferString", ADOX.DataTypeEnum.adVarWChar, 100)
                'メモ欄
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RefError = 1

        Catch ex As Exception
            fnMakeTable_RefError = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RefError = fnSetNewAtField(strDataBasePara, strTable, "AtID", objCat)
        Catch ex As Exception
            fnMakeTable_RefError = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_RefTitle(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Same column layout as tbl_referror, but in its own table, with AtID added last.
        fnMakeTable_RefTitle = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                .Columns.Append("indexNo", ADOX.DataTypeEnum.adInteger)
                'tbl_reftitle
                '帳票コード         ReferString
                '帳票コード名称     Comments　　セットは取込のみか
                '帳票データファイル名     Renewal
                '発行日   'リネームのところを見る
                '不明項目100以外
                .Columns.Append("ReferString", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)
                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RefTitle = 1

        Catch ex As Exception
            fnMakeTable_RefTitle = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RefTitle = fnSetNewAtField(strDataBasePara, strTable, "AtID", objCat)
        Catch ex As Exception
            fnMakeTable_RefTitle = -ex.GetHashCode
        End Try
    End Function


    Private Function fnMakeTable_RefUpload(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Same column layout as tbl_referror and tbl_reftitle, with AtID added last.
        fnMakeTable_RefUpload = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                .Columns.Append("indexNo", ADOX.DataTypeEnum.adInteger)
                './鍵     亜期コード　　ReferString
                '明細サブ                      Comments
                'Reg_time                     Renewal
                .Columns.Append("ReferString", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)
                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RefUpload = 1

        Catch ex As Exception
            fnMakeTable_RefUpload = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RefUpload = fnSetNewAtField(strDataBasePara, strTable, "AtID", objCat)
        Catch ex As Exception
            fnMakeTable_RefUpload = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_RepField(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' The X1, Y1, X2 and Y2 columns are single-precision (adSingle), and the autoincrement key
        ' here is named AtNo rather than AtID.
        fnMakeTable_RepField = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                'RepAtID
                'FindKeyがキーであるかどうか
                'ViewFieldが見出しであるかどうか
                'SumDataが金額項目であるかどうか
                'LinkTableID
                'LinkField

                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FIndexNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FieldName", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("DataType", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ColNum", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ColHeader", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("FindKey", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ViewField", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("SumData", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LinkTableID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LinkTable", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("LinkField", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("LinkFieldNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LinkOrderNo", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("X1", ADOX.DataTypeEnum.adSingle)
                .Columns.Append("Y1", ADOX.DataTypeEnum.adSingle)
                .Columns.Append("X2", ADOX.DataTypeEnum.adSingle)
                .Columns.Append("Y2", ADOX.DataTypeEnum.adSingle)

                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)
                .Columns.Append("ExcelRange", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("PrintComment", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("ItemType", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("ItemOption", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("ItemName", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("LinkRecNo", ADOX.DataTypeEnum.adInteger)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepField = 1

        Catch ex As Exception
            fnMakeTable_RepField = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepField = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepField = -ex.GetHashCode
        End Try
    End Function
    Private Function fnMakeTable_RepToCsv(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Holds the tbl_repfield columns without ColHeader, the X and Y columns, Comments and the
        ' Item columns, and is keyed by an AtNo autoincrement column.
        fnMakeTable_RepToCsv = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FIndexNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FieldName", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("DataType", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ColNum", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FindKey", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ViewField", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("SumData", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LinkTableID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LinkTable", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("LinkField", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("LinkFieldNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LinkOrderNo", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("ExcelRange", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("PrintComment", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("LinkRecNo", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepToCsv = 1

        Catch ex As Exception
            fnMakeTable_RepToCsv = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepToCsv = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepToCsv = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_CsvField(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Starts with CsvAtID instead of RepAtID and leaves out tbl_repfield's link and coordinate
        ' columns; AtNo is added as the autoincrement key.
        fnMakeTable_CsvField = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                'FindKeyがキーであるかどうか
                'ViewFieldが見出しであるかどうか
                'SumDataが金額項目であるかどうか

                .Columns.Append("CsvAtID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FIndexNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("FieldName", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("DataType", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ColNum", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ColHeader", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("FindKey", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ViewField", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("SumData", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)
                .Columns.Append("ExcelRange", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("PrintComment", ADOX.DataTypeEnum.adVarWChar, 250)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_CsvField = 1

        Catch ex As Exception
            fnMakeTable_CsvField = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_CsvField = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_CsvField = -ex.GetHashCode
        End Try
    End Function


    Private Function fnMakeTable_RepList(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' The autoincrement key here is RepAtID, the same column name that tbl_repfield,
        ' tbl_replistobjects and tbl_repupload hold as a plain Integer.
        fnMakeTable_RepList = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("RepID", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("RepCode", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("ReportName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("RepTableName", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("LORRALORFormatFileName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("PDFFormatFileName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("DntOutputFolder", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("CsvOutputFolder", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("PaperSize", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("PaperType", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("XAxis", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("YAxis", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                .Columns.Append("ExcelPrintFormatFile", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("AxisFormatFile", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("TiffFormatFileName", ADOX.DataTypeEnum.adVarWChar, 250)

                '20060606 LINKフィールドの追加
                .Columns.Append("LinkRecNoFieldName", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("LinkRecFIndexNo", ADOX.DataTypeEnum.adInteger)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepList = 1

        Catch ex As Exception
            fnMakeTable_RepList = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepList = fnSetNewAtField(strDataBasePara, strTable, "RepAtID", objCat)
        Catch ex As Exception
            fnMakeTable_RepList = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_CSVList(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' The autoincrement key here is CsvAtID, the same name that tbl_CsvField carries as a
        ' plain Integer column.
        fnMakeTable_CSVList = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("CsvCode", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("CsvTitle", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("CsvFileName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("CsvOutputFolder", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("ExcelPrintFormatFile", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("LinkCode", ADOX.DataTypeEnum.adVarWChar, 100)

                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_CSVList = 1

        Catch ex As Exception
            fnMakeTable_CSVList = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_CSVList = fnSetNewAtField(strDataBasePara, strTable, "CsvAtID", objCat)
        Catch ex As Exception
            fnMakeTable_CSVList = -ex.GetHashCode
        End Try
    End Function


    Private Function fnMakeTable_RepListFile(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' The adLongVarBinary columns are Jet long binary fields; only Renewal, the one date
        ' column, stays non-nullable.
        fnMakeTable_RepListFile = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("RepID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LORRALORFormatFileName", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("PDFFormatFileName", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("ExcelPrintFormatFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("AxisFormatFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepListFile = 1

        Catch ex As Exception
            fnMakeTable_RepListFile = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepListFile = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepListFile = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_RepListObjects(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Five long binary columns plus RepAtID and Renewal, with AtNo added as the autoincrement
        ' key.
        fnMakeTable_RepListObjects = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LORRALORFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("PDFFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("TiffFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("ExcelFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("ReserveFile", ADOX.DataTypeEnum.adLongVarBinary)

                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepListObjects = 1

        Catch ex As Exception
            fnMakeTable_RepListObjects = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepListObjects = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepListObjects = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_RepListObjectsTxt(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Same column set as tbl_replistobjects, in a separate table with its own AtNo key.
        fnMakeTable_RepListObjectsTxt = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LORRALORFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("PDFFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("TiffFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("ExcelFile", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("ReserveFile", ADOX.DataTypeEnum.adLongVarBinary)

                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepListObjectsTxt = 1

        Catch ex As Exception
            fnMakeTable_RepListObjectsTxt = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepListObjectsTxt = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepListObjectsTxt = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_RepUpload(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        '現行のシステムでの納品書等のアップロードテーブル

        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' UpLoadDate and Renewal are the two date columns, so they are the only ones left
        ' non-nullable; AtNo is added as the key.
        fnMakeTable_RepUpload = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable

                .Columns.Append("userid", ADOX.DataTypeEnum.adVarWChar, 20)
                .Columns.Append("username", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("RepID", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("RepName", ADOX.DataTypeEnum.adVarWChar, 255)
                .Columns.Append("UpLoadDate", ADOX.DataTypeEnum.adDate)
                .Columns.Append("DntFileName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("CSVFileName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("ImgFileName", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("PaperSize", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("PaperDir", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("XAxis", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("YAxis", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("AddedResult", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepUpload = 1

        Catch ex As Exception
            fnMakeTable_RepUpload = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepUpload = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepUpload = -ex.GetHashCode
        End Try
    End Function
    Private Function fnMakeTable_RepUploadDnt(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        '納品書データなど

        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' UpID and RepAtID are plain Integers next to three long binary columns, and AtNo is the
        ' autoincrement key.
        fnMakeTable_RepUploadDnt = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                'RepUploadのユニークID
                .Columns.Append("UpID", ADOX.DataTypeEnum.adInteger)

                '帳票テーブルのユニークID
                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)


                .Columns.Append("DntImg", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("DntImgText", ADOX.DataTypeEnum.adLongVarBinary)
                .Columns.Append("DntImgJpeg", ADOX.DataTypeEnum.adLongVarBinary)

                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepUploadDnt = 1

        Catch ex As Exception
            fnMakeTable_RepUploadDnt = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepUploadDnt = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepUploadDnt = -ex.GetHashCode
        End Try
    End Function
    Private Function fnMakeTable_RepUploadUsers(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        '現行のシステムの更新者テーブル

        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Four data columns plus Renewal, keyed by an AtNo autoincrement column.
        fnMakeTable_RepUploadUsers = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                .Columns.Append("userid", ADOX.DataTypeEnum.adVarWChar, 20)
                .Columns.Append("username", ADOX.DataTypeEnum.adVarWChar, 100)

                .Columns.Append("UploadLogID", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("RepAtID", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_RepUploadUsers = 1

        Catch ex As Exception
            fnMakeTable_RepUploadUsers = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_RepUploadUsers = fnSetNewAtField(strDataBasePara, strTable, "AtNo", objCat)
        Catch ex As Exception
            fnMakeTable_RepUploadUsers = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_SysLog(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        fnMakeTable_SysLog = 0

        Try

            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                .Columns.Append("eventtime", ADOX.DataTypeEnum.adDate)
                .Columns.Append("eventtype", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("savetime", ADOX.DataTypeEnum.adDate)
                .Columns.Append("checked", ADOX.DataTypeEnum.adInteger)

                .Columns.Append("Reserved", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 200)

                ' Unlike the other builders, only adVarWChar columns are made nullable here, so
                ' the Integer columns eventtype and checked keep their default attributes along
                ' with the two date columns.
                For Each objField In .Columns
                    If objField.Type = ADOX.DataTypeEnum.adVarWChar Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_SysLog = 1

        Catch ex As Exception
            fnMakeTable_SysLog = -ex.GetHashCode
        End Try

        Try
            fnMakeTable_SysLog = fnSetNewAtField(strDataBasePara, strTable, "AtID", objCat)
        Catch ex As Exception
            fnMakeTable_SysLog = -ex.GetHashCode
        End Try
    End Function

    Private Function fnMakeTable_User(ByVal strTable As String, ByRef objCat As Catalog, ByVal strDataBasePara As String) As Long
        Dim objTable As ADOX.Table
        Dim objField As ADOX.Column

        ' Unlike the other fnMakeTable_ builders, this one adds no autoincrement column, so its
        ' result is the 1 or negated hash code from appending the table itself.
        fnMakeTable_User = 0

        Try
            objTable = New ADOX.Table
            With objTable
                .Name = strTable
                '現行のシステムから拡張
                .Columns.Append("userid", ADOX.DataTypeEnum.adVarWChar, 20)
                .Columns.Append("username", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("department", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 250)

                .Columns.Append("Pwd", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("EmployNo", ADOX.DataTypeEnum.adVarWChar, 50)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)

                '連携拡張項目
                .Columns.Append("ShopCode", ADOX.DataTypeEnum.adVarWChar, 6)
                .Columns.Append("UserAddress", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("TelNo", ADOX.DataTypeEnum.adVarWChar, 20)
                .Columns.Append("MailAddress", ADOX.DataTypeEnum.adVarWChar, 200)
                .Columns.Append("Kana", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("JobType", ADOX.DataTypeEnum.adVarWChar, 100)
                .Columns.Append("SpareStr", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("SpareStr2", ADOX.DataTypeEnum.adVarWChar, 250)
                .Columns.Append("Spare1", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("Spare2", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("Sex", ADOX.DataTypeEnum.adInteger)


                For Each objField In .Columns
                    If objField.Type <> ADOX.DataTypeEnum.adDate Then
                        objField.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next
            End With

            objCat.Tables.Append(objTable)

            fnMakeTable_User = 1

        Catch ex As Exception
            fnMakeTable_User = -ex.GetHashCode
        End Try

    End Function

    ''' <summary>
    ''' Only ChNo is marked nullable and no autoincrement column follows; MDB_CRTDATABASE does not
    ''' call this builder. Returns 1, or the negated hash code of the exception.
    ''' </summary>
    Private Function fnMakeTableLog(ByVal strTable As String, ByRef objCat As Catalog) As Long
        Dim objtable As ADOX.Table

        Try
            objtable = New ADOX.Table
            With objtable
                .Name = strTable

                .Columns.Append("ChNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LogDate", ADOX.DataTypeEnum.adDate)
                .Columns.Append("RegType", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("RegNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("DataValue", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("SaveTime", ADOX.DataTypeEnum.adDate)

                .Columns("ChNo").Attributes = ADOX.ColumnAttributesEnum.adColNullable

            End With

            objCat.Tables.Append(objtable)

            Return 1

        Catch ex As Exception
            fnMakeTableLog = -ex.GetHashCode
            Exit Function

        End Try

    End Function
    Private Function fnMakeTableChannel(ByVal strTable As String, ByRef objCat As Catalog) As Long
        ' Follows fnMakeTableLog: ChNo alone is marked nullable, and the table is appended without
        ' an autoincrement column.
        Dim objtable As ADOX.Table

        Try
            objtable = New ADOX.Table
            With objtable
                .Name = strTable

                .Columns.Append("ChNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ChName", ADOX.DataTypeEnum.adVarWChar, 200)
                .Columns.Append("RegType", ADOX.DataTypeEnum.adVarWChar, 10)
                .Columns.Append("StartRegNo", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("Unit", ADOX.DataTypeEnum.adVarWChar, 20)
                .Columns.Append("StepDayReg", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("StepTimeReg", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("TodayReg", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("LimitValue", ADOX.DataTypeEnum.adInteger)
                .Columns.Append("ColorNo", ADOX.DataTypeEnum.adDecimal)
                .Columns.Append("Comments", ADOX.DataTypeEnum.adVarWChar, 200)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adDate)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adSingle)
                .Columns.Append("Renewal", ADOX.DataTypeEnum.adLongVarBinary)

                .Columns("ChNo").Attributes = ADOX.ColumnAttributesEnum.adColNullable

            End With

            objCat.Tables.Append(objtable)

            Return 1

        Catch ex As Exception
            fnMakeTableChannel = -ex.GetHashCode
            Exit Function

        End Try

    End Function
    '**********************************************************************
    ' Name          fnSetNewFieldAtID
    ' Function      オートナンバーのフィールドを作成する
    ' [[ Parameter ]]
    '   Input       Table
    '   Output      Nothing
    '   Inout       Catalog
    '**********************************************************************
    Private Function fnSetNewFieldAtID(ByVal strTable As String, ByRef objCat As Catalog) As Long
        Dim objtable As ADOX.Table
        Dim objNewField As ADOX.Column

        objtable = New ADOX.Table
        With objtable
            .Name = strTable
            objNewField = New ADOX.Column
            With objNewField
                .Name = "AtNo"
                .Type = ADOX.DataTypeEnum.adInteger
                .ParentCatalog = objCat
                .Attributes = ADOX.ColumnAttributesEnum.adColNullable
                .Properties("AutoIncrement").Value = True  ' Autoincrement property
            End With
            .Columns.Append(objNewField, ADOX.DataTypeEnum.adVarWChar)
        End With
    End Function

    '/************************************************/
    '/*%C データベースをオープンする関数
    '/*---[Return]--------------------------------------
    '/*      long                                    戻り値
    '/*      < 0                     エラー
    '/*      = 1                     正常
    '/*---[Note]----------------------------------------
    '/*
    '/************************************************/
    Friend Function OpenDB(ByVal strDbPath As String, ByVal strDbFile As String, Optional ByVal blnReadOnly As Boolean = False) As Integer
        ' Points the shared connection at strDbPath\strDbFile, creating the folder and, if needed,
        ' the database with its full schema, then test-opens and closes it. Returns 1 (glngPROC_OK
        ' + 1) on success, -1 when schema creation fails or the connection does not reach Open,
        ' and a negated exception hash code when Open or Close throws.
        Dim strDataBasePara As String = ""
        Dim strOpenDataBasePara As String = ""
        Dim blnMakeFlag As Boolean = False
        Dim lngRet As Long = 0

        strDataBasePara = ""
        strOpenDataBasePara = ""

        blnMakeFlag = False
        lngRet = 0

        ' With strDbPath "Data" and strDbFile "main.mdb" the file is Data\main.mdb; unlike
        ' OpenRepDb, no .mdb extension is added, so strDbFile must carry its own.
        strDataBasePara = strDbPath & "\" & strDbFile
        gobjLogging.ErrLog(0, "DB", "DB Path :" & strDataBasePara, Nothing)

        ' The folder step sits outside any Try, so an exception from CreateDirectory reaches the
        ' caller instead of becoming a return code.
        If strDbPath.Length > 0 Then
            If System.IO.Directory.Exists(strDbPath) = False Then
                System.IO.Directory.CreateDirectory(strDbPath)
            End If
        End If

        ' A missing file is created together with every table from MDB_CRTDATABASE before the open
        ' is tried; if creation returns False, OpenDB stops with -1.
        If Not System.IO.File.Exists(strDataBasePara) Then
            blnMakeFlag = MDB_CRTDATABASE(strDataBasePara)
            If blnMakeFlag = False Then
                Return -1
            End If
        End If
        'データーベースをオープンする
        strOpenDataBasePara = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDataBasePara & ";Jet OLEDB:Engine Type=5;"
        Try
            ' Closing and replacing the shared object gives each OpenDB call a fresh
            ' OleDbConnection, and any code still holding the old reference keeps a closed
            ' connection.
            If gobjDBConnetction IsNot Nothing Then
                gobjDBConnetction.Close()
                gobjDBConnetction = New OleDbConnection
            End If
            gobjDBConnetction.ConnectionString = strOpenDataBasePara
            gobjDBConnetction.Open()
            If gobjDBConnetction.State = ConnectionState.Open Then
                lngRet = glngPROC_OK + 1
            Else
                lngRet = -1
            End If

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "DBB", "modDatabase.OpenDB Method::" & ex.GetHashCode & "/" & strOpenDataBasePara & "/" & ex.Message, Nothing)
            OpenDB = -ex.GetHashCode
            Exit Function
        End Try

        Try
            ' The connection is left closed after the test open, so fnCreateDynaset's adapter and
            ' fnExecuteSqlOnLine's explicit Open do the real opening.
            gobjDBConnetction.Close()

        Catch ex As Exception
            gobjLogging.ErrLog(-1, "DBB", "modDatabase.OpenDB Method::" & ex.GetHashCode & "/" & strOpenDataBasePara & "/" & ex.Message, Nothing)
            OpenDB = -ex.GetHashCode
            Exit Function
        End Try

        ' Success is 1 rather than glngPROC_OK, so callers should test for failure with <
        ' glngPROC_OK.
        OpenDB = lngRet

    End Function

    '**********************************************************************
    '** Record Set Option
    '**********************************************************************
    Public Enum dbRecSetOption
        optREAD_ONLY = 0
        optEDIT = 1
    End Enum

End Module    ' modDataBase
