''' <summary>
''' 強調表示する項目枠1つ（LorralorDataSelectsの要素）
''' </summary>
''' <remarks>位置と大きさはmm。DataFlag 1 の枠だけが描かれる。</remarks>
Public Class clsDataValue
    Public key As String
    Public DLeft As Integer
    Public DTop As Integer
    Public DWidth As Integer
    Public DHight As Integer
    Public DataFlag As Integer
End Class

''' <summary>
''' 強調表示する項目枠のコレクション
''' </summary>
Public Class clsDataValues
    Implements IEnumerable

    ''' <summary>
    ''' A Visual Basic Collection, so keys are compared without regard to case and positions start
    ''' at 1.
    ''' </summary>
    Private mCol As New Collection

    ''' <summary>
    ''' 要素の追加。空のキーはキーなしで追加し、既にあるキーは Collection.Add が例外を出す。
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsDataValue
        Dim objNewMember As New clsDataValue
        objNewMember.key = sKey
        ' Len gives 0 for Nothing as well as for "", so both add the member without a key.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If
        ' The member is already stored when it is returned, so the caller fills its position, size
        ' and flag afterwards.
        Return objNewMember
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' コレクションからすべての要素を削除する。
    ''' </summary>
    Public Sub DeleteAllCollection()
        mCol.Clear()
    End Sub

End Class
