''' <summary>
''' DntFileLibの共通定義
''' </summary>
''' <remarks></remarks>
Public Module modDntFileLib

    ''' <summary>
    ''' ログ出力オブジェクト（clsImgDatasの生成ごとに作り直される）
    ''' </summary>
    Friend gobjLogging As Logging.clsLog = New Logging.clsLogClass

    ''' <summary>
    ''' 画像フォーマット　1:jpg(デフォルト),2:bmp,3:gif,4:tif
    ''' </summary>
    Public Enum enmImgFileType
        enmJpg = 1
        enmBmp = 2
        enmGif = 3
        enmTif = 4
    End Enum

    ''' <summary>
    ''' 用紙の向き。値は CaltaBex の enmPaper に合わせる。
    ''' </summary>
    Public Enum enmPaper
        ''' <summary>横</summary>
        enmHol = 0
        ''' <summary>縦</summary>
        enmVer = 1
    End Enum

End Module
