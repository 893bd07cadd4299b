' Holds one parsed field; the CSV loader fills DataValue and IndexNo, the 1-based column number.
Option Strict Off
Option Explicit On
Public Class clsDataValue
    Public Key As String 'データフィールド
    Public IndexNo As Long          'データインデックスNo
    Public DataType As DalvaTec.modVeldeBexEnum.enmDBDataType
    Public DataValue As String      'データ
    Public FindKey As Long       'データポジションインデックス 登録番号から登録しておく
    Public ViewField As Long
    Public FieldName As String      'フィールド名
End Class
