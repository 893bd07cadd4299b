Option Strict Off
Option Explicit On

Imports ADOX
Imports VB = Microsoft.VisualBasic

Public Class clsZalviNixDB

    ''' <summary>
    ''' Each collection field below starts as Nothing and is created on first read of its property,
    ''' so a getter never returns Nothing; assigning Nothing through a setter only makes the next
    ''' read create a fresh instance.
    ''' </summary>
    Private mvarclsUsers As clsUsers
    Private mvarclsSysLogs As clsSysLogs
    Private mvarclsRepFields As clsRepFields
    Private mvarclsRepLists As clsRepLists
    Private mvarclsCsvFields As clsCsvFields
    Private mvarclsCsvLists As clsCsvLists
    Private mvarclsInfoFields As clsInfoFields
    Private mvarclsInfoTables As clsInfoTables
    Private mvarclsRepUpLoads As clsRepUpLoads
    Private mvarclsRepDatas As clsRepDatas
    ''' <summary>
    ''' RefErrors, RefUploads and RefTitles all hold the same clsRefs class; only the TableType
    ''' written by their properties tells which reference table each one works on.
    ''' </summary>
    Private mvarclsRefErrors As clsRefs
    Private mvarclsRefUploads As clsRefs
    Private mvarclsRefTitles As clsRefs
    Private mvarclsRepUploadUsers As clsRepUploadUsers
    Private mvarclsRepUploadDnts As clsRepUpLoadDnts
    Private mvarclsRepListObjects As clsRepListObjects
    Private mvarclsRepListObjectsTxts As clsRepListObjectTxts
    Private mvarclsUserDescriptions As clsUserDescriptions
    Private mvarclsRepFieldDestincts As clsRepFieldDestincts
    Private mvarclsRepToCsvDatas As clsRepToCsvDatas
    Private mvarclsRepToCsvDataDists As clsRepToCsvDataDists

    Public Property RepFieldDestincts() As clsRepFieldDestincts
        Get
            If mvarclsRepFieldDestincts Is Nothing Then
                mvarclsRepFieldDestincts = New clsRepFieldDestincts
            End If
            RepFieldDestincts = mvarclsRepFieldDestincts
        End Get
        Set(ByVal value As clsRepFieldDestincts)
            mvarclsRepFieldDestincts = value
        End Set
    End Property

    Public Property RepToCsvDataDists() As clsRepToCsvDataDists
        Get
            If mvarclsRepToCsvDataDists Is Nothing Then
                mvarclsRepToCsvDataDists = New clsRepToCsvDataDists
            End If
            RepToCsvDataDists = mvarclsRepToCsvDataDists
        End Get
        Set(ByVal value As clsRepToCsvDataDists)
            mvarclsRepToCsvDataDists = value
        End Set
    End Property

    Public Property UserDescriptions() As clsUserDescriptions
        Get
            If mvarclsUserDescriptions Is Nothing Then
                mvarclsUserDescriptions = New clsUserDescriptions
            End If
            UserDescriptions = mvarclsUserDescriptions
        End Get
        Set(ByVal value As clsUserDescriptions)
            mvarclsUserDescriptions = value
        End Set
    End Property

    ''' <summary>
    ''' MdbFile and MdbPath read and write the global gstrDbFile and gstrDbPath, which OpenDB,
    ''' CreatRepDataTable and fnCreateDataTable also use, so setting them here changes where every
    ''' later database call in this class goes.
    ''' </summary>
    Public Property MdbFile() As String
        Get
            'シンボルDBファイルのFullPathプロパティ
            MdbFile = gstrDbFile
        End Get
        Set(ByVal Val As String)
            'シンボルDBファイルのFullPathプロパティ
            gstrDbFile = Val
        End Set
    End Property

    Public Property MdbPath() As String
        Get
            'シンボルDBファイルのPathプロパティ
            MdbPath = gstrDbPath
        End Get
        Set(ByVal Val As String)
            'シンボルDBファイルのPathプロパティ
            gstrDbPath = Val
        End Set
    End Property

    Public Property RepListObjectsTxts() As clsRepListObjectTxts
        Get
            If mvarclsRepListObjectsTxts Is Nothing Then
                mvarclsRepListObjectsTxts = New clsRepListObjectTxts
            End If
            RepListObjectsTxts = mvarclsRepListObjectsTxts
        End Get
        Set(ByVal value As clsRepListObjectTxts)
            mvarclsRepListObjectsTxts = value
        End Set
    End Property

    Public Property RepListObjects() As clsRepListObjects
        Get
            If mvarclsRepListObjects Is Nothing Then
                mvarclsRepListObjects = New clsRepListObjects
            End If
            RepListObjects = mvarclsRepListObjects
        End Get
        Set(ByVal value As clsRepListObjects)
            mvarclsRepListObjects = value
        End Set
    End Property

    Public Property RepUploadDnts() As clsRepUpLoadDnts
        Get
            If mvarclsRepUploadDnts Is Nothing Then
                mvarclsRepUploadDnts = New clsRepUpLoadDnts
            End If
            RepUploadDnts = mvarclsRepUploadDnts
        End Get
        Set(ByVal value As clsRepUpLoadDnts)
            mvarclsRepUploadDnts = value
        End Set
    End Property

    Public Property RepUploadUsers() As clsRepUploadUsers
        Get
            If mvarclsRepUploadUsers Is Nothing Then
                mvarclsRepUploadUsers = New clsRepUploadUsers
            End If
            RepUploadUsers = mvarclsRepUploadUsers
        End Get
        Set(ByVal value As clsRepUploadUsers)
            mvarclsRepUploadUsers = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike RefUploads and RefErrors, this getter does not write TableType; the title table type
    ''' is applied only when an instance is assigned through the setter.
    ''' </summary>
    Public Property RefTitles() As clsRefs
        Get
            If mvarclsRefTitles Is Nothing Then
                mvarclsRefTitles = New clsRefs
            End If
            RefTitles = mvarclsRefTitles
        End Get
        Set(ByVal value As clsRefs)
            mvarclsRefTitles = value
            mvarclsRefTitles.TableType = enmRefDBTableName.enmRefTitle '汎用タイトルフィールドＤＢ
        End Set
    End Property

    ''' <summary>
    ''' TableType is written on every read as well as on assignment, so even an instance changed
    ''' elsewhere is pointed back at the upload reference table before it is handed out.
    ''' </summary>
    Public Property RefUploads() As clsRefs
        Get
            If mvarclsRefUploads Is Nothing Then
                mvarclsRefUploads = New clsRefs
            End If
            mvarclsRefUploads.TableType = enmRefDBTableName.enmRefUpload
            RefUploads = mvarclsRefUploads
        End Get
        Set(ByVal value As clsRefs)
            mvarclsRefUploads = value
            mvarclsRefUploads.TableType = enmRefDBTableName.enmRefUpload
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as RefUploads: every read and every assignment resets TableType to the error
    ''' reference table.
    ''' </summary>
    Public Property RefErrors() As clsRefs
        Get
            If mvarclsRefErrors Is Nothing Then
                mvarclsRefErrors = New clsRefs
            End If
            mvarclsRefErrors.TableType = enmRefDBTableName.enmRefError
            RefErrors = mvarclsRefErrors
        End Get
        Set(ByVal value As clsRefs)
            mvarclsRefErrors = value
            mvarclsRefErrors.TableType = enmRefDBTableName.enmRefError
        End Set
    End Property

    Public Property RepDatas() As clsRepDatas
        Get
            If mvarclsRepDatas Is Nothing Then
                mvarclsRepDatas = New clsRepDatas
            End If
            RepDatas = mvarclsRepDatas
        End Get
        Set(ByVal value As clsRepDatas)
            mvarclsRepDatas = value
        End Set
    End Property

    Public Property RepUpLoads() As clsRepUpLoads
        Get
            If mvarclsRepUpLoads Is Nothing Then
                mvarclsRepUpLoads = New clsRepUpLoads
            End If
            RepUpLoads = mvarclsRepUpLoads
        End Get
        Set(ByVal value As clsRepUpLoads)
            mvarclsRepUpLoads = value
        End Set
    End Property

    Public Property InfoFields() As clsInfoFields
        Get
            If mvarclsInfoFields Is Nothing Then
                mvarclsInfoFields = New clsInfoFields
            End If
            InfoFields = mvarclsInfoFields
        End Get
        Set(ByVal value As clsInfoFields)
            mvarclsInfoFields = value
        End Set
    End Property

    Public Property InfoTables() As clsInfoTables
        Get
            If mvarclsInfoTables Is Nothing Then
                mvarclsInfoTables = New clsInfoTables
            End If
            InfoTables = mvarclsInfoTables
        End Get
        Set(ByVal value As clsInfoTables)
            mvarclsInfoTables = value
        End Set
    End Property

    Public Property RepToCsvDatas() As clsRepToCsvDatas
        Get
            If mvarclsRepToCsvDatas Is Nothing Then
                mvarclsRepToCsvDatas = New clsRepToCsvDatas
            End If
            RepToCsvDatas = mvarclsRepToCsvDatas
        End Get
        Set(ByVal value As clsRepToCsvDatas)
            mvarclsRepToCsvDatas = value
        End Set
    End Property

    Public Property RepFields() As clsRepFields
        Get
            If mvarclsRepFields Is Nothing Then
                mvarclsRepFields = New clsRepFields
            End If
            RepFields = mvarclsRepFields
        End Get
        Set(ByVal value As clsRepFields)
            mvarclsRepFields = value
        End Set
    End Property

    Public Property RepLists() As clsRepLists
        Get
            If mvarclsRepLists Is Nothing Then
                mvarclsRepLists = New clsRepLists
            End If
            RepLists = mvarclsRepLists
        End Get
        Set(ByVal value As clsRepLists)
            mvarclsRepLists = value
        End Set
    End Property

    Public Property CsvFields() As clsCsvFields
        Get
            If mvarclsCsvFields Is Nothing Then
                mvarclsCsvFields = New clsCsvFields
            End If
            CsvFields = mvarclsCsvFields
        End Get
        Set(ByVal value As clsCsvFields)
            mvarclsCsvFields = value
        End Set
    End Property

    Public Property CsvLists() As clsCsvLists
        Get
            If mvarclsCsvLists Is Nothing Then
                mvarclsCsvLists = New clsCsvLists
            End If
            CsvLists = mvarclsCsvLists
        End Get
        Set(ByVal value As clsCsvLists)
            mvarclsCsvLists = value
        End Set
    End Property

    Public Property SysLogs() As clsSysLogs
        Get
            If mvarclsSysLogs Is Nothing Then
                mvarclsSysLogs = New clsSysLogs
            End If
            SysLogs = mvarclsSysLogs
        End Get
        Set(ByVal value As clsSysLogs)
            mvarclsSysLogs = value
        End Set
    End Property

    Public Property Users() As clsUsers
        Get
            If mvarclsUsers Is Nothing Then
                mvarclsUsers = New clsUsers
            End If
            Users = mvarclsUsers
        End Get
        Set(ByVal value As clsUsers)
            mvarclsUsers = value
        End Set
    End Property

    '空のオブジェクト(マクロ終了時)を削除

    Private Sub Class_Terminate_Renamed()

        ' SysLogs is released before On Error Resume Next takes effect; from the next line on, any
        ' error while releasing or closing is skipped.
        mvarclsSysLogs = Nothing
        On Error Resume Next
        mvarclsUsers = Nothing

        mvarclsRepFields = Nothing
        mvarclsRepLists = Nothing


        mvarclsInfoFields = Nothing
        mvarclsInfoTables = Nothing 'Colletionクラスオブジェクト(ユーザー)をクリア

        mvarclsRepUpLoads = Nothing
        mvarclsRepDatas = Nothing
        mvarclsUserDescriptions = Nothing

        mvarclsRepToCsvDatas = Nothing
        '''''''''''''''''''''''''''''''''''''''''''''
        If Not gobjDataBase Is Nothing Then
            ' The database is closed only when the global database object exists, and the close is
            ' logged with code 0 whatever modDataBase.CloseDB returned.
            Dim lngRtn As Integer
            lngRtn = modDataBase.CloseDB()
            LogErrA(0, "DB", "Database Close", False)
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''



    End Sub

    ''' <summary>
    ''' Closes the shared database through modDataBase when the global database object is set and
    ''' logs the close; when it is Nothing the call does nothing.
    ''' </summary>
    Public Sub CloseDB()

        '''''''''''''''''''''''''''''''''''''''''''''
        If Not gobjDataBase Is Nothing Then
            Dim lngRtn As Integer
            lngRtn = modDataBase.CloseDB()
            LogErrA(0, "DB", "Database Close", False)
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub


    Public Function OpenDB(ByVal strDbPath As String, ByVal strDbFile As String) As Integer
        Dim lngRtn As Integer
        Dim strPath As String
        On Error Resume Next
        strPath = My.Application.Info.DirectoryPath
        ' The path and file name go into the globals before opening, so MdbPath, MdbFile and the
        ' reopen in fnCreateDataTable all use the same location afterwards.
        gstrDbPath = strDbPath
        gstrDbFile = strDbFile
        lngRtn = modDataBase.OpenDB(gstrDbPath, gstrDbFile, False)
        ' Returns whatever modDataBase.OpenDB returned; because errors are resumed, an exception
        ' inside that call leaves lngRtn at its default 0.
        OpenDB = lngRtn
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '創成表を作る
    Public Function CreatRepDataTable(ByVal strTableName As String, _
                                    ByVal objRepFields As clsRepFields) As Long
        ' Builds a new Access database file named after the table in gstrDbPath and creates one
        ' table in it, with one column per field definition plus an auto-number column AtNo.
        ' Returns 1 when the table was appended, or the negated hash code of the exception when
        ' either step fails.
        Dim cat As ADOX.Catalog = Nothing
        Dim tbl As ADOX.Table
        Dim col As ADOX.Column
        Dim FixCol As ADOX.Column
        Dim lngColnum As Long
        Dim strDBFile As String
        Dim strCnn As String
        Dim objFields As clsRepField
        Dim strFieldName As String
        Dim lngRtn As Long

        Try
            ' For table "Rep01" and gstrDbPath "C:\Data" the file is C:\Data\Rep01.mdb; cat.Create
            ' makes a new file, so an existing file of that name makes this step fail and jumps to
            ' the Catch.
            strDBFile = gstrDbPath & "\" & strTableName & ".mdb"
            ' Engine Type=5 selects the Jet 4.0 file format.
            strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDBFile & ";Jet OLEDB:Engine Type=5;"
            cat = New ADOX.Catalog
            cat.Create(strCnn)
            tbl = New ADOX.Table
            'テーブルオブジェクトの作成
            With tbl
                .Name = strTableName    'テーブル名
                For Each objFields In objRepFields
                    strFieldName = objFields.FieldName
                    ' Fields whose FIndexNo is 1 get no column in the table.
                    If objFields.FIndexNo <> 1 Then
                        ' Data types with no Case below, enmAtoNo among them, also add no column,
                        ' since the Select has no Case Else.
                        Select Case objFields.DataType
                            Case enmDBDataType.enmText, enmDBDataType.enmImage, enmDBDataType.enmIntText
                                ' Text-like lengths fall back to 255 when ColNum is zero or
                                ' negative: ColNum 40 gives a 40-character column, ColNum 0 gives
                                ' 255.
                                If objFields.ColNum <= 0 Then
                                    lngColnum = 255
                                Else
                                    lngColnum = objFields.ColNum
                                End If
                                If lngColnum <= 0 Then lngColnum = 255

                                .Columns.Append(strFieldName, DataTypeEnum.adVarWChar, lngColnum)

                            ' Decimals map to single-precision floats; numeric, check-box and
                            ' date-number fields all map to long integers, and long text to a memo
                            ' column.
                            Case enmDBDataType.enmDecimel
                                .Columns.Append(strFieldName, DataTypeEnum.adSingle, 0)
                            Case enmDBDataType.enmNumeric
                                .Columns.Append(strFieldName, DataTypeEnum.adInteger, 0)
                            Case enmDBDataType.enmDate
                                .Columns.Append(strFieldName, DataTypeEnum.adDate, 0)
                            Case enmDBDataType.enmCheck
                                .Columns.Append(strFieldName, DataTypeEnum.adInteger, 0)
                            Case enmDBDataType.enmLongText
                                .Columns.Append(strFieldName, DataTypeEnum.adLongVarWChar, 0)
                            Case enmDBDataType.enmDateNum
                                .Columns.Append(strFieldName, DataTypeEnum.adInteger, 0)
                        End Select
                    End If
                Next
                'Adovalue.Repairデータ用
                For Each FixCol In .Columns

                    ' Every column except date columns is marked nullable before the table is
                    ' appended, so rows can be inserted with those fields left empty.
                    If FixCol.Type <> DataTypeEnum.adDate Then
                        FixCol.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    End If
                Next

                'Adovalue.Repairデータ用
            End With
            'テーブル作成
            cat.Tables.Append(tbl)
            ' Success here only means the table with its field columns exists; the AtNo step below
            ' can still overwrite lngRtn with an error value.
            lngRtn = 1
        Catch ex As Exception
            lngRtn = -ex.GetHashCode
        End Try
        ' The auto-number column is added in its own Try after the table is in the catalog,
        ' because ParentCatalog must be set before the provider-specific Autoincrement property
        ' can be reached; it runs even when the first block failed.
        Try
            'オートナンバー設定
            col = New ADOX.Column
            With col
                .Name = "AtNo"
                .Type = DataTypeEnum.adInteger
                .ParentCatalog = cat
                .Properties("Autoincrement").Value = True
                cat.Tables.Item(strTableName).Columns.Append(col)
            End With
        Catch ex As Exception
            lngRtn = -ex.GetHashCode
        End Try
        ' The catalog objects are released only after the result is stored, whichever Try failed.
        CreatRepDataTable = lngRtn
        col = Nothing
        tbl = Nothing
        cat = Nothing
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '創成表を作る
    Public Function CreatDataTable(ByVal strTableName As String, _
                                    ByVal objRepFields As clsCsvFields) As Long

        ' Builds a MySQL-style CREATE TABLE statement from the CSV field definitions and runs it
        ' on the shared connection through fnCreateDataTable, returning that function's result.
        ' With On Error Resume Next, a failing statement is skipped and the loop goes on.
        Dim objFields As clsRepField
        Dim strFieldName As String
        Dim strMySqlSentence As String
        Dim strFieldStr As String
        Dim strTypeStr As String
        Dim strSqlsft As String
        Dim lngColnum As Integer
        Dim lngRtn As Long
        Dim strKeyFieldName As String

        strFieldStr = ""
        strTypeStr = ""
        strSqlsft = ""
        strKeyFieldName = ""
        On Error Resume Next

        For Each objFields In objRepFields
            strTypeStr = ""
            strFieldName = objFields.FieldName
            Select Case objFields.DataType
                ' An auto-number field becomes the primary key; if several fields have this type,
                ' only the last one is kept in strKeyFieldName.
                Case enmDBDataType.enmAtoNo
                    strTypeStr = " INT NOT NULL  AUTO_INCREMENT "
                    strKeyFieldName = objFields.FieldName

                Case enmDBDataType.enmNumeric
                    strTypeStr = " INT "
                Case enmDBDataType.enmDecimel
                    strTypeStr = " FLOAT(8) "
                Case enmDBDataType.enmDate
                    strTypeStr = " DATETIME "
                Case enmDBDataType.enmText
                    ' ColNum 0 or below gives VARCHAR(255); ColNum 50 gives VARCHAR(50).
                    lngColnum = VB.IIf(objFields.ColNum <= 0, 255, objFields.ColNum)
                    strTypeStr = " VARCHAR(" & lngColnum & ") "
                Case enmDBDataType.enmCheck
                    strTypeStr = " INT "
                Case enmDBDataType.enmImage
                    strTypeStr = " VARCHAR(255) "
                ' Any other type, long text included, becomes VARCHAR(255).
                Case Else
                    strTypeStr = " VARCHAR(255) "
            End Select

            ' The comma is added only once strFieldStr already holds a field, so the list never
            ' starts with a separator.
            strFieldStr = VB.IIf((Trim(strFieldStr) <> ""), strFieldStr & " , ", strFieldStr)
            strFieldStr = strFieldStr & objFields.FieldName & " " & strTypeStr

        Next
        ' Fields ID (auto-number) and Name (text, ColNum 0) in table T give roughly CREATE TABLE T
        ' (ID INT NOT NULL AUTO_INCREMENT , Name VARCHAR(255) , PRIMARY KEY(ID)); with no
        ' auto-number field the PRIMARY KEY clause is left out.
        strMySqlSentence = "CREATE TABLE " & strTableName & " (" & strFieldStr & VB.IIf(strKeyFieldName <> "", ", PRIMARY KEY(" & strKeyFieldName & ")", "") & "); "
        ' No table name is passed, so the statement runs on the shared connection rather than on a
        ' per-report file.
        lngRtn = fnCreateDataTable(strMySqlSentence)

        CreatDataTable = lngRtn

    End Function

    ''' <summary>
    ''' Adds one column to an existing table using the same type mapping as CreatDataTable and
    ''' returns fnCreateDataTable's result; the column is created with DEFAULT NULL, so existing
    ''' rows get no value in it.
    ''' </summary>
    Public Function AlterDataTable(ByVal strTableName As String, _
                                ByRef objRepField As clsRepField) As Long

        Dim strFieldStr As String
        Dim strTypeStr As String
        Dim strSqlsft As String
        Dim lngColnum As Integer
        Dim lngRtn As Long
        Dim strMySqlSentence As String

        Dim strKeyFieldName As String
        strKeyFieldName = ""

        strTypeStr = ""
        strSqlsft = ""

        strFieldStr = ""

        On Error Resume Next

        strTypeStr = ""
        ' enmAtoNo gets AUTO_INCREMENT, but unlike CreatDataTable no primary key clause is added
        ' here.
        Select Case objRepField.DataType
            Case enmDBDataType.enmAtoNo
                strTypeStr = " INT NOT NULL  AUTO_INCREMENT "
            Case enmDBDataType.enmNumeric
                strTypeStr = " INT "
            Case enmDBDataType.enmDecimel
                strTypeStr = " FLOAT(8) "
            Case enmDBDataType.enmDate
                strTypeStr = " DATETIME "
            Case enmDBDataType.enmText
                lngColnum = VB.IIf(objRepField.ColNum <= 0, 255, objRepField.ColNum)
                strTypeStr = " VARCHAR(" & lngColnum & ") "
            Case enmDBDataType.enmCheck
                strTypeStr = " INT "
            Case enmDBDataType.enmImage
                strTypeStr = " VARCHAR(255) "
            ' Long text and any other unlisted type are added as VARCHAR(255).
            Case Else
                strTypeStr = " VARCHAR(255) "
        End Select

        ' テンプレートの表はそれぞれの .mdb にあるので、そのファイルへ Jet の DDL を送る
        strMySqlSentence = "ALTER TABLE " & strTableName & " " & _
                           "ADD COLUMN " & objRepField.FieldName & _
                           strTypeStr & " DEFAULT NULL "
        ' For table "Rep01" and a text field "Memo" with ColNum 30 the statement is ALTER TABLE
        ' Rep01 ADD COLUMN Memo VARCHAR(30) DEFAULT NULL.
        lngRtn = fnCreateDataTable(strMySqlSentence, strTableName)
        AlterDataTable = lngRtn

        ' The log line is written whether or not the ALTER succeeded.
        gobjLogging.ErrLog(0, "DB", "AlterDataTable;" & strTableName & "_" & objRepField.FieldName)

    End Function


    ''' <summary>
    ''' Runs one DDL statement and returns ExecuteNonQuery's result, or -1 after logging when
    ''' opening or executing throws. With strRepTable empty it uses the global connection; with a
    ''' table name it first has OpenRepDb point the connection at that table's own file.
    ''' </summary>
    Private Function fnCreateDataTable(ByVal strSql As String, Optional ByVal strRepTable As String = "") As Long

        Dim lngRtn As Long
        Dim cm As System.Data.OleDb.OleDbCommand
        Dim objConn As System.Data.OleDb.OleDbConnection = gobjDBConnetction

        ' When no global connection exists yet, the database is opened from the stored gstrDbPath
        ' and gstrDbFile.
        If gobjDBConnetction Is Nothing Then
            lngRtn = modDataBase.OpenDB(gstrDbPath, gstrDbFile, False)
        End If
        If strRepTable <> "" Then lngRtn = OpenRepDb(gstrDbPath, strRepTable, objConn)

        Try
            ' The connection is opened and closed around this single command, so it is expected to
            ' be closed on entry.
            objConn.Open()

            cm = New System.Data.OleDb.OleDbCommand(strSql, objConn)
            lngRtn = cm.ExecuteNonQuery()
            objConn.Close()

        Catch ex As Exception
            ' The logged text carries the exception's hash code and message; the caller only sees
            ' -1.
            LogErrA(-1, "DB", "clsOnsReprtDB:fnCreateDataTable Method" & ex.GetHashCode & "//" & ex.Message)
            fnCreateDataTable = -1
            objConn.Close()
            Exit Function
        End Try

        fnCreateDataTable = lngRtn
    End Function


    ''' <summary>
    ''' Each construction creates a new logger writing to DBOpe.log in the application folder and
    ''' stores it in the global gobjLogging, replacing any logger an earlier instance set.
    ''' </summary>
    Public Sub New()
        Dim strDir As String
        strDir = ""
        On Error Resume Next
        strDir = My.Application.Info.DirectoryPath & "\DBOpe.log"
        gobjLogging = New Logging.clsLogClass
        gobjLogging.LogFileName = strDir


    End Sub

    '使用しない
    Public Function fnSetSql(ByVal lngDataType As enmDBDataType, _
        ByVal strField As String, _
        ByVal objValue As Object, _
        ByRef strSqlString As String, _
        ByVal blnVagueness As Boolean, Optional ByVal objValue2 As String = "") As String
        ' Turns one search condition into a SQL WHERE fragment such as Name = 'abc', and returns
        ' an empty string when the value does not suit the data type.
        Dim strJoin As String

        strJoin = ""
        On Error Resume Next
        Select Case lngDataType
            Case enmDBDataType.enmAtoNo
                ' Numeric types are written unquoted, and only when the value passes IsNumeric:
                ' "12" gives Qty = 12, "abc" gives no condition.
                If IsNumeric(objValue) = True Then
                    strJoin = strField & " = " & objValue
                End If

            Case enmDBDataType.enmNumeric
                If IsNumeric(objValue) = True Then
                    strJoin = strField & " = " & objValue
                End If
            Case enmDBDataType.enmDecimel
                If IsNumeric(objValue) = True Then
                    strJoin = strField & " = " & objValue
                End If

            Case enmDBDataType.enmCheck
                If IsNumeric(objValue) = True Then
                    strJoin = strField & " = " & objValue
                End If
            Case enmDBDataType.enmText

                ' Single quotes in the value are doubled: an exact match on O'Neil gives Name =
                ' 'O''Neil', and with blnVagueness set it gives Name LIKE '%O''Neil%'. An empty
                ' value gives no condition.
                If blnVagueness = True Then
                    If objValue <> "" Then
                        strJoin = strField & " LIKE '%" & Replace(CStr(objValue), "'", "''") & "%'"
                    End If
                Else
                    If objValue <> "" Then
                        strJoin = strField & " = '" & Replace(CStr(objValue), "'", "''") & "'"
                    End If

                End If
            Case enmDBDataType.enmDate
                ' Two valid dates make a From-To range using Jet # date delimiters; only the first
                ' one valid makes an equality test; an invalid first value gives no condition.
                If IsDate(objValue) = True And IsDate(objValue2) = True Then 'From〜Toの時
                    strJoin = "CDATE(" & strField & ") >= #" & objValue & "#"
                    strJoin = strJoin & " AND CDATE(" & strField & ") <= #" & objValue2 & "#"
                ElseIf IsDate(objValue) = True And IsDate(objValue2) = False Then  '一致
                    strJoin = "CDATE(" & strField & ") = #" & objValue & "#"

                End If
            Case enmDBDataType.enmImage
                If blnVagueness = True Then
                    If objValue <> "" Then
                        strJoin = strField & " LIKE '%" & Replace(CStr(objValue), "'", "''") & "%'"
                    End If
                Else
                    If objValue <> "" Then
                        strJoin = strField & " = '" & Replace(CStr(objValue), "'", "''") & "'"
                    End If

                End If
            Case enmDBDataType.enmLongText

                ' Long text and integer text are compared as quoted strings, but only when the
                ' value is numeric: 42 gives Code = '42'.
                If IsNumeric(objValue) = True Then
                    strJoin = strField & " = '" & objValue & "'"
                End If
            Case enmDBDataType.enmIntText

                If IsNumeric(objValue) = True Then
                    strJoin = strField & " = '" & objValue & "'"
                End If
        End Select


        fnSetSql = strJoin
    End Function

    ''' <summary>
    ''' Imports a report definition: the table file goes through RepLists.GetFileInport, the field
    ''' file through GetCsvFileInport, and the report's .mdb is created only when it does not exist
    ''' yet. Returns -1 when no report ID above zero is found, 0 when no table was created,
    ''' otherwise CreatRepDataTable's result.
    ''' </summary>
    Public Function InportTableFile(ByVal strTableFile As String, _
                        ByVal strFieldFile As String, ByVal strDBPath As String, ByVal objRmData As clsZalviNixDB, ByVal strCopyToFolder As String) As Long
        Dim blnCreFg As Boolean

        Dim lngFind As Long
        Dim lngRepAtId As Long
        Dim objRepList As clsRepList
        Dim strRepId As String
        Dim strTableName As String
        Dim lngUpRecCount As Long
        Dim lngCount As Long
        Dim lngRtn As Long
        Dim lngLinkRecFIndexNo As Long
        Dim strLinkRecNoFieldName As String
        Dim strFileName As String
        Dim strDbFilePath As String


        strRepId = ""
        strTableName = ""
        lngRtn = 0
        lngUpRecCount = 0
        lngLinkRecFIndexNo = 0
        strLinkRecNoFieldName = ""

        ' The later lookups rely on strRepId and strTableName as this call leaves them; its return
        ' value serves as the report ID only when no list below matches strRepId.
        lngRepAtId = RepLists.GetFileInport(strTableFile, strDBPath, objRmData, strRepId, strTableName, strCopyToFolder)
        lngUpRecCount = lngRepAtId

        ' After Find, the first list whose RepID equals strRepId supplies the report ID, its
        ' link-record field number and its link-record field name.
        lngRtn = RepLists.Find("", strRepId, "", "", "", "")
        For Each objRepList In RepLists
            If objRepList.RepID = strRepId Then
                lngRepAtId = objRepList.RepAtID
                lngLinkRecFIndexNo = objRepList.LinkRecFIndexNo
                strLinkRecNoFieldName = objRepList.LinkRecNoFieldName
                Exit For
            End If
        Next

        ' Zero or negative means no usable report ID came out of the table import, so no fields
        ' are read.
        If lngRepAtId <= 0 Then
            InportTableFile = -1
            Exit Function
        End If

        ' The field collection is created here directly if still Nothing, just as the RepFields
        ' getter would.
        If (mvarclsRepFields Is Nothing) Then
            mvarclsRepFields = New clsRepFields
        End If
        '項目定義表からデータ取得
        lngRtn = mvarclsRepFields.GetCsvFileInport(strFieldFile, lngRepAtId, strRepId, lngLinkRecFIndexNo)

        ' For strDBPath "C:\Data" and table "Rep01" the check looks for C:\Data\Rep01.mdb; an
        ' existing file is left alone and its table is not rebuilt.
        strDbFilePath = strDBPath & "\" & strTableName & ".mdb"
        If System.IO.File.Exists(strDbFilePath) = False Then
            blnCreFg = True
        Else
            blnCreFg = False
        End If

        ' The table is built only when the field import returned more than zero and the file is
        ' new; the collection is searched by this RepAtID and then passed whole to
        ' CreatRepDataTable, whose loop adds one column per field in it.
        If lngRtn > 0 And blnCreFg = True Then

            lngRtn = mvarclsRepFields.Find("", CStr(lngRepAtId), "", "", "", False)
            lngCount = CreatRepDataTable(strTableName, mvarclsRepFields)


        End If

        InportTableFile = lngCount
    End Function

End Class
