' Holds one report-to-CSV field setting as public fields. The constructor sets strings to empty,
' counters to zero and Renewal to the current time; DataType, LinkTableID, LinkOrderNo and
' LinkRecNo are not assigned there and keep their zero defaults.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Class clsRepToCsvData
	
	Public Key As String

	Public AtNo As Long      'Report ID
	Public RepAtID As Long
	Public FIndexNo As Long  'Sequence no of Febugy index 
	Public FieldName As String
	Public DataType As modVeldeBexEnum.enmDBDataType
	Public ColNum As Long
	Public FindKey As Long
	Public ViewField As Long  'This field is selected to view name on trend view
	Public SumData As Long
	Public LinkTableID As Long
	Public LinkTable As String
	Public LinkField As String
	Public LinkFieldNo As Integer
	Public LinkOrderNo As Integer
	Public ExcelRange As String
	Public PrintComment As String
	Public LinkRecNo As Long
	Public Renewal As Date
	
	Public Sub New()
		
		' Only plain assignments follow, so errors are ignored rather than handled.
		On Error Resume Next
		Key = ""
		AtNo = 0
		RepAtID = 0
		FIndexNo = 0
		FieldName = ""
		ColNum = 0
		FindKey = 0
		LinkTable = ""
		LinkField = ""
		LinkFieldNo = 0
		Renewal = Now
		ViewField = 0
		SumData = 0
		ExcelRange = ""
		PrintComment = ""
		
	End Sub
	
End Class
