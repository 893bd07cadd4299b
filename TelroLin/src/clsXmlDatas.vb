' Keeps a keyed collection of clsXmlData entries and moves it to and from an XML file with
' XmlSerializer, using an array of clsXmlData as the file's root. LoadXml appends deserialized
' entries with keys "1", "2" and so on, in file order. SaveXml writes the entries back in
' collection order, so a saved file loads again in the same order. Item, Count, Remove and
' enumeration all go straight to the inner Collection, whose positions start at 1.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports TelroLin.clsXmlData

''' <summary>
''' [XML]ファイルを書き込むためのデータクラス
''' </summary>
''' <remarks></remarks>
Public Class clsXmlDatas
    Implements IEnumerable

    Private mCol As Collection
    Private mstrIniFile As String

    ''' <summary>
    ''' XML形式で保存されているファイル名を返す。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IniFileName() As String
        Get
            Return mstrIniFile
        End Get
    End Property

    ''' <summary>
    ''' 要素の追加
    ''' </summary>
    ''' <param name="sKey">追加する要素の名前</param>
    Public Function Add(Optional ByRef sKey As String = "") As clsXmlData

        '新しいオブジェクトを作る
        Dim objNewMember As clsXmlData

        objNewMember = New clsXmlData

        'プロパティを設定する
        objNewMember.key = sKey

        'コレクションに追加する
        If Len(sKey) = 0 Then
            ' An entry added with an empty key can be reached only by position, and a key already
            ' in use makes Collection.Add raise an error.
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'オブジェクトを返す
        Add = objNewMember
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' インデックス番号で指定された要素を返す。インデックス番号は1から始まる。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsXmlData
        Get
            '要素を設定する場合、vntIndexKeyは、
            'コレクションのインデックス及びキーを指定する変数である
            'ゆえ、バリアント型で宣言されている
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = CType(mCol.Item(vntIndexKey), clsXmlData)
        End Get
    End Property

    ''' <summary>
    ''' コレクションの要素の数を返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer
        Get
            '要素を設定する場合は
            'Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return (mCol.GetEnumerator())
    End Function

    ''' <summary>
    ''' 要素の削除
    ''' </summary>
    ''' <param name="vntIndexKey"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByRef vntIndexKey As Object)
        '要素の削除をする場合、vntIndexKeyは、
        'コレクションのインデックス及びキーを指定する変数である
        'ゆえ、バリアント型で宣言されている
        'Syntax: x.Remove(xyz)

        mCol.Remove(vntIndexKey)

    End Sub

    Private Sub Class_Initialize_Renamed()
        'コレクションがクラスにより生成される
        mCol = New Collection

    End Sub


    ''' <summary>
    ''' 新しいインスタンスを生成する。
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'クラスが消されるとき、要素も消される
        mCol = Nothing

    End Sub


    ''' <summary>
    ''' インスタンスを解放する。
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' コレクションからすべての要素を削除する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteAllCollection()
        Dim i As Integer

        i = fnRemoveMember(mCol)
    End Sub

    ''' <summary>
    ''' 指定されたコレクションのメンバーを削除する。
    ''' </summary>
    ''' <param name="objCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function fnRemoveMember(ByRef objCol As Collection) As Integer

        Dim i_Cnt As Short

        ' Count is read once when the loop starts, and the first item is removed each time while
        ' later ones shift down. On Error Resume Next lets the loop carry on past any failing
        ' removal.
        On Error Resume Next

        For i_Cnt = 1 To objCol.Count
            objCol.Remove(1)
        Next i_Cnt

    End Function

    ''' <summary>
    ''' XMLファイルの読み込み
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadXml(ByVal strFileName As String) As Long

        Dim lngCount As Long
        Dim objDtl As clsXmlData
        Dim arrayData() As clsXmlData
        Dim objDtlN As clsXmlData

        ' Errors do not stop this function; if one is still recorded in Err at the end, its
        ' negated number is returned.
        On Error Resume Next

        ' ファイルの指定がない場合は、何もせずに終了
        If strFileName.Length = 0 Then
            Return -1
        End If
        ' ファイルが存在しない場合は、何もせずに終了
        If File.Exists(strFileName) = False Then
            Return -1
        End If


        Dim xs As New XmlSerializer(GetType(clsXmlData()))
        Dim fs As FileStream = New _
            System.IO.FileStream(strFileName, _
                System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)

        ' The file must hold a serialized clsXmlData array, which is the form SaveXml writes.
        arrayData = xs.Deserialize(fs)

        lngCount = 0

        If arrayData IsNot Nothing Then
        For Each objDtl In arrayData
            objDtlN = New clsXmlData
            lngCount = lngCount + 1

            ' Keys restart at 1 on each load, so loading into a collection that already holds
            ' entries keyed "1", "2" and so on makes Add raise duplicate-key errors for those
            ' keys.
            objDtlN.key = lngCount
            objDtlN.IndexNo = objDtl.IndexNo
            objDtlN.RepType = objDtl.RepType
            objDtlN.PaperSize = objDtl.PaperSize
            objDtlN.PapaerDirection = objDtl.PapaerDirection
            objDtlN.RepAXisLorralorFileName = objDtl.RepAXisLorralorFileName
            ' DefX and DefY are rounded to one decimal through text; for example, 12.34 becomes
            ' "12.3" and then 12.3.
            objDtlN.DefX = Val(Format(objDtl.DefX, "0.0"))
            objDtlN.DefY = Val(Format(objDtl.DefY, "0.0"))
            objDtlN.Renewal = objDtl.Renewal
            mCol.Add(objDtlN, Format(lngCount, ""))
        Next objDtl
        End If

        fs.Close()
        If Err.Number <> 0 Then
            Return -Err.Number
        End If

        Return lngCount
    End Function

    ''' <summary>
    ''' XMLファイルの書き込み（LoadXml が読む形式）。A missing folder returns False. With no
    ''' entries, nothing is written, any existing file is kept, and True is returned.
    ''' </summary>
    Public Function SaveXml(ByVal strFileName As String) As Boolean
        Dim lngCnt As Integer
        Dim varRepXml() As clsXmlData
        Dim varXmlData As clsXmlData
        Dim strDir As String = ""

        SaveXml = True
        Dim objFS As FileStream
        Dim objSer As XmlSerializer

        On Error Resume Next

        ' The target folder must already exist, because it is not created here.
        strDir = Path.GetDirectoryName(strFileName)
        If Not System.IO.Directory.Exists(strDir) Then
            Return False
        End If
        If mCol.Count > 0 Then
            'バッファ確保
            ReDim varRepXml(mCol.Count - 1)
            lngCnt = 0
            For Each varXmlData In mCol
                varRepXml(lngCnt) = varXmlData
                lngCnt = lngCnt + 1
            Next
            objSer = New XmlSerializer(GetType(clsXmlData()))
            ' FileMode.Create replaces any existing file, so the saved file holds exactly the
            ' current entries.
            objFS = New FileStream(strFileName, FileMode.Create)
            objSer.Serialize(objFS, varRepXml)
            objFS.Close()
        End If

        ' Any error raised along the way, such as a failed open or a failed serialization, turns
        ' the result into False.
        If Err.Number <> 0 Then SaveXml = False

    End Function

End Class
