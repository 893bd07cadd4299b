''' <summary>
''' Groups one record's values as public fields with no methods, so callers set and read them
''' directly; unassigned strings stay Nothing, numbers zero, and dates the minimum Date value.
''' </summary>
Public Class clsRepUpLoad
	Public Key As String
	Public AtNo As Long
	Public userid As String
	Public username As String
	Public RepID As String
	Public RepAtID As Long
	Public UpLoadDate As Date
	Public DntFileName As String
	Public CSVFileName As String
	Public ImgFileName As String
	Public AddedResult As Long
	Public Comments As String
	Public Renewal As Date
	Public XAxis As Long
	Public YAxis As Long
	Public LogAtNo As String
	Public LogUserID As String
	Public LogUserName As String
	Public PaperSize As Integer
	Public PaperDir As Integer
	Public RepName As String
End Class
