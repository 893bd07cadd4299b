' Holds CSV rows and several record types in keyed collections, and loads a comma-delimited
' Shift_JIS file into them. Each collection class wraps a Microsoft.VisualBasic.Collection created
' in its constructor. Its Add makes a new member, stores the key in that member and returns it for
' the caller to fill. GetCsvFileData reads the file row by row: the first row becomes a header
' entry, later rows become data entries, and every field of a row is added to that row's
' DataValues under its column number. Keys are row and column numbers as strings, so entries can
' be looked up by key or by 1-based position.
Option Strict Off
Option Explicit On

Imports System
Public Class clsAxis
    Public Key As String
    Public IndexNo As Long
    Public ItemName As String
    Public XAxis As Single
    Public YAxis As Single
    Public Checked As Long
End Class

Public Class clsAxises
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Created in New, so it is set for the whole life of the object; positions are 1-based and
    ''' string keys match without regard to case.
    ''' </summary>
    Private mCol As Collection

    ''' <summary>
    ''' An empty key adds the member unkeyed, so it can then be reached only by position or
    ''' enumeration. A key already in the collection makes Collection.Add throw, and nothing is
    ''' added. The member goes at the end, so its position equals the new Count.
    ''' </summary>
    Function Add(Optional ByRef sKey As String = "") As clsAxis
        'create a new object
        Dim objNewMember As New clsAxis

        'set the properties passed into the method
        objNewMember.Key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        ' Clearing the local does not change the result, because the function's return value
        ' already holds the reference.
        objNewMember = Nothing

    End Function


    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsAxis
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection
            ' An integer argument is a 1-based position and a string argument is a key, so
            ' Item(1) and Item("1") can return different members. A missing key or an
            ' out-of-range position throws.
            Return mCol.Item(vntIndexKey)

        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get
            ' used when retrieving the number of elements in the collection
            Return mCol.Count()
        End Get
    End Property


    ''' <summary>
    ''' Yields the members in position order, the same order Item uses for integer arguments.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        'this property allows you to enumerate
        'this collection with the For...Each syntax
        Return mCol.GetEnumerator()
    End Function


    ''' <summary>
    ''' Removing by position shifts every later member down one place, so Item(n) afterwards refers
    ''' to what was Item(n + 1); keys are unaffected.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub

    ''' <summary>
    ''' Class_Initialize_Renamed must run here, before any other member, because every member
    ''' dereferences mCol.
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
    ''' The finalizer only drops the reference to the collection and releases nothing else.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class

Public Class clsAxisData
    Public key As String
    Public IndexNo As Integer
    Public DataValue As Integer
    Public AxisType As String
End Class

Public Class clsAxisDatas
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    ''' <summary>
    ''' Same keyed Add as in clsAxises: an empty key adds an unkeyed member, and a duplicate key
    ''' throws.
    ''' </summary>
    Function Add(Optional ByRef sKey As String = "") As clsAxisData

        Dim objNewMember As New clsAxisData


        objNewMember.key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        Add = objNewMember
        objNewMember = Nothing

    End Function


    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsAxisData
        Get
            Return mCol.Item(vntIndexKey)

        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get

            Return mCol.Count()
        End Get
    End Property


    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator


        Return mCol.GetEnumerator()
    End Function


    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub


    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class

Public Class clsAxisDim
    Public key As String
    Public IndexNo As Integer
    Public IdxLabel As Integer
    Public Dx As Integer
    Public Dy As Integer
    Public DataValue As Integer
    Private mvarclsDataValues As clsAxisDatas
    Private mvarclsDataValueYs As clsAxisDatas

    ''' <summary>
    ''' Created on first read, so callers can Add to Datas without creating it first; assigning
    ''' Nothing makes the next read return a fresh empty collection.
    ''' </summary>
    Public Property Datas() As clsAxisDatas
        Get
            If mvarclsDataValues Is Nothing Then
                mvarclsDataValues = New clsAxisDatas
            End If
            Return mvarclsDataValues
        End Get
        Set(ByVal Value As clsAxisDatas)
            mvarclsDataValues = Value
        End Set
    End Property

    ''' <summary>
    ''' Lazily created like Datas but a separate collection, so values added here never appear in
    ''' Datas.
    ''' </summary>
    Public Property Ys() As clsAxisDatas
        Get
            If mvarclsDataValueYs Is Nothing Then
                mvarclsDataValueYs = New clsAxisDatas
            End If
            Return mvarclsDataValueYs
        End Get
        Set(ByVal Value As clsAxisDatas)
            mvarclsDataValueYs = Value
        End Set
    End Property
End Class

Public Class clsAxisDims
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    ''' <summary>
    ''' Same keyed Add as the other collections: an empty key adds an unkeyed member, and a
    ''' duplicate key throws.
    ''' </summary>
    Function Add(Optional ByRef sKey As String = "") As clsAxisDim

        Dim objNewMember As New clsAxisDim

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


    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsAxisDim
        Get

            Return mCol.Item(vntIndexKey)

        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get

            Return mCol.Count()
        End Get
    End Property


    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator


        Return mCol.GetEnumerator()
    End Function


    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub


    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class

''' <summary>
''' One parsed CSV row: RowIndex is its 1-based row number and DataValues holds its fields keyed by
''' column number.
''' </summary>
Public Class clsCsvData
    Public Key As String
    Public RowIndex As Long
    Public ItemName As String
    Public ItemData As String
    Private mvarclsDataValues As clsDataValues

    ''' <summary>
    ''' GetCsvFileData relies on this lazy creation when it adds the first field of each row.
    ''' </summary>
    Public Property DataValues() As clsDataValues
        Get
            If mvarclsDataValues Is Nothing Then
                mvarclsDataValues = New clsDataValues
            End If
            Return mvarclsDataValues
        End Get
        Set(ByVal Value As clsDataValues)
            mvarclsDataValues = Value
        End Set
    End Property
End Class

Public Class clsCsvDatas
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    Function Add(Optional ByRef sKey As String = "") As clsCsvData

        Dim objNewMember As New clsCsvData


        objNewMember.Key = sKey
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        Add = objNewMember
        objNewMember = Nothing

    End Function


    ''' <summary>
    ''' With Option Strict Off, the Object returned by the Collection is converted to clsCsvData
    ''' implicitly.
    ''' </summary>
    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsCsvData
        Get
            Return mCol.Item(vntIndexKey)

        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get

            Return mCol.Count()
        End Get
    End Property


    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator


        Return mCol.GetEnumerator()
    End Function


    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub


    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub


    ''' <summary>
    ''' Fills objCsvHeaders and objCsvDatas, not the instance it is called on, and returns the
    ''' number of rows read, header row included. Example: a header line and three data lines return
    ''' 4, with key "1" in objCsvHeaders and keys "2", "3" and "4" in objCsvDatas, each RowIndex
    ''' equal to its key.
    ''' </summary>
    Public Function GetCsvFileData(ByVal strFileName As String, ByRef objCsvHeaders As clsCsvDatas, ByRef objCsvDatas As clsCsvDatas) As Long
        Dim lngCsvDataCount As Integer
        Dim lngCsvDataItemIdx As Integer
        Dim objCsvData As clsCsvData
        Dim objDataValue As clsDataValue
        Dim strDataItems() As String
        Dim strDataValue As String

        Try
            If My.Computer.FileSystem.FileExists(strFileName) = False Then
                ' -1 is returned when the file does not exist or the read fails; otherwise
                ' the count of rows read, zero or more.
                GetCsvFileData = -1
                Exit Function
            End If


            ' Either collection may be passed as Nothing and comes back newly created. A passed-in
            ' one is appended to, so an existing key "1", "2" and so on makes Add throw, and the
            ' Catch then returns -1.
            If objCsvDatas Is Nothing Then
                objCsvDatas = New clsCsvDatas
            End If

            If objCsvHeaders Is Nothing Then
                objCsvHeaders = New clsCsvDatas
            End If

            ' The encoding is fixed to Shift_JIS, so text in another encoding is decoded with
            ' wrong characters rather than rejected.
            Using objParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(
                        strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
                'カンマ区切り
                objParser.TextFieldType = FileIO.FieldType.Delimited
                ' The parser splits on commas and, by default, treats double-quoted fields as one
                ' field, so a quoted comma stays inside its field.
                objParser.SetDelimiters(",")

                lngCsvDataCount = 0
                While Not objParser.EndOfData
                    ' ReadFields throws on a line it cannot parse, and the Catch then makes the
                    ' result -1.
                    strDataItems = objParser.ReadFields

                    lngCsvDataCount = lngCsvDataCount + 1
                    ' Only the first row goes to the headers, so each call adds exactly one header
                    ' entry when the file has any rows.
                    If lngCsvDataCount = 1 Then
                        '1行目
                        objCsvData = objCsvHeaders.Add(CStr(lngCsvDataCount))
                    Else
                        objCsvData = objCsvDatas.Add(CStr(lngCsvDataCount))
                    End If
                    objCsvData.RowIndex = lngCsvDataCount

                    ' Column numbering restarts for each row, and each row has its own DataValues,
                    ' so column keys never collide across rows. Rows of different lengths simply
                    ' get different numbers of values.
                    lngCsvDataItemIdx = 0
                    For Each strDataValue In strDataItems
                        '+++ VER_UP:Ver1.2:2010/04/28
                        lngCsvDataItemIdx = lngCsvDataItemIdx + 1
                        objDataValue = objCsvData.DataValues.Add(CStr(lngCsvDataItemIdx))
                        ' The Length check keeps Left off empty fields. Only one leading
                        ' apostrophe is cut: "'007" becomes "007", "''x" becomes "'x", and a lone
                        ' "'" becomes an empty string.
                        If strDataValue.Length > 0 Then
                            If Left(strDataValue, 1) = "'" Then
                                '2.ファイル名の先頭に「'」が付与されている場合、「'」をカットする。
                                strDataValue = Mid(strDataValue, 2)
                            End If
                        End If
                        objDataValue.DataValue = strDataValue
                        objDataValue.IndexNo = lngCsvDataItemIdx
                        '--- VER_UP:Ver1.2:2010/04/28
                    Next strDataValue
                End While
            End Using

        Catch ex As Exception
            ' A failed read is not passed off as a complete one; the rows read so far stay.
            lngCsvDataCount = -1
        End Try

        ' An empty file leaves both collections untouched and returns 0.
        Return lngCsvDataCount
    End Function
End Class

''' <summary>
''' GetCsvFileData sets only key, IndexNo and DataValue; the other fields keep their defaults, and
''' DataHeader starts as an empty string rather than Nothing.
''' </summary>
Public Class clsDataValue
    Public key As String
    Public IndexNo As Integer
    Public BeforeFilePathName As String
    Public FileSize As Long
    Public AfterFileName As String
    Public AfterFilePathName As String
    Public DataValue As String
    Public DataHeader As String = ""
End Class

Public Class clsDataValues
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    ''' <summary>
    ''' GetCsvFileData calls this once per field, with the column number as key.
    ''' </summary>
    Function Add(Optional ByRef sKey As String = "") As clsDataValue

        Dim objNewMember As New clsDataValue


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


    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As clsDataValue
        Get

            Return mCol.Item(vntIndexKey)

        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get

            Return mCol.Count()
        End Get
    End Property


    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator


        Return mCol.GetEnumerator()
    End Function


    Public Sub Remove(ByRef vntIndexKey As Object)
        ' Removing a field by position renumbers the positions of later fields, but their IndexNo
        ' values and keys keep the original column numbers.
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
