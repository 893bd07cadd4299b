' Loads, holds and saves the application's per-user settings, and derives licence state from a key
' file and a key string. Settings live in Visual Basic's SaveSetting registry store under an app
' name equal to the assembly name. Construction does all the loading. It creates the data folder
' under My Documents, creates the clsInfoStd, clsInfoWD and clsXmlDatas holders, checks a key
' file, and then LoadIni fills both holders. While loading, it seeds any missing value with its
' default and creates default folders and template copies. Callers change values through InfoStd
' and InfoWD, then call SaveIni, SaveDBIni or WriteAllSetting to write them all back, while RunNG,
' InfoLoadOK and DbFileOK report how the load went.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class clsInfo
	''' <summary>
	''' Buffer capacity, in characters, handed to GetPrivateProfileString in fnReadIniFile; longer
	''' INI values come back cut to fit it.
	''' </summary>
	Private Const mlngMAX_SET_DATA_BYTE As Short = 512

#Region "Windows API宣言"
	''' <summary>
	''' These are the ANSI (A-suffixed) kernel32 profile functions, so text passes through the
	''' system code page; fnReadIniFile and WriteProfile call the string pair.
	''' </summary>
	Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFilename As String) As Integer
	Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpkeyName As String, ByVal lpString As String, ByVal lpFilename As String) As Integer
	Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturndString As String, ByVal nSize As Integer, ByVal lpFilename As String) As Integer
	Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpkeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFilename As String) As Integer
#End Region

#Region "Windows API以外の関数(レジストリを使用)"
	Private mstrUSER_KEY_NAME As String = "\Software\TorvaLor\SyroViaUsbCheck"
	''' <summary>
	''' Reads one value from the SaveSetting store: GetAllSettings returns a two-column array of key
	''' and value for the section, or nothing when the section is absent, and the loop scans it for
	''' strKey. A stored non-empty value is returned as is. When the key is absent or stored empty,
	''' the default is written back through fnWriteIniReg and returned, so the first read of each
	''' setting seeds the registry. An empty app or section name returns an empty string without
	''' touching the registry.
	''' </summary>
	Private Function fnReadIniReg(ByRef strAppName As String, ByRef strSection As String, Optional ByRef strKey As String = "", Optional ByRef strDefaultSetting As String = "") As String
		Dim i As Short
		Dim bFind As Boolean
		Dim wstrRtn As String = ""
		Dim varBuff As Object

		' Registry errors are skipped and execution continues with the next statement, so a failed
		' scan still ends in the default branch below.
		On Error Resume Next

		fnReadIniReg = ""

		If Len(strAppName) > 0 And Len(strSection) > 0 Then
			varBuff = GetAllSettings(strAppName, strSection)
			If VarType(varBuff) = VariantType.Empty Or varBuff Is Nothing Then
			Else
				For i = LBound(varBuff) To UBound(varBuff)
					If varBuff(i, 0) = strKey Then
						wstrRtn = varBuff(i, 1)
						If wstrRtn <> "" Then
							bFind = True
							Exit For
						Else
							' A matching key with an empty value stops the scan but leaves bFind
							' False, so the default replaces it; e.g. a stored empty BaseFileName
							' comes back as "DT", and "DT" is saved.
							Exit For
						End If
					End If
				Next
			End If
			If bFind = False Then
				Call fnWriteIniReg(strAppName, strSection, strKey, strDefaultSetting)
				wstrRtn = strDefaultSetting
			End If
			fnReadIniReg = wstrRtn
		Else
			Exit Function
		End If
	End Function


	''' <summary>
	''' SaveSetting creates the app and section keys as needed; every setting is stored as text.
	''' </summary>
	Private Sub fnWriteIniReg(ByRef strAppName As String, ByRef strSection As String, ByRef strKey As String, ByRef strSetting As String)
		SaveSetting(strAppName, strSection, strKey, strSetting)
	End Sub

	Private Sub fnDeleteIniReg(ByRef strAppName As String, ByRef strSection As String)
		' Passing vbNullString as the key makes DeleteSetting remove the whole section with all
		' its values.
		DeleteSetting(strAppName, strSection, vbNullString)
	End Sub

	''' <summary>
	''' Any exception during the lookup or the write-back makes the result an empty string rather
	''' than the default.
	''' </summary>
	Private Function fnReadIniRegNew(ByRef strAppName As String, ByRef strSection As String, Optional ByRef strKey As String = "", Optional ByRef strDefaultSetting As String = "") As String
		Dim sTmpPath As String
		Dim wstrRtn As String = ""

		sTmpPath = ""
		fnReadIniRegNew = ""
		Try
			sTmpPath = strAppName & "\" & strSection & "\" & strKey
			wstrRtn = My.Computer.Registry.CurrentUser.GetValue(sTmpPath)
			If wstrRtn Is Nothing Then
				wstrRtn = strDefaultSetting
				Call fnWriteIniReg(strAppName, strSection, strKey, strDefaultSetting)
			End If
		Catch ex As Exception
			wstrRtn = ""

		End Try

		Return wstrRtn

	End Function

	Private Function fnCheckRegKeyName() As String
		Dim values() As String = Nothing

		fnCheckRegKeyName = ""


	End Function

	''' <summary>
	''' Exceptions from SetValue are swallowed, so the caller cannot tell whether the write
	''' happened.
	''' </summary>
	Private Sub fnWriteIniRegNew(ByRef strAppName As String, ByRef strSection As String, ByRef strKey As String, ByRef strSetting As String)
		Dim sTmpPath As String

		sTmpPath = ""
		Try
			sTmpPath = strAppName & "\" & strSection & "\" & strKey
			My.Computer.Registry.CurrentUser.SetValue(sTmpPath, strSetting, Microsoft.Win32.RegistryValueKind.String)
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' DeleteValue errors, including a value that does not exist, are swallowed.
	''' </summary>
	Private Sub fnDeleteIniRegNew(ByRef strAppName As String, ByRef strSection As String)
		Dim sTmpPath As String


		sTmpPath = ""
		Try
			sTmpPath = strAppName & "\" & strSection
			My.Computer.Registry.CurrentUser.DeleteValue(sTmpPath)
		Catch ex As Exception

		End Try
	End Sub
#End Region

#Region "Windows APIを使用してINIファイルに書き込む"
	''' <summary>
	''' Because lpDefault is empty, a missing key reads as zero characters, so a missing key and a
	''' failed call both return an empty string.
	''' </summary>
	Private Function fnReadIniFile(ByRef strFileName As String, ByRef strSectionName As String, ByRef strKeyName As String) As String
		On Error GoTo pErr
		Dim strBuffW As New StringBuilder(mlngMAX_SET_DATA_BYTE)
		Dim lngResult As Integer
		fnReadIniFile = ""

		lngResult = GetPrivateProfileString(strSectionName, strKeyName, "", strBuffW, mlngMAX_SET_DATA_BYTE, strFileName)

		If lngResult > 0 Then
			fnReadIniFile = strBuffW.ToString()
		End If
pExit:
		Exit Function
pErr:
		fnReadIniFile = ""
		Resume pExit
	End Function
	''' <summary>
	''' Returns -1 when WritePrivateProfileString reports failure with zero, the VB error number if
	''' the call raises, and otherwise the default 0.
	''' </summary>
	Private Function WriteProfile(ByRef strFileName As String, ByRef strSectionName As String, ByRef strKeyName As String, ByRef strWriteData As String) As Integer
		Dim lngResult As Integer

		On Error GoTo pErr

		lngResult = WritePrivateProfileString(strSectionName, strKeyName, strWriteData, strFileName)
		If lngResult = 0 Then WriteProfile = -1

pExit:
		Exit Function
pErr:
		WriteProfile = Err.Number
		Resume pExit
	End Function
#End Region
#Region "iniファイル施工後書き込み"

	''' <summary>
	''' The status from WriteAllSetting is discarded; callers that need it call WriteAllSetting
	''' directly.
	''' </summary>
	Public Sub SaveIni()
		Dim sts As Integer

		sts = WriteAllSetting()

	End Sub

#End Region

#Region "固有スタートアップ"

	''' <summary>
	''' Section names under the assembly-named app. LoadIni and WriteAllSetting keep almost
	''' everything in STD_SEC and use TRNCE_FLDR only for TargetFolder.
	''' </summary>
	Private mstrSTD_SECTION As String = "STD_SEC"
	Private mstrFLDR_SECTION As String = "TRNCE_FLDR"
	Private mstrFTP_SECTION As String = "TRNCE_FTP"
	Private mstrMAIL_SECTION As String = "TRNCE_MAIL"

	Private mstr_KEY_TEMPFOLDER As String = "TempFolder"
	Private mstr_KEY_BASEFILENAME As String = "BaseFileName"
	Private mstr_KEY_USEBASEFILENAME As String = "UseBaseFileName"
	Private mstr_KEY_ADDNUMBER As String = "AddNumber"
	Private mstr_KEY_ADDDATE As String = "AddDate"
	Private mstr_KEY_ADDTIME As String = "AddTime"
	Private mstr_KEY_MAKEDATEFOLDER As String = "MakeDateFolder"
	Private mstr_KEY_OVERWRITEMODE As String = "OverWriteMode"
	Private mstr_KEY_ADDID As String = "AddID"
	Private mstr_KEY_INSTALLDATE As String = "InstallDate"
	Private mstr_KEY_DemoMode As String = "DemoMode"
	Private mstr_KEY_CDKey As String = "CdKey"
	Private mstr_KEY_RUNMODE As String = "RunMode"
	Private mstr_KEY_DELETEMODE As String = "DeleteMode"
	Private mstr_KEY_TARGETFOLDER As String = "TargetFolder"
	Private mstr_KEY_DBPATH As String = "DbPath"
	Private mstr_KEY_DBFILE As String = "DbFile"
	Private mstr_KEY_UserIDLen As String = "UserIDLen"
	Private mstr_KEY_HeaderApply As String = "HeaderApply"
	Private mstr_KEY_PROGRAMMODE As String = "ProgramMode"
	Private mstr_KEY_JpegQuality As String = "JpegQuality"
	Private mstr_KEY_CSVExportFolder As String = "CSVExportFolder"
	Private mstr_KEY_SearchSubFloder As String = "SearchSubFloder"
	Private mstr_KEY_PEN_BLACK_WIDTH As String = "PenBlackWidth"
	Private mstr_KEY_PEN_RED_WIDTH As String = "PenRedWidth"
	Private mstr_KEY_PEN_BLUE_WIDTH As String = "PenBlueWidth"
	Private mstr_KEY_PEN_BLACK_COLOR As String = "PenBlackColor"
	Private mstr_KEY_PEN_RED_COLOR As String = "PenRedColor"
	Private mstr_KEY_PEN_BLUE_COLOR As String = "PenBlueColor"
	Private mstr_KEY_AUTOMODE As String = "AutoMode"
	Private mstr_KEY_DATACOPY As String = "DataCopy"
	Private mstr_KEY_TRANCEDNT As String = "TranceDnt"
	Private mstr_KEY_SELECTCOLOR As String = "SelectColor"
	Private mstr_KEY_AUTOEXCHANGE As String = "AutoExchange"

	''' <summary>
	''' Defaults handed to fnReadIniReg, which writes each one into the registry the first time its
	''' key is read.
	''' </summary>
	Private mstr_DEF_TEMPFOLDER As String = ""
	Private mstr_DEF_BASEFILENAME As String = "DT"
	Private mstr_DEF_USEBASEFILENAME As String = "0"
	Private mstr_DEF_ADDNUMBER As String = "0"
	Private mstr_DEF_ADDDATE As String = "1"
	Private mstr_DEF_ADDTIME As String = "1"
	Private mstr_DEF_MAKEDATEFOLDER As String = "0"
	Private mstr_DEF_OVERWRITEMODE As String = "0"
	Private mstr_DEF_ADDID As String = "1"
	Private mstr_DEF_ As String = ""
	Private mstr_DEF_RUNMODE As String = "0"
	Private mstr_DEF_DELETEMODE As String = "0"
	Private mstr_DEF_TARGETFOLDER As String = "C:\temp"

	Private mstrAppDefaultPath As String
	Private mstrAppIniFileName As String

	Private mvarclsInfoStd As clsInfoStd
	Private mvarclsInfoWD As clsInfoWD

	Private mvarclsXmlDatas As clsXmlDatas

	''' <summary>
	''' Set True by LoadIni when DemoMode is negative and more than 90 days have passed since
	''' InstallDate; the constructor is where it is cleared.
	''' </summary>
	Public RunNG As Boolean
	''' <summary>
	''' True only when LoadIni ran to its normal return without raising an error.
	''' </summary>
	Friend InfoLoadOK As Boolean
	''' <summary>
	''' Reflects whether DBPath\DBFile existed at load time; it is not rechecked when those
	''' properties change later.
	''' </summary>
	Public DbFileOK As Boolean

	''' <summary>
	''' Last-write time of a .AXS key file plus one year; fnCheckKeyFile sets it whenever it reads
	''' such a file, matched or not.
	''' </summary>
	Public Renwal As Date
	''' <summary>
	''' Set by fnCheckKeyFile from the matched code; stays 0 until a code matches.
	''' </summary>
	Public RevNo As Integer

	Public Property AppDefaultPath() As String
		Get
			AppDefaultPath = mstrAppDefaultPath
		End Get
		Set(ByVal Value As String)
			mstrAppDefaultPath = Value
		End Set
	End Property
	''' <summary>
	''' The clsXmlDatas instance that SaveXml writes out; replacing it here changes what SaveXml
	''' saves.
	''' </summary>
	Public Property RepDatas() As clsXmlDatas
		Get
			RepDatas = mvarclsXmlDatas
		End Get
		Set(ByVal Value As clsXmlDatas)
			mvarclsXmlDatas = Value
		End Set
	End Property


	Public Property InfoWD() As clsInfoWD
		Get
			InfoWD = mvarclsInfoWD
		End Get
		Set(ByVal Value As clsInfoWD)
			mvarclsInfoWD = Value
		End Set
	End Property
	Public Property InfoStd() As clsInfoStd
		Get
			InfoStd = mvarclsInfoStd
		End Get
		Set(ByVal Value As clsInfoStd)
			mvarclsInfoStd = Value
		End Set
	End Property

	''' <summary>
	''' File name only (assembly name plus .ini), set at the start of LoadIni.
	''' </summary>
	Public ReadOnly Property AppIniFileName() As String
		Get
			AppIniFileName = mstrAppIniFileName
		End Get
	End Property

	''' <summary>
	''' Order matters here. The holders must exist before LoadIni fills them, and the key-file check
	''' runs first. Folder creation comes before On Error Resume Next, so a failure there propagates
	''' out of the constructor, while later errors are skipped.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		Dim fname As String
		Dim lngRet As Long

		mstrAppDefaultPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
		' Every default folder and file below, such as Temp, DataBase, DntFiles and the template
		' folders, hangs off this Documents\Tegakitous\DB path.
		mstrAppDefaultPath = mstrAppDefaultPath & "\Tegakitous\DB"
		If Not System.IO.Directory.Exists(mstrAppDefaultPath) Then
			System.IO.Directory.CreateDirectory(mstrAppDefaultPath)
		End If


		fname = mstrAppDefaultPath & "\RepCnf.xml"

		On Error Resume Next

		mvarclsInfoStd = New clsInfoStd
		mvarclsInfoWD = New clsInfoWD
		mvarclsXmlDatas = New clsXmlDatas

		Call sbInstalFolderCDkeyFileCheck()
		' InfoLoadOK is set only here, so it stays False when LoadIni returns -1.
		lngRet = LoadIni
		If lngRet = 0 Then
			InfoLoadOK = True
		End If


	End Sub
	''' <summary>
	''' RunNG and InfoLoadOK are cleared before loading because the loading code only ever sets them
	''' True.
	''' </summary>
	Public Sub New()
		MyBase.New()
		RunNG = False
		InfoLoadOK = False
		Call Class_Initialize_Renamed()
	End Sub

	Private Sub Class_Terminate_Renamed()

		mvarclsInfoWD = Nothing
		mvarclsInfoStd = Nothing
	End Sub
	''' <summary>
	''' On finalization the holder references are dropped before the base finalizer runs.
	''' </summary>
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
	''' <summary>
	''' Reads the first line of a key file, splits it on ':' with clsParse into arrCDKEY, and, when
	''' field 1 is "4", compares field 0 with a fixed list of codes. A match sets mstrSerialKey and
	''' RevNo and returns 0. Any other content, or an error, returns -1. Only paths containing the
	''' upper-case text .AXS are opened at all; any other path returns -1 at once.
	''' </summary>
	Private Function fnCheckKeyFile(ByVal strKeyFile As String) As Long
		Dim mvarclsParse As clsParse
		Dim mstrSerialKey As String
		Dim strLine As String
		Dim wFileNo As Integer
		Dim i As Integer
		Dim arrCDKEY() As String = Nothing
		Dim bLoop As Boolean
		Dim bNodeFind As Boolean
		Dim wstrPC As String = ""
		Dim wstrBuf As String
		Dim wstrTarget As String
		Dim wlngRet As Long

		Dim nodeDoc As XmlDocument
		Dim strOldPC As String = ""
		Dim wDate As Date
		Dim nodeRoot As XmlElement


		fnCheckKeyFile = -1
		mstrSerialKey = ""
		wstrTarget = ""
		wstrBuf = ""
		wlngRet = 0
		bNodeFind = False

		' Errors are skipped, so a missing or unreadable file leaves the -1 result instead of
		' raising.
		On Error Resume Next
		'key file OPEN
		If InStr(strKeyFile, ".AXS") > 0 Then
			' Renwal comes from the file's last-write time, not its contents: a file written on
			' day D gives D plus one year.
			wDate = FileDateTime(strKeyFile)
			Renwal = wDate
			Renwal = Renwal.AddYears(+1)

			wFileNo = FreeFile()
			FileOpen(wFileNo, strKeyFile, OpenMode.Input)
			strLine = LineInput(wFileNo)
			FileClose(wFileNo)
			mvarclsParse = New clsParse(strLine, ":")
			ReDim arrCDKEY(0 To mvarclsParse.GetUBounds)
			For i = LBound(arrCDKEY) To UBound(arrCDKEY)
				arrCDKEY(i) = mvarclsParse.GetField(CStr(i))
			Next
			' The code tests are separate Ifs run in order, so a later match overwrites an earlier
			' one; EBXPANS satisfies two of them and ends with RevNo 11.
			If arrCDKEY(1) = "4" Then  'VolumeMode
				If arrCDKEY(0) = "OBXPANS" Then  '2017N
					mstrSerialKey = "TCOUS17N"
					RevNo = 17
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "EBXPANS" Then   '2016
					mstrSerialKey = "TCOUS16N"
					RevNo = 16
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "IBXPANS" Then   '2015
					mstrSerialKey = "TCOUS15N"
					RevNo = 15
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "HBXPANS" Then   '2014
					mstrSerialKey = "TCOUS14N"
					RevNo = 14
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "GBXPANS" Then   '2013
					mstrSerialKey = "TCOUS13N"
					RevNo = 13
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "FBXPANS" Then     '2012
					mstrSerialKey = "TCOUS12N"
					RevNo = 12
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "EBXPANS" Then     '2011
					mstrSerialKey = "TCOUS11N"
					RevNo = 11
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "DBXPANS" Then       '2010
					mstrSerialKey = "TCOUS10N"
					RevNo = 10
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "RNCOUSAX" Then   '2008
					mstrSerialKey = "TCOUS08N"
					RevNo = 8
					fnCheckKeyFile = 0
				End If
				If arrCDKEY(0) = "NJYCOUSAX" Then   '2007
					mstrSerialKey = "TCOUS07N"
					RevNo = 7
					fnCheckKeyFile = 0
				End If
			End If
			mvarclsParse = Nothing
		End If

	End Function
	''' <summary>
	''' Its effect comes through Renwal and RevNo, which fnCheckKeyFile sets; the value returned
	''' here is not taken from that call.
	''' </summary>
	Public Function GetCDkeyFile(ByVal strFileName As String) As Long
		Dim lngRet As Long

		lngRet = fnCheckKeyFile(strFileName)

	End Function
	''' <summary>
	''' Checks InstKey.CDK under the default data path during construction; the returned status is
	''' ignored.
	''' </summary>
	Private Sub sbInstalFolderCDkeyFileCheck()
		Dim lngRet As Long
		Dim cdk_file As String = ""

		cdk_file = mstrAppDefaultPath & "\InstKey.CDK"
		lngRet = fnCheckKeyFile(cdk_file)

	End Sub
	''' <summary>
	''' Fills InfoStd and InfoWD from the assembly-named registry app, one key at a time through
	''' fnReadIniReg, so every key absent on first run is seeded with its default. Numeric settings
	''' go through Val, so non-numeric text reads as 0. Returns 0 on success; any raised error jumps
	''' to pErr and returns -1, leaving the remaining settings unread.
	''' </summary>
	Private Function LoadIni() As Integer
		Dim wIniFileName As String
		Dim lngRet As Long
		Dim wstrTmp As String
		Dim lngTmp As Long
		Dim wlngTmp As Long
		Dim wdtmp As Date
		Dim wstrValue As String
		Dim wstrDbPath As String
		Dim wstrDbFile As String
		Dim wstrAppPath As String
		Dim wstrSection As String
		Dim axis_fldr As String = ""
		Dim mpn_fldr As String = ""

		wstrDbPath = ""
		wdtmp = Now
		wstrSection = ""
		wstrDbFile = ""
		wstrAppPath = My.Application.Info.DirectoryPath
		wstrTmp = ""

		On Error GoTo pErr

		DbFileOK = False
		lngRet = 0

		' wIniFileName is never assigned before this test, so the name is always built here; e.g.
		' an assembly named X gives X.ini under the data path.
		If wIniFileName = "" Then
			mstrAppIniFileName = My.Application.Info.AssemblyName & ".ini"
			wIniFileName = mstrAppDefaultPath & "\" & mstrAppIniFileName
		End If


		' All reads and writes use the assembly name as the SaveSetting app name.
		wstrSection = My.Application.Info.AssemblyName

		' Templates come from LORRALOR_Axis under the install folder. They are copied only when the
		' target folder is first created, so an existing folder is never refreshed.
		axis_fldr = wstrAppPath & "\LORRALOR_Axis"
		mpn_fldr = mstrAppDefaultPath & "\LORRALOR_Axis"
		If Not System.IO.Directory.Exists(mpn_fldr) Then
			System.IO.Directory.CreateDirectory(mpn_fldr)
			Call fnCopyAxisFiles(axis_fldr, mpn_fldr, "A")
		End If

		mpn_fldr = mstrAppDefaultPath & "\LORRALOR_Form"
		If Not System.IO.Directory.Exists(mpn_fldr) Then
			System.IO.Directory.CreateDirectory(mpn_fldr)
			' The form folder takes the Memo-prefixed templates from the same install-side source
			' folder, while the axis folder takes the A-prefixed ones.
			Call fnCopyAxisFiles(axis_fldr, mpn_fldr, "Memo")
		End If

		With mvarclsInfoStd
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_TEMPFOLDER, mstr_DEF_TEMPFOLDER)

			.TempFolder = wstrTmp
			' An empty stored TempFolder falls back to a Temp folder under the data path; that
			' path is held only in memory until the next WriteAllSetting stores it.
			If .TempFolder = "" Then
				mpn_fldr = mstrAppDefaultPath & "\Temp"
				If Not System.IO.Directory.Exists(mpn_fldr) Then
					System.IO.Directory.CreateDirectory(mpn_fldr)
				End If
				.TempFolder = mpn_fldr
			End If

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_BASEFILENAME, mstr_DEF_BASEFILENAME)
			.BaseFileName = wstrTmp
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_USEBASEFILENAME, mstr_DEF_USEBASEFILENAME)
			.UseBaseFileName = wstrTmp
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_ADDNUMBER, mstr_DEF_ADDNUMBER)
			.AddNumber = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_ADDDATE, mstr_DEF_ADDDATE)
			.AddDate = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_ADDTIME, mstr_DEF_ADDTIME)
			.AddTime = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_MAKEDATEFOLDER, mstr_DEF_MAKEDATEFOLDER)
			.MakeDateFolder = wstrTmp

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_OVERWRITEMODE, mstr_DEF_OVERWRITEMODE)
			.OverWriteMode = Val(wstrTmp)

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_ADDID, mstr_DEF_ADDID)
			.AddID = Val(wstrTmp)

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_AUTOMODE, "1")
			.AutoMode = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_UserIDLen, "8")
			.UserIDLen = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_JpegQuality, "60")
			.JpegQuality = Val(wstrTmp)

			' Colors are stored as OLE color integers with red in the low byte: the yellow default
			' is 65535, and FromOle turns it back into a Color.
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_SELECTCOLOR, CStr(ColorTranslator.ToOle(Color.Yellow)))
			.SelectColorArea = ColorTranslator.FromOle(Val(wstrTmp))
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_AUTOEXCHANGE, "0")
			.AutoExcange = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_CDKey, "")
			.CdKey = Trim(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PROGRAMMODE, "0")
			.ProgramMode = Val(wstrTmp)
			' The install date defaults to today, and fnReadIniReg stores it on the first read, so
			' the 90-day count below starts at the first run; CDate parses it with the current
			' culture.
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_INSTALLDATE, Format(Now, "yyyy/MM/dd"))
			.InstallDate = CDate(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_DemoMode, "-1")
			.DemoMode = Val(wstrTmp)
			' Only a negative DemoMode (the default is -1) is time-limited; e.g. an install date
			' 91 days back gives 91 > 90 and sets RunNG, while exactly 90 days does not.
			If .DemoMode < 0 Then
				wlngTmp = DateDiff(DateInterval.Day, .InstallDate, Now)
				If wlngTmp > 90 Then
					RunNG = True
				End If
			End If
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_HeaderApply, "1")
			.HeaderApply = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_DATACOPY, "1")
			.DataCopy = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_TRANCEDNT, "0")
			.TranceDnt = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_DBPATH, "")
			' An unset DB path falls back to a DataBase folder under the data path, created if
			' needed; the fallback is not written to the registry here.
			If wstrTmp.Length = 0 Then
				wstrTmp = mstrAppDefaultPath & "\DataBase"
				If Not System.IO.Directory.Exists(wstrTmp) Then
					System.IO.Directory.CreateDirectory(wstrTmp)
				End If
			End If
			.DBPath = wstrTmp

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_CSVExportFolder, "")
			If wstrTmp.Length = 0 Then
				wstrTmp = mstrAppDefaultPath
				If Not System.IO.Directory.Exists(wstrTmp) Then
					System.IO.Directory.CreateDirectory(wstrTmp)
				End If
			End If

			.CSVExportFolder = wstrTmp

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_DBFILE, "")
			If wstrTmp.Length = 0 Then
				wstrTmp = My.Application.Info.AssemblyName & ".mdb"
			End If

			' DbFileOK only reports whether the file exists now, e.g. DataBase\X.mdb under the
			' data path with the defaults; a missing file does not stop loading.
			If System.IO.File.Exists(.DBPath & "\" & wstrTmp) Then
				DbFileOK = True
			Else
				DbFileOK = False
			End If
			.DBFile = wstrTmp
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_SearchSubFloder, "1")
			.SearchSubFloder = Val(wstrTmp)

			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PEN_BLACK_WIDTH, "2")
			.PenBlackWidth = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PEN_RED_WIDTH, "2")
			.PenRedWidth = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PEN_BLUE_WIDTH, "2")
			.PenBlueWidth = Val(wstrTmp)

			' Pen color defaults are OLE integers passed as numbers and turned into text
			' implicitly under Option Strict Off: black is 0, red 255, blue 16711680.
			lngTmp = ColorTranslator.ToOle(Color.Black)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PEN_BLACK_COLOR, lngTmp)

			.PenBlackColor = Val(wstrTmp)
			lngTmp = ColorTranslator.ToOle(Color.Red)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PEN_RED_COLOR, lngTmp)
			.PenRedColor = Val(wstrTmp)
			lngTmp = ColorTranslator.ToOle(Color.Blue)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_PEN_BLUE_COLOR, lngTmp)
			.PenBlueColor = Val(wstrTmp)

		End With

		With mvarclsInfoWD
			' RunMode and DeleteMode belong to InfoWD but are kept in STD_SEC.
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_RUNMODE, mstr_DEF_RUNMODE)

			.RunMode = Val(wstrTmp)
			wstrTmp = fnReadIniReg(wstrSection, mstrSTD_SECTION, mstr_KEY_DELETEMODE, mstr_DEF_DELETEMODE)
			.DeleteMode = Val(wstrTmp)

			wstrTmp = fnReadIniReg(wstrSection, mstrFLDR_SECTION, mstr_KEY_TARGETFOLDER, "")
			' Unlike DBPath, the DntFiles fallback is written back at once, so later loads find it
			' stored.
			If wstrTmp.Length = 0 Then
				wstrTmp = mstrAppDefaultPath & "\DntFiles"
				If Not System.IO.Directory.Exists(wstrTmp) Then
					System.IO.Directory.CreateDirectory(wstrTmp)
				End If
				Call fnWriteIniReg(wstrSection, mstrFLDR_SECTION, mstr_KEY_TARGETFOLDER, wstrTmp)
			End If

			.TargetFolder = wstrTmp

		End With

		' Returning here keeps the normal path from falling through into pErr.
		Return lngRet
pErr:
		Return -1
	End Function
	''' <summary>
	''' Copies top-level files starting with strChar and ending in .pdf, .Lorralor or .Tif* (covering
	''' .tif and .tiff), overwriting existing copies. Errors, including a missing source folder, are
	''' ignored.
	''' </summary>
	Private Function fnCopyAxisFiles(ByVal strFolder As String, ByVal strOutputFolder As String, Optional ByVal strChar As String = "") As Long
		On Error Resume Next
		Dim foundFile As String
		Dim fName As String
		Dim source_path As String
		Dim output_path As String
		Dim lngRet As Long

		' The search pattern puts strChar in front, so "A" gives A*.pdf and "Memo" gives
		' Memo*.pdf.
		For Each foundFile In My.Computer.FileSystem.GetFiles(strFolder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, strChar & "*.pdf")
			fName = System.IO.Path.GetFileName(foundFile)
			source_path = strFolder & "\" & fName
			output_path = strOutputFolder & "\" & fName
			System.IO.File.Copy(source_path, output_path, True)
		Next

		For Each foundFile In My.Computer.FileSystem.GetFiles(strFolder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, strChar & "*.Lorralor")
			fName = System.IO.Path.GetFileName(foundFile)
			source_path = strFolder & "\" & fName
			output_path = strOutputFolder & "\" & fName
			System.IO.File.Copy(source_path, output_path, True)
		Next

		For Each foundFile In My.Computer.FileSystem.GetFiles(strFolder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, strChar & "*.Tif*")
			fName = System.IO.Path.GetFileName(foundFile)
			source_path = strFolder & "\" & fName
			output_path = strOutputFolder & "\" & fName
			System.IO.File.Copy(source_path, output_path, True)
		Next

	End Function

	''' <summary>
	''' Writes every InfoStd and InfoWD value back under the same app name, sections and keys that
	''' LoadIni reads, so a key added to one must be added to the other. Numbers and dates are
	''' stored with CStr and read back with Val and CDate, so InstallDate follows the current
	''' culture's date format.
	''' </summary>
	Public Function WriteAllSetting() As Integer
		Dim lngRet As Integer
		Dim wstrTmp As String
		Dim wstrSection As String
		Dim wstrKey As String

		' A failing write jumps to pExit and skips all later keys; keys already written stay
		' written.
		On Error GoTo pExit

		wstrSection = My.Application.Info.AssemblyName
		' wstrKey holds the section name, not a key: it is STD_SEC until it switches to TRNCE_FLDR
		' just before TargetFolder.
		wstrKey = mstrSTD_SECTION

		With mvarclsInfoStd

			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_TEMPFOLDER, .TempFolder)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_BASEFILENAME, .BaseFileName)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_USEBASEFILENAME, .UseBaseFileName)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_ADDNUMBER, CStr(.AddNumber))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_ADDDATE, CStr(.AddDate))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_ADDTIME, CStr(.AddTime))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_MAKEDATEFOLDER, CStr(.MakeDateFolder))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_OVERWRITEMODE, CStr(.OverWriteMode))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_ADDID, CStr(.AddID))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PROGRAMMODE, CStr(.ProgramMode))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_INSTALLDATE, CStr(.InstallDate))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_CDKey, CStr(.CdKey))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_DemoMode, CStr(.DemoMode))

			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_AUTOMODE, CStr(.AutoMode))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_DATACOPY, CStr(.DataCopy))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_TRANCEDNT, CStr(.TranceDnt))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_UserIDLen, CStr(.UserIDLen))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_JpegQuality, CStr(.JpegQuality))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_DBPATH, .DBPath)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_DBFILE, .DBFile)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_HeaderApply, CStr(.HeaderApply))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_CSVExportFolder, .CSVExportFolder)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_SELECTCOLOR, CStr(ColorTranslator.ToOle(.SelectColorArea)))
			' AutoExcange, and later RunMode and DeleteMode, are passed without CStr and are
			' converted to text implicitly.
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_AUTOEXCHANGE, .AutoExcange)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_SearchSubFloder, CStr(.SearchSubFloder))

			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PEN_BLACK_WIDTH, CStr(.PenBlackWidth))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PEN_RED_WIDTH, CStr(.PenRedWidth))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PEN_BLUE_WIDTH, CStr(.PenBlueWidth))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PEN_BLACK_COLOR, CStr(.PenBlackColor))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PEN_RED_COLOR, CStr(.PenRedColor))
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_PEN_BLUE_COLOR, CStr(.PenBlueColor))
		End With


		With mvarclsInfoWD

			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_RUNMODE, .RunMode)
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_DELETEMODE, .DeleteMode)
			wstrKey = mstrFLDR_SECTION
			Call fnWriteIniReg(wstrSection, wstrKey, mstr_KEY_TARGETFOLDER, .TargetFolder)

		End With

		Return lngRet
pExit:
		Exit Function
	End Function
	''' <summary>
	''' Does the same write as SaveIni, and its status is likewise discarded.
	''' </summary>
	Public Sub SaveDBIni()
		Dim sts As Long


		sts = WriteAllSetting()

	End Sub
    ''' <summary>
    ''' The default file is RepCnf.xml under the default path. The format and the rules are those of
    ''' clsXmlDatas.SaveXml in TelroLin, which CallaViaLib.SaveXml uses too.
    ''' </summary>
    Public Function SaveXml(Optional ByRef strFileName As String = "") As Boolean
        ' Because strFileName is ByRef, an empty argument variable is filled with the default path
        ' for the caller too; a Nothing argument throws here.
        If strFileName.Length = 0 Then
            strFileName = mstrAppDefaultPath & "\RepCnf.xml"
        End If
        Return mvarclsXmlDatas.SaveXml(strFileName)
    End Function

#Region "全てのデータを削除するための関数"
	''' <summary>
	''' Removes the STD_SEC and TRNCE_FLDR sections. If the first delete throws, the second is
	''' skipped and -1 is returned. The in-memory holders are untouched, so a later WriteAllSetting
	''' recreates both sections.
	''' </summary>
	Public Function DeleteAllSetting() As Long
		Dim wstrSection As String

		DeleteAllSetting = 0

		Try
			wstrSection = My.Application.Info.AssemblyName

			Call fnDeleteIniReg(wstrSection, mstrSTD_SECTION)
			Call fnDeleteIniReg(wstrSection, mstrFLDR_SECTION)
		Catch ex As Exception
			DeleteAllSetting = -1
		End Try

	End Function
#End Region

#End Region
#Region "CDKEY判定"

	''' <summary>
	''' Splits the key on '-', treats the last block as a number and the other blocks, rejoined with
	''' hyphens, as characters. It derives intProgramMode, intMode and intTrial from characters 0, 2
	''' and 3 by subtracting fixed offsets. A total is then built over characters 0 to 20. The
	''' result is the last block's value minus that total, so it is 0 exactly when the two agree.
	''' Empty input returns -1.
	''' </summary>
	Public Function fnGetCDKeyMode(ByVal strTxt As String, ByRef intProgramMode As Integer, ByRef intMode As Integer, ByRef intTrial As Integer, ByRef intTotal As Integer) As Long
		Dim wstrFldr As String

		Dim i As Integer
		Dim wlngAsc As Integer
		Dim strAscii() As String = Nothing
		Dim wintTrial As Integer
		Dim tCDKey() As String = Nothing
		Dim wstrTmp As String
		Dim wintTotal As Integer
		Dim wintCheck As Integer

		wintTrial = 0
		tCDKey = Nothing

		wstrTmp = ""
		wintTotal = 0
		wintCheck = 0


		' Errors are skipped. E.g. with a key that has no hyphen, Mid below gets length -1 and
		' raises, wstrTmp stays empty, and the Nothing from fnGetAsciiStr returns -1.
		On Error Resume Next

		If strTxt.Length = 0 Then
			fnGetCDKeyMode = -1
			Exit Function
		End If
		'CDkeyを分解する。　CDkeyはEACH BLOCK = 5 chr
		'最後のブロックは　チェックデジットでこれを切り分ける
		'4個の大文字を切り分ける
		tCDKey = Split(strTxt, "-", -1)
		'１～３までの末尾にー　を付加する
		For i = 0 To tCDKey.GetUpperBound(0) - 1
			wstrTmp = wstrTmp & tCDKey(i) & "-"

		Next
		'tCDKey　4個目がチェックデジット
		wintCheck = Val(tCDKey(tCDKey.GetUpperBound(0)))

		'チェックデジット前迄
		wstrTmp = Mid(wstrTmp, 1, wstrTmp.Length - 1)

		'数字のみ４個目迄に変換する（チェック字は除く）
		strAscii = fnGetAsciiStr(wstrTmp)
		'ERROR 処理
		If strAscii Is Nothing Then
			fnGetCDKeyMode = -1
			Exit Function
		End If
		If strAscii(0).Length > 0 Then
			wlngAsc = Asc(strAscii(0))
			' E.g. a first character 'M' (code 77) gives intProgramMode 1, and that value is then
			' also subtracted in the next two derivations.
			intProgramMode = wlngAsc - 76
		End If

		If strAscii(2).Length > 0 Then
			wlngAsc = Asc(strAscii(2))
			' E.g. with intProgramMode 1, a third character 'D' (code 68) gives intMode 68 - 66 -
			' 1 = 1.
			intMode = wlngAsc - 66 - intProgramMode
		End If

		If strAscii(3).Length > 0 Then
			wlngAsc = Asc(strAscii(3))
			intTrial = wlngAsc - 73 - intProgramMode
		End If


		'チェックデジット計算
		For i = 0 To 20
			' intTotal is ByRef and is never reset here, so the caller must pass 0 for the sum to
			' start clean; the indices run from 0 to 20 whatever the key length.
			wlngAsc = Asc(strAscii(i))
			If wlngAsc = Asc("-") Then
				' A hyphen adds its code 45 unchanged; other characters lose intProgramMode, e.g.
				' 'M' at index 0 with intProgramMode 1 adds 76.
				intTotal = intTotal + wlngAsc
			Else
				Select Case i
					Case 2
						intTotal = intTotal + (wlngAsc - intProgramMode - intMode)
					Case 3
						intTotal = intTotal + (wlngAsc - intProgramMode - intTrial)
					Case Else
						intTotal = intTotal + (wlngAsc - intProgramMode)
				End Select
			End If
		Next i

		wintCheck = wintCheck - intTotal
		fnGetCDKeyMode = wintCheck

	End Function
	''' <summary>
	''' Returns the characters of strTxt as one-character strings. The array gets Length + 1 slots
	''' with the last left Nothing, and empty input returns Nothing.
	''' </summary>
	Private Function fnGetAsciiStr(ByVal strTxt As String) As String()
		Dim i As Integer
		Dim wstrAsc() As String = Nothing

		fnGetAsciiStr = Nothing
		If strTxt.Length = 0 Then
			Exit Function
		End If
		ReDim wstrAsc(strTxt.Length)

		For i = 0 To strTxt.Length - 1
			wstrAsc(i) = Mid(strTxt, i + 1, 1)
		Next

		Return wstrAsc

	End Function
#End Region

End Class
