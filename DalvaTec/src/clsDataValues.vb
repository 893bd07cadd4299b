Option Explicit On

''' <summary>
''' One CSV field or data column. GetCsvFileData sets only Key, IndexNo and DataValue, and the other
''' fields keep their defaults.
''' </summary>
Public Class clsDataValue
    Public Key As String                        'キー
    Public IndexNo As Long                      'インデックス番号
    Public DataType As modVeldeBexEnum.enmDBDataType  'データタイプ(adBigInt, etc..)
    Public DataValue As String                  'データ値
    Public FindKey As Long                      '検索キーフィールドフラグ (0:未検索, 1:検索キー)
    Public ViewField As Long                    'データ表示フィールドフラグ
    Public FieldName As String                  'データフィールド名
End Class

''' <summary>
''' Same keyed wrapper as clsCsvDatas, holding clsDataValue items.
''' </summary>
Public Class clsDataValues
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    '--------------------------------------------------------------------------------
    'Add Function to collection
    '--------------------------------------------------------------------------------
    Public Function Add(Optional ByRef sKey As String = "") As clsDataValue
        Dim objNewMember As clsDataValue

        objNewMember = New clsDataValue
        ' Key is set even when empty. In that case the item is stored without a key and can be
        ' reached only by position or enumeration.
        objNewMember.Key = sKey

        'Add object to collection
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            ' Keys compare without regard to case. A duplicate raises an error and the member is
            ' not added.
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing
    End Function

    '--------------------------------------------------------------------------------
    'Accessor for Default collection Item
    '--------------------------------------------------------------------------------
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsDataValue
        Get
            ' An integer is a 1-based position and a string is a key. When keys were added in
            ' column order from "1", Item("3") and Item(3) both give the third column.
            Item = CType(mCol.Item(vntIndexKey), clsDataValue)
        End Get
    End Property


    '--------------------------------------------------------------------------------
    'Accessor for Collection Count Property
    '--------------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    '----------------------------------------------------------------------------------
    'Accessor for Collection standard NewEnum
    '----------------------------------------------------------------------------------
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator()
    End Function

    '--------------------------------------------------------------------------------
    'Remove Item from Collection
    '--------------------------------------------------------------------------------
    Public Sub Remove(ByRef vntIndexKey As Object)
        ' An absent key or an out-of-range position raises an error.
        mCol.Remove(vntIndexKey)
    End Sub

    '--------------------------------------------------------------------------------
    'Create, Destroy procedures for Collection
    '--------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        'Creates the collection when this class is created
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'Destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    '--------------------------------------------------------------------------------
    'End Create, Destroy procedures for Collection
    '--------------------------------------------------------------------------------

End Class
