''' <summary>
''' CallaVia連携の共通定義
''' </summary>
''' <remarks></remarks>
Public Module modCallaViaLib

    ''' <summary>
    ''' ログ出力オブジェクト
    ''' </summary>
    Friend gobjLogging As Logging.clsLog = New Logging.clsLogClass

    ''' <summary>
    ''' 変換データ出力タイプ。値は DalvaTec の enmDBDataType の番号に合わせる。
    ''' </summary>
    Public Enum enmDataType
        ''' <summary>数値</summary>
        enmLong = 1
        ''' <summary>小数点</summary>
        enmSingle = 2
        ''' <summary>文字（全角）</summary>
        enmVarChar = 4
        DblByteText = enmVarChar
        ''' <summary>画像ファイル</summary>
        Image = 6
        File = Image
        ''' <summary>半角文字（電話番号、Web）</summary>
        enmHalfVarChar = 9
        SquareText = enmHalfVarChar
    End Enum

    ''' <summary>
    ''' LORRALOR項目入力区分
    ''' </summary>
    Public Enum enmItemType
        enmMText = 0
        enmSelection = 1
        enmFreeHand = 2
    End Enum

End Module
