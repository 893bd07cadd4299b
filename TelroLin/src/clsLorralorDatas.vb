Imports System.Collections
Imports System.Xml
Imports TelroLin.clsLorralorData

''' <summary>
''' [LORRALOR]の項目変換用のデータクラスのコレクションのクラス
''' </summary>
''' <remarks></remarks>
Public Class clsLorralorDatas
    Implements IEnumerable

    Private mCol As Collection

    ''' <summary>
    ''' 要素の追加
    ''' </summary>
    ''' <param name="sKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(Optional ByRef sKey As String = "") As clsLorralorData

        ' create a new object
        Dim objNewMember As clsLorralorData
        objNewMember = New clsLorralorData


        ' set the properties passed into the method
        objNewMember.Key = sKey

        ' An empty key adds the item without a key. A key already in the collection makes
        ' Collection.Add throw.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        ' return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' インデックス番号で指定された要素を返す。インデックス番号は 1 から始まる。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsLorralorData
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = CType(mCol.Item(vntIndexKey), clsLorralorData)
        End Get
    End Property

    ''' <summary>
    ''' コレクションの要素の数を返す。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer
        Get
            ' used when retrieving the number of elements in the
            ' collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return (mCol.GetEnumerator())
    End Function

    ''' <summary>
    ''' コレクションからキーで指定された要素を削除する。
    ''' </summary>
    ''' <param name="vntIndexKey"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByRef vntIndexKey As Object)
        ' used when removing an element from the collection
        ' vntIndexKey contains either the Index or Key, which is why 
        ' it is declared as a Variant
        ' Syntax: x.Remove(xyz)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' creates the collection when this class is created
        mCol = New Collection

    End Sub

    ''' <summary>
    ''' 新しいインスタンスを生成する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' destroys collection when this class is terminated
        mCol = Nothing

    End Sub

    ''' <summary>
    ''' インスタンスを解放する。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' 項目変換データファイルのXMLファイルからデータを取り込む関数
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <param name="objHccs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function fnGetXmlLorralorFile(ByVal strFileName As String, _
                               ByRef objHccs As clsLorralorDatas) As Long

        '---- XmlDocumentのインスタンスを作成 ----
        Dim xDoc As New XmlDocument()

        '---- 外部エンティティは解決しない ----
        xDoc.XmlResolver = Nothing

        '---- XMLファイルをロード ----
        xDoc.Load(strFileName)


        '---- ルート要素取得 ----
        Dim rt As XmlNode = xDoc.DocumentElement

        ' Items are appended to objHccs, not to this instance, and their numbering continues from
        ' its current Count. Load throws on a missing file or malformed XML, and nothing here
        ' catches it.
        ReadTree(rt, objHccs)

    End Function

    ''' <summary>
    ''' XMLファイルのノードを再帰的に処理する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <param name="objHccs"></param>
    ''' <remarks></remarks>
    Public Sub ReadTree(ByVal node As XmlNode, _
                                ByRef objHccs As clsLorralorDatas)
        If Not IsNothing(node) Then
            ' ノードの内容を取り込む
            FormatDt(node, objHccs)

        End If

        ' 子ノードがあれば再帰する
        If node.HasChildNodes Then
            ' Children are walked depth first in document order, so an itemName text is seen
            ' before the itemRange, itemType, itemOption and itemValue that follow it. node is
            ' ByVal, so reusing it as the loop variable leaves the caller's reference alone.
            node = node.FirstChild
            While Not IsNothing(node)
                ReadTree(node, objHccs)
                node = node.NextSibling
            End While
        End If
    End Sub

    ''' <summary>
    ''' ノードの名前、値から項目データを設定する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <param name="objHccs"></param>
    ''' <remarks></remarks>
    Private Sub FormatDt(ByVal node As XmlNode, ByRef objHccs As clsLorralorDatas)

        Dim strSetValue As String = ""
        Dim xval() As String = Nothing
        Dim intCnt As Long
        Dim intPosCount As Long
        Dim strKey As String
        Dim objDt As clsLorralorData

        ' 子ノードがない場合
        If node.HasChildNodes = False Then
            '   親ノードごとにデータ配列を作成する
            ' ノードの値がある場合（PCDATA）
            Select Case StrConv(node.ParentNode.Name, VbStrConv.Lowercase)
                ' Only leaf nodes get here. They are matched by their parent element's name
                ' ignoring case, so itemName and ITEMNAME both start a new item.
                Case StrConv("itemName", VbStrConv.Lowercase)
                    ' Each itemName starts a new item keyed by its position. With two items
                    ' already held, the third gets key "3" and IndexNo 3. This needs Count+1 to be
                    ' unused as a key, which holds only while no items are removed between reads.
                    intCnt = objHccs.Count + 1
                    strKey = intCnt
                    objDt = objHccs.Add(strKey)
                    objDt.IndexNo = intCnt
                    objDt.ItemName = node.Value
                ' This and the fields below attach to the item whose IndexNo equals Count, which
                ' is the latest itemName. Before any itemName, Count is 0, nothing matches and the
                ' value is dropped.
                Case StrConv("itemRange", VbStrConv.Lowercase)
                    strSetValue = node.Value
                    intCnt = objHccs.Count
                    For Each objDt In objHccs
                        If objDt.IndexNo = intCnt Then
                            ' xval always gets four entries, so the indexes below exist. For "10,
                            ' 20,110,40" this sets X1=10, Y1=20, X2=110 and Y2=40; Val reads only
                            ' the leading number of each part.
                            intPosCount = CheckSplitData(strSetValue, 4, xval, ",")
                            objDt.X1 = Val(xval(0))
                            objDt.Y1 = Val(xval(1))
                            objDt.X2 = Val(xval(2))
                            objDt.Y2 = Val(xval(3))
                            Exit For
                        End If
                    Next

                Case StrConv("itemType", VbStrConv.Lowercase)
                    strSetValue = node.Value
                    intCnt = objHccs.Count
                    For Each objDt In objHccs
                        If objDt.IndexNo = intCnt Then
                            objDt.ItemType = strSetValue
                            Select Case StrConv(strSetValue, VbStrConv.Lowercase)
                                Case StrConv("MTEXT", VbStrConv.Lowercase)
                                    objDt.ItemTypeMode = enmItemType.enmMText
                                Case StrConv("SELECTION", VbStrConv.Lowercase)
                                    objDt.ItemTypeMode = enmItemType.enmSelection
                                    objDt.DataType = enmDataType.enmVarChar
                                Case Else
                                    objDt.ItemTypeMode = enmItemType.enmFreeHand
                                    objDt.DataType = enmDataType.enmVarChar
                            End Select
                            Exit For
                        End If
                    Next
                Case StrConv("itemOption", VbStrConv.Lowercase)
                    strSetValue = node.Value
                    intCnt = objHccs.Count
                    For Each objDt In objHccs
                        If objDt.IndexNo = intCnt Then
                            ' When itemOption comes after itemType in the file, the DataType
                            ' chosen here replaces the one itemType set.
                            objDt.ItemOption = strSetValue

                            If strSetValue.Length > 0 Then
                                ' A keyword counts wherever it stands in the text. For
                                ' "半角数字（小数点）", 角数字 and 小数点 are found, giving Single. 小数点 is
                                ' tested before 電話番号 and Web.
                                If strSetValue.IndexOf("角数字") >= 0 Then
                                    If strSetValue.IndexOf("小数点") >= 0 Then
                                        objDt.DataType = enmDataType.enmSingle
                                    ElseIf strSetValue.IndexOf("電話番号") >= 0 Then
                                        objDt.DataType = enmDataType.enmHalfVarChar
                                    ElseIf strSetValue.IndexOf("Web") >= 0 Then
                                        objDt.DataType = enmDataType.enmHalfVarChar
                                    Else
                                        objDt.DataType = enmDataType.enmLong
                                    End If
                                ElseIf strSetValue.IndexOf("数値") >= 0 Then
                                    ' Reached only when 角数字 is absent.
                                    objDt.DataType = enmDataType.enmSingle
                                Else
                                    objDt.DataType = enmDataType.enmVarChar
                                End If
                            Else
                                ' An empty option leaves the item as VarChar.
                                objDt.DataType = enmDataType.enmVarChar
                            End If
                            Exit For
                        End If
                    Next
                Case StrConv("itemValue", VbStrConv.Lowercase)
                    strSetValue = node.Value
                    intCnt = objHccs.Count
                    For Each objDt In objHccs
                        If objDt.IndexNo = intCnt Then
                            objDt.ItemValue = strSetValue
                            Exit For
                        End If
                    Next

            End Select
        ElseIf XmlNodeType.Element = node.NodeType Then
            ' XMLタグの場合
            Dim xAttr As XmlNamedNodeMap
            xAttr = node.Attributes
            For Each nodeObj As Object In xAttr
                ' 属性を反復する
            Next
        End If
    End Sub

End Class
