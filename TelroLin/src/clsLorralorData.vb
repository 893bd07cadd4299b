''' <summary>
''' サップ連携　[LORRALOR]の項目変換用のためのデータクラス
''' </summary>
''' <remarks></remarks>
Public Class clsLorralorData
    Public Key As String        '項目名（キー）

    Public IndexNo As Long      '項目インデックス番号
    Public ItemName As String   '項目名

    '項目範囲
    Public X1 As Single
    Public Y1 As Single
    Public X2 As Single
    Public Y2 As Single

    Public ItemRange As String  '項目範囲
    Public ItemType As String   '項目入力区分
    Public ItemOption As String '入力数値区分

    ''' <summary>
    ''' Filled by clsLorralorDatas.FormatDt from the itemType and itemOption text; whichever of the two
    ''' nodes comes later decides.
    ''' </summary>
    Public DataType As enmDataType '変換データ出力タイプ

    Public ItemTypeMode As enmItemType

    Public ItemValue As String  '項目データ

End Class
