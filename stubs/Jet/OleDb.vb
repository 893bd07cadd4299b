' スタンドイン: System.Data.OleDb（Jet OLEDB 4.0 プロバイダ）の代わり。
' DalvaTec が呼ぶメンバーだけを宣言し、処理は Mono.Data.Sqlite へ渡す。.mdb のパス1つが SQLite のファイル1つになる。
' Jet の SQL で SQLite と読み方の違う所（TOP n、#日付#、@名前・?名前・VALUES 内の素の名前のパラメータ）を書き換え、
' CDATE/YEAR/MONTH/DAY は SQLite の関数として足す。パラメータは OleDb と同じく順番で結び付ける。
' 日付は "yyyy/MM/dd HH:mm:ss"（0時ちょうどは "yyyy/MM/dd"）の文字列で持つので、'yyyy/MM/dd' の文字列とそのまま比べられる。
Imports System.Data
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Enum OleDbType
        [Date] = 7
        LongVarBinary = 205
    End Enum

    Friend Class OleDbConnection
        Private mobjConn As SqliteConnection
        Public ConnectionString As String = ""

        Shared Sub New()
            For Each typFunc As Type In {GetType(JetCDate), GetType(JetYear), GetType(JetMonth), GetType(JetDay)}
                SqliteFunction.RegisterFunction(typFunc)
            Next
        End Sub

        ' 接続文字列の Data Source（Windows の \ 区切りは / にする。ネイティブ側には MONO_IOMAP が効かない）
        Public ReadOnly Property DataSource() As String
            Get
                Return JetSql.DataSourceOf(ConnectionString)
            End Get
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return If(mobjConn Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Sqlite() As SqliteConnection
            Get
                Return mobjConn
            End Get
        End Property

        ' Jet と同じく、開いている接続を開き直すと例外、ファイルが無ければ例外
        Public Sub Open()
            If mobjConn IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim objConn As New SqliteConnection("Data Source=" & DataSource & ";FailIfMissing=True")
            objConn.Open()
            mobjConn = objConn
        End Sub

        Public Sub Close()
            If mobjConn IsNot Nothing Then mobjConn.Dispose()
            mobjConn = Nothing
        End Sub

        ' "Tables" だけ：TABLE_NAME の列を持つ表
        Public Function GetSchema(ByVal strCollection As String) As DataTable
            Dim objDst As New DataSet
            Dim objAdp As New OleDbDataAdapter("SELECT name AS TABLE_NAME FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%'", Me)
            ' Any collection name returns this same table list in this stub, whereas
            ' OleDbConnection.GetSchema throws for a collection name it does not define.
            objAdp.Fill(objDst, strCollection)
            Return objDst.Tables(0)
        End Function
    End Class

    ' 名前は使わない（順番で結び付ける）
    Friend Class OleDbParameter
        Public Value As Object

        Public Sub New(ByVal strName As String, ByVal objValue As Object)
            Value = objValue
        End Sub
    End Class

    Friend Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Overloads Function Add(ByVal objParam As OleDbParameter) As OleDbParameter
            MyBase.Add(objParam)
            Return objParam
        End Function

        Public Overloads Function Add(ByVal strName As String, ByVal typType As OleDbType) As OleDbParameter
            ' The OleDbType goes into Value, so unless the caller sets Value afterwards, the type
            ' number is bound as the parameter's value; OleDbParameterCollection.Add with a name
            ' and a type sets the parameter's type and leaves Value unset.
            Return Add(New OleDbParameter(strName, typType))
        End Function

        Public Function AddWithValue(ByVal strName As String, ByVal objValue As Object) As OleDbParameter
            Return Add(New OleDbParameter(strName, objValue))
        End Function
    End Class

    Friend Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(Optional ByVal strSql As String = "", Optional ByVal objConn As OleDbConnection = Nothing)
            CommandText = strSql
            Connection = objConn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            ' This stub does not check Connection first, unlike OleDbCommand, which throws
            ' InvalidOperationException when its connection is missing or not open.
            Using objCmd As SqliteCommand = ToSqlite(Connection.Sqlite)
                Return objCmd.ExecuteNonQuery()
            End Using
        End Function

        ' Jet の SQL を SQLite の SQL にし、パラメータを順番に結び付ける
        Friend Function ToSqlite(ByVal objConn As SqliteConnection) As SqliteCommand
            Dim objCmd As New SqliteCommand(JetSql.Translate(CommandText), objConn)
            For Each objParam As OleDbParameter In Parameters
                objCmd.Parameters.Add(New SqliteParameter With {.Value = JetSql.ToDbValue(objParam.Value)})
            Next
            Return objCmd
        End Function
    End Class

    Friend Class OleDbDataAdapter
        Private ReadOnly mobjCmd As OleDbCommand

        Public Sub New(Optional ByVal strSql As String = "", Optional ByVal objConn As OleDbConnection = Nothing)
            mobjCmd = New OleDbCommand(strSql, objConn)
        End Sub

        ' 閉じた接続は開いて、終われば閉じる。NULL は DBNull、日付列は Date、バイナリ列は Byte() になる。
        Public Function Fill(ByVal objDst As DataSet, ByVal strTable As String) As Integer
            Dim objConn As OleDbConnection = mobjCmd.Connection
            Dim blnOpened As Boolean = objConn.State <> ConnectionState.Open
            If blnOpened Then objConn.Open()
            Try
                ' Tables.Add throws when the DataSet already holds a table of this name, whereas
                ' DbDataAdapter.Fill adds the rows to that existing table.
                Dim objTable As DataTable = objDst.Tables.Add(strTable)
                Using objCmd As SqliteCommand = mobjCmd.ToSqlite(objConn.Sqlite), objReader As SqliteDataReader = objCmd.ExecuteReader()
                    For intCol As Integer = 0 To objReader.FieldCount - 1
                        objTable.Columns.Add(objReader.GetName(intCol), If(objReader.GetDataTypeName(intCol) = "", GetType(Object), objReader.GetFieldType(intCol)))
                    Next
                    While objReader.Read()
                        Dim objValues(objReader.FieldCount - 1) As Object
                        For intCol As Integer = 0 To objReader.FieldCount - 1
                            If objReader.IsDBNull(intCol) Then
                                objValues(intCol) = DBNull.Value
                            ElseIf objTable.Columns(intCol).DataType Is GetType(Date) Then
                                objValues(intCol) = Date.Parse(objReader.GetString(intCol), CultureInfo.InvariantCulture)
                            Else
                                objValues(intCol) = objReader.GetValue(intCol)
                            End If
                        Next
                        objTable.Rows.Add(objValues)
                    End While
                End Using
                Return objTable.Rows.Count
            Finally
                If blnOpened Then objConn.Close()
            End Try
        End Function
    End Class

    ' 宣言だけ（コードは型名を使うが、メンバーは呼ばない）
    Friend Class OleDbDataReader
    End Class

    Friend Class OleDbTransaction
    End Class

    Friend Module JetSql
        Friend Function DataSourceOf(ByVal strConnect As String) As String
            Return Regex.Match(strConnect, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\"c, "/"c)
        End Function

        ' 日付の持ち方（0時ちょうどは日付だけ：'yyyy/MM/dd' の文字列と比べたとき Jet と同じ結果になる）
        Friend Function JetDate(ByVal dtmValue As Date) As String
            Return dtmValue.ToString(If(dtmValue.TimeOfDay.Ticks = 0, "yyyy\/MM\/dd", "yyyy\/MM\/dd HH:mm:ss"), CultureInfo.InvariantCulture)
        End Function

        ' OleDb と同じく Nothing（値なし）は受けない。NULL は DBNull.Value で渡す
        Friend Function ToDbValue(ByVal objValue As Object) As Object
            If objValue Is Nothing Then Throw New ArgumentException("Parameter has no default value.")
            If TypeOf objValue Is Date Then Return JetDate(CDate(objValue))
            If TypeOf objValue Is [Enum] Then Return Convert.ToInt64(objValue)
            If TypeOf objValue Is Boolean Then Return CInt(objValue)
            Return objValue
        End Function

        ' 文字列リテラルの外で：#日付# → '日付'、@名前・?名前・? → ?、VALUES( ) 内の素の名前 → ?（Jet はパラメータとして読む）、SELECT TOP n → LIMIT n
        Friend Function Translate(ByVal strSql As String) As String
            Dim objOut As New Text.StringBuilder
            Dim blnValues As Boolean = False
            Dim intPos As Integer = 0
            While intPos < strSql.Length
                Dim chrNow As Char = strSql(intPos)
                Dim intEnd As Integer = intPos + 1
                If chrNow = "'"c OrElse chrNow = """"c Then
                    intEnd = strSql.IndexOf(chrNow, intPos + 1) + 1
                    While intEnd > 0 AndAlso intEnd < strSql.Length AndAlso strSql(intEnd) = chrNow
                        intEnd = strSql.IndexOf(chrNow, intEnd + 1) + 1
                    End While
                    If intEnd = 0 Then intEnd = strSql.Length
                    objOut.Append(strSql, intPos, intEnd - intPos)
                ElseIf chrNow = "#"c AndAlso strSql.IndexOf("#"c, intPos + 1) > 0 Then
                    intEnd = strSql.IndexOf("#"c, intPos + 1) + 1
                    objOut.Append("'" & JetDate(CDate(strSql.Substring(intPos + 1, intEnd - intPos - 2))) & "'")
                ElseIf chrNow = "@"c OrElse chrNow = "?"c Then
                    While intEnd < strSql.Length AndAlso (Char.IsLetterOrDigit(strSql(intEnd)) OrElse strSql(intEnd) = "_"c)
                        intEnd += 1
                    End While
                    objOut.Append("?")
                ElseIf Char.IsLetter(chrNow) OrElse chrNow = "_"c Then
                    While intEnd < strSql.Length AndAlso (Char.IsLetterOrDigit(strSql(intEnd)) OrElse strSql(intEnd) = "_"c)
                        intEnd += 1
                    End While
                    Dim strWord As String = strSql.Substring(intPos, intEnd - intPos)
                    If blnValues AndAlso Not strWord.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then strWord = "?"
                    If strWord.Equals("VALUES", StringComparison.OrdinalIgnoreCase) Then blnValues = True
                    objOut.Append(strWord)
                Else
                    objOut.Append(chrNow)
                End If
                intPos = intEnd
            End While
            Dim objTop As Match = Regex.Match(objOut.ToString(), "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If Not objTop.Success Then Return objOut.ToString()
            Return "SELECT " & objTop.Groups(1).Value & objOut.ToString().Substring(objTop.Length).TrimEnd(" "c, ";"c) & " LIMIT " & objTop.Groups(2).Value
        End Function
    End Module

    ' Jet の CDATE/YEAR/MONTH/DAY（SQLite の関数として足す）
    <SqliteFunction(Name:="CDATE", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), JetDate(CDate(args(0))))
        End Function
    End Class

    <SqliteFunction(Name:="YEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetYear
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), CDate(args(0)).Year)
        End Function
    End Class

    <SqliteFunction(Name:="MONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMonth
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), CDate(args(0)).Month)
        End Function
    End Class

    <SqliteFunction(Name:="DAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetDay
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), CDate(args(0)).Day)
        End Function
    End Class

End Namespace
