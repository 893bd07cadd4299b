Option Strict Off
Option Explicit On
''' <summary>
''' Holds one report field's settings as public fields, with no logic beyond the constructor's
''' defaults.
''' </summary>
Public Class clsRepField
    Public Key As String
    Public AtNo As Long
    Public RepAtID As Long
    Public FIndexNo As Long
    Public FieldName As String
    '日々
    Public DataType As enmDBDataType
    Public ColNum As Long
    Public ColHeader As String
    Public FindKey As Long
    Public LinkTableID As Long
    Public LinkTable As String
    Public LinkField As String
    Public LinkFieldNo As Integer
    Public LinkOrderNo As Integer  '異常値用
    Public Comments As String
    Public Renewal As Date
    Public ViewField As Long
    Public SumData As Long
    Public LinkRecNo As Long                    '関連レコードNo
    'リキッドチェッカー
    Public X1 As Single
    Public X2 As Single
    Public Y1 As Single
    Public Y2 As Single
    Public ExcelRange As String
    Public PrintComment As String
    Public ItemType As String
    Public ItemOption As String
    Public ItemName As String
    ''' <summary>
    ''' Sets string fields to empty and numeric fields to zero; DataType, LinkTableID, LinkOrderNo
    ''' and LinkRecNo are not assigned here, so they keep the language defaults (zero, or the enum's
    ''' zero value).
    ''' </summary>
    Public Sub New()
        '日々
        On Error Resume Next

        ' Because of On Error Resume Next, any assignment that fails is skipped and the remaining
        ' ones still run.
        Key = ""
        AtNo = 0
        RepAtID = 0
        FIndexNo = 0
        FieldName = "" '日々
        ColNum = 0
        ColHeader = ""
        FindKey = 0
        LinkTable = ""
        LinkField = ""
        LinkFieldNo = 0
        Comments = ""
        ' Renewal starts as the object's creation time rather than the Date default.
        Renewal = Now
        ViewField = 0
        SumData = 0
        X1 = 0
        X2 = 0
        Y1 = 0
        Y2 = 0
        ExcelRange = ""
        PrintComment = ""
        ItemType = ""
        ItemOption = ""
        ItemName = ""
    End Sub
End Class
