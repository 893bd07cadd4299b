' Keeps an in-memory, keyed collection of upload-user records and keeps it in step with the
' tbl_RepUpLoadUsers table over the shared OleDb connection. Find rebuilds the collection from a
' filtered SELECT and keys each record by its AtNo text. Update walks the collection and, for each
' record, either updates the matching row or inserts a new one. Delete and DeleteLogID remove
' rows. Find, Delete and Update all build their WHERE clauses with fnGetSelectSQL. The database
' methods return a row count on success, or zero or a negative number on failure, and log failures
' through LogErrA.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Imports DalvaTec.modDataBase
Imports DalvaTec.modVeldeBexEnum

''' <summary>
''' One row of the table; fnAddDBData fills every field here except GroupName.
''' </summary>
Public Class clsRepUploadUser
    ''' <summary>
    ''' Holds the trimmed AtNo text when the record is loaded by Find; Add stores whatever key it
    ''' was given.
    ''' </summary>
    Public key As String

    Public AtNo As Long
    Public userid As String
    Public username As String

    Public UploadLogID As Long
    Public RepID As Long

    ''' <summary>
    ''' Loaded from the row, but writes ignore it, because fnSetDBPara always stores the current
    ''' time in the Renewal column.
    ''' </summary>
    Public Renewal As Date

    Public GroupName As String
End Class

Public Class clsRepUploadUsers
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' VB Collection of clsRepUploadUser. Records loaded by Find are keyed by the formatted AtNo,
    ''' so Item and Remove accept either a 1-based index or that string.
    ''' </summary>
    Private mCol As Collection
    Private mstrTABLE_NAME As String = "tbl_RepUpLoadUsers"

    ''' <summary>
    ''' Appends an empty record. A non-empty key must be unique in the collection, or Collection.Add
    ''' raises an error. Nothing is written to the table until Update runs.
    ''' </summary>
    Function Add(Optional ByRef sKey As String = "") As clsRepUploadUser

        'create a new object

        Dim objNewMember As New clsRepUploadUser

        'set the properties passed into the method

        objNewMember.key = sKey


        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If


        'return the object created

        Add = objNewMember

        objNewMember = Nothing

    End Function

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsRepUploadUser
        Get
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

    ''' <summary>
    ''' Removes the record from memory only; Delete also removes the table rows.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)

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

        'destroys the collection when this class is terminated
        mCol = Nothing

    End Sub

    ''' <summary>
    ''' Deletes the table rows whose AtNo equals that of the given collection item, then drops the
    ''' item from the collection. Returns the number of deleted rows. If the delete fails, it
    ''' returns -1 and leaves the item in place. An unknown index or key raises an error that ends
    ''' in ErrOnLine.
    ''' </summary>
    Public Function Delete(ByRef vntIndexKey As Object) As Integer
        Dim lngErrNo As Integer
        Dim strErr As String
        Dim strDeleteSQL As String
        Dim strSql As String
        Dim objTmp As clsRepUploadUser
        Dim lngAtNo As Long
        Dim strWhereSQL As String
        Dim lngRecount As Integer
        strWhereSQL = ""

        On Error GoTo ErrOnLine


        ' Only strWhereSQL is wanted here; the SELECT text just signals success. AtNo is converted
        ' to the string parameter by late binding, so AtNo 12 yields " WHERE  AtNo = 12".
        strSql = fnGetSelectSQL(mCol.Item(vntIndexKey).atNo, , , , strWhereSQL)
        If strSql <> "" Then
            objTmp = mCol.Item(vntIndexKey)

            Delete = fnDeleteDB(mstrTABLE_NAME, strWhereSQL)
            If Delete < 0 Then
                Exit Function
            End If

        Else
            lngErrNo = 1
            LogErrA(-lngErrNo, "DB", "clsRepUploadUsers:Delete Method DeleteNG:" & vntIndexKey, False)
            GoTo ErrNoDatd
        End If

        ' Removed only after the database delete succeeded, so the collection and the table stay
        ' in step.
        mCol.Remove(vntIndexKey)

        Exit Function

        'ErrNoData
ErrNoDatd:
        Delete = -lngErrNo
        LogErrA(-lngErrNo, "DB", "clsRepUploadUsers:Delete Method", False)
        Exit Function

        'ErrOnLine
ErrOnLine:
        lngErrNo = Err.Number
        LogErrA(-lngErrNo, "DB", "clsRepUploadUsers:Delete Method" & Err.Description, False)
        strErr = Err.Description

        Delete = -lngErrNo
        ResetTrans()

    End Function


    ''' <summary>
    ''' Deletes every row carrying the given UploadLogID and leaves the collection untouched.
    ''' Returns the deleted-row count. A log ID of zero or less skips the delete and returns 0, and
    ''' a failed delete returns -1.
    ''' </summary>
    Public Function DeleteLogID(ByRef lngLogID As Long) As Integer

        Dim lngErrNo As Integer
        Dim lngRet As Integer
        Dim strWhereSQL As String
        Dim strErr As String

        strWhereSQL = ""

        On Error GoTo ErrOnLine

        If lngLogID > 0 Then
            strWhereSQL = " WHERE UploadLogID = " & lngLogID
            lngRet = fnDeleteDB(mstrTABLE_NAME, strWhereSQL)

            If lngRet < 0 Then
                lngErrNo = -lngRet
                LogErrA(-lngRet, "DB", "clsRepUploadUsers:DeleteLogID Method DeleteRepID NG:LogID=" & lngLogID, False)
            Else
                LogErrA(0, "DB", "clsRepUploadUsers:DeleteLogID Method DeleteRepID :LogID=" & lngLogID, False)
                DeleteLogID = lngRet
                Exit Function
            End If
        End If

        ' Reached when lngLogID <= 0, where lngErrNo is still 0 and the result is 0, or after a
        ' failed delete, where the result is -1.
        DeleteLogID = -lngErrNo
        LogErrA(-lngErrNo, "DB", "clsRepUploadUsers:DeleteLogID  Method", False)
        Exit Function

ErrOnLine:
        lngErrNo = Err.Number
        LogErrA(-lngErrNo, "DB", "clsRepUploadUsers:DeleteLogID  Method" & Err.Description, False)
        strErr = Err.Description

        DeleteLogID = -lngErrNo
        ResetTrans()

    End Function

    ''' <summary>
    ''' Replaces the whole collection with the rows that match every non-empty filter, combined with
    ''' AND. Returns the number of records loaded, or a negative error code. An empty result leaves
    ''' the collection empty and returns 0.
    ''' </summary>
    Public Function Find(Optional ByVal strAtNo As String = "", Optional ByVal strUploadLogID As String = "", Optional ByVal strUserID As String = "", Optional ByVal strRepID As String = "") As Integer
        Dim lngErrNo As Integer
        Dim strSql As String
        Dim strErrMsg As String
        Dim objDst As New DataSet
        Dim objAdp As New OleDbDataAdapter
        Dim lngRet As Integer

        On Error GoTo ErrOnLine

        strSql = fnGetSelectSQL(strAtNo, strUploadLogID, strUserID, strRepID)
        If strSql <> "" Then
            objDst = fnCreateDynaset(strSql, objAdp, mstrTABLE_NAME)
        Else
            lngErrNo = glngERR_MAKE_SQL
            GoTo ErrNoData
        End If

        ' The old members are cleared before loading, so AtNo keys from an earlier search cannot
        ' collide with the new rows.
        lngRet = fnRemoveMember(mCol)
        If lngRet <> 0 Then
            lngErrNo = glngERR_DELT_COL
            GoTo ErrNoData

        End If

        lngRet = fnAddDBData(objDst)
        If lngRet < 0 Then
            lngErrNo = -lngRet
            GoTo ErrNoData
        End If

        Return lngRet

        'ErrNoData
ErrNoData:
        Find = -lngErrNo
        LogErrA(-lngErrNo, "DB", "clsRepUploadUser:Find Method", False)
        Exit Function

        'ErrOnLine
ErrOnLine:
        LogErrA(Err.Number, "DB", "clsRepUploadUser:Find Method" & Err.Description, False)
        Return -Err.Number
    End Function

    ''' <summary>
    ''' Turns each row into a clsRepUploadUser and adds it keyed by its AtNo text. If two rows share
    ''' an AtNo, Collection.Add fails on the second. The error path then returns -Err.Number, and
    ''' the rows added before it stay in the collection.
    ''' </summary>
    Private Function fnAddDBData(ByRef objDst As DataSet) As Integer

        Dim objRow As DataRow
        Dim i As Integer
        Dim objTmp As clsRepUploadUser
        Dim strTABLE_NAME As String


        strTABLE_NAME = Trim(mstrTABLE_NAME)
        On Error GoTo ErrOnLine

        For Each objRow In objDst.Tables(strTABLE_NAME).Rows()
            objTmp = New clsRepUploadUser
            i = i + 1

            ' Concatenating with vbNullString turns the field into text before Trim and Val, so a
            ' value of 42 becomes key "42" and AtNo 42.
            objTmp.key = Trim(vbNullString & objRow.Item("AtNo"))

            objTmp.AtNo = Val(vbNullString & objRow.Item("AtNo"))
            objTmp.userid = Trim(vbNullString & objRow.Item("userid"))
            objTmp.username = Trim(vbNullString & objRow.Item("username"))
            objTmp.RepID = Val(vbNullString & objRow.Item("RepID"))

            objTmp.UploadLogID = Val(vbNullString & objRow.Item("UploadLogID"))
            ' The date is formatted as text and then converted back into a Date implicitly, which
            ' Option Strict Off allows.
            objTmp.Renewal = VB6.Format(objRow.Item("Renewal"), "yyyy/MM/dd HH:mm:ss")

            mCol.Add(objTmp, VB6.Format(objTmp.AtNo), Nothing, Nothing)
            objTmp = Nothing

        Next
        Return i

ErrOnLine:
        LogErrA(Err.Number, "DB", "clsRepUploadUser:fnAddDBData Method" & Err.Description, False)
        Return -Err.Number

    End Function

    ''' <summary>
    ''' Builds a delete by AtID; for 7 it returns "DELETE FROM tbl_RepUpLoadUsers WHERE AtID = 7".
    ''' </summary>
    Private Function fnGetDeleteSQL(ByVal lngAtID As Integer) As String

        Dim strSql As String

        On Error GoTo ErrOnLine

        strSql = "DELETE FROM " & mstrTABLE_NAME & " WHERE"

        strSql = strSql & " AtID = " & lngAtID

        Return strSql

ErrOnLine:
        LogErrA(Err.Number, "DB", "clsRepUploadUser:fnGetDeleteSQL Method" & Err.Description, False)
        Return ""

    End Function

    ''' <summary>
    ''' Builds the SELECT and passes back its WHERE part through strWhereSql, for callers that
    ''' delete or update with the same condition. Numeric filters go through Val, so "12" gives 12
    ''' and non-numeric text gives 0. UserID is quoted, with embedded quotes doubled. For strAtNo
    ''' "5" and strUserID "o'k", the clause is " WHERE  AtNo = 5 AND  UserID = 'o''k'". With all
    ''' filters blank, strWhereSql is empty and every row is selected.
    ''' </summary>
    Private Function fnGetSelectSQL(Optional ByVal strAtNo As String = "", Optional ByVal strUploadLogID As String = "", Optional ByVal strUserID As String = "", Optional ByVal strRepID As String = "", Optional ByRef strWhereSql As String = "") As String

        Dim strSql As String
        Dim strAddSql As String
        Dim lngIfSW As Integer

        strAddSql = ""
        On Error GoTo ErrOnLine

        strSql = "SELECT * FROM " & mstrTABLE_NAME

        If Trim(strAtNo) <> "" Then
            ' IIf adds " AND " only when an earlier filter has already written a condition.
            strAddSql = CStr(IIf(Trim(strAddSql) <> "", strAddSql & " AND ", strAddSql))
            strAddSql = strAddSql & " AtNo = " & Val(strAtNo)
        End If


        If Trim(strUploadLogID) <> "" Then
            strAddSql = CStr(IIf(Trim(strAddSql) <> "", strAddSql & " AND ", strAddSql))
            strAddSql = strAddSql & " UploadLogID = " & Val(strUploadLogID)
        End If

        If Trim(strUserID) <> "" Then
            strAddSql = CStr(IIf(Trim(strAddSql) <> "", strAddSql & " AND ", strAddSql))
            strAddSql = strAddSql & " UserID = '" & Replace(strUserID, "'", "''") & "'"
        End If

        If Trim(strRepID) <> "" Then
            strAddSql = CStr(IIf(Trim(strAddSql) <> "", strAddSql & " AND ", strAddSql))
            strAddSql = strAddSql & " RepID = " & Val(strRepID)
        End If

        strWhereSql = CStr(IIf(Len(strAddSql) > 0, " WHERE " & strAddSql, ""))
        ' The ORDER BY is kept out of strWhereSql, so callers that reuse the clause get only the
        ' condition.
        strSql = strSql & strWhereSql & " ORDER BY UploadLogID, UserID "

        Return strSql

ErrOnLine:
        LogErrA(Err.Number, "DB", "clsRepUploadUser:fnGetSelectSQL Method" & Err.Description, False)
        Return ""

    End Function

    ''' <summary>
    ''' Runs DELETE FROM the table plus the supplied WHERE text and returns the affected row count.
    ''' Any exception is logged and returns -1. An empty strWhereSql deletes every row.
    ''' </summary>
    Private Function fnDeleteDB(ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim strDelSql As String
        Dim strErrMsg As String
        Dim lngRet As Long

        strDelSql = ""
        strErrMsg = ""

        ' OpenDB is called only when no global connection object exists yet. The connection is
        ' then opened and closed within this call.
        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            gobjDBConnetction.Open()

            strDelSql = " DELETE FROM " & strTableName & " "
            strDelSql = strDelSql & strWhereSql

            Dim objICmd As New OleDb.OleDbCommand(strDelSql, gobjDBConnetction)
            Dim intRet As Integer = objICmd.ExecuteNonQuery()
            fnDeleteDB = intRet
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUploadUsers:fnDelete Method" & CStr(ex.GetHashCode) & "//" & ex.Message, False)
            fnDeleteDB = -1
            gobjDBConnetction.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds an UPDATE whose SET list names the parameters that fnSetDBPara adds. strWhereSql
    ''' comes from fnGetSelectSQL and carries no parameters, so every matched row gets the same
    ''' values.
    ''' </summary>
    Private Function fnUpdateDB(ByRef objTmp As clsRepUploadUser, ByVal strTableName As String, ByVal strWhereSql As String) As Integer
        Dim strUpDBSql As String
        Dim strSetSql As String
        Dim strValueSql As String
        Dim strErrMsg As String
        Dim lngRet As Long

        strErrMsg = ""
        strUpDBSql = ""

        Try
            strUpDBSql = " UPDATE " & strTableName & " "
            ' OleDb binds parameters by position, not by name, so this SET order must match the
            ' order in which fnSetDBPara adds them.
            strSetSql = "SET " & " userid = @userid" & ", username = @username" & ", UploadLogID = @UploadLogID" & ", RepID = @RepID" & ", Renewal = @Renewal"
            strUpDBSql = strUpDBSql & strSetSql & strWhereSql

            lngRet = fnSetDBPara(objTmp, strUpDBSql)
            Return lngRet
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUploadUsers:fnUpdateDB Method" & CStr(ex.GetHashCode) & "//" & ex.Message, False)
            fnUpdateDB = -1
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row built from the record; AtNo is not among the columns, so the record's AtNo is
    ''' not written.
    ''' </summary>
    Private Function fnInsertDB(ByRef objTmp As clsRepUploadUser, ByVal strTableName As String) As Long
        Dim strInDBSql As String
        Dim strColumnSql As String
        Dim strValueSql As String
        Dim strErrMsg As String
        Dim lngRet As Long

        strErrMsg = ""
        strInDBSql = ""

        Try
            strInDBSql = " INSERT INTO " & strTableName & " "
            ' The column order mirrors the parameter order in fnSetDBPara, for the same positional
            ' binding.
            strColumnSql = " (userid ,username ,UploadLogID ,RepID ,Renewal) "

            strValueSql = " VALUES(" & " @userid" & " ,@username" & " ,@UploadLogID" & " ,@RepID" & " ,@Renewal" & ")"
            strInDBSql = strInDBSql & strColumnSql & strValueSql

            lngRet = fnSetDBPara(objTmp, strInDBSql)
            Return lngRet

        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUploadUsers:fnInsertDB Method" & CStr(ex.GetHashCode) & "//" & ex.Message, False)
            fnInsertDB = -1
        End Try

    End Function

    ''' <summary>
    ''' Runs an UPDATE or INSERT with five parameters taken from the record and returns the affected
    ''' row count, or -1. Renewal always receives the current time, not objTmp.Renewal. A failed
    ''' Open is only logged, after which the command fails and returns -1. A failed Close also
    ''' returns -1, even when the command succeeded.
    ''' </summary>
    Private Function fnSetDBPara(ByVal objTmp As clsRepUploadUser, ByRef strSql As String) As Long
        Dim intRow As Integer
        Dim lngRet As Long

        If gobjDBConnetction Is Nothing Then
            lngRet = OpenDB(gstrDbPath, gstrDbFile, False)
        End If

        Try
            gobjDBConnetction.Open()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUploadUser:fnSetDBPara Method OpenDB" & CStr(ex.GetHashCode) & "//" & ex.Message, True)
        End Try

        Try
            Dim objICmd As New OleDb.OleDbCommand(strSql, gobjDBConnetction)
            Dim intRet As Integer
            objICmd.Parameters.AddWithValue("@userid", objTmp.userid)
            objICmd.Parameters.AddWithValue("@username", objTmp.username)
            objICmd.Parameters.AddWithValue("@UploadLogID", objTmp.UploadLogID)
            objICmd.Parameters.AddWithValue("@RepID", objTmp.RepID)

            Dim objDbPara As OleDbParameter = New OleDbParameter("@Renewal", OleDbType.Date)
            objDbPara.Value = Now
            objICmd.Parameters.Add(objDbPara)

            intRet = objICmd.ExecuteNonQuery()
            fnSetDBPara = intRet
        Catch ex As Exception
            LogErrA(-1, "DB", "fnSetDBPara Method" & CStr(ex.GetHashCode) & "//" & ex.Message, True)
            fnSetDBPara = -1
        End Try

        Try
            gobjDBConnetction.Close()
        Catch ex As Exception
            LogErrA(-1, "DB", "clsRepUploadUser:fnSetDBPara Method Close()" & CStr(ex.GetHashCode) & "//" & ex.Message, True)
            fnSetDBPara = -1
        End Try

    End Function


    ''' <summary>
    ''' Writes collection records back to the table. Each record is looked up by AtNo plus any
    ''' UploadLogID and UserID filter, then updated if found and inserted if not. With strAtNo
    ''' given, only the first record whose AtNo text equals it is written; with it blank, every
    ''' record is written. Returns the number of records written, 0 when no record matches, or a
    ''' negative code.
    ''' </summary>
    Public Function Update(Optional ByVal strAtNo As String = "", Optional ByVal strUpLoadLogID As String = "", Optional ByVal strUserID As String = "") As Integer
        Dim objDst As New DataSet
        Dim objTbl As DataTable
        Dim objTmp As clsRepUploadUser
        Dim strSql As String
        Dim strWhereSql As String
        Dim lngRetCount As Integer
        Dim objAdp As New OleDbDataAdapter
        Dim lngRet As Integer
        Dim lngCnt As Integer
        Dim blnFindUser As Boolean
        Dim strKeystr As String
        Dim lngErrNo As Integer


        On Error GoTo ErrOnLine

        strWhereSql = ""

        For Each objTmp In mCol

            If Trim(strAtNo) <> "" Then

                ' VB6.Format(AtNo) gives the plain number text, so strAtNo " 7 " matches AtNo 7
                ' once trimmed.
                If VB6.Format(objTmp.AtNo) <> Trim(strAtNo) Then
                    GoTo CONTINUENEXT
                End If

                ' Set only after a match, so the loop ends once that one record is written.
                blnFindUser = True
            End If

            If Trim(strAtNo) = "" Then
                strKeystr = objTmp.AtNo
            Else
                strKeystr = strAtNo
            End If

            ' strWhereSql is rebuilt for each record and reused by fnUpdateDB, so the UPDATE hits
            ' exactly the rows the SELECT found.
            strSql = fnGetSelectSQL(strKeystr, strUpLoadLogID, strUserID, "", strWhereSql)
            If strSql <> "" Then
                objDst = fnCreateDynaset(strSql, objAdp, mstrTABLE_NAME)
            Else
                GoTo ErrOnLine

            End If

            objTbl = objDst.Tables(mstrTABLE_NAME)
            ' For example, a record with AtNo 5 whose row already exists gives UPDATE ... WHERE
            ' AtNo = 5; with no such row, a new row is inserted instead.
            If objTbl.Rows.Count > 0 Then
                lngRet = fnUpdateDB(objTmp, mstrTABLE_NAME, strWhereSql)
                If lngRet < 0 Then
                    lngErrNo = -lngRet
                    GoTo ErrNoData
                End If


            Else
                lngRet = fnInsertDB(objTmp, mstrTABLE_NAME)
                If lngRet < 0 Then
                    lngErrNo = -lngRet
                    GoTo ErrNoData
                End If
            End If

            lngCnt = lngCnt + 1
' Skipped records jump here, so they are not counted in lngCnt.
CONTINUENEXT:

            If blnFindUser = True Then
                Exit For
            End If
        Next
        Return lngCnt

ErrNoData:
        Update = -lngErrNo
        LogErrA(lngErrNo, "DB", "clsRepUploadUser:Update Method", False)
        Exit Function
ErrOnLine:
        Update = -Err.Number
        LogErrA(Err.Number, "DB", "clsRepUploadUser:Update Method " & Err.Description, False)
        Exit Function
    End Function

    ''' <summary>
    ''' Empties only the in-memory collection; table rows are untouched.
    ''' </summary>
    Public Sub DeleteAllCollection()
        Dim lngRet As Integer
        lngRet = fnRemoveMember(mCol)
    End Sub

End Class
