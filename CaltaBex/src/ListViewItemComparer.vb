''' <summary>
''' Orders ListViewItems by the text of one subitem, comparing digit runs inside the text by their
''' numeric value (Mode String), or the whole texts as numbers (Mode Integer).
''' </summary>
Public Class ListViewItemComparer

    Implements IComparer

    Public Enum ComparerMode
        [String]
        [Integer]
    End Enum

    ' Compare mode per column, taken when Column is set; a Mode set afterwards overrides it.
    Public ColumnModes As ComparerMode()
    Public Mode As ComparerMode = ComparerMode.String

    ' The column to sort by; setting the same column again reverses the order.
    Public Property Column() As Integer
        Get
            Return mKey
        End Get
        Set(ByVal Value As Integer)
            If mKey = Value Then
                mOrder = If(mOrder = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
            Else
                mOrder = SortOrder.Ascending
            End If
            mKey = Value
            If ColumnModes IsNot Nothing AndAlso Value < ColumnModes.Length Then Mode = ColumnModes(Value)
        End Set
    End Property

    '// ソートメソッド内で順序を上げ下げする
    Private mOrder As SortOrder = SortOrder.Ascending

    '// ソート対象のサブアイテムのIndexを保持する
    Private mKey As Integer = 0

    Public Property Order() As SortOrder
        Get
            Return (mOrder)
        End Get
        Set(ByVal Value As SortOrder)
            mOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Zero-based subitem index. If an item has fewer subitems, Compare fails and treats the pair
    ''' as equal.
    ''' </summary>
    Public Property Key() As Integer
        Get
            Return (mKey)
        End Get
        Set(ByVal Value As Integer)
            mKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Any failure leaves ret at 0, so the two items count as equal. Failures include a
    ''' non-ListViewItem argument, a missing subitem, or a digit run too long for Long.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim ret As Integer

        Try
            Dim lvi1 As ListViewItem
            Dim lvi2 As ListViewItem
            lvi1 = CType(x, ListViewItem)
            lvi2 = CType(y, ListViewItem)

            If Mode = ComparerMode.Integer Then
                ret = Val(lvi1.SubItems(mKey).Text).CompareTo(Val(lvi2.SubItems(mKey).Text))
            Else
                ret = CompareString(lvi1.SubItems(mKey).Text, _
                                    lvi2.SubItems(mKey).Text)
            End If

            ' Descending order is made only by negating the ascending result.
            If mOrder = SortOrder.Descending Then
                ret = -ret
            End If

        Catch ex As Exception

        End Try

        Return (ret)

    End Function

    '      今回改良する点
    ' 　　・文字列中に存在する数値の始まりの制限を無くした
    ' 　　　例)abc100xyz
    ' 　　・文字列中に存在する複数の数値内の文字を比較出来るようにした
    ' 　　　例)abc50xyz5efgとabc100xyz7efg
    ' 　　　文字列中に数値が複数存在した場合非常に分かりにくいが
    ' 　　　先頭の数値を基準点として比較を行い、同じだったら二番目以降の
    ' 　　　数値を比べていく。

    Private Function CompareString(ByVal str1 As String, ByVal str2 As String) As Integer
        ' Only ASCII 0-9 count as digits. For example, abc50xyz5efg against abc100xyz7efg gives
        ' -1, because both numbers start at index 3 after "abc" and 50 < 100. Any other layout
        ' goes to String.Compare on the whole strings.
        Dim no As Char() = {"0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c}

        Dim num As Integer
        Dim num_code As Integer

        Dim num1st As Integer
        Dim num2nd As Integer
        Dim num_length As Integer
        ' Stays 0 when the digit run reaches the end of the string. A run that is set always
        ' starts at index 0 or later and has length 1 or more, so 0 can only mean nothing follows
        ' the number.
        Dim now1st As Integer
        Dim now2nd As Integer

        Dim Result As Integer
        Dim inum As Integer
        Dim num_fix1 As Long
        Dim num_fix2 As Long
        ' Digit runs are never negative, so -1 marks that no number was read.
        num_fix1 = -1
        num_fix2 = -1

        '1つ目の文字列に含まれる数値の最小インデックスの取得
        num1st = str1.IndexOfAny(no)

        If Not num1st = -1 Then
            '数値の開始インデックスの格納と探索長の追加
            inum = num1st
            num_length = 1

            '1つ目の文字列に含まれる数値の文字数をカウントする
            For num = num1st + 1 To str1.Length - 1
                '文字列分解しただけであらゆる場所に存在する数値は既に調査済みだから
                '、その場で発見して欲しいので引数を１文字のみに変更
                num_code = str1.Substring(num, 1).IndexOfAny(no)
                If num_code = -1 Then Exit For
                num_length += 1
            Next num
            '今の1つ目の文字列が持つ最初の数値の格納
            num_fix1 = CLng(str1.Substring(inum, num_length))

            '数値を含む数値の末尾の場所に達していない場合
            If Not inum + num_length = str1.Length Then
                '次の検索の開始位置をセット
                now1st = inum + num_length
            End If
        End If

        '2つめの文字列に含まれる数値の最小インデックスの取得
        num2nd = str2.IndexOfAny(no)
        If Not num2nd = -1 Then
            '数値の開始インデックスの格納と探索長の追加
            inum = num2nd
            num_length = 1

            '2つ目の文字列に含まれる数値の文字数をカウントする
            For num = num2nd + 1 To str2.Length - 1
                '文字列分解しただけであらゆる場所に存在する数値は既に調査済みだから
                '、その場で発見して欲しいので引数を１文字のみに変更
                num_code = str2.Substring(num, 1).IndexOfAny(no)
                If num_code = -1 Then Exit For
                num_length += 1
            Next num
            '今の2つ目の文字列が持つ最初の数値の格納
            num_fix2 = CLng(str2.Substring(inum, num_length))

            '数値を含む数値の末尾の場所に達していない場合
            If Not inum + num_length = str2.Length Then
                '次の検索の開始位置をセット
                now2nd = inum + num_length
            End If
        End If

        ' 片方の文字列のみに数字が存在したか、両方の文字列に数値が存在するが現在比較している場所が違う場合
        '数値もなにも無ければ現れる
        If num1st = -1 Or num2nd = -1 Or Not num1st = num2nd Then
            '文字列の比較を行う
            Result = String.Compare(str1, str2)
            '両方の文字列に数値が存在し、現在参照している場所も同じ時
        Else
            ' 片方の文字列が最初から数字から始まるか、0文字目から一致した部分までの文字列が等しい場合
            If num1st = 0 And num2nd = 0 Or str1.Substring(0, str1.Length - (str1.Length - num1st)) = str2.Substring(0, str2.Length - (str2.Length - num2nd)) Then
                '数値に所持する数値同士を比べた際に大きいか小さいか等しいか
                If Not num_fix1 = -1 And Not num_fix2 = -1 And num_fix1 > num_fix2 Then
                    'より大きい
                    Result = 1
                ElseIf Not num_fix1 = -1 And Not num_fix2 = -1 And num_fix1 < num_fix2 Then
                    'より小さい
                    Result = -1
                ElseIf Not now1st = 0 And Not now2nd = 0 Then
                    ' The numbers were equal, so the rest after them is compared the same way. For
                    ' example, abc100xyz7 against abc100xyz9 compares xyz7 with xyz9 and gives -1.
                    ' Each step drops the prefix and the digits, so recursion ends.
                    Result = CompareString(str1.Substring(now1st), str2.Substring(now2nd))
                Else
                    '残りの文字列が単なる文字列だけの為、現在の文字列が短い時
                    ' The shorter text comes first, and equal texts are equal: a sort under Mono runs off
                    ' the list when an item compares below itself.
                    Result = str1.Length.CompareTo(str2.Length)
                End If
            Else
                '数字の前にある文字列の比較を行う
                Result = String.Compare(str1, str2)
            End If
        End If
        Return Result
    End Function
End Class
