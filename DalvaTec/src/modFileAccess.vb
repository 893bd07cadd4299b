' Reads a Shift_JIS comma-delimited file into a header collection and a data-row collection,
' checks that a file exists after making sure a folder under the application directory is present,
' and splits a delimited string into a fixed-size array of trimmed parts. Each parsed record
' becomes one entry keyed by its 1-based record number, and each field within it one value entry
' keyed by its 1-based position. CheckFile reports errors through LogErrA with the code "FILE",
' which LogErrA files under the general system log type.
#Region " インポート "
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Text
#End Region

Module modFileAccess

#Region "定数定義 "

    Public Const mstrDEFALUT_MAC_KEY_NO As String = "0"


    ''' <summary>
    ''' Inserted between the application directory and the assembly name only when CheckFile gets no
    ''' relative path; a caller's strFilePath is appended without it, so it must begin with the
    ''' separator itself.
    ''' </summary>
    Private Const mstrDIR_SEP = "\"               'パス区切り

#End Region


#Region "データ変換関連処理"

    ''' <summary>
    ''' A missing file returns -1 before either collection is touched. Otherwise any Nothing
    ''' collection is created, so callers may pass Nothing and get new ones back, while existing
    ''' collections are appended to. For a three-record file the header is stored under key 1, the
    ''' data rows under keys 2 and 3, and 3 is returned.
    ''' </summary>
    Public Function fnGetCsvFileData(ByVal strFileName As String _
                                   , ByRef objCsvHeaders As clsCsvDatas _
                                   , ByRef objCsvDatas As clsCsvDatas) As Long

        Dim lngCnt As Integer = 0
        Dim strValue() As String = Nothing
        Dim strCheck As String
        Dim lngMaxCnt As Integer
        Dim objCsvData As clsCsvData
        Dim objCsvValue As clsDataValue

        Try

            If My.Computer.FileSystem.FileExists(strFileName) = False Then
                Return -1
            End If

            If (objCsvDatas Is Nothing) Then
                objCsvDatas = New clsCsvDatas
            End If

            If (objCsvHeaders Is Nothing) Then
                objCsvHeaders = New clsCsvDatas
            End If

            ' TextFieldParser skips blank lines, so they are neither stored nor counted.
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser( _
                strFileName, Encoding.GetEncoding("Shift_JIS"))

                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                lngCnt = 0
                Do Until MyReader.EndOfData

                    ' A line the parser cannot split raises an exception that ends the loop and
                    ' yields -1.
                    strValue = MyReader.ReadFields()


                    lngCnt += 1
                    ' Data rows keep the running record number as key, so the first data row is 2,
                    ' not 1.
                    If lngCnt = 1 Then
                        objCsvData = objCsvHeaders.Add(lngCnt)
                    Else
                        objCsvData = objCsvDatas.Add(lngCnt)
                    End If


                    objCsvData.RowIndex = lngCnt
                    ' The field counter restarts for each row, so rows with different field counts
                    ' each get keys 1 to their own length.
                    lngMaxCnt = 0
                    For Each strCheck In strValue
                        lngMaxCnt += 1

                        objCsvValue = objCsvData.DataValues.Add(lngMaxCnt)
                        objCsvValue.DataValue = strCheck
                        objCsvValue.IndexNo = lngMaxCnt
                    Next
                Loop
            End Using

        Catch ex As Exception
            lngCnt = -1
        End Try

        ' Returns the record count including the header, or 0 for an empty file. An exception is
        ' caught and -1 is returned, with rows already added kept.
        Return lngCnt

    End Function

#End Region

#Region "パス、ファイルチェック"

    ''' <summary>
    ''' ファイルの存在チェック
    ''' </summary>
    ''' <param name="strFullFileName">フルパスファイル名</param>
    ''' <param name="strFilePath">Runtime Directoryからの相対Pass</param>
    ''' <param name="strFileName">ファイル名</param>
    ''' <returns>'True: 存在OK  False:存在しない</returns>
    ''' <remarks>
    ''' strFullFileName が指定された場合、所定の【strFilePath】は使用しない
    ''' </remarks>
    Public Function CheckFile(ByRef strFullFileName As String,
                             Optional ByRef strFilePath As String = "",
                             Optional ByRef strFileName As String = "") As Boolean

        On Error GoTo lngErrHandle

        'パス設定の調整

        Dim strFilePth As String    '相対Path名
        Dim strFl As String         '完全Path名

        CheckFile = True

        'ファイルのパスが指定されていない場合、運転層を設定
        If Len(strFilePath) = 0 Then
            ' With an application directory "C:\App" and assembly name "Tool", the folder becomes
            ' "C:\App\Tool".
            strFilePth = My.Application.Info.DirectoryPath & mstrDIR_SEP & My.Application.Info.AssemblyName
        Else
            strFilePth = My.Application.Info.DirectoryPath & strFilePath
        End If

        ' The folder is created only when Dir finds nothing there; it is a side effect and plays
        ' no part in the result.
        If Len(Dir(strFilePth, vbDirectory)) = 0 Then
            MkDir(strFilePth)
        End If

        ' The existence test uses only the full name, so strFileName is never read.
        strFl = strFullFileName

        ' ファイル名の存在チェック

        If Len(Dir(strFl, vbNormal)) = 0 Then
            Return False
        End If

        Return CheckFile

lngErrHandle:
        Call LogErrA(Err.Number, "FILE", "modFileIO.CheckFile Method" & Err.Description)
        Return False

    End Function


    '------------------------------------------------------------------------------
    '　機能：データ分割チェック
    '　引数：strDataA : チェックデータ
    ' 　　：intDim : 分割数
    ' 　　：strRes : 分割結果戻し用配列
    '------------------------------------------------------------------------------
    Public Function CheckSplitData(ByVal strData As String, ByVal intDim As Short, ByRef strRes() As String, Optional ByRef strDelimiter As String = ",") As Integer

        On Error Resume Next

        Dim intCntA As Short
        Dim strDataA() As String

        Const mcstrMethod As String = "CheckSplitData"

        ' With intDim 3, "1/ x /y/z" yields "1", "x" and "y"; the extra part "z" is dropped.
        strDataA = Split(strData, strDelimiter)

        ' Zero or negative sizes become 1, so the array always has at least one slot.
        If intDim <= 0 Then intDim = 1

        ' Slots past the last split part stay Nothing, so callers can index up to intDim - 1
        ' without going out of range.
        ReDim strRes(intDim - 1)

        For intCntA = LBound(strRes) To UBound(strRes)
            If UBound(strDataA) >= intCntA Then
                strRes(intCntA) = Trim(strDataA(intCntA))
            End If
        Next

    End Function

#End Region


End Module
