''' <summary>
''' Holds one CSV record's settings and status as public fields with no behaviour of its own, so
''' callers set and read each field directly.
''' </summary>
Public Class clsCsvList
    'CSVデータを保持するクラス

    Public Key As String = ""               'キーとして使用(CsvAtCodeとリンクコードをコロン付き連結)
    Public CsvAtID As Long                  'レコードID
    Public CsvCode As String = ""           'CSVファイル指定のコード(以前は「Kind」)
    Public CsvTitle As String = ""          'Kindタイトル
    Public CsvFileName As String = ""       'CSVファイル名
    Public CsvOutputFolder As String = ""   'CSVファイル保存先フォルダパス
    Public Comments As String = ""          'コメント
    Public ExcelPrintFormatFile As String = ""          'エクセル印刷フォーマットファイル名
    ''' <summary>
    ''' Nothing here checks the 16-byte length.
    ''' </summary>
    Public LinkCode As String = ""          '印刷帳票、テーブル定義、係属関連を指定するコード(16バイト)
    ''' <summary>
    ''' Has no initializer, so it keeps the Date type's default until assigned.
    ''' </summary>
    Public Renewal As Date                  '更新日時
    Public TableDataCount As Long = 0       'ｽﾃｰﾀｽ情報画面に表示するテーブルデータ数
End Class
