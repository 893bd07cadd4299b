Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Imports adox
Imports System.Data.OleDb

Public Class clsUserDescriptions
    Implements System.Collections.IEnumerable

    Private mCol As Collection
    Private Const mstrTABLE_NAME As String = "tbl_User"

    Public Function Add(Optional ByRef sKey As String = "") As clsUserDescription

        'create a new object
        Dim objNewMember As clsUserDescription
        objNewMember = New clsUserDescription

        'set the properties passed into the method
        objNewMember.Key = sKey

        ' The key must not already be in the collection; Find fills keys "1" up to the row count.
        mCol.Add(objNewMember, sKey)

        'return the object created
        Add = objNewMember
        'destroy the object
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' A numeric index is 1-based; a string is taken as a key.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsUserDescription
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
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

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

    Public Function Find(ByVal strFindKey As String) As Integer
        Dim lngRtn As Integer
        Dim lngErr As Integer
        Dim strSql As String
        Dim objRcdst As DataSet = New DataSet
        Dim sqldta As OleDbDataAdapter = New OleDbDataAdapter
        On Error GoTo ErrorHandler

        strSql = fnGetSelectSQL(strFindKey)    'select文を取得する
        If strSql <> "" Then
            objRcdst = fnCreateDynaset(strSql, sqldta, "tbl_User_Tmp")
        Else
            lngErr = glngERR_MAKE_SQL
            GoTo ErrorExit
        End If

        ' Existing entries are cleared first because the new rows reuse the keys "1", "2" and so
        ' on. A failed clear returns -1101.
        lngRtn = fnRemoveMember(mCol)                               'collectionを削除する  (at ModDatabase.bas)
        If lngRtn <> 0 Then
            lngErr = glngERR_DELT_COL
        Else
            lngRtn = fnAddDBData(objRcdst, "tbl_User_Tmp", strFindKey)                                'DBデータをcollectionに格納する (in this class)
            If lngRtn < 0 Then
                lngErr = -lngRtn
                GoTo ErrorExit
            End If

            Return lngRtn
        End If

ErrorExit:
        ' Errors are returned negated so they never clash with a row count of zero or more.
        Find = -lngErr
        gobjLogging.ErrLog(-lngErr, "DB", "clsNodes:Find Method")
        Exit Function

ErrorHandler:
        gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:Find Method" & Err.Description)
        Return -Err.Number

    End Function

    '****   add data from DB   *************************************
    '*  Function name: fnAddDBData                                 *
    '*  Remarks      : DBデータをcollectionに格納する              *
    '**********************************************************************
    Private Function fnAddDBData(ByRef objDst As Object, ByVal strTbl As String, ByVal strFindKey As String) As Integer
        'objDst    -  外面DataSetオブジェクト
        'strTbl -  外面DataSetテーブル名

        On Error GoTo ErrorHandler
        Dim lngRowCnt As Integer            '件数
        Dim objRcd As DataRow

        Dim objUserDesc As clsUserDescription

        For Each objRcd In objDst.Tables(strTbl).Rows
            objUserDesc = New clsUserDescription

            ' Keys and DesIndex follow row order from 1, so the third sorted value gets key "3"
            ' and DesIndex 3, and Item("3") finds it.
            lngRowCnt = lngRowCnt + 1
            objUserDesc.Key = CStr(lngRowCnt)

            objUserDesc.DesIndex = lngRowCnt
            ' The query selects a single column, so only field 0 is read.
            objUserDesc.DistinctData = objRcd.Item(0).ToString

            mCol.Add(objUserDesc, VB6.Format(lngRowCnt))
            objUserDesc = Nothing

        Next

        ' Returns the number of entries added, 0 when no row matches.
        fnAddDBData = lngRowCnt
        Exit Function

ErrorHandler:
        gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnAddDBData Method" & Err.Description)
        Return -Err.Number

    End Function

    '*****   UsersTbl sql phrase make   *************************************
    '*  Function name: fnGetSelectSQL                                       *
    '*  Remarks      : UsersTblのselect文を取得する                   *
    '**************************************************************************
    Private Function fnGetSelectSQL(ByVal strFindKey As String) As String

        On Error GoTo ErrorHandler

        Dim strSQL As String
        Dim strColumn As String

        ' The column name is wrapped in square brackets, so a name containing "]" could end the
        ' bracket early. It is rejected, and the empty result makes Find return -1201.
        If InStr(strFindKey, "]") > 0 Then
            Return ""
        End If
        strColumn = "[" & strFindKey & "]"

        ' DISTINCT with ORDER BY on the same column yields each value once, in sorted order, which
        ' sets the numbering of the entries.
        strSQL = "SELECT DISTINCT " & strColumn & " FROM " & mstrTABLE_NAME & "  " & "ORDER BY " & strColumn
        fnGetSelectSQL = strSQL
        Exit Function


ErrorHandler:
        gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnGetSelectSQL Method" & Err.Description)
        Return ""

    End Function

    Public Sub DeleteAllCollection()
        Dim lngRtn As Integer

        lngRtn = fnRemoveMember(mCol)              'collectionを削除する  (at ModDataBase.bas)
    End Sub
End Class
