''' <summary>
''' Holds one record as public fields with no methods or checks: a string key, three Long
''' identifiers, a date, and five byte arrays, each paired with a path string.
''' </summary>
Public Class clsRepListObject
    Public Key As String
    Public AtNo As Long
    Public UpID As Long
    Public RepID As Long
    Public LORRALORFile() As Byte
    Public PDFFile() As Byte
    Public TiffFile() As Byte
    Public ExcelFile() As Byte
    Public ReserveFile() As Byte
    Public Renewal As Date
    Public LORRALORFilePath As String
    Public PDFFilePath As String
    Public TiffFilePath As String
    Public ExcelFilePath As String
    Public ReserveFilePath As String
End Class
