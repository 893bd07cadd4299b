' Holds one report entry's settings as public fields, so that XmlSerializer can write and read
' arrays of it for clsXmlDatas.
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' [XML]ファイルを書き込むためのデータクラス（構成生成のサンプル）
''' </summary>
''' <remarks></remarks>
Public Class clsXmlData
    Public [key] As String

    Public IndexNo As Integer
    Public RepType As Integer
    Public RepAXisLorralorFileName As String
    Public PaperSize As Long
    Public PapaerDirection As Long
    Public DefX As Single
    Public DefY As Single
    Public Renewal As String

End Class
