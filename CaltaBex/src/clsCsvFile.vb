' Loads a comma-delimited Shift_JIS text file into two clsCsvDatas collections, with the first row
' going to CsvHeaders and every later row to CsvDatas. Each row becomes a clsCsvData keyed by its
' 1-based row number as text, and its DataValues hold one clsDataValue per field keyed by the
' 1-based column number. The constructor leaves both collections empty, so GetCsvFileData must be
' called before the properties return file contents.
Option Strict Off
Option Explicit On
Public Class clsCsvFile
	
	
	Private mvarclsCsvDatas As clsCsvDatas 'ローカルコピー
	
	Private mvarclsCsvHDatas As clsCsvDatas 'ローカルコピー
	Public Property CsvDatas() As clsCsvDatas
		Get
			If mvarclsCsvDatas Is Nothing Then
				mvarclsCsvDatas = New clsCsvDatas
			End If
			CsvDatas = mvarclsCsvDatas
		End Get
		Set(ByVal value As clsCsvDatas)
			mvarclsCsvDatas = value
		End Set
	End Property
	
	Public Property CsvHeaders() As clsCsvDatas
		Get
			If mvarclsCsvHDatas Is Nothing Then
				mvarclsCsvHDatas = New clsCsvDatas
			End If
			CsvHeaders = mvarclsCsvHDatas
		End Get
		Set(ByVal value As clsCsvDatas)
			mvarclsCsvHDatas = value
		End Set
	End Property
	Public Sub New()
		MyBase.New()
		
		mvarclsCsvDatas = New clsCsvDatas
		mvarclsCsvHDatas = New clsCsvDatas
		
	End Sub
	
	''' <summary>
	''' Returns the row count including the header, 0 for an empty file, or -1 if the file is
	''' missing. If parsing stops with an error, the rows read so far stay loaded and -1 is returned.
	''' </summary>
	Public Function GetCsvFileData(ByVal strFileName As String) As Long
		Dim intRow As Integer
        Dim intCol As Integer
        Dim CsvD As clsCsvData 'ローカルコピー
        Dim csvv As clsDataValue

        Try
            If My.Computer.FileSystem.FileExists(strFileName) = False Then
                Return -1
            End If

            ' Fresh collections replace any earlier load so a second call does not append to the
            ' first; a missing file returns before this point and keeps the earlier data.
            mvarclsCsvHDatas = New clsCsvDatas
            mvarclsCsvDatas = New clsCsvDatas

            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")
                ' データをすべて読み込む
                Dim currentRow As String()
                intRow = 0
                While Not MyReader.EndOfData
                    currentRow = MyReader.ReadFields()

                    intRow = intRow + 1
                    If intRow = 1 Then
                        ' Row 1 is the header, so data rows in CsvDatas start at key "2" and
                        ' RowIndex 2, not 1.
                        CsvD = mvarclsCsvHDatas.Add(CStr(intRow))
                    Else
                        CsvD = mvarclsCsvDatas.Add(CStr(intRow))
                    End If
                    CsvD.RowIndex = intRow
                    intCol = 0
                    For Each currentField As String In currentRow
                        intCol = intCol + 1
                        csvv = CsvD.DataValues.Add(CStr(intCol))
                        If currentField.Length > 0 Then
                            ' Only one leading apostrophe is removed, so "'007" is stored as "007"
                            ' and "''A" as "'A".
                            If Left(currentField, 1) = "'" Then
                                currentField = Mid(currentField, 2)
                            End If
                        End If
                        csvv.DataValue = currentField
                        csvv.IndexNo = intCol
                    Next
                End While
            End Using

        Catch ex As Exception
            intRow = -1
        End Try

        ' The count includes the header row, so a file with a header and three data rows returns 4
        ' while CsvDatas.Count is 3.
        Return intRow

    End Function

End Class
