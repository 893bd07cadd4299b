''' <summary>
''' エラーログ出力のインターフェース
''' </summary>
''' <remarks>gobjLogging の型。実装は clsLogClass。</remarks>
Public Interface clsLog

    ''' <summary>
    ''' ログファイルのパス
    ''' </summary>
    Property LogFileName() As String

    ''' <summary>
    ''' ログファイルへ1行追記する
    ''' </summary>
    ''' <param name="lngErrNo">エラー番号</param>
    ''' <param name="vntType">種別（文字列または列挙値）</param>
    ''' <param name="strText">内容</param>
    ''' <param name="objReserved">予備</param>
    Sub ErrLog(ByVal lngErrNo As Long, ByVal vntType As Object, ByVal strText As String, Optional ByVal objReserved As Object = Nothing)

End Interface
