Option Strict Off
Option Explicit On
''' <summary>
''' One CSV row. DataValues is created on first read, so its getter never returns Nothing, even
''' after being set to Nothing.
''' </summary>
Public Class clsCsvData
	
	Public Key As String 'データフィールド
    Public RowIndex As Long         'マッピングデータのインデックス

    Public ItemName As String       'ITEMキー
    Public ItemData As String       'データ

	Private mvarclsDataValues As clsDataValues 'ローカルコピー
	Public Property DataValues() As clsDataValues
		Get
			If mvarclsDataValues Is Nothing Then
				mvarclsDataValues = New clsDataValues
			End If
			DataValues = mvarclsDataValues
		End Get
		Set(ByVal value As clsDataValues)
			mvarclsDataValues = value
		End Set
    End Property

End Class

Public Class clsCsvDatas
	Implements System.Collections.IEnumerable
	Private mCol As Collection
	
	Public Function Add(Optional ByRef sKey As String = "") As clsCsvData
		
		'create a new object
		Dim objNewMember As clsCsvData
		objNewMember = New clsCsvData
		
		'set the properties passed into the method
		objNewMember.Key = sKey
		' An empty key adds the item without a key. A non-empty key must be unique in the
		' Collection, or Add raises an error.
		If Len(sKey) = 0 Then
			mCol.Add(objNewMember)
		Else
			mCol.Add(objNewMember, sKey)
		End If
		
		'return the object created
		Add = objNewMember
		objNewMember = Nothing
		
	End Function
	
	
	''' <summary>
	''' Positions are 1-based. A String such as "2" is looked up as a key, not as a position, so
	''' rows keyed by row number need the String form.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsCsvData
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
			'grouping, so it is a Property
			Count = mCol.Count()
		End Get
	End Property
	
	
	
	
	
	
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		'this property allows you to enumerate
		'this collection with the For...Each syntax
		GetEnumerator = mCol.GetEnumerator()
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
    ''' The only cleanup is dropping the Collection reference.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
