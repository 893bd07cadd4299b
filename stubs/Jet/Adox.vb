' スタンドイン: ADOX / ADODB（COM）の代わり。DalvaTec が呼ぶメンバーだけ。
' Catalog.Create が SQLite のファイルを作り、Tables.Append が表と列を作る。
' Autoincrement のプロパティを立てた列は Jet のオートナンバー（INTEGER PRIMARY KEY AUTOINCREMENT）になる。
Imports System.Data.OleDb

Namespace Global.ADOX

    Friend Enum DataTypeEnum
        adInteger = 3
        adSingle = 4
        adDate = 7
        adDecimal = 14
        adVarWChar = 202
        adLongVarWChar = 203
        adLongVarBinary = 205
    End Enum

    Friend Enum ColumnAttributesEnum
        adColNullable = 2
    End Enum

    Friend Class Catalog
        Public ReadOnly Tables As New Tables(Me)
        Friend ConnectionString As String

        Private mobjActive As Object

        ' 接続文字列（または ADODB.Connection）の DB を使い、その DB にある表を Tables に並べる
        Public Property ActiveConnection() As Object
            Get
                Return mobjActive
            End Get
            Set(ByVal value As Object)
                mobjActive = value
                ConnectionString = If(TypeOf value Is ADODB.Connection, CType(value, ADODB.Connection).ConnectionString, CStr(value))
                Tables.Clear()
                Dim objConn As New OleDbConnection With {.ConnectionString = ConnectionString}
                objConn.Open()
                Try
                    For Each objRow As DataRow In objConn.GetSchema("Tables").Rows
                        Tables.Add(New Table With {.Name = CStr(objRow("TABLE_NAME")), .Catalog = Me})
                    Next
                Finally
                    objConn.Close()
                End Try
            End Set
        End Property

        ' Jet と同じく、既にあるファイルは作らない
        Public Sub Create(ByVal strConnect As String)
            ConnectionString = strConnect
            Dim strFile As String = JetSql.DataSourceOf(strConnect)
            If IO.File.Exists(strFile) Then Throw New InvalidOperationException("Database already exists: " & strFile)
            Using objConn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strFile)
                objConn.Open()
            End Using
            Dim objActive As New ADODB.Connection
            objActive.Open(strConnect)
            mobjActive = objActive
        End Sub

        Friend Sub Execute(ByVal strSql As String)
            Dim objConn As New OleDbConnection With {.ConnectionString = ConnectionString}
            objConn.Open()
            Try
                Call New OleDbCommand(strSql, objConn).ExecuteNonQuery()
            Finally
                objConn.Close()
            End Try
        End Sub
    End Class

    Friend Class Tables
        Inherits List(Of Table)
        Private ReadOnly mobjCatalog As Catalog

        Friend Sub New(ByVal objCatalog As Catalog)
            mobjCatalog = objCatalog
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Table
            Get
                ' A name that is not in the list gives Nothing here, unlike ADOX, whose
                ' collections raise an error when the requested item cannot be found.
                Return Find(Function(t) String.Equals(t.Name, strName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Sub Append(ByVal objTable As Table)
            objTable.Catalog = mobjCatalog
            mobjCatalog.Execute(objTable.CreateSql())
            Add(objTable)
        End Sub
    End Class

    Friend Class Table
        Public Name As String
        Public ReadOnly Columns As New Columns(Me)
        Friend Catalog As Catalog

        Friend Function CreateSql() As String
            Return "CREATE TABLE [" & Name & "] (" & String.Join(", ", Columns.ConvertAll(Function(c) c.Definition())) & ")"
        End Function
    End Class

    Friend Class Columns
        Inherits List(Of Column)
        Private ReadOnly mobjTable As Table

        Friend Sub New(ByVal objTable As Table)
            mobjTable = objTable
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Column
            Get
                ' As with Tables, a column name that is not in the list gives Nothing in this
                ' stub, where ADOX raises an error.
                Return Find(Function(c) String.Equals(c.Name, strName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ' 名前と型、または Column を渡す（Column のときは型の引数を使わない）。
        ' 作成済みの表へは列を足す。オートナンバーは ALTER で足せないので、作ったばかりの（空の）表を作り直す。
        Public Sub Append(ByVal objItem As Object, Optional ByVal typType As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal lngSize As Integer = 0)
            Dim objColumn As Column = TryCast(objItem, Column)
            If objColumn Is Nothing Then objColumn = New Column With {.Name = CStr(objItem), .Type = typType, .DefinedSize = lngSize}
            Add(objColumn)
            If mobjTable.Catalog Is Nothing Then Exit Sub
            If objColumn.AutoIncrement Then
                ' Dropping and recreating the table discards any rows it already holds, which ADOX
                ' does not do when it appends a column to a table.
                mobjTable.Catalog.Execute("DROP TABLE [" & mobjTable.Name & "]")
                mobjTable.Catalog.Execute(mobjTable.CreateSql())
            Else
                mobjTable.Catalog.Execute("ALTER TABLE [" & mobjTable.Name & "] ADD COLUMN " & objColumn.Definition())
            End If
        End Sub
    End Class

    Friend Class Column
        Public Name As String
        Public Type As DataTypeEnum
        Public Attributes As ColumnAttributesEnum
        Public DefinedSize As Integer
        Public ParentCatalog As Catalog
        Friend AutoIncrement As Boolean

        ' 使うのは "Autoincrement" だけ
        Public ReadOnly Property Properties(ByVal strName As String) As ColumnProperty
            Get
                ' The name argument is ignored, so setting any property here, not only
                ' "Autoincrement", sets the autonumber flag; in ADOX, each name selects its own
                ' provider property.
                Return New ColumnProperty(Me)
            End Get
        End Property

        ' SQLite の列定義。adColNullable の無い列は Jet と同じく NULL を受けない
        Friend Function Definition() As String
            If AutoIncrement Then Return "[" & Name & "] INTEGER PRIMARY KEY AUTOINCREMENT"
            Dim strType As String
            Select Case Type
                Case DataTypeEnum.adInteger : strType = "INTEGER"
                Case DataTypeEnum.adSingle : strType = "REAL"
                Case DataTypeEnum.adDate : strType = "DATETIME"
                Case DataTypeEnum.adLongVarBinary : strType = "BLOB"
                Case DataTypeEnum.adLongVarWChar : strType = "TEXT COLLATE NOCASE"
                Case DataTypeEnum.adVarWChar : strType = "VARCHAR(" & If(DefinedSize > 0, DefinedSize, 255) & ") COLLATE NOCASE"
                Case Else : strType = "NUMERIC"
            End Select
            Return "[" & Name & "] " & strType & If((Attributes And ColumnAttributesEnum.adColNullable) = 0, " NOT NULL", "")
        End Function
    End Class

    Friend Class ColumnClass
        Inherits Column
    End Class

    Friend Class ColumnProperty
        Private ReadOnly mobjColumn As Column

        Friend Sub New(ByVal objColumn As Column)
            mobjColumn = objColumn
        End Sub

        Public WriteOnly Property Value() As Object
            Set(ByVal value As Object)
                mobjColumn.AutoIncrement = CBool(value)
            End Set
        End Property
    End Class

End Namespace

Namespace Global.ADODB

    Friend Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    ' SQLite は開いたままのファイルを持たないので、開閉は状態だけ
    Friend Class Connection
        Public ConnectionString As String
        Public State As ObjectStateEnum

        Public Sub Open(ByVal strConnect As String)
            ConnectionString = strConnect
            State = ObjectStateEnum.adStateOpen
        End Sub

        Public Sub Close()
            State = ObjectStateEnum.adStateClosed
        End Sub
    End Class

End Namespace
