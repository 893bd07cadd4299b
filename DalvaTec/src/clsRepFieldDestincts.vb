Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Public Class clsRepFieldDestinct
    
    Public Key As String
    Public DesIndex As Integer
    Public DistinctData As String
End Class

Public Class clsRepFieldDestincts
    Implements System.Collections.IEnumerable
    
    Const mstrTABLE_NAME As String = "tbl_RepField"
    '日々
    Private mCol As Collection

    Public Function Add(Optional ByRef sKey As String = "") As clsRepFieldDestinct

        Dim objNewMember As clsRepFieldDestinct
        objNewMember = New clsRepFieldDestinct


        'set the properties passed into the method
        objNewMember.Key = sKey
        mCol.Add(objNewMember, sKey)

        'return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepFieldDestinct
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

    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
    End Sub

    Public Function Find(ByVal strFindKey As String, ByVal strWhereSql As String) As Integer
        Dim rsFind As New DataSet
        Dim adpFind As New OleDb.OleDbDataAdapter
        Dim strSql As String
        Dim iCnt As Integer
        Dim ilngErrCode As Integer
        On Error GoTo ErrorHandler
        strSql = fnGetSelectSQL(strFindKey)
        If strSql <> "" Then
            strSql = strSql & IIf(strWhereSql.Length > 0, " WHERE " & Trim(strWhereSql), "") & " ORDER BY " & strFindKey
            rsFind = fnCreateDynaset(strSql, adpFind, "tbl_RepField_Tmp")
        Else
            ilngErrCode = glngERR_MAKE_SQL
            GoTo ErrorExit
        End If
        iCnt = fnRemoveMember(mCol)
        If iCnt <> 0 Then
            ilngErrCode = glngERR_DELT_COL
        Else
            iCnt = fnAddDBData(rsFind, "tbl_RepField_Tmp", strFindKey)
            If iCnt < 0 Then ilngErrCode = -iCnt : GoTo ErrorExit
            Return iCnt
        End If

ErrorExit:
        Find = -ilngErrCode
        Call gobjLogging.ErrLog(-ilngErrCode, "DB", "clsNodes:Find Method", Nothing)
        Exit Function

ErrorHandler:
        Call gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:Find Method" & Err.Description, Nothing)
        Return -Err.Number
    End Function

    'Try to add collection data from the database and set collection date to class database collection
    'If delete select of notes, collection related recordset don't delete;
    'Because have a relation table
    Private Function fnAddDBData(ByRef objDst As Object, ByVal strTbl As String, ByVal strFindKey As String) As Integer
        Dim objRow As DataRow
        Dim objMember As clsRepFieldDestinct
        Dim ilngCnt As Integer
        'Try to add point member data from database
        On Error GoTo ErrorHandler

        For Each objRow In objDst.Tables(strTbl).Rows

            objMember = New clsRepFieldDestinct

            ilngCnt = ilngCnt + 1

            objMember.Key = ilngCnt
            objMember.DesIndex = ilngCnt

            objMember.DistinctData = objRow.Item(0).ToString

            mCol.Add(objMember, VB6.Format(ilngCnt))

            objMember = Nothing
        Next
        Return ilngCnt

ErrorHandler:
        Call gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnAddDBData Method" & Err.Description, Nothing)
        Return -Err.Number
    End Function

    Private Function fnGetSelectSQL(ByVal strFindKey As String) As String
        'Return only user's select sql
        'Other select sql depund upon user's
        On Error GoTo ErrorHandler
        fnGetSelectSQL = "SELECT DISTINCT " & strFindKey & " FROM tbl_RepField "
        Exit Function
ErrorHandler:
        Call gobjLogging.ErrLog(Err.Number, "DB", "clsNodes:fnGetSelectSQL Method" & Err.Description, Nothing)
        Return ""
    End Function

    Public Sub DeleteAllCollection()
        Call fnRemoveMember(mCol)
    End Sub
End Class
