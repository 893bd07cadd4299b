Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Compatibility = Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports ADOX
Imports System.Data.OleDb
Imports System.ComponentModel

'-Ins 20070528
Public Class clsInfoField
    Public Key As String
    Public FieldName As String
    Public Type As String
    Public NullType As String
    Public FKey As String
    Public DefaultValue As String
    Public Extra As String
End Class
Public Class clsInfoFields
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    ''' <summary>
    ''' Passing a key that is already in the collection raises an error from Collection.Add, and
    ''' nothing is added.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsInfoField
        ' create a new object
        Dim objNewMember As clsInfoField
        objNewMember = New clsInfoField

        'set the properties passed into the method
        objNewMember.Key = sKey

        '---------- <<Make sure this line is uncommented for objects>>
        mCol.Add(objNewMember, sKey)
        '---------- <<End of Revision>>

        'return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' A numeric argument is a 1-based position and a string is a key. After Find they agree,
    ''' because the keys are "1", "2", ... in order. After Remove("2"), Item(2) returns the
    ''' member keyed "3", while Item("2") raises an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsInfoField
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

    ''' <summary>
    ''' Removing shifts the positions of the later members but leaves their keys unchanged, so
    ''' positions and keys stop matching.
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
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    ''' <summary>
    ''' Returns 1 on success even when no table matches, leaving the collection empty. Returns
    ''' -1 if clearing fails or the catalog walk throws. Callers must check Count to learn
    ''' whether the table was found.
    ''' </summary>
    Public Function Find(ByVal strTableName As String) As Integer
        Dim objCatalog As ADOX.Catalog
        Dim objAdoConn As ADODB.Connection = Nothing
        Dim objTable As ADOX.Table
        Dim objColumn As ADOX.Column
        Dim objInfoField As clsInfoField
        Dim lngCount As Long
        Dim lngErr As Long
        Dim intRetC As Integer

        Dim dtsInfomation As New System.Data.DataSet
        Dim adpInfomation As New System.Data.OleDb.OleDbDataAdapter

        ' The return value of OpenDB is not checked. The Try block below is what reports a
        ' connection that is still not open.
        If gobjDBConnetction Is Nothing Then
            intRetC = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        ' A failure to open is only logged. Execution goes on, so the later steps run against
        ' whatever state the connection is in.
        Try
            If gobjDBConnetction.State <> ConnectionState.Open Then
                gobjDBConnetction.Open()
            End If
        Catch ex As System.Exception
            LogErrA(-1, "DB", "clsInfoFields:Find Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try

        ' The collection is emptied before it is refilled because the keys restart at "1" on
        ' every call, and adding a key that already exists raises an error.
        intRetC = fnRemoveMember(mCol)
        If intRetC <> 0 Then
            lngErr = glngERR_DELT_COL 'ERR1101
            Find = -1
            Exit Function
        End If

        Try
            objCatalog = New ADOX.Catalog
            objAdoConn = New ADODB.Connection
            objAdoConn.Open(gobjDBConnetction.ConnectionString)
            With objCatalog
                .ActiveConnection = objAdoConn
                For Each objTable In .Tables
                    ' Both names are upper-cased, so the match ignores case.
                    If StrConv(objTable.Name, vbUpperCase) = StrConv(strTableName, vbUpperCase) Then
                        ' Find!!
                        For Each objColumn In objTable.Columns
                            objInfoField = New clsInfoField
                            lngCount = lngCount + 1
                            objInfoField.Key = lngCount
                            objInfoField.FieldName = objColumn.Name
                            ' The numeric ADOX type and attribute values are stored as text
                            ' through implicit conversion.
                            objInfoField.Type = objColumn.Type
                            objInfoField.NullType = objColumn.Attributes
                            ' DefaultValue receives the column's defined size, not a default
                            ' value.
                            objInfoField.DefaultValue = objColumn.DefinedSize
                            ' The string key matches the numeric Key field, so Item("3") and
                            ' Item(3) give the same member right after a fill.
                            mCol.Add(objInfoField, Compatibility.VB6.Format(lngCount))
                        Next objColumn
                        ' Only the first table whose name matches is read.
                        Exit For
                    End If
                Next
            End With
            objCatalog = Nothing
            Find = 1
        Catch ex As System.Exception

            Call gobjLogging.ErrLog(Err.Number, "DB", "clsInfoFields:Find Method" & ex.Message)
            Find = -1

        Finally
            If objAdoConn IsNot Nothing AndAlso objAdoConn.State = ObjectStateEnum.adStateOpen Then objAdoConn.Close()
            gobjDBConnetction.Close()
        End Try

    End Function


    ''' <summary>
    ''' Appends to the collection without clearing it first. Keys start at "1", so calling this
    ''' on a non-empty collection fails on the first duplicate key. Returns the number of rows
    ''' added, or minus the error number.
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As Object, ByVal strTbl As String) As Integer
        On Error GoTo ErrorHandler

        Dim objDR As DataRow
        Dim objBO As clsInfoField
        Dim lngCount As Integer


        ' The table named strTbl must have Field, Type, NULL, Key, Default and Extra columns.
        ' objDst is late-bound, which needs Option Strict Off.
        For Each objDR In objDst.Tables(strTbl).Rows
            objBO = New clsInfoField
            lngCount = lngCount + 1
            objBO.Key = lngCount

            ' Appending vbNullString turns a DBNull value into an empty string before Trim.
            objBO.FieldName = Trim(objDR.Item("Field") & vbNullString)
            objBO.Type = Trim(objDR.Item("Type") & vbNullString)
            objBO.NullType = Trim(objDR.Item("NULL") & vbNullString)
            objBO.FKey = Trim(objDR.Item("Key") & vbNullString)
            objBO.DefaultValue = Trim(objDR.Item("Default") & vbNullString)
            objBO.Extra = Trim(objDR.Item("Extra") & vbNullString)

            mCol.Add(objBO, Compatibility.VB6.Format(lngCount))
            objBO = Nothing
        Next

        fnAddDBData = lngCount
        Exit Function
ErrorHandler:
        Call gobjLogging.ErrLog(Err.Number, "DB", "clsInfoFields:fnAddDBData Method" & Err.Description)
        fnAddDBData = -Err.Number
    End Function

    ''' <summary>
    ''' Empties the collection. The result of fnRemoveMember is discarded, so a failure here is
    ''' silent.
    ''' </summary>
    Public Sub DeleteAllCollection()
        Dim intRetC As Integer
        intRetC = fnRemoveMember(mCol)
    End Sub
End Class

Public Class clsInfoTable
    Public Key As String
    Public TableName As String
End Class
Public Class clsInfoTables
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    Public Function Add(Optional ByRef sKey As String = "") As clsInfoTable
        ' create a new object
        Dim objNewMember As clsInfoTable
        objNewMember = New clsInfoTable

        'set the properties passed into the method
        objNewMember.Key = sKey

        '---------- <<Make sure this line is uncommented for objects>>
        mCol.Add(objNewMember, sKey)
        '---------- <<End of Revision>>

        'return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsInfoTable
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

    ''' <summary>
    ''' Returns the number of tables loaded, or -1 on failure. Zero means the schema returned no
    ''' rows.
    ''' </summary>
    Public Function Find() As Integer
        Dim dtsInfomation As New System.Data.DataSet
        Dim adpInfomation As New System.Data.OleDb.OleDbDataAdapter
        Dim objInfoTable As clsInfoTable
        Dim intRetC As Integer
        Dim lngCount As Long
        Dim lngErr As Long
        Dim strDataSource As String = ""
        Dim strConnect As String
        Dim dtbTables As DataTable
        Dim intRow As Integer

        If gobjDBConnetction Is Nothing Then
            intRetC = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            If gobjDBConnetction.State <> ConnectionState.Open Then
                gobjDBConnetction.Open()
            End If
            strDataSource = gobjDBConnetction.DataSource
        Catch ex As System.Exception
            LogErrA(-1, "DB", "clsInfoFields:Find Method OpenDB" & ex.GetHashCode & "//" & ex.Message, True)
        End Try


        ' The collection is cleared before refilling for the same reason as in
        ' clsInfoFields.Find: the keys restart at "1".
        intRetC = fnRemoveMember(mCol)
        If intRetC <> 0 Then
            lngErr = glngERR_DELT_COL 'ERR1101
            Find = -1
            Exit Function
        End If

        Try
            strConnect = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                         "Data Source=" & strDataSource & ";" & _
                         "Jet OLEDB:Engine Type=5;"
            ' Every row of the Tables schema is added. Rows are not filtered by table type.
            dtbTables = gobjDBConnetction.GetSchema("Tables")
            For intRow = 0 To dtbTables.Rows.Count - 1
                objInfoTable = New clsInfoTable
                lngCount = lngCount + 1
                objInfoTable.Key = lngCount
                objInfoTable.TableName = dtbTables.Rows(intRow).Item("TABLE_NAME").ToString
                mCol.Add(objInfoTable, Compatibility.VB6.Format(lngCount))
                objInfoTable = Nothing
            Next intRow
            Find = lngCount
        Catch ex As System.Exception

            Call gobjLogging.ErrLog(Err.Number, "DB", "clsInfoFields:Find Method" & ex.Message)
            Find = -1

        Finally
            gobjDBConnetction.Close()
        End Try

    End Function

    ''' <summary>
    ''' Appends with keys starting at "1", so the collection must be empty first. Only the first
    ''' column of each row is read as the table name.
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As Object, ByVal strTbl As String) As Integer
        On Error GoTo ErrorHandler

        Dim objDR As DataRow
        Dim objBO As clsInfoTable
        Dim lngCount As Integer


        For Each objDR In objDst.Tables(strTbl).Rows
            objBO = New clsInfoTable
            lngCount = lngCount + 1
            objBO.Key = lngCount

            objBO.TableName = objDR.Item(0).ToString

            mCol.Add(objBO, Compatibility.VB6.Format(lngCount))
            objBO = Nothing
        Next

        fnAddDBData = lngCount
        Exit Function
ErrorHandler:
        Call gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnAddDBData Method" & Err.Description)
        fnAddDBData = -Err.Number
    End Function

    Public Sub DeleteAllCollection()
        Dim intRetC As Integer
        intRetC = fnRemoveMember(mCol)
    End Sub
End Class

'-Ins 20070528 clsRefを作成Start
Public Class clsRef
    Public Key As String    ' Key
    Public AtID As Long     ' Key
    Public indexNo As Long  ' 何番目のRefか示す
    Public ReferString As String    ' 参照文字列
    Public Comments As String       ' 備考
    Public Renewal As Date          ' 最終更新日
End Class
'-Ins 20070528 clsRefを作成End
