Option Strict Off
Option Explicit On
''' <summary>
''' テンプレート定義（tbl_RepList の1行）。列は modDataBase.fnMakeTable_RepList、読込は clsRepLists.fnAddDBData。
''' </summary>
Public Class clsRepList
    ''' <summary>
    ''' Each String field starts as "" rather than Nothing, so a new instance can be read or
    ''' concatenated before any value is assigned. Numeric fields start at 0.
    ''' </summary>
    Public Key As String = ""
    Public RepAtID As Long
    Public RepID As String = ""
    Public RepCode As String = ""
    Public ReportName As String = ""
    Public RepTableName As String = ""
    Public LORRALORFormatFileName As String = ""
    Public PDFFormatFileName As String = ""
    Public DntOutputFolder As String = ""
    Public CsvOutputFolder As String = ""
    Public PaperSize As Long
    Public PaperType As Long
    Public XAxis As Long
    Public YAxis As Long
    Public Comments As String = ""
    ''' <summary>
    ''' Renewal has no initializer, so until it is set it holds Date's default value, midnight on 1
    ''' January of year 1.
    ''' </summary>
    Public Renewal As Date
    Public ExcelPrintFormatFile As String = ""
    Public AxisFormatFile As String = ""
    Public TiffFormatFileName As String = ""
    Public LinkRecNoFieldName As String = ""
    Public LinkRecFIndexNo As Long
End Class
