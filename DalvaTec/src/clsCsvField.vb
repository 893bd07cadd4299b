Public Class clsCsvField

    Public Key As String                     ' Specifies a unique key string that is associated with each element in the Collection object.
    Public AtNo As Long            ' オートナンバー（ ）
    Public CsvAtID As Long
    Public FIndexNo As Long
    Public FieldName As String               ' フィールド名 ログビュー用
    Public DataType As enmDBDataType         ' (:0:Numeric
    Public ColNum As Long                    ' Column length
    Public ColHeader As String
    Public FindKey As Long
    Public ViewField As Long                 ' 1:表示 0: 非表示 2:表示
    Public SumData As Long                   ' 数値(合計))
    Public Comments As String
    Public Renewal As Date
    Public ExcelRange As String
    Public PrintComment As String

    Public Sub New()
        On Error Resume Next
        Key = ""
        AtNo = 0
        CsvAtID = 0
        FIndexNo = 0
        FieldName = ""
        DataType = enmDBDataType.enmNumeric
        ColNum = 0
        ColHeader = ""
        FindKey = 0
        Comments = ""
        Renewal = Now
        ViewField = 0
        SumData = 0
        ExcelRange = ""
        PrintComment = ""
    End Sub

End Class
