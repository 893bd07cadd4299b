' Holds the process-wide objects and format constants that the forms share, along with small
' helpers. These helpers parse a data-field spec into name, number, line, type and width, turn
' Enter into Tab for text boxes, write one system log entry, and quote one CSV cell. The globals
' have no initializers, so each stays Nothing until it is assigned, and forms such as
' frmDntManager read gobjRMData and gobjInfo directly.
Option Strict Off
Option Explicit On
Imports DalvaTec

Module modCommonRef
	Public gobjInfo As clsInfo
	Public gobjRepXmls As clsXmlDatas
    Public gobjCallaVia As TelroLin.CallaViaLib  'TelroLin
    Public gobjLogging As Logging.clsLog 'Logging
	''' <summary>
	''' gobjRMData carries the collections the forms work on, among them CsvLists, RepFields,
	''' RepUpLoads and SysLogs.
	''' </summary>
	Public gobjRMData As clsZalviNixDB


    Public Const gstrNO_STRING As String = ""
    Public Const gstrDATE_FORMAT As String = "yyyy/MM/dd"
    Public Const gstrYEAR_FORMAT As String = "yyyy"
    Public Const gstrYEAR_MONTH_FORMAT As String = "yyyy/MM"
    Public Const gstrYEAR_DAY_FORMAT As String = "yyyy/dd"
    Public Const gstrMONTH_DAY_FORMAT As String = "MM/dd"
    Public Const gstrMONTH_FORMAT As String = "MM"
    Public Const gstrDAY_FORMAT As String = "dd"
    Public Const gstrTIME_FORMAT As String = "yyyy/MM/dd HH:mm:ss"
    Public Const gstrTIME_ONLY_FORMAT As String = "HH:mm:ss"
    Public Const gstrTIME_HHMM_FORMAT As String = "HH:mm"
    ''' <summary>
    ''' These two use database-style pattern letters (YYYY, HH24, MI) rather than .NET format
    ''' letters, so they are not Format strings.
    ''' </summary>
    Public Const gstrORA_TIME_FORMAT As String = "YYYY/MM/DD HH24:MI:SS"
    Public Const gstrORA_DATE_FORMAT As String = "YYYY/MM/DD"
    Public Const gstrSTART_TIME As String = "00:00:00"
    Public Const gstrEND_TIME As String = "23:59:59"
    ''' <summary>
    ''' These dates are stored as text wrapped in #, the VB date literal form, not as Date values.
    ''' </summary>
    Public Const gstrZERO_DATE As String = "#2007/07/01#" 'マイナス
    Public Const gstrNULL_DATE As String = "#1999/12/31#"
    Public Const gstrEXPIRE_DATE As String = "#9999/01/01#" 'マイナス

	'**********************************************************************
	' Function   : Dataファイル設定情報 データ項目分解処理
	'
	' Input Args : strData         データファイル設定項目文字列
	' Output Args:  strFieldName   項目名(PG内部項目名)
	'           :   strNO          項目NO
	'           :   strCNo         行NO
	'           :   strDataType    データ型
	'           :   strDataName    項目名称(ファイル格納内容)
	'           :   lngDataFigures データ桁数
	'           :   lngDataType    PG用データタイプ
	'
	' Comments   : データファイル設定情報項目'F_NNN/XXX'(NNN：項目番号XXX：項目名称)を
	'            :  '/'で分割し、数字の場合3桁(0パディング)アルファベットの場合大文字に
	'            :  変換して「項目名」を作成する。
	'          　:　項目名は右詰にして3桁にし桁数を満たさない場合0パディングする。
	'            :  F_00000N/XXX(N：番号)
	'          　:　また、「／」の後の項目名をstrDataNameに入れる。
	'-----------------------------------------------------------------------
	Public Function fnSplitDataField(ByVal strData As String, ByRef strFieldName As String, ByRef strNo As String, ByRef strCNo As String, ByRef strDataType As String, ByRef strDataName As String, ByRef lngDataFigures As Long, ByRef lngDataType As Long) As String
		
        Dim lngRet As Long
        Dim strToken() As String
		
		'初期化
		strNo = ""          ' 項目No
		strCNo = ""         ' 行No
		strDataType = ""    ' データ型
		strDataName = ""    ' 項目名称
        lngDataType = 0     ' PGで利用するデータタイプ(0:String)
		'2008/03/10 データ項目戻り値を項目名に
		
		'項目名(F_NNN/XXX)を'/'で分割
        lngRet = CheckSplitData(strData, 3, strToken, "/")
		
		'項目名称(XXXの部分)を作成(F_で始め分割された先頭を大文字に変換)
		strFieldName = "F_" & StrConv(strToken(0), VbStrConv.Uppercase) '大文字に変換
		
		'項目名称を取得
		strDataName = strToken(1)
        Erase strToken
		
        '項目名(F_NNN_CNN_XXXの部分)を作成
        lngRet = CheckSplitData(strFieldName, 5, strToken, "_")
		'項目No(NNN)を取得
		strNo = Val(strToken(1))
		'行番号を取得
		strCNo = Val(strToken(2))
		
		'データ型(CHAR・NUMBER)を取得
		strDataType = Trim(strToken(3))
		' 桁数(LEN)を取得
		lngDataFigures = Val(strToken(4))
		
		'2008/03/10 PG内で利用する値を作成
        Select Case strDataType
            Case "A" '文字列
                lngDataType = 0
            Case "N" '数値バリデーション
                lngDataType = 1
            Case "G" '固定数字バリデーション
                lngDataType = 2
            Case "D" '日付
                lngDataType = 3
            Case "T" '時間
                lngDataType = 4
            Case "C" '右よせ文字列50/355変更
                lngDataType = 5 'Char
                lngDataFigures = 20 '50/370名称に変更
            Case "I" 'イメージ
                lngDataType = 6 'image
                lngDataFigures = 255
        End Select

		'項目名称を返す
		fnSplitDataField = strDataName
	End Function
    ''' <summary>
    ''' Turns Enter (13) into a Tab. The key code is cleared through ByRef for the caller, the
    ''' optional text box is cut to its MaxLength, and focus moves on by a sent TAB; other keys pass
    ''' through unchanged.
    ''' </summary>
    Public Sub SendKeyAction(ByRef intKeyAscii As Short, Optional ByRef objText As Object = Nothing)
        On Error Resume Next

        If intKeyAscii = 13 Then
            intKeyAscii = 0
            If IsNothing(objText) = False Then
                CutMaxLength(objText)
            End If
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Public Sub CutMaxLength(ByRef objText As TextBox)

        On Error Resume Next
        ' A MaxLength of 0 means no limit, so nothing is cut.
        If objText.MaxLength > 0 Then objText.Text = Microsoft.VisualBasic.Left(objText.Text, objText.MaxLength)

    End Sub
    Public Sub SelectMaxLength(ByRef objText As TextBox)

        On Error Resume Next
        objText.SelectionStart = 0
        objText.SelectionLength = Len(objText.Text)

    End Sub
    ''' <summary>
    ''' SysLogs is cleared in memory first so that Update("") works on this one new entry, added
    ''' with Count + 1 after the clear; any error is ignored, so logging never fails the caller.
    ''' </summary>
    Public Sub AddSysLog(ByVal lngErrorNo As Long, ByVal lngErrorType As DalvaTec.modVeldeBexEnum.enmSysLogType, ByVal strComments As String)
        On Error Resume Next

        Dim lngRet As Long
        Dim objSysLog As clsSysLog

        gobjRMData.SysLogs.DeleteAllCollection()
        With gobjRMData.SysLogs
            objSysLog = .Add(gobjRMData.SysLogs.Count + 1)
            objSysLog.eventtime = Now()
            objSysLog.ErrorNo = lngErrorNo
            objSysLog.Comments = strComments
            objSysLog.eventtype = lngErrorType
            lngRet = gobjRMData.SysLogs.Update("")
        End With

    End Sub

    ' A CSV cell, quoted where it holds a comma, a quote or a line break
    Public Function fnCsvField(ByVal strText As String) As String
        ' Nothing comes back as Nothing, and text with no comma, quote, CR or LF comes back
        ' unchanged.
        If strText Is Nothing Then Return strText
        If strText.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return strText
        ' Otherwise inner quotes are doubled and the whole value is wrapped in quotes: a,b becomes
        ' "a,b" and say "hi" becomes "say ""hi""".
        Return """" + strText.Replace("""", """""") + """"
    End Function
End Module
