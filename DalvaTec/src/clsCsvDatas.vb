' Loads a comma-delimited Shift_JIS text file into two keyed collections of row objects: one holds
' the first record and the other holds every later record. Each row object owns a collection of
' field values, created on first access, and numbers its fields from 1 in column order.
' GetCsvFileData drives the whole read. For each record it adds a row under its record number,
' then adds one field value per column. Both collection classes wrap a Visual Basic Collection, so
' items can be reached by 1-based position or by string key.
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Public Class clsCsvData
	
	Public Key As String 'データフィールド
    ''' <summary>
    ''' GetCsvFileData sets this to the 1-based record number in the file, and the header record
    ''' counts as 1.
    ''' </summary>
    Public RowIndex As Long         'マッピングデータのインデックス

    Public ItemName As String       'ITEMキー
    Public ItemData As String       'データ

	''' <summary>
	''' Backing field for DataValues. The getter creates it on first read, so callers get an empty
	''' collection rather than Nothing, even after it was set to Nothing.
	''' </summary>
	Private mvarclsDataValues As clsDataValues 'ローカルコピー
	Public Property DataValues() As clsDataValues
		Get
			If mvarclsDataValues Is Nothing Then
				mvarclsDataValues = New clsDataValues
			End If
			DataValues = mvarclsDataValues
		End Get
		Set(ByVal value As clsDataValues)
			mvarclsDataValues = value
		End Set
    End Property

End Class

Public Class clsCsvDatas
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    '******************************************************************************
    'Add Function to collection
    '******************************************************************************
    Public Function Add(Optional ByRef sKey As String = "") As clsCsvData
        Dim objNewMember As clsCsvData

        objNewMember = New clsCsvData
        ' The key is stored on the item even when it is empty. An item with an empty key is added
        ' without a key and can only be reached by position or enumeration. Reusing a key already
        ' in the collection makes Collection.Add raise an error.
        objNewMember.Key = sKey

        'Add object to collection
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing
    End Function

    '******************************************************************************
    'Accessor for Default collection Item
    '******************************************************************************
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsCsvData
        Get
            ' A String argument is looked up as a key and a number as a 1-based position. In a
            ' data collection filled by GetCsvFileData, Item("2") and Item(1) both return the
            ' first data row, because keys start at the second record.
            Item = CType(mCol.Item(vntIndexKey), clsCsvData)
        End Get
    End Property

    '******************************************************************************
    'Accessor for Collection Count Property
    '******************************************************************************
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    '******************************************************************************
    'Accessor for Collection standard NewEnum
    '******************************************************************************
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator()
    End Function

    '******************************************************************************
    'Remove Item from Collection
    '******************************************************************************
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    '******************************************************************************
    'Create, Destroy procedures for Collection
    '******************************************************************************
    Private Sub Class_Initialize_Renamed()
        'Creates the collection when this class is created
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'Destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    '******************************************************************************
    'End Create, Destroy procedures for Collection
    '******************************************************************************

    '******************************************************************************
    'CSVファイルの読込
    '   In:strFileName  ... 読込処理対象ＣＳＶ名
    '  Out:objCsvDatas  ... 取り込んだデータ
    '******************************************************************************
    Public Function GetCsvFileData(ByVal strFileName As String, ByRef objCsvHeaders As clsCsvDatas, ByRef objCsvDatas As clsCsvDatas) As Long
        Dim intRow As Integer
        Dim intCol As Integer

        Dim objCsvData As clsCsvData
        Dim objDataValue As clsDataValue

        Dim currentRow As String()

        Dim currentField As String

        Try
            'ファイルが存在しない場合
            If My.Computer.FileSystem.FileExists(strFileName) = False Then
                Return -1
            End If

            ' Collections passed in are appended to, not cleared. If one already holds a key such
            ' as "2", the Add below raises a duplicate-key error and the call returns -1.
            If objCsvDatas Is Nothing Then
                objCsvDatas = New clsCsvDatas
            End If
            If objCsvHeaders Is Nothing Then
                objCsvHeaders = New clsCsvDatas
            End If

            'CSVファイル読込
            Using parser As New FileIO.TextFieldParser(strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
                parser.TextFieldType = FileIO.FieldType.Delimited
                parser.SetDelimiters(",")

                ' intRow ends as the number of records read, header included. A header plus three
                ' data rows returns 4, and an empty file returns 0.
                intRow = 0
                While Not parser.EndOfData

                    currentRow = parser.ReadFields()
                    intRow = intRow + 1

                    ' Only the first record goes to the header collection. Every later record goes
                    ' to the data collection, keyed by its record number as text.
                    If intRow = 1 Then
                        objCsvData = objCsvHeaders.Add(CStr(intRow))
                    Else
                        objCsvData = objCsvDatas.Add(CStr(intRow))
                    End If
                    objCsvData.RowIndex = intRow

                    intCol = 0
                    For Each currentField In currentRow
                        intCol = intCol + 1

                        ' Field values are keyed "1", "2" and so on within each row, so rows with
                        ' different field counts hold different numbers of values.
                        objDataValue = objCsvData.DataValues.Add(CStr(intCol))
                        If currentField.Length > 0 Then
                            ' One leading apostrophe is removed, so '0123 is stored as 0123, while
                            ' a second apostrophe would remain.
                            If Left(currentField, 1) = "'" Then currentField = Mid(currentField, 2)
                        End If
                        objDataValue.DataValue = currentField
                        objDataValue.IndexNo = intCol

                    Next

                End While
            End Using
        Catch ex As Exception
            intRow = -1
        End Try

        ' After any error, the rows already read stay in the collections, including a partly
        ' filled row, and -1 is returned.
        Return intRow
    End Function

End Class
