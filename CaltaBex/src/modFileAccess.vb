Option Strict Off
Option Explicit On
Module modFileAccess
	
	
	Const mstrDIR_SEP As String = "\"
	Public Const mstrDEFALUT_MAC_KEY_NO As String = "0"
	
	''' <summary>
	''' Creates the folder under AppDefaultPath if it is missing, then reports whether
	''' strFullFileName exists. A bare file name is looked up relative to the current directory.
	''' </summary>
	Public Function CheckFile(ByRef strFullFileName As String, Optional ByRef strFilePath As String = "", Optional ByRef strFileName As String = "") As Boolean
		
		'**********************************************************************
		'Processing Content : Check FileExisting
		'
		'
		'Argument :
		'       strFullFileName :    FullFileName If you wish to examine FileExisting from Fullpath  (Input  Option String type)
		'       strFilePath   :    Filepath If you examine FileExisting in Fullpath (Input  Option String type)
		'       strFileName  :    FileName If you examine FileExisting in FilePath (Input  Option String type)
		'       CheckFile   :    Examination是return  (Return Boolean type)
		'
		'Caution  : If strFullFileName is appointed, strFilePath and strFileName  do not need.
		'    When you examine FileExisting in Fullpath,it appoints SrFullFileName.
		'    When you examine FileExisting in Filepath and Filename,it appoints SrFilePath,SrFileName.
		'
		'DataUpsate : 30.09.2003
		'**********************************************************************
		
		On Error GoTo FuncRet
		
		
		'Declaration of a local variable
        Dim strCheckFile As String
		CheckFile = True
		
		'Case of appointing in Filepath ,Filename
        If Len(strFilePath) = 0 Then
            strCheckFile = gobjInfo.AppDefaultPath & "\" & My.Application.Info.AssemblyName
        Else
            ' strFilePath is appended with no separator, so it must begin with "\".
            strCheckFile = gobjInfo.AppDefaultPath & strFilePath
        End If

        ' Directory is Existing
        If Len(Dir(strCheckFile, FileAttribute.Directory)) = 0 Then
            ' MkDir creates only the last level, so the parent folder must already exist.
            MkDir((strCheckFile))
        End If
		
		
		'  strFullFileNameにはパスを含まないファイル名しかきていないから、2004/03/08
        strCheckFile = strFullFileName
		
		If Len(Dir(strCheckFile, FileAttribute.Normal)) = 0 Then
			CheckFile = False
			Exit Function
		End If
		
		Exit Function
FuncRet: 
		
		'Write an error log when an error occurs
        gobjLogging.ErrLog(Err.Number, "FILE", "modFileIO.CheckFile Method" & Err.Description, Nothing)
		CheckFile = False
		Exit Function
		
	End Function
	
	
	''' <summary>
	''' Splits strData and always returns exactly intDim trimmed elements. For example, "a / b"
	''' split by "/" into 3 gives {"a","b",Nothing}. Missing tokens stay Nothing and extra tokens
	''' are dropped. Returns 0, or -1 if the result array cannot be sized.
	''' </summary>
	Public Function CheckSplitData(ByVal strData As String, ByVal intDim As Short, ByRef strRes() As String, Optional ByRef strDelimiter As String = ",") As Integer
		
		'**********************************************************************
		'Processing: Character division
		'
		'
		'Argument :
		'       strData   : Move sequence of the character with this sub  (Input  String type)
		'          :mark,cut  Do one by one by dividing character in order (Input  String type)
		'       intDim   :   number of partitions     (Input  Integer type)
		'       strRes   : first number of the sequence which had divided (Output String type)
		'        It is done one by one in order.
		'
		'Caution  :
		'
		'DataUpsate : 09.11.2003
		'**********************************************************************
		
		On Error GoTo GoInt
		
		Dim i As Short
        Dim astr() As String

        astr = Split(strData, strDelimiter)
		
		' A count of zero or less is raised to 1.
		If intDim <= 0 Then intDim = 1
		
		On Error GoTo GoLen
		
		Erase strRes
		ReDim strRes(intDim - 1)
		
		For i = LBound(strRes) To UBound(strRes)
			If UBound(astr) >= i Then
				strRes(i) = Trim(astr(i))
			End If
		Next 
		
		Exit Function
		
GoInt: 
		' Initialize dim
		intDim = 1
		Resume Next
		
GoLen: 
		' The output destination sequence is initialized.
		
        CheckSplitData = -1
		GoTo FuncRet
		
FuncRet: 
		Exit Function
	End Function
	
	
	''' <summary>
	''' Removes the first Len(strBasePath) characters without checking that they match. For example,
	''' "C:\a\b.txt" with base "C:\a" gives "\b.txt". Returns "" unless strFileName is longer than
	''' the base.
	''' </summary>
	Public Function fnGetFileNameWithoutBasePath(ByVal strFileName As String, ByVal strBasePath As String) As String
		'機能           ：フルパスで与えられたファイル名からパス部分を除く
		'返り値         ：String        ファイル名
		'変数           ：ByVal  strFileName    ファイル名
		'               ：ByVal　strBasePath　　ファイルパス
		
		Dim strFile As String = ""
		
        If strFileName.Length > strBasePath.Length Then
            strFile = Mid(strFileName, strBasePath.Length + 1)
        End If
		
		fnGetFileNameWithoutBasePath = strFile
		
	End Function

	''' <summary>
	''' Start information that opens a document or folder with the desktop's program: by its file
	''' association on Windows, through xdg-open on Linux, where Mono starts only programs by name.
	''' </summary>
	Public Function fnShellOpenInfo(ByVal strFile As String) As ProcessStartInfo
		If Environment.OSVersion.Platform = PlatformID.Unix Then
			Return New ProcessStartInfo("xdg-open", """" & strFile.Replace("\"c, IO.Path.DirectorySeparatorChar) & """")
		End If
		Return New ProcessStartInfo(strFile)
	End Function
End Module
