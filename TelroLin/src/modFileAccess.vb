' Provides file helpers. CheckFile makes sure a folder under the application directory exists,
' creating it if needed, and then tests whether a given file exists. CheckSplitData splits a
' delimited string into an array of fixed length, which FormatDt uses to read item ranges.
Imports TelroLin.modCallaViaLib
Imports System.IO

Module modFileAccess

    Public Const mstrDEFALUT_MAC_KEY_NO As String = "0"

    Private Const mstrDIR_SEP As String = "\"

    ''' <summary>
    ''' ファイル存在確認を行う関数
    ''' </summary>
    ''' <param name="strFullFileName"></param>
    ''' <param name="strFilePath"></param>
    ''' <param name="strFileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckFile(ByRef strFullFileName As String, _
                            Optional ByRef strFilePath As String = "", _
                            Optional ByRef strFileName As String = "") As Boolean

        Dim strCkFile As String

        On Error GoTo ErrHandler

        CheckFile = True
        ' With no strFilePath, the folder is named after the assembly; otherwise strFilePath is
        ' appended straight to the application directory, so it needs its own leading separator.
        If Len(strFilePath) = 0 Then
            strCkFile = My.Application.Info.DirectoryPath & mstrDIR_SEP & My.Application.Info.AssemblyName
        Else
            strCkFile = My.Application.Info.DirectoryPath & strFilePath
        End If
        If Len(Dir(strCkFile, FileAttribute.Directory)) = 0 Then
            MkDir(strCkFile)
        End If
        ' The folder step does not involve strFullFileName, which is tested separately as a full
        ' path.
        strCkFile = strFullFileName
        If Len(Dir(strCkFile, FileAttribute.Normal)) = 0 Then
            Return False
        End If
        Return True
' Any error is logged and returns False, the same as a missing file.
ErrHandler:
        gobjLogging.ErrLog(Err.Number, "FILE", "modFileIO.CheckFile Method" & Err.Description, Nothing)
        Return False
    End Function

    ''' <summary>
    ''' データの確認をスプリットして行う関数
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="intDim"></param>
    ''' <param name="strRes"></param>
    ''' <param name="strDelimiter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckSplitData(ByVal strData As String, _
                                  ByVal intDim As Short, _
                                  ByRef strRes() As String, _
                                  Optional ByRef strDelimiter As String = ",") As Integer

        Dim i As Short
        Dim strSplit() As String

        On Error Resume Next

        strSplit = Split(strData, strDelimiter)

        If intDim <= 0 Then
            intDim = 1
        End If

        ' The result always has exactly intDim elements, at least one. Missing pieces stay Nothing
        ' and extra ones are dropped; for example, "10, 20,30" with intDim 4 gives "10", "20",
        ' "30" and Nothing.
        strRes = Nothing
        ReDim strRes(intDim - 1)
        For i = LBound(strRes) To UBound(strRes)
            If UBound(strSplit) >= i Then
                strRes(i) = Trim(strSplit(i))
            End If
        Next i

    End Function

End Module
